// SQL Server stand-in (stands in for Microsoft SQL Server; see Program.cs): one client's session.
// It keeps the current database (one SQLite file per database in the data folder), SET NOCOUNT,
// the variables of each batch and procedure call, transactions and stored procedures, and runs
// each T-SQL statement on SQLite, reporting result sets and row counts to a result sink.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Mono.Data.Sqlite;

namespace SqlServerStandIn
{
    /// <summary>
    /// An error that reaches the client as a TDS error token, and so as a SqlException.
    /// </summary>
    internal sealed class SqlError : Exception
    {
        public readonly int Number;

        /// <summary>
        /// Errors raised without a number, such as each SQLite failure rewrapped in RunSql, Assign,
        /// Scalar and NonQuery, reach the client as number 50000 with SQLite's wording. SQL Server
        /// gives each failure its own number and text, for example 2627 for a duplicate primary key
        /// or 547 for a conflicting foreign key.
        /// </summary>
        public SqlError(string message, int number = 50000) : base(message)
        {
            this.Number = number;
        }
    }

    internal sealed class Column
    {
        public string Name;
        public SqlType Type;
    }

    /// <summary>
    /// Where a session reports what its statements give.
    /// </summary>
    internal interface IResultSink
    {
        void Rows(List<Column> columns, List<object[]> rows);

        /// <summary>The end of one statement; counted tells whether count is reported.</summary>
        void Done(byte command, long count, bool counted);

        void DatabaseChanged(string oldName, string newName);
    }

    internal sealed class Variable
    {
        public SqlType Type;
        public object Value;
    }

    /// <summary>
    /// The variables of one batch or procedure call, and its RETURN status.
    /// </summary>
    internal sealed class Frame
    {
        public readonly Dictionary<string, Variable> Vars = new Dictionary<string, Variable>(StringComparer.OrdinalIgnoreCase);
        public bool Returned;
        public int Status;

        public void Set(string name, object value)
        {
            Variable v;
            if (!this.Vars.TryGetValue(name, out v))
            {
                throw new SqlError("Must declare the scalar variable \"" + name + "\".", 137);
            }
            v.Value = v.Type != null ? v.Type.Coerce(value) : value;
        }
    }

    /// <summary>
    /// One argument of a procedure call; Target is the variable an EXEC ... OUTPUT writes back to.
    /// </summary>
    internal sealed class ProcArg
    {
        public string Name;
        public SqlType Type;
        public object Value;
        public bool Output;
        public string Target;
    }

    internal sealed class SqlSession : IDisposable
    {
        public const byte Select = 0xC1;
        public const byte Insert = 0xC3;
        public const byte Delete = 0xC4;
        public const byte Update = 0xC5;

        private readonly string _DataFolder;
        private readonly Dictionary<string, SqliteConnection> _Connections = new Dictionary<string, SqliteConnection>(StringComparer.OrdinalIgnoreCase);
        private string _Database = "master";
        private bool _NoCount;
        private int _TranCount;
        private SqliteConnection _TranConnection;

        /// <summary>
        /// A declared variable or parameter: @name type [= default] [OUTPUT].
        /// </summary>
        private sealed class Declaration
        {
            public string Name;
            public SqlType Type;
            public List<Token> Default;
            public bool Output;
        }

        /// <summary>
        /// What the select list tells of one result column: an expression without an alias has no
        /// name in SQL Server, and some expressions have a known type.
        /// </summary>
        private sealed class SelectItem
        {
            public bool Unnamed;
            public SqlType Type;
        }

        public SqlSession(string dataFolder)
        {
            _DataFolder = dataFolder;
        }

        public string Database
        {
            get { return _Database; }
        }

        #region Databases

        /// <summary>
        /// Returns the name of the database file that matches name without case, or null.
        /// </summary>
        public static string FindDatabase(string folder, string name)
        {
            foreach (string file in Directory.GetFiles(folder, "*.db"))
            {
                string found = Path.GetFileNameWithoutExtension(file);
                if (string.Equals(found, name, StringComparison.OrdinalIgnoreCase))
                {
                    return found;
                }
            }
            return null;
        }

        public static void CreateDatabase(string folder, string name)
        {
            if (name.Length == 0 || name.StartsWith(".", StringComparison.Ordinal) || name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0)
            {
                throw new SqlError("Incorrect database name '" + name + "'.", 102);
            }
            if (FindDatabase(folder, name) != null)
            {
                throw new SqlError("Database '" + name + "' already exists. Choose a different database name.", 1801);
            }
            Open(Path.Combine(folder, name + ".db")).Dispose();
        }

        private static SqliteConnection Open(string path)
        {
            var connection = new SqliteConnection("Data Source=" + path);
            connection.Open();
            // busy_timeout makes a statement that meets another session's lock wait up to 10000 ms
            // and then fail with a SQLite busy error. SQL Server by default waits on a lock with
            // no time limit of its own.
            using (var command = new SqliteCommand("PRAGMA foreign_keys = ON; PRAGMA busy_timeout = 10000; CREATE TABLE IF NOT EXISTS __procedures (name TEXT PRIMARY KEY COLLATE NOCASE, definition TEXT); "
                + "CREATE TABLE IF NOT EXISTS __definitions (type TEXT, name TEXT COLLATE NOCASE, definition TEXT, PRIMARY KEY (type, name))", connection))
            {
                command.ExecuteNonQuery();
            }
            return connection;
        }

        public void Use(string name, IResultSink sink)
        {
            string found = FindDatabase(_DataFolder, name);
            if (found == null)
            {
                throw new SqlError("Database '" + name + "' does not exist. Make sure that the name is entered correctly.", 911);
            }
            string old = _Database;
            _Database = found;
            sink.DatabaseChanged(old, found);
        }

