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

# The SQL Server stand-in serves the tests that need a database: port 14330 (SQL_STANDIN_PORT for
# the tests), a fresh temporary data folder, the ZennoRia and metadata schemas run first, stopped when the tests are done.
# It is also the one server that the SMO stand-in lists (SMO_SQL_SERVERS).
export SQL_STANDIN_PORT=${SQL_STANDIN_PORT:-14330}
export SMO_SQL_SERVERS=127.0.0.1,$SQL_STANDIN_PORT
standin=$(mktemp -d)
# With no sound card, Mono's sound player spins on a thread for each message box's sound; ALSA's
# null device takes the sounds instead.
printf 'pcm.!default { type null }\n' > "$standin/asound.conf"
export ALSA_CONFIG_PATH=$standin/asound.conf
mono stubs/SqlServerStandIn/bin/Release/net48/SqlServerStandIn.exe -p "$SQL_STANDIN_PORT" -d "$standin/data" -i VelmeNexZennoRia/src/Data/ZennoRia.sql -i VelmeNexZennoRia/src/Data/ZennoRiaMetadata.sql > "$standin/log" 2>&1 &
standin_pid=$!
trap 'kill "$standin_pid" 2>/dev/null; wait "$standin_pid" 2>/dev/null; rm -rf "$standin"' EXIT
for _ in $(seq 100); do
    if grep -q listening "$standin/log" || ! kill -0 "$standin_pid" 2>/dev/null; then
        break
    fi
    sleep 0.2
done
if ! grep -q listening "$standin/log"; then
    cat "$standin/log"
    echo "0 passed, 1 failed"
    exit 1
fi

packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"

passed=0
failed=0
for dll in tests/*/bin/Release/net48/*.Tests.dll; do
    out=$(xvfb-run -a mono "$runner" "$dll" 2>&1)
    # Mono 6.8 now and then crashes in its own native code under Xvfb (SIGSEGV, seen once in
    # some twenty runs of an assembly): such a run is run once more.
    if echo "$out" | grep -q "Native Crash Reporting"; then
        echo "$out"
        echo "$dll: Mono crashed in native code; running it once more"
        out=$(xvfb-run -a mono "$runner" "$dll" 2>&1)
    fi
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
