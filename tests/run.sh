#!/usr/bin/env bash
# Builds the whole suite, then runs every test assembly under Mono with a virtual display.
# The last line printed is "N passed, N failed" (summed over all test assemblies); the exit code
# is non-zero when the build breaks or any test fails.
set -u
cd "$(dirname "$0")/.."
export MONO_IOMAP=all

if ! dotnet build VelmeNexZennoRia.sln -c Release -nologo -v q; then
    echo "0 passed, 1 failed"
    exit 1
fi

packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"

passed=0
failed=0
for dll in tests/*/bin/Release/net48/*.Tests.dll; do
    out=$(xvfb-run -a mono "$runner" "$dll" 2>&1)
    echo "$out"
    summary=$(echo "$out" | grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+" | tail -n 1)
    if [ -z "$summary" ]; then
        echo "$dll: no test summary (the run broke)"
        failed=$((failed + 1))
        continue
    fi
    total=$(echo "$summary" | sed -E 's/.*Total: ([0-9]+).*/\1/')
    errors=$(echo "$summary" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
    fails=$(echo "$summary" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
    skipped=$(echo "$summary" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
    passed=$((passed + total - fails - skipped))
    failed=$((failed + fails + errors))
done

echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