        private void DropDatabase(string name, bool ifExists)
        {
            string found = FindDatabase(_DataFolder, name);
            if (found == null)
            {
                if (!ifExists)
                {
                    throw new SqlError("Cannot drop the database '" + name + "', because it does not exist or you do not have permission.", 3701);
                }
                return;
            }
            // Only this session's own current database counts as in use here. SQL Server refuses
            // the drop with error 3702 while any connection is using the database.
            if (string.Equals(found, _Database, StringComparison.OrdinalIgnoreCase))
            {
                throw new SqlError("Cannot drop database \"" + found + "\" because it is currently in use.", 3702);
            }
            SqliteConnection connection;
            if (_Connections.TryGetValue(found, out connection))
            {
                connection.Dispose();
                _Connections.Remove(found);
            }
            File.Delete(Path.Combine(_DataFolder, found + ".db"));
        }

        private SqliteConnection Connection
        {
            get
            {
                SqliteConnection connection;
                if (!_Connections.TryGetValue(_Database, out connection))
                {
                    if (FindDatabase(_DataFolder, _Database) == null)
                    {
                        throw new SqlError("Database '" + _Database + "' does not exist.", 911);
                    }
                    connection = Open(Path.Combine(_DataFolder, _Database + ".db"));
                    _Connections[_Database] = connection;
                }
                return connection;
            }
        }

        #endregion

        #region Requests

        /// <summary>
        /// Runs a SQL batch; a script's batches are split at GO.
        /// </summary>
        public void ExecuteBatch(string sql, IResultSink sink)
        {
            foreach (string batch in TSql.SplitBatches(sql))
            {
                this.Run(TSql.Parse(TSql.Tokenize(batch), batch), new Frame(), sink);
            }
        }

        /// <summary>
        /// Calls sp_executesql or a stored procedure with its arguments, sets the values of the
        /// output arguments, and returns the procedure's return status.
        /// </summary>
        public int Call(string name, List<ProcArg> args, IResultSink sink)
        {
            if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            {
                return this.ExecuteSql(args, sink);
            }

            string definition = this.Scalar("SELECT definition FROM __procedures WHERE name = @p0", name) as string;
            if (definition == null)
            {
                throw new SqlError("Could not find stored procedure '" + name + "'.", 2812);
            }
            List<Token> t = TSql.Tokenize(definition);
            int body;
            List<Declaration> parameters = Header(t, out body);
            foreach (ProcArg arg in args)
            {
                if (arg.Name != null && !parameters.Exists(p => p.Name.Equals(arg.Name, StringComparison.OrdinalIgnoreCase)))
                {
                    throw new SqlError(arg.Name + " is not a parameter for procedure " + name + ".", 8145);
                }
            }

            var frame = new Frame();
            var bound = new Dictionary<ProcArg, Declaration>();
            for (int n = 0; n < parameters.Count; n++)
            {
                Declaration p = parameters[n];
                ProcArg arg = args.Find(a => p.Name.Equals(a.Name, StringComparison.OrdinalIgnoreCase)) ?? (n < args.Count && args[n].Name == null ? args[n] : null);
                object value;
                if (arg != null)
                {
                    value = arg.Value;
                    bound[arg] = p;
                }
                else if (p.Default != null)
                {
                    value = this.Eval(p.Default, 0, p.Default.Count, frame);
                }
                else
                {
                    throw new SqlError("Procedure or function '" + name + "' expects parameter '" + p.Name + "', which was not supplied.", 201);
                }
                frame.Vars[p.Name] = new Variable { Type = p.Type, Value = p.Type.Coerce(value) };
            }

            bool noCount = _NoCount;
            try
            {
                this.Run(TSql.Parse(t.GetRange(body, t.Count - body), definition), frame, sink);
            }
            finally
            {
                _NoCount = noCount;
            }
            foreach (KeyValuePair<ProcArg, Declaration> pair in bound)
            {
                // Here an argument marked OUTPUT gets the parameter's value back even when the
                // procedure does not declare that parameter OUTPUT. SQL Server refuses such a call
                // with error 8162.
                if (pair.Key.Output)
                {
                    pair.Key.Value = frame.Vars[pair.Value.Name].Value;
                    pair.Key.Type = pair.Key.Type ?? pair.Value.Type;
                }
            }
            return frame.Status;
        }

        /// <summary>
        /// sp_executesql: the statement, its parameter declarations, then the parameter values.
        /// </summary>
        private int ExecuteSql(List<ProcArg> args, IResultSink sink)
        {
            string sql = args.Count > 0 ? args[0].Value as string : null;
            if (sql == null)
            {
                throw new SqlError("Procedure or function 'sp_executesql' expects parameter '@statement', which was not supplied.", 201);
            }
            List<Token> declarations = TSql.Tokenize(args.Count > 1 ? args[1].Value as string ?? "" : "");
            List<Declaration> declared = Declarations(declarations, 0, declarations.Count);
            var frame = new Frame();
            for (int n = 2; n < args.Count; n++)
            {
                ProcArg arg = args[n];
                Declaration d = string.IsNullOrEmpty(arg.Name) ? (n - 2 < declared.Count ? declared[n - 2] : null) : declared.Find(x => x.Name.Equals(arg.Name, StringComparison.OrdinalIgnoreCase));
                arg.Name = d != null ? d.Name : arg.Name;
                SqlType type = d != null ? d.Type : arg.Type;
                frame.Vars[arg.Name] = new Variable { Type = type, Value = type != null ? type.Coerce(arg.Value) : arg.Value };
            }
            foreach (Declaration d in declared)
            {
                if (!frame.Vars.ContainsKey(d.Name))
                {
                    throw new SqlError("The parameterized query expects the parameter '" + d.Name + "', which was not supplied.", 8178);
                }
            }

            this.Run(TSql.Parse(TSql.Tokenize(sql), sql), frame, sink);
            foreach (ProcArg arg in args)
            {
                if (arg.Output && arg.Name != null && frame.Vars.ContainsKey(arg.Name))
                {
                    arg.Value = frame.Vars[arg.Name].Value;
                }
            }
            return 0;
        }

