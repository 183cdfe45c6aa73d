/*
 * Builds an AssemblyInfo from each triple of command-line arguments (path, numeric name type,
 * third value) and writes them all to ClrMethods.dat. Any exception instead goes to exception.dat
 * with exit code 1.
 */
using VelmeNex.ZennoRia.DBEngine.SQL;
using VelmeNex.ZennoRia.Tools;
using System;
using System.Collections.Generic;
using System.IO;

namespace ClrAssemblyEnumerator
{
    class Program
    {
        private static void CreateOutputFile(List<AssemblyInfo> assemblies)
        {
            FileStream output = new FileStream("ClrMethods.dat", FileMode.Create);
            BinaryWriter writer = new BinaryWriter(output);

            // The count comes first so a reader knows how many records follow.
            writer.Write(assemblies.Count);

            foreach (AssemblyInfo assem in assemblies)
            {
                assem.WriteToStream(writer);
            }

            writer.Flush();
            output.Close();
        }

        static void Main(string[] args)
        {
            try
            {
                List<AssemblyInfo> assemblies = new List<AssemblyInfo>();

                // Arguments are taken in groups of three, and an incomplete trailing group is
                // ignored: with 7 arguments, i takes the values 0 and 3, then 6+2<7 fails.
                for (int i = 0; i + 2 < args.Length; i += 3)
                {                    
                    if (Path.IsPathRooted(args[i]))
                    {
                        assemblies.Add(new AssemblyInfo(args[i], (AssemblyProcedureNameType)int.Parse(args[i + 1]), args[i + 2]));
                    }
                    else
                    {
                        // A relative path is resolved against the current directory with a
                        // backslash separator.
                        assemblies.Add(new AssemblyInfo(Environment.CurrentDirectory + @"\" + args[i], (AssemblyProcedureNameType)int.Parse(args[i + 1]), args[i + 2]));
                    }
                }

                CreateOutputFile(assemblies);
            }
            catch (Exception ex)
            {
                File.WriteAllText("exception.dat", Exceptions.CreateExceptionDetails(ex));
                Environment.ExitCode = 1;
            }
        }
    }
}
