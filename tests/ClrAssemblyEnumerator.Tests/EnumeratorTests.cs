/*
 * Tests the enumerator program end to end. Each test compiles a small C# source into SampleClr.dll
 * in a fresh temporary folder, runs ClrAssemblyEnumerator.exe under mono with that folder as its
 * working directory, and then checks the exit code and the files left there. A successful run is
 * read back from ClrMethods.dat through AssemblyInfo.ReadFromStream and must hold SQL definition
 * text keyed by method name. A failing run must exit with 1, write exception.dat and leave no
 * ClrMethods.dat. xUnit builds a new instance for every test, so each test gets its own folder,
 * and Dispose deletes it.
 */
using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using Microsoft.CSharp;
using Xunit;

namespace ClrAssemblyEnumerator.Tests
{
    public class EnumeratorTests : IDisposable
    {
        /// <summary>
        /// The parameters cover SqlString, int, out int, float and long, which the first test
        /// expects as NVARCHAR(MAX), INT, INT OUTPUT, REAL and BIGINT. NotForSql has no attribute,
        /// and Store must be the only procedure reported.
        /// </summary>
        private const string SampleSource = @"
using System.Collections;
using System.Data.SqlTypes;
using Microsoft.SqlServer.Server;
namespace Sample
{
    public class Procs
    {
        [SqlProcedure] public static void Store(SqlString name, int count, out int id, float ratio) { id = 0; }
        [SqlFunction] public static SqlInt32 Twice(int value) { return value * 2; }
        [SqlFunction(TableDefinition = ""id INT"")] public static IEnumerable Rows(long n) { return null; }
        public static void NotForSql(int value) { }
    }
}";

        private readonly string _folder;

        public EnumeratorTests()
        {
            // The "N" format gives 32 hex digits with no hyphens, so no two test instances share
            // the dll, ClrMethods.dat or exception.dat.
            _folder = Path.Combine(Path.GetTempPath(), "clrenum_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(_folder);
        }

        public void Dispose()
        {
            // The recursive delete also removes whatever the enumerator wrote next to the compiled
            // assembly.
            Directory.Delete(_folder, true);
        }

        private void CompileSample(string source)
        {
            // System.Data.dll supplies System.Data.SqlTypes and the SqlProcedure and SqlFunction
            // attributes. The output is always SampleClr.dll in the test folder, so a relative
            // argument resolves through the working directory.
            CompilerParameters options = new CompilerParameters(new[] { "System.dll", "System.Data.dll", "System.Xml.dll" },
                Path.Combine(_folder, "SampleClr.dll"));
            CompilerResults results = new CSharpCodeProvider().CompileAssemblyFromSource(options, source);
            // Compiler errors fail the test here rather than surfacing later as an enumerator
            // failure.
            Assert.Empty(results.Errors);
        }

        private int RunEnumerator(params string[] args)
        {
            string exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ClrAssemblyEnumerator.exe");
            // The program gets three positional arguments: the assembly path, a name style ("0" or
            // "1" here), and "dbo".
            ProcessStartInfo psi = new ProcessStartInfo("mono", "\"" + exe + "\" " + string.Join(" ", args));
            psi.WorkingDirectory = _folder;
            psi.UseShellExecute = false;
            psi.EnvironmentVariables["MONO_IOMAP"] = "all";
            using (Process process = Process.Start(psi))
            {
                // There is no timeout, so a run that never ends blocks the test.
                process.WaitForExit();
                return process.ExitCode;
            }
        }

        private Dictionary<string, AssemblyInfo> ReadOutput()
        {
            using (FileStream stream = File.OpenRead(Path.Combine(_folder, "ClrMethods.dat")))
            {
                return AssemblyInfo.ReadFromStream(stream);
            }
        }

        [Fact]
        public void EnumeratesProceduresAndFunctionsOfAnAssemblyGivenByRelativePath()
        {
            CompileSample(SampleSource);

            Assert.Equal(0, RunEnumerator("SampleClr.dll", "0", "dbo"));

            // The key is the bare file name, even when the assembly was given by an absolute path,
            // as the second test also shows.
            AssemblyInfo info = ReadOutput()["SampleClr.dll"];
            string nl = Environment.NewLine;
            Assert.Equal(new[] { "Store" }, info.Sprocs.Keys);
            // Each parameter is on its own line, with a comma after every one but the last. An out
            // parameter gains OUTPUT. EXTERNAL NAME joins the assembly name without ".dll", the
            // namespace-qualified class and the method.
            Assert.Equal("@name NVARCHAR(MAX)," + nl + "@count INT," + nl + "@id INT OUTPUT," + nl + "@ratio REAL" + nl + "AS" + nl +
                "EXTERNAL NAME [SampleClr].[Sample.Procs].[Store]" + nl, info.Sprocs["Store"]);
            Assert.Equal("(@value INT" + nl + ")RETURNS INT WITH EXECUTE AS CALLER AS" + nl +
                "EXTERNAL NAME [SampleClr].[Sample.Procs].[Twice]" + nl, info.Functions["Twice"]);
            // The attribute's TableDefinition becomes RETURNS TABLE (id INT). Only the start is
            // compared.
            Assert.StartsWith("(@n BIGINT" + nl + ")RETURNS TABLE (id INT) WITH EXECUTE AS CALLER AS", info.Functions["Rows"]);
            Assert.False(File.Exists(Path.Combine(_folder, "exception.dat")));
        }

        [Fact]
        public void ClassNameStylePrefixesNamesForAnAbsolutePath()
        {
            CompileSample(SampleSource);
            string full = Path.Combine(_folder, "SampleClr.dll");

            // Name style "1" prefixes the class name and an underscore, so Store becomes
            // Procs_Store.
            Assert.Equal(0, RunEnumerator(full, "1", "dbo"));

            AssemblyInfo info = ReadOutput()["SampleClr.dll"];
            Assert.Equal(new[] { "Procs_Store" }, info.Sprocs.Keys);
            Assert.Contains("Procs_Twice", info.Functions.Keys);
        }

        /// <summary>
        /// There are two failing inputs: a name style that is not a number, and an assembly that
        /// does not exist in the folder.
        /// </summary>
        [Theory]
        [InlineData("SampleClr.dll", "x")]
        [InlineData("Missing.dll", "0")]
        public void BadArgumentWritesExceptionFileAndExitsWithOne(string assembly, string nameType)
        {
            CompileSample(SampleSource);

            Assert.Equal(1, RunEnumerator(assembly, nameType, "dbo"));

            Assert.False(File.Exists(Path.Combine(_folder, "ClrMethods.dat")));
            string report = File.ReadAllText(Path.Combine(_folder, "exception.dat"));
            Assert.Contains("Exception Type: System.", report);
            Assert.Contains("Stack Trace:", report);
        }

        [Fact]
        public void UnhandledParameterTypeFailsTheRun()
        {
            // Swapping long for System.Guid leaves Rows with a parameter type the enumerator
            // rejects.
            CompileSample(SampleSource.Replace("long n", "System.Guid n"));

            Assert.Equal(1, RunEnumerator("SampleClr.dll", "0", "dbo"));

            Assert.Contains("is not handled", File.ReadAllText(Path.Combine(_folder, "exception.dat")));
        }
    }
}