        public void BeginTransaction()
        {
            if (_TranCount++ == 0)
            {
                // The transaction lives on the SQLite connection of the database that is current
                // at the outermost BEGIN, and COMMIT or ROLLBACK ends it there. Statements run
                // after a USE go to another connection outside it, whereas a SQL Server
                // transaction takes in changes to every database of the instance.
                _TranConnection = this.Connection;
                this.NonQuery("BEGIN");
            }
        }

        public void CommitTransaction()
        {
            if (_TranCount == 0)
            {
                throw new SqlError("The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.", 3902);
            }
            if (--_TranCount == 0)
            {
                End("COMMIT");
            }
        }

        public void RollbackTransaction()
        {
            if (_TranCount == 0)
            {
                throw new SqlError("The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.", 3903);
            }
            _TranCount = 0;
            End("ROLLBACK");
        }

        private void End(string sql)
        {
            using (var command = new SqliteCommand(sql, _TranConnection))
            {
                command.ExecuteNonQuery();
            }
            _TranConnection = null;
        }

        /// <summary>
        /// Resets a pooled connection: an open transaction is rolled back, SET NOCOUNT is off and
        /// the login's database is current again.
        /// </summary>
        public void Reset(string database)
        {
            if (_TranCount > 0)
            {
                this.RollbackTransaction();
            }
            _NoCount = false;
            _Database = database;
        }

        public void Dispose()
        {
            foreach (SqliteConnection connection in _Connections.Values)
            {
                connection.Dispose();
            }
            _Connections.Clear();
        }

        #endregion

        #region Statements

        private void Run(List<Statement> statements, Frame f, IResultSink sink)
        {
            foreach (Statement s in statements)
            {
                if (f.Returned)
                {
                    return;
                }
                this.Execute(s, f, sink);
            }
        }

        private void Execute(Statement s, Frame f, IResultSink sink)
        {
            if (s.Tokens != null)
            {
                Catalog.Prepare(s.Tokens, () => this.Connection, _DataFolder, _Database);
            }
            if (s.Kind == StatementKind.Block)
            {
                this.Run(s.Body, f, sink);
            }
            else if (s.Kind == StatementKind.If)
            {
                var vars = new HashSet<string>();
                object test = this.Scalar("SELECT CASE WHEN " + TSql.ToSqlite(s.Tokens, 0, s.Tokens.Count, f, vars) + " THEN 1 ELSE 0 END", vars, f);
                Statement branch = Convert.ToInt64(test) == 1 ? s.Then : s.Else;
                if (branch != null)
                {
                    this.Execute(branch, f, sink);
                }
            }
            else
            {
                this.ExecuteSimple(s, f, sink);
            }
        }

        private void ExecuteSimple(Statement s, Frame f, IResultSink sink)
        {
            List<Token> t = s.Tokens;
            string first = t[0].Kind == TokenKind.Word ? t[0].Text.ToUpperInvariant() : "";
            Token second = t.Count > 1 ? t[1] : new Token { Kind = TokenKind.Symbol, Text = "" };
            int i = 1;
            switch (first)
            {
                case "SELECT":
                    int start = ListStart(t);
                    if (start + 1 < t.Count && t[start].Kind == TokenKind.Variable && t[start + 1].IsSymbol("="))
                    {
                        this.Assign(t, start, f);
                    }
                    else
                    {
                        this.Query(t, f, sink, Select);
                    }
                    break;
                case "INSERT":
                case "DELETE":
                    if (!second.Is(first == "INSERT" ? "INTO" : "FROM"))
                    {
                        t.Insert(1, new Token { Kind = TokenKind.Word, Text = first == "INSERT" ? "INTO" : "FROM" });
                    }
                    this.Query(t, f, sink, first == "INSERT" ? Insert : Delete);
                    break;
                case "UPDATE":
                    this.Query(t, f, sink, Update);
                    break;
                case "TRUNCATE":
                    t[0] = new Token { Kind = TokenKind.Word, Text = "DELETE" };
                    t[1] = new Token { Kind = TokenKind.Word, Text = "FROM" };
                    this.Query(t, f, sink, 0);
                    break;
                case "CREATE":
                case "ALTER":
                    this.CreateOrAlter(s, f, sink);
                    break;
                case "DROP":
                    this.Drop(t, f, sink);
                    break;
                case "SET":
                    if (second.Kind == TokenKind.Variable)
                    {
                        if (t.Count < 4 || !t[2].IsSymbol("="))
                        {
                            throw new SqlError("Incorrect syntax near '" + second.Text + "'.", 102);
                        }
                        f.Set(second.Text, this.Eval(t, 3, t.Count, f));
                    }
                    else if (second.Is("NOCOUNT"))
                    {
                        _NoCount = t.Count > 2 && t[2].Is("ON");
                    }
                    // Other SET options (ANSI_NULLS, QUOTED_IDENTIFIER, IDENTITY_INSERT ...) change
                    // nothing on SQLite.
                    break;
                case "DECLARE":
                    foreach (Declaration d in Declarations(t, 1, t.Count))
                    {
                        f.Vars[d.Name] = new Variable { Type = d.Type, Value = d.Default == null ? null : d.Type.Coerce(this.Eval(d.Default, 0, d.Default.Count, f)) };
                    }
                    break;
                case "EXEC":
                case "EXECUTE":
                    this.Exec(t, f, sink);
                    break;
                case "USE":
                    this.Use(TSql.ReadName(t, ref i), sink);
                    break;
                case "RETURN":
                    f.Status = t.Count > 1 ? Convert.ToInt32(this.Eval(t, 1, t.Count, f)) : 0;
                    f.Returned = true;
                    break;
                case "BEGIN":
                    this.BeginTransaction();
                    break;
                case "COMMIT":
                    this.CommitTransaction();
                    break;
                case "ROLLBACK":
                    this.RollbackTransaction();
                    break;
                // PRINT sends nothing here, so SqlConnection.InfoMessage never fires for it as it
                // does for SQL Server's informational message. GRANT is accepted and has no
                // effect.
                case "PRINT":
                case "GRANT":
                    break;
                default:
                    this.Query(t, f, sink, 0);
                    break;
            }
        }

