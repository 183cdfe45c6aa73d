// SQL Server stand-in: stands in for Microsoft SQL Server, which can't be had here, for the suite's
// programs and tests. A console program that listens on 127.0.0.1, speaks the TDS that Mono's
// System.Data.SqlClient sends, keeps each database as a SQLite file (Mono.Data.Sqlite) in its data
// folder, and runs the T-SQL the suite sends by rewriting it into SQLite. Everything it answers is
// computed from what it was sent.
//
//   mono SqlServerStandIn.exe [-p port] [-d data folder] [-i script.sql]...
//
// Port 1433 and the folder StandInData when not given. Each -i script runs first, its batches split
// at GO (as sqlcmd -i runs it); then it prints "listening on 127.0.0.1:<port>" and serves clients.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace SqlServerStandIn
{
    internal static class Program
    {
        /// <summary>
        /// The result sink of a script: what its statements give is not shown.
        /// </summary>
        private sealed class ScriptSink : IResultSink
        {
            public void Rows(List<Column> columns, List<object[]> rows)
            {
            }

            public void Done(byte command, long count, bool counted)
            {
            }

            public void DatabaseChanged(string oldName, string newName)
            {
            }
        }

        private static int Main(string[] args)
        {
            int port = 1433;
            string folder = "StandInData";
            var scripts = new List<string>();
            for (int i = 0; i < args.Length; i++)
            {
                string value = i + 1 < args.Length ? args[i + 1] : null;
                if (value == null || (args[i] != "-p" && args[i] != "-d" && args[i] != "-i") || (args[i] == "-p" && !int.TryParse(value, out port)))
                {
                    Console.Error.WriteLine("usage: SqlServerStandIn.exe [-p port] [-d data folder] [-i script.sql]...");
                    return 2;
                }
                if (args[i] == "-d")
                {
                    folder = value;
                }
                else if (args[i] == "-i")
                {
                    scripts.Add(value);
                }
                i++;
            }

            Directory.CreateDirectory(folder);
            if (SqlSession.FindDatabase(folder, "master") == null)
            {
                SqlSession.CreateDatabase(folder, "master");
            }
            using (var session = new SqlSession(folder))
            {
                foreach (string script in scripts)
                {
                    try
                    {
                        session.ExecuteBatch(File.ReadAllText(script), new ScriptSink());
                    }
                    catch (SqlError e)
                    {
                        Console.Error.WriteLine(script + ": " + e.Message);
                        return 1;
                    }
                }
            }

            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" + port + ", data in " + Path.GetFullPath(folder));
            while (true)
            {
                var connection = new TdsConnection(listener.AcceptTcpClient(), folder);
                new Thread(connection.Run) { IsBackground = true }.Start();
            }
        }
    }
}