        /// <summary>
        /// CREATE/ALTER DATABASE, TABLE, PROCEDURE, FUNCTION, TRIGGER and ASSEMBLY, CREATE VIEW and
        /// INDEX; ALTER TABLE ADD of a column or constraint (see AddConstraint). The T-SQL of tables,
        /// indexes, views, functions, triggers and assemblies is kept in __definitions for the
        /// catalog views (Catalog.cs); functions, triggers and assemblies are kept, not run.
        /// </summary>
        private void CreateOrAlter(Statement s, Frame f, IResultSink sink)
        {
            List<Token> t = s.Tokens;
            bool create = t[0].Is("CREATE");
            bool orAlter = t.Count > 2 && t[1].Is("OR") && t[2].Is("ALTER");
            Token what = t.Count > (orAlter ? 3 : 1) ? t[orAlter ? 3 : 1] : t[0];
            int i = orAlter ? 4 : 2;
            if (what.Is("PROC") || what.Is("PROCEDURE"))
            {
                string name = TSql.ReadName(t, ref i);
                string definition = s.Source.Substring(t[0].Pos);
                int body;
                Header(TSql.Tokenize(definition), out body);
                // The definition kept is the source text from CREATE to the end of the batch. SQL
                // Server also requires CREATE PROCEDURE to be the first statement of its batch
                // (error 111), which is not checked here.
                bool exists = this.Scalar("SELECT COUNT(*) FROM __procedures WHERE name = @p0", name).Equals(1L);
                if (exists && create && !orAlter)
                {
                    throw new SqlError("There is already an object named '" + name + "' in the database.", 2714);
                }
                if (!exists && !create)
                {
                    throw new SqlError("Could not find stored procedure '" + name + "'.", 2812);
                }
                this.NonQuery("INSERT OR REPLACE INTO __procedures (name, definition) VALUES (@p0, @p1)", name, definition);
            }
            else if (what.Is("DATABASE"))
            {
                string name = TSql.ReadName(t, ref i);
                if (create)
                {
                    // ALTER DATABASE is accepted and changes nothing here; only CREATE DATABASE
                    // makes a file.
                    CreateDatabase(_DataFolder, name);
                }
            }
            else if (what.Is("FUNCTION") || what.Is("TRIGGER") || what.Is("ASSEMBLY"))
            {
                string type = what.Is("FUNCTION") ? "FN" : what.Is("TRIGGER") ? "TR" : "AS";
                string name = TSql.ReadName(t, ref i);
                bool exists = this.Scalar("SELECT COUNT(*) FROM __definitions WHERE type = @p0 AND name = @p1", type, name).Equals(1L);
                if (exists && create && !orAlter)
                {
                    throw new SqlError("There is already an object named '" + name + "' in the database.", 2714);
                }
                if (!exists && !create)
                {
                    throw new SqlError("Cannot find the object '" + name + "'.", 3701);
                }
                this.Keep(type, name, type == "AS" ? Text(s) : s.Source.Substring(t[0].Pos));
            }
            else if (what.Is("TABLE") && create)
            {
                List<string> sql = TSql.CreateTable(t, f);
                this.RunSql(sql[0], new HashSet<string>(), f, sink, 0, null);
                for (int n = 1; n < sql.Count; n++)
                {
                    this.NonQuery(sql[n]);
                }
                this.Keep("U", TSql.ReadName(t, ref i), Text(s));
            }
            else if (create && (what.Is("VIEW") || what.Is("INDEX") || what.Is("UNIQUE") || what.Is("CLUSTERED") || what.Is("NONCLUSTERED")))
            {
                // A view's WITH SCHEMABINDING (or other view options) means nothing to SQLite.
                // SQLite indexes no view: an index on one is kept for the catalog alone.
                int options = what.Is("VIEW") ? t.FindIndex(k => k.Is("WITH")) : -1;
                int body = what.Is("VIEW") ? t.FindIndex(k => k.Is("AS")) : -1;
                int on = t.FindIndex(k => k.Is("ON")) + 1;
                if (what.Is("VIEW") || on == 0 || this.ViewIndexed(t, on) == null)
                {
                    this.Query(options >= 0 && options < body ? t.Take(options).Concat(t.Skip(body)).ToList() : t, f, sink, 0);
                }
                i = t.FindIndex(k => k.Is("VIEW") || k.Is("INDEX")) + 1;
                this.Keep(what.Is("VIEW") ? "V" : "IX", TSql.ReadName(t, ref i), what.Is("VIEW") ? s.Source.Substring(t[0].Pos) : Text(s));
            }
            else if (what.Is("TABLE"))
            {
                string table = TSql.ReadName(t, ref i);
                if (i < t.Count && t[i].Is("WITH"))
                {
                    i += 2;
                }
                Token verb = i < t.Count ? t[i] : what;
                Token next = i + 1 < t.Count ? t[i + 1] : what;
                bool constraint = next.Is("CONSTRAINT") || next.Is("PRIMARY") || next.Is("FOREIGN") || next.Is("UNIQUE") || next.Is("CHECK");
                if (verb.Is("ADD") && constraint)
                {
                    this.AddConstraint(table, t, i + 1, s, f, sink);
                    return;
                }
                if (verb.Is("CHECK") || verb.Is("NOCHECK") || (verb.Is("DROP") && constraint))
                {
                    return;
                }
                if (verb.Is("ADD"))
                {
                    long seed = 1;
                    string column = TSql.ColumnDefinition(t.GetRange(i + 1, t.Count - i - 1), f, false, ref seed);
                    this.RunSql("ALTER TABLE " + TSql.Quote(table) + " ADD COLUMN " + column, new HashSet<string>(), f, sink, 0, null);
                    return;
                }
                this.Query(t, f, sink, 0);
            }
            else if (!what.Is("DATABASE"))
            {
                this.Query(t, f, sink, 0);
            }
        }

        /// <summary>
        /// ALTER TABLE ... ADD [CONSTRAINT name] FOREIGN KEY | UNIQUE | CHECK ...: the constraint joins
        /// the table's kept T-SQL (for the catalog) and SQLite's own table definition, changed in
        /// place as SQLite allows for constraints that leave the stored rows as they are; a unique
        /// constraint becomes a unique index. A primary key added later is not kept.
        /// </summary>
        private void AddConstraint(string table, List<Token> t, int from, Statement s, Frame f, IResultSink sink)
        {
            int kind = t[from].Is("CONSTRAINT") ? from + 2 : from;
            string name = kind > from ? t[from + 1].Text : null;
            string kept = this.Scalar("SELECT definition FROM __definitions WHERE type = 'U' AND name = @p0", table) as string;
            string sqlite = this.Scalar("SELECT sql FROM sqlite_master WHERE type = 'table' AND name = @p0 COLLATE NOCASE", table) as string;
            if (kind >= t.Count || t[kind].Is("PRIMARY") || sqlite == null)
            {
                return;
            }
            if (t[kind].Is("UNIQUE"))
            {
                int open = t.FindIndex(kind, k => k.IsSymbol("("));
                name = name ?? "UQ__" + table + "__" + Guid.NewGuid().ToString("N").Substring(0, 8);
                this.RunSql("CREATE UNIQUE INDEX " + TSql.Quote(name) + " ON " + TSql.Quote(table) + " " + TSql.ToSqlite(t, open, TSql.Close(t, open), f, null),
                    new HashSet<string>(), f, sink, 0, null);
            }
            else
            {
                string constraint = TSql.ToSqlite(t, from, t.Count, f, null);
                long version = Convert.ToInt64(this.Scalar("PRAGMA schema_version"));
                this.NonQuery("PRAGMA writable_schema = ON");
                try
                {
                    this.NonQuery("UPDATE sqlite_master SET sql = @p0 WHERE type = 'table' AND name = @p1 COLLATE NOCASE",
                        sqlite.Substring(0, sqlite.LastIndexOf(')')) + ", " + constraint + ")", table);
                    this.NonQuery("PRAGMA schema_version = " + (version + 1));
                }
                finally
                {
                    this.NonQuery("PRAGMA writable_schema = OFF");
                }
            }
            if (kept != null)
            {
                List<Token> k = TSql.Tokenize(kept);
                int end = TSql.Close(k, k.FindIndex(x => x.IsSymbol("("))) - 1;
                this.Keep("U", table, kept.Substring(0, k[end].Pos).TrimEnd() + ",\n    " + Text(s).Substring(t[from].Pos - t[0].Pos) + "\n" + kept.Substring(k[end].Pos));
            }
        }

        private void Drop(List<Token> t, Frame f, IResultSink sink)
        {
            Token what = t.Count > 1 ? t[1] : t[0];
            bool ifExists = t.Count > 3 && t[2].Is("IF") && t[3].Is("EXISTS");
            int i = ifExists ? 4 : 2;
            if (what.Is("DATABASE"))
            {
                this.DropDatabase(TSql.ReadName(t, ref i), ifExists);
            }
            else if (what.Is("PROC") || what.Is("PROCEDURE"))
            {
                do
                {
                    string name = TSql.ReadName(t, ref i);
                    if (this.NonQuery("DELETE FROM __procedures WHERE name = @p0", name) == 0 && !ifExists)
                    {
                        throw new SqlError("Cannot drop the procedure '" + name + "', because it does not exist or you do not have permission.", 3701);
                    }
                }
                while (i < t.Count && t[i++].IsSymbol(","));
            }
            else if (what.Is("FUNCTION") || what.Is("TRIGGER") || what.Is("ASSEMBLY"))
            {
                string name = TSql.ReadName(t, ref i);
                string type = what.Is("FUNCTION") ? "FN" : what.Is("TRIGGER") ? "TR" : "AS";
                if (this.NonQuery("DELETE FROM __definitions WHERE type = @p0 AND name = @p1", type, name) == 0 && !ifExists)
                {
                    throw new SqlError("Cannot drop the " + what.Text.ToLowerInvariant() + " '" + name + "', because it does not exist or you do not have permission.", 3701);
                }
            }
            else if (what.Is("INDEX"))
            {
                // DROP INDEX table.index and DROP INDEX index ON table: SQLite names the index alone.
                string name = TSql.ReadName(t, ref i);
                this.RunSql("DROP INDEX " + (ifExists ? "IF EXISTS " : "") + TSql.Quote(name), new HashSet<string>(), f, sink, 0, null);
            }
            else
            {
                this.Query(t, f, sink, 0);
                if (what.Is("VIEW"))
                {
                    // The indexes kept of a view go with it.
                    string view = TSql.ReadName(t, ref i);
                    var indexes = new List<string>();
                    using (SqliteCommand command = this.Command("SELECT name, definition FROM __definitions WHERE type = 'IX'", new object[0]))
                    using (SqliteDataReader reader = command.ExecuteReader())
                    {
                        while (reader.Read())
                        {
                            List<Token> k = TSql.Tokenize(reader.GetString(1));
                            int on = k.FindIndex(x => x.Is("ON")) + 1;
                            if (on > 0 && string.Equals(TSql.ReadName(k, ref on), view, StringComparison.OrdinalIgnoreCase))
                            {
                                indexes.Add(reader.GetString(0));
                            }
                        }
                    }
                    indexes.ForEach(name => this.NonQuery("DELETE FROM __definitions WHERE type = 'IX' AND name = @p0", name));
                }
            }
        }

        /// <summary>
        /// The view that CREATE INDEX ... ON names at on, or null when it names a table.
        /// </summary>
        private string ViewIndexed(List<Token> t, int on)
        {
            string name = TSql.ReadName(t, ref on);
            return this.Scalar("SELECT name FROM sqlite_master WHERE type = 'view' AND name = @p0 COLLATE NOCASE", name) as string;
        }

        /// <summary>
        /// Keeps the T-SQL definition of a table, index, view or function.
        /// </summary>
        private void Keep(string type, string name, string definition)
        {
            this.NonQuery("INSERT OR REPLACE INTO __definitions (type, name, definition) VALUES (@p0, @p1, @p2)", type, name, definition);
        }

        /// <summary>
        /// The source text of a statement, from its first token to the end of its last.
        /// </summary>
        private static string Text(Statement s)
        {
            Token last = s.Tokens[s.Tokens.Count - 1];
            List<Token> rest = TSql.Tokenize(s.Source.Substring(last.Pos));
            int end = rest.Count > 1 ? last.Pos + rest[1].Pos : s.Source.Length;
            return s.Source.Substring(s.Tokens[0].Pos, end - s.Tokens[0].Pos).Trim();
        }

        /// <summary>
        /// EXEC [@status =] procedure [[@name =] value [OUTPUT]], ...
        /// </summary>
        private void Exec(List<Token> t, Frame f, IResultSink sink)
        {
            int i = 1;
            string status = null;
            if (i + 1 < t.Count && t[i].Kind == TokenKind.Variable && t[i + 1].IsSymbol("="))
            {
                status = t[i].Text;
                i += 2;
            }
            if (i < t.Count && t[i].IsSymbol("("))
            {
                throw new SqlError("The SQL Server stand-in does not run EXEC of a string.", 156);
            }
            string name = TSql.ReadName(t, ref i);
            var args = new List<ProcArg>();
            foreach (int[] part in TSql.Split(t, i, t.Count))
            {
                int a = part[0];
                int b = part[1];
                var arg = new ProcArg();
                if (b - a > 2 && t[a].Kind == TokenKind.Variable && t[a + 1].IsSymbol("="))
                {
                    arg.Name = t[a].Text;
                    a += 2;
                }
                if (b - a > 1 && (t[b - 1].Is("OUTPUT") || t[b - 1].Is("OUT")))
                {
                    arg.Output = true;
                    b--;
                }
                if (b - a == 1 && t[a].Is("DEFAULT"))
                {
                    continue;
                }
                if (b - a == 1 && t[a].Kind == TokenKind.Variable && f.Vars.ContainsKey(t[a].Text))
                {
                    arg.Value = f.Vars[t[a].Text].Value;
                    arg.Type = f.Vars[t[a].Text].Type;
                    arg.Target = arg.Output ? t[a].Text : null;
                }
                else
                {
                    arg.Value = this.Eval(t, a, b, f);
                }
                args.Add(arg);
            }

            int result = this.Call(name, args, sink);
            foreach (ProcArg arg in args)
            {
                if (arg.Target != null)
                {
                    f.Set(arg.Target, arg.Value);
                }
            }
            if (status != null)
            {
                f.Set(status, result);
            }
        }

        /// <summary>
        /// Reads a procedure's header (CREATE PROCEDURE name [(] parameters [)] [WITH ...] AS) and
        /// returns its parameters; body is set to the first token after AS.
        /// </summary>
        private static List<Declaration> Header(List<Token> t, out int body)
        {
            int i = t.Count > 2 && t[1].Is("OR") ? 4 : 2;
            TSql.ReadName(t, ref i);
            int start = i < t.Count && t[i].IsSymbol("(") ? i + 1 : i;
            int depth = 0;
            for (body = start; body < t.Count; body++)
            {
                depth += t[body].IsSymbol("(") ? 1 : t[body].IsSymbol(")") ? -1 : 0;
                if (depth <= 0 && t[body].Is("AS") && t[body - 1].Kind != TokenKind.Variable && !t[body - 1].Is("EXECUTE") && !t[body - 1].Is("EXEC"))
                {
                    break;
                }
            }
            if (body >= t.Count)
            {
                throw new SqlError("Incorrect syntax: the procedure has no AS.", 156);
            }
            int with = t.FindIndex(start, body - start, k => k.Is("WITH"));
            int end = with >= 0 ? with : body;
            if (start > i && end > start && t[end - 1].IsSymbol(")"))
            {
                end--;
            }
            body++;
            return Declarations(t, start, end);
        }

        private static List<Declaration> Declarations(List<Token> t, int from, int to)
        {
            var list = new List<Declaration>();
            foreach (int[] part in TSql.Split(t, from, to))
            {
                int i = part[0];
                if (t[i].Kind != TokenKind.Variable || i + 1 >= part[1])
                {
                    throw new SqlError("Incorrect syntax near '" + t[i].Text + "'.", 102);
                }
                var d = new Declaration { Name = t[i++].Text };
                if (t[i].Is("AS"))
                {
                    i++;
                }
                string type = TSql.ReadType(t, ref i);
                d.Type = SqlType.Parse(type);
                if (d.Type == null)
                {
                    throw new SqlError("Cannot find data type " + type + ".", 2715);
                }
                if (i < part[1] && t[i].Is("VARYING"))
                {
                    i++;
                }
                if (i < part[1] && t[i].IsSymbol("="))
                {
                    int start = ++i;
                    while (i < part[1] && !t[i].Is("OUT") && !t[i].Is("OUTPUT") && !t[i].Is("READONLY"))
                    {
                        i++;
                    }
                    d.Default = t.GetRange(start, i - start);
                }
                d.Output = i < part[1] && (t[i].Is("OUT") || t[i].Is("OUTPUT"));
                list.Add(d);
            }
            return list;
        }

        #endregion

        #region Running SQL on SQLite

        /// <summary>
        /// Rewrites a statement into SQLite and runs it; command is the TDS command code reported
        /// with its row count (0 for one that reports none).
        /// </summary>
        private void Query(List<Token> t, Frame f, IResultSink sink, byte command)
        {
            var vars = new HashSet<string>();
            string sql = TSql.ToSqlite(t, 0, t.Count, f, vars);
            this.RunSql(sql, vars, f, sink, command, command == Select ? SelectList(t, f) : null);
        }

        private void RunSql(string sql, ISet<string> vars, Frame f, IResultSink sink, byte command, List<SelectItem> items)
        {
            try
            {
                using (SqliteCommand cmd = this.Command(sql, vars, f))
                using (SqliteDataReader reader = cmd.ExecuteReader())
                {
                    if (reader.FieldCount == 0)
                    {
                        sink.Done(command, reader.RecordsAffected, command != 0 && !_NoCount);
                        return;
                    }

                    var columns = new List<Column>();
                    for (int i = 0; i < reader.FieldCount; i++)
                    {
                        columns.Add(new Column { Name = reader.GetName(i), Type = SqlType.Parse(reader.GetDataTypeName(i)) });
                    }
                    var rows = new List<object[]>();
                    while (reader.Read())
                    {
                        var row = new object[columns.Count];
                        for (int i = 0; i < row.Length; i++)
                        {
                            row[i] = reader.IsDBNull(i) ? null : reader.GetValue(i);
                        }
                        rows.Add(row);
                    }
                    for (int i = 0; i < columns.Count; i++)
                    {
                        if (items != null && items.Count == columns.Count)
                        {
                            columns[i].Name = items[i].Unnamed ? "" : columns[i].Name;
                            columns[i].Type = columns[i].Type ?? items[i].Type;
                        }
                        columns[i].Type = columns[i].Type ?? SqlType.Infer(rows, i);
                        foreach (object[] row in rows)
                        {
                            row[i] = columns[i].Type.Coerce(row[i]);
                        }
                    }
                    sink.Rows(columns, rows);
                    sink.Done(Select, rows.Count, !_NoCount);
                }
            }
            catch (SqliteException e)
            {
                throw new SqlError(Message(e));
            }
        }

        /// <summary>
        /// SELECT @a = expression, ... [FROM ...]: the variables take the values of the last row.
        /// </summary>
        private void Assign(List<Token> t, int start, Frame f)
        {
            int end = ListEnd(t, start);
            var vars = new HashSet<string>();
            var targets = new List<string>();
            var values = new List<string>();
            foreach (int[] item in TSql.Split(t, start, end))
            {
                if (t[item[0]].Kind != TokenKind.Variable || item[1] - item[0] < 3 || !t[item[0] + 1].IsSymbol("="))
                {
                    throw new SqlError("A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.", 141);
                }
                targets.Add(t[item[0]].Text);
                values.Add(TSql.ToSqlite(t, item[0] + 2, item[1], f, vars));
            }
            string top = start > 2 && t[start - 1].Kind == TokenKind.Number ? " LIMIT " + t[start - 1].Text : "";
            string sql = "SELECT " + string.Join(", ", values) + " " + TSql.ToSqlite(t, end, t.Count, f, vars) + top;
            try
            {
                using (SqliteCommand cmd = this.Command(sql, vars, f))
                using (SqliteDataReader reader = cmd.ExecuteReader())
                {
                    while (reader.Read())
                    {
                        for (int i = 0; i < targets.Count; i++)
                        {
                            f.Set(targets[i], reader.IsDBNull(i) ? null : reader.GetValue(i));
                        }
                    }
                }
            }
            catch (SqliteException e)
            {
                throw new SqlError(Message(e));
            }
        }

        /// <summary>
        /// Where the select list starts, after DISTINCT, ALL and TOP n.
        /// </summary>
        private static int ListStart(List<Token> t)
        {
            int i = 1;
            if (i < t.Count && (t[i].Is("DISTINCT") || t[i].Is("ALL")))
            {
                i++;
            }
            if (i + 1 < t.Count && t[i].Is("TOP"))
            {
                i = t[i + 1].IsSymbol("(") ? TSql.Close(t, i + 1) : i + 2;
            }
            return i;
        }

        private static int ListEnd(List<Token> t, int start)
        {
            int depth = 0;
            for (int i = start; i < t.Count; i++)
            {
                depth += t[i].IsSymbol("(") ? 1 : t[i].IsSymbol(")") ? -1 : 0;
                string u = t[i].Kind == TokenKind.Word ? t[i].Text.ToUpperInvariant() : "";
                if (depth == 0 && (u == "FROM" || u == "INTO" || u == "WHERE" || u == "GROUP" || u == "ORDER" || u == "HAVING" || u == "UNION" || u == "EXCEPT" || u == "INTERSECT" || u == "OPTION" || u == "FOR"))
                {
                    return i;
                }
            }
            return t.Count;
        }

        /// <summary>
        /// Reads the select list of a SELECT: which columns are expressions without an alias,
        /// and the types of a variable, SCOPE_IDENTITY(), GETDATE() and COUNT(...). Null when it
        /// holds a *.
        /// </summary>
        private static List<SelectItem> SelectList(List<Token> t, Frame f)
        {
            int start = ListStart(t);
            var list = new List<SelectItem>();
            foreach (int[] item in TSql.Split(t, start, ListEnd(t, start)))
            {
                int a = item[0];
                int b = item[1];
                Token last = t[b - 1];
                if (last.IsSymbol("*"))
                {
                    return null;
                }
                Token before = b - a > 1 ? t[b - 2] : null;
                bool aliased = before != null && (last.Kind == TokenKind.Quoted || last.Kind == TokenKind.String || (last.Kind == TokenKind.Word && !last.Is("END") && !last.Is("NULL")))
                    && (before.Kind != TokenKind.Symbol || before.IsSymbol(")"));
                bool column = (b - a == 1 && (last.Kind == TokenKind.Quoted || (last.Kind == TokenKind.Word && !last.Is("NULL")))) || (b - a == 3 && t[a + 1].IsSymbol("."));
                int end = aliased ? (before.Is("AS") ? b - 2 : b - 1) : b;
                var entry = new SelectItem { Unnamed = !aliased && !column };
                string call = end - a == 3 && t[a + 1].IsSymbol("(") && t[a + 2].IsSymbol(")") ? t[a].Text.ToUpperInvariant() : "";
                Variable v;
                if (end - a == 1 && t[a].Kind == TokenKind.Variable && f.Vars.TryGetValue(t[a].Text, out v))
                {
                    entry.Type = v.Type;
                }
                else if (call == "SCOPE_IDENTITY" || (end - a == 1 && t[a].Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase)))
                {
                    entry.Type = new SqlType(TypeKind.Decimal, 17, 38, 0);
                }
                else if (call == "GETDATE" || call == "GETUTCDATE" || (end - a == 1 && t[a].Is("CURRENT_TIMESTAMP")))
                {
                    entry.Type = new SqlType(TypeKind.DateTime, 8);
                }
                else if (t[a].Is("COUNT") && end - a > 2 && t[a + 1].IsSymbol("(") && TSql.Close(t, a + 1) == end)
                {
                    entry.Type = new SqlType(TypeKind.Int, 4);
                }
                list.Add(entry);
            }
            return list;
        }

        private object Eval(List<Token> t, int from, int to, Frame f)
        {
            if (to - from == 1 && t[from].Kind == TokenKind.Variable && !t[from].Text.StartsWith("@@", StringComparison.Ordinal))
            {
                Variable v;
                if (!f.Vars.TryGetValue(t[from].Text, out v))
                {
                    throw new SqlError("Must declare the scalar variable \"" + t[from].Text + "\".", 137);
                }
                return v.Value;
            }
            var vars = new HashSet<string>();
            return this.Scalar("SELECT " + TSql.ToSqlite(t, from, to, f, vars), vars, f);
        }

        private object Scalar(string sql, ISet<string> vars, Frame f)
        {
            try
            {
                using (SqliteCommand cmd = this.Command(sql, vars, f))
                {
                    object value = cmd.ExecuteScalar();
                    return value is DBNull ? null : value;
                }
            }
            catch (SqliteException e)
            {
                throw new SqlError(Message(e));
            }
        }

        /// <summary>
        /// Runs the stand-in's own SQL (on __procedures and the like) with the values as @p0, @p1 ...
        /// </summary>
        private object Scalar(string sql, params object[] values)
        {
            using (SqliteCommand cmd = this.Command(sql, values))
            {
                return cmd.ExecuteScalar();
            }
        }

        private int NonQuery(string sql, params object[] values)
        {
            try
            {
                using (SqliteCommand cmd = this.Command(sql, values))
                {
                    return cmd.ExecuteNonQuery();
                }
            }
            catch (SqliteException e)
            {
                throw new SqlError(Message(e));
            }
        }

        private SqliteCommand Command(string sql, object[] values)
        {
            var cmd = new SqliteCommand(sql, this.Connection);
            for (int i = 0; i < values.Length; i++)
            {
                cmd.Parameters.AddWithValue("@p" + i, values[i]);
            }
            return cmd;
        }

        private SqliteCommand Command(string sql, ISet<string> vars, Frame f)
        {
            var cmd = new SqliteCommand(sql, this.Connection);
            foreach (string name in vars)
            {
                Variable v;
                if (!f.Vars.TryGetValue(name, out v))
                {
                    throw new SqlError("Must declare the scalar variable \"" + name + "\".", 137);
                }
                cmd.Parameters.AddWithValue(name, SqlType.ToSqlite(v.Value));
            }
            return cmd;
        }

        /// <summary>
        /// SQLite's own words for an error, without the "SQLite error" line.
        /// </summary>
        private static string Message(SqliteException e)
        {
            string message = e.Message.Trim();
            return message.Substring(message.LastIndexOf('\n') + 1);
        }

        #endregion
    }
}
