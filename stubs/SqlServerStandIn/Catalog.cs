// SQL Server stand-in (stands in for Microsoft SQL Server; see Program.cs): the sys catalog views
// that SMO reads (stubs/Smo). A statement that names one gets it as a temporary table of the same
// name, filled for that statement from SQLite's own catalog (sqlite_master, table_info, the
// database file) and the T-SQL definitions the stand-in keeps of its tables, indexes, views,
// functions, procedures, triggers and assemblies (for what SQLite drops: identity, constraint
// names, clustering, index options, default text and module text). Every object is in schema dbo and file group PRIMARY,
// the one data file being the database's SQLite file.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace SqlServerStandIn
{
    /// <summary>
    /// Each view served has only the columns listed in Views, fewer than SQL Server's view of that
    /// name has, so a query that names another column of it fails in SQLite instead of returning a
    /// value.
    /// </summary>
    internal sealed class Catalog
    {
        /// <summary>
        /// The views served, each with its columns as SQL Server names and types them.
        /// </summary>
        private static readonly Dictionary<string, string> Views = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "databases", "name nvarchar(128), database_id int" },
            { "schemas", "schema_id int, name nvarchar(128)" },
            { "objects", "object_id int, name nvarchar(128), schema_id int, parent_object_id int, type char(2), is_ms_shipped bit" },
            { "sql_modules", "object_id int, definition nvarchar, uses_ansi_nulls bit, uses_quoted_identifier bit" },
            { "types", "name nvarchar(128), system_type_id tinyint, user_type_id int, max_length smallint, precision tinyint, scale tinyint, is_user_defined bit" },
            { "columns", "object_id int, column_id int, name nvarchar(128), system_type_id tinyint, user_type_id int, max_length smallint, precision tinyint, scale tinyint, is_nullable bit, is_identity bit, default_object_id int" },
            { "identity_columns", "object_id int, column_id int, name nvarchar(128), seed_value bigint, increment_value bigint" },
            { "default_constraints", "object_id int, name nvarchar(128), parent_object_id int, parent_column_id int, definition nvarchar" },
            { "extended_properties", "class tinyint, major_id int, minor_id int, name nvarchar(128), value nvarchar" },
            { "indexes", "object_id int, index_id int, name nvarchar(128), type tinyint, is_unique bit, data_space_id int, ignore_dup_key bit, is_primary_key bit, is_unique_constraint bit, fill_factor tinyint, is_padded bit" },
            { "index_columns", "object_id int, index_id int, index_column_id int, column_id int, key_ordinal tinyint, is_descending_key bit, is_included_column bit" },
            { "foreign_keys", "object_id int, name nvarchar(128), parent_object_id int, referenced_object_id int, delete_referential_action tinyint, update_referential_action tinyint, is_disabled bit, is_not_trusted bit, is_not_for_replication bit" },
            { "foreign_key_columns", "constraint_object_id int, constraint_column_id int, parent_object_id int, parent_column_id int, referenced_object_id int, referenced_column_id int" },
            { "filegroups", "name nvarchar(128), data_space_id int, is_default bit, is_read_only bit" },
            { "database_files", "file_id int, name nvarchar(128), physical_name nvarchar(260), type tinyint, data_space_id int, size int, max_size int, growth int, is_percent_growth bit" },
            { "assemblies", "name nvarchar(128), assembly_id int, permission_set tinyint, permission_set_desc nvarchar(60), is_visible bit" }
        };

        /// <summary>
        /// The system types the stand-in knows: name, system_type_id, max_length, precision, scale
        /// (sysname is nvarchar(128) under its own user_type_id 256).
        /// </summary>
        private static readonly object[][] Types =
        {
            new object[] { "image", 34, 16, 0, 0 }, new object[] { "text", 35, 16, 0, 0 }, new object[] { "uniqueidentifier", 36, 16, 0, 0 },
            new object[] { "date", 40, 3, 10, 0 }, new object[] { "datetime2", 42, 8, 27, 7 }, new object[] { "tinyint", 48, 1, 3, 0 },
            new object[] { "smallint", 52, 2, 5, 0 }, new object[] { "int", 56, 4, 10, 0 }, new object[] { "smalldatetime", 58, 4, 16, 0 },
            new object[] { "real", 59, 4, 24, 0 }, new object[] { "money", 60, 8, 19, 4 }, new object[] { "datetime", 61, 8, 23, 3 },
            new object[] { "float", 62, 8, 53, 0 }, new object[] { "sql_variant", 98, 8016, 0, 0 }, new object[] { "ntext", 99, 16, 0, 0 },
            new object[] { "bit", 104, 1, 1, 0 }, new object[] { "decimal", 106, 17, 38, 38 }, new object[] { "numeric", 108, 17, 38, 38 },
            new object[] { "smallmoney", 122, 4, 10, 4 }, new object[] { "bigint", 127, 8, 19, 0 }, new object[] { "varbinary", 165, 8000, 0, 0 },
            new object[] { "varchar", 167, 8000, 0, 0 }, new object[] { "binary", 173, 8000, 0, 0 }, new object[] { "char", 175, 8000, 0, 0 },
            new object[] { "timestamp", 189, 8, 0, 0 }, new object[] { "nvarchar", 231, 8000, 0, 0 }, new object[] { "nchar", 239, 8000, 0, 0 },
            new object[] { "xml", 241, -1, 0, 0 }, new object[] { "sysname", 231, 256, 0, 0 }
        };

        #region Definitions read from T-SQL

        private sealed class ColumnDef
        {
            public string Type;
            public bool Identity;
            public long Seed = 1;
            public long Increment = 1;
            public string Default;
            public string DefaultName;
        }

        /// <summary>A primary key, unique constraint or index.</summary>
        private sealed class KeyDef
        {
            public string Name;
            public string Table;
            public bool Primary;
            public bool Constraint;
            public bool Unique;
            public bool? Clustered;
            public readonly List<string> Columns = new List<string>();
            public readonly List<bool> Descending = new List<bool>();
            public int FillFactor;
            public bool PadIndex;
            public bool IgnoreDupKey;
        }

        private sealed class ForeignKeyDef
        {
            public string Name;
            public List<string> Columns;
            public string RefTable;
            public List<string> RefColumns = new List<string>();
            public int OnDelete;
            public int OnUpdate;
            public bool NotForReplication;
        }

        private sealed class TableDef
        {
            public readonly Dictionary<string, ColumnDef> Columns = new Dictionary<string, ColumnDef>(StringComparer.OrdinalIgnoreCase);
            public readonly List<KeyDef> Keys = new List<KeyDef>();
            public readonly List<ForeignKeyDef> ForeignKeys = new List<ForeignKeyDef>();
        }

        /// <summary>
        /// Reads CREATE TABLE name (columns and table constraints).
        /// </summary>
        private static TableDef ParseTable(string sql)
        {
            var def = new TableDef();
            List<Token> t = TSql.Tokenize(sql);
            int open = t.FindIndex(k => k.IsSymbol("("));
            if (open < 0)
            {
                return def;
            }
            foreach (int[] item in TSql.Split(t, open + 1, TSql.Close(t, open) - 1))
            {
                int i = item[0];
                int end = item[1];
                string constraint = null;
                if (t[i].Is("CONSTRAINT") && i + 2 < end)
                {
                    constraint = t[i + 1].Text;
                    i += 2;
                }
                if (t[i].Is("PRIMARY") || t[i].Is("UNIQUE"))
                {
                    def.Keys.Add(ReadKey(t, ref i, end, constraint, null));
                }
                else if (t[i].Is("FOREIGN") && i + 2 < end)
                {
                    i += 2;
                    var columns = new List<string>();
                    ReadColumns(t, ref i, columns, null);
                    def.ForeignKeys.Add(ReadReferences(t, ref i, end, constraint, columns));
                }
                else if (!t[i].Is("CHECK") && !t[i].Is("INDEX") && i + 1 < end)
                {
                    ReadColumn(sql, t, i, end, def);
                }
            }
            return def;
        }

        /// <summary>
        /// Reads one column definition: name, type, IDENTITY, DEFAULT and column constraints.
        /// </summary>
        private static void ReadColumn(string sql, List<Token> t, int i, int end, TableDef def)
        {
            string name = t[i++].Text;
            var column = new ColumnDef { Type = TSql.ReadType(t, ref i) };
            def.Columns[name] = column;
            string constraint = null;
            while (i < end)
            {
                if (t[i].Is("IDENTITY"))
                {
                    column.Identity = true;
                    i++;
                    if (i < end && t[i].IsSymbol("("))
                    {
                        int close = TSql.Close(t, i);
                        List<int[]> args = TSql.Split(t, i + 1, close - 1);
                        column.Seed = Number(t, args[0]);
                        column.Increment = args.Count > 1 ? Number(t, args[1]) : 1;
                        i = close;
                    }
                }
                else if (t[i].Is("DEFAULT"))
                {
                    int start = ++i;
                    int depth = 0;
                    while (i < end && (depth > 0 || !(t[i].Is("NOT") || t[i].Is("NULL") || t[i].Is("PRIMARY") || t[i].Is("UNIQUE") || t[i].Is("CONSTRAINT")
                        || t[i].Is("REFERENCES") || t[i].Is("CHECK") || t[i].Is("COLLATE") || t[i].Is("IDENTITY"))))
                    {
                        depth += t[i].IsSymbol("(") ? 1 : t[i].IsSymbol(")") ? -1 : 0;
                        i++;
                    }
                    column.Default = sql.Substring(t[start].Pos, t[i].Pos - t[start].Pos).Trim();
                    column.DefaultName = constraint;
                    constraint = null;
                }
                else if (t[i].Is("CONSTRAINT") && i + 1 < end)
                {
                    constraint = t[i + 1].Text;
                    i += 2;
                }
                else if (t[i].Is("PRIMARY") || t[i].Is("UNIQUE"))
                {
                    def.Keys.Add(ReadKey(t, ref i, end, constraint, name));
                    constraint = null;
                }
                else if (t[i].Is("REFERENCES"))
                {
                    def.ForeignKeys.Add(ReadReferences(t, ref i, end, constraint, new List<string> { name }));
                    constraint = null;
                }
                else
                {
                    i++;
                }
            }
        }

        private static long Number(List<Token> t, int[] part)
        {
            string text = "";
            for (int i = part[0]; i < part[1]; i++)
            {
                text += t[i].Text;
            }
            return long.Parse(text, CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Reads PRIMARY KEY or UNIQUE [CLUSTERED | NONCLUSTERED] [(columns)] [WITH (options)]; a
        /// column constraint names its column.
        /// </summary>
        private static KeyDef ReadKey(List<Token> t, ref int i, int end, string name, string column)
        {
            var key = new KeyDef { Name = name, Constraint = true, Unique = true, Primary = t[i].Is("PRIMARY") };
            i += key.Primary ? 2 : 1;
            key.Clustered = ReadClustered(t, ref i);
            if (column != null)
            {
                key.Columns.Add(column);
                key.Descending.Add(false);
            }
            else
            {
                ReadColumns(t, ref i, key.Columns, key.Descending);
            }
            ReadOptions(t, i, end, key);
            return key;
        }

        private static bool? ReadClustered(List<Token> t, ref int i)
        {
            if (i < t.Count && (t[i].Is("CLUSTERED") || t[i].Is("NONCLUSTERED")))
            {
                return t[i++].Is("CLUSTERED");
            }
            return null;
        }

        /// <summary>
        /// Reads (column [ASC | DESC], ...) at i, if there is one.
        /// </summary>
        private static void ReadColumns(List<Token> t, ref int i, List<string> columns, List<bool> descending)
        {
            if (i >= t.Count || !t[i].IsSymbol("("))
            {
                return;
            }
            int close = TSql.Close(t, i);
            foreach (int[] part in TSql.Split(t, i + 1, close - 1))
            {
                columns.Add(t[part[0]].Text);
                if (descending != null)
                {
                    descending.Add(t[part[1] - 1].Is("DESC"));
                }
            }
            i = close;
        }

        /// <summary>
        /// Reads FILLFACTOR, PAD_INDEX and IGNORE_DUP_KEY from WITH (...) or WITH FILLFACTOR = n.
        /// </summary>
        private static void ReadOptions(List<Token> t, int from, int to, KeyDef key)
        {
            for (int i = from; i + 2 < to; i++)
            {
                if (!t[i + 1].IsSymbol("="))
                {
                    continue;
                }
                if (t[i].Is("FILLFACTOR"))
                {
                    key.FillFactor = int.Parse(t[i + 2].Text, CultureInfo.InvariantCulture);
                }
                else if (t[i].Is("PAD_INDEX"))
                {
                    key.PadIndex = t[i + 2].Is("ON");
                }
                else if (t[i].Is("IGNORE_DUP_KEY"))
                {
                    key.IgnoreDupKey = t[i + 2].Is("ON");
                }
            }
        }

        /// <summary>
        /// Reads REFERENCES table [(columns)] [ON DELETE action] [ON UPDATE action] [NOT FOR REPLICATION].
        /// </summary>
        private static ForeignKeyDef ReadReferences(List<Token> t, ref int i, int end, string name, List<string> columns)
        {
            var key = new ForeignKeyDef { Name = name, Columns = columns };
            if (i < end && t[i].Is("REFERENCES"))
            {
                i++;
                key.RefTable = TSql.ReadName(t, ref i);
                ReadColumns(t, ref i, key.RefColumns, null);
            }
            for (; i + 1 < end; i++)
            {
                if (t[i].Is("ON") && (t[i + 1].Is("DELETE") || t[i + 1].Is("UPDATE")) && i + 2 < end)
                {
                    Token action = t[i + 2];
                    int value = action.Is("CASCADE") ? 1 : action.Is("SET") && i + 3 < end ? (t[i + 3].Is("NULL") ? 2 : 3) : 0;
                    if (t[i + 1].Is("DELETE"))
                    {
                        key.OnDelete = value;
                    }
                    else
                    {
                        key.OnUpdate = value;
                    }
                }
                else if (t[i].Is("NOT") && t[i + 1].Is("FOR"))
                {
                    key.NotForReplication = true;
                }
                else if (t[i].Is("CONSTRAINT") || t[i].Is("PRIMARY") || t[i].Is("UNIQUE") || t[i].Is("DEFAULT") || t[i].Is("CHECK"))
                {
                    break;
                }
            }
            return key;
        }

        /// <summary>
        /// Reads CREATE [UNIQUE] [CLUSTERED | NONCLUSTERED] INDEX name ON table (columns) [WITH (options)].
        /// </summary>
        private static KeyDef ParseIndex(string sql)
        {
            List<Token> t = TSql.Tokenize(sql);
            int i = 1;
            var key = new KeyDef();
            key.Unique = t[i].Is("UNIQUE");
            i += key.Unique ? 1 : 0;
            key.Clustered = ReadClustered(t, ref i);
            i++;
            key.Name = TSql.ReadName(t, ref i);
            i++;
            key.Table = TSql.ReadName(t, ref i);
            ReadColumns(t, ref i, key.Columns, key.Descending);
            ReadOptions(t, i, t.Count, key);
            return key;
        }

        #endregion

        private readonly Dictionary<string, List<object[]>> _Rows = new Dictionary<string, List<object[]>>(StringComparer.OrdinalIgnoreCase);
        private readonly SqliteConnection _Connection;

        /// <summary>
        /// Replaces each sys.view that the statement names by the temporary table of that name,
        /// filled from the current database.
        /// </summary>
        public static void Prepare(List<Token> t, Func<SqliteConnection> connection, string folder, string database)
        {
            var named = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            for (int i = 0; i + 2 < t.Count; i++)
            {
                if (t[i].IsName("sys") && t[i + 1].IsSymbol(".") && (t[i + 2].Kind == TokenKind.Word || t[i + 2].Kind == TokenKind.Quoted) && Views.ContainsKey(t[i + 2].Text))
                {
                    string view = "sys." + t[i + 2].Text.ToLowerInvariant();
                    named.Add(view);
                    t[i] = new Token { Kind = TokenKind.Quoted, Text = view, Pos = t[i].Pos };
                    t.RemoveRange(i + 1, 2);
                }
            }
            if (named.Count > 0)
            {
                new Catalog(connection(), folder, database).Fill(named);
            }
        }

        private Catalog(SqliteConnection connection, string folder, string database)
        {
            _Connection = connection;
            foreach (string view in Views.Keys)
            {
                _Rows["sys." + view] = new List<object[]>();
            }

            var names = Directory.GetFiles(folder, "*.db").Select(Path.GetFileNameWithoutExtension).OrderBy(n => n.Equals("master", StringComparison.OrdinalIgnoreCase) ? "" : n.ToLowerInvariant()).ToList();
            for (int n = 0; n < names.Count; n++)
            {
                // database_id follows the sorted *.db files with master first, so master is 1 and
                // the rest count up by name; SQL Server gives master 1, tempdb 2, model 3 and msdb
                // 4, and keeps a database's id when other databases come or go.
                this.Add("databases", names[n], n + 1);
            }
            // Only dbo is listed, while SQL Server's sys.schemas also holds sys, guest,
            // INFORMATION_SCHEMA and the fixed database role schemas.
            this.Add("schemas", 1, "dbo");
            string file = Path.GetFullPath(Path.Combine(folder, database + ".db"));
            this.Add("filegroups", "PRIMARY", 1, true, new FileInfo(file).IsReadOnly);
            // sys.database_files gets this one data file row and no log file row (type 1), which
            // every SQL Server database has.
            long pageSize = Convert.ToInt64(this.Scalar("PRAGMA page_size"));
            long pages = Convert.ToInt64(this.Scalar("PRAGMA page_count"));
            // The file grows a SQLite page at a time, counted in SQL Server's 8 KB pages.
            this.Add("database_files", 1, database, file, 0, 1, (int)((pages * pageSize + 8191) / 8192), -1, (int)Math.Max(1, pageSize / 8192), false);
            foreach (object[] type in Types)
            {
                // Types lacks some SQL Server system types, such as time, datetimeoffset,
                // hierarchyid, geography and geometry; Columns reports a column declared with a
                // type missing from Types as sql_variant.
                this.Add("types", type[0], type[1], type[0].Equals("sysname") ? 256 : type[1], type[2], type[3], type[4], false);
            }

            this.Objects();
        }

        /// <summary>
        /// The tables, views, procedures and functions with their columns, keys and indexes.
        /// </summary>
        private void Objects()
        {
            var definitions = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            foreach (object[] row in this.Query("SELECT type, name, definition FROM __definitions"))
            {
                definitions[row[0] + ":" + row[1]] = (string)row[2];
            }
            var master = this.Query("SELECT type, name, tbl_name, sql FROM sqlite_master WHERE name NOT LIKE 'sqlite%' AND name NOT LIKE '\\_\\_%' ESCAPE '\\'");
            var tables = new Dictionary<string, TableDef>(StringComparer.OrdinalIgnoreCase);
            var columns = new Dictionary<string, List<object[]>>(StringComparer.OrdinalIgnoreCase);
            var views = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            foreach (object[] row in master.Where(r => r[0].Equals("table") || r[0].Equals("view")))
            {
                string name = (string)row[1];
                bool table = row[0].Equals("table");
                string definition;
                definitions.TryGetValue((table ? "U:" : "V:") + name, out definition);
                this.Add("objects", Id(name), name, 1, 0, table ? "U" : "V", false);
                if (!table)
                {
                    views.Add(name);
                    // uses_ansi_nulls and uses_quoted_identifier are always 1 here and in the
                    // trigger and Module rows, whereas SQL Server records the SET options in force
                    // when each module was created.
                    this.Add("sql_modules", Id(name), definition ?? (string)row[3], true, true);
                }
                TableDef def = table && definition != null ? ParseTable(definition) : new TableDef();
                tables[name] = def;
                columns[name] = this.Query("PRAGMA table_info(" + TSql.Quote(name) + ")");
                this.Columns(name, def, columns[name]);
            }
            foreach (object[] row in master.Where(r => r[0].Equals("index")))
            {
                string definition;
                TableDef def;
                if (definitions.TryGetValue("IX:" + row[1], out definition) && tables.TryGetValue((string)row[2], out def))
                {
                    def.Keys.Add(ParseIndex(definition));
                }
            }
            foreach (KeyDef key in definitions.Where(d => d.Key.StartsWith("IX:", StringComparison.Ordinal)).Select(d => ParseIndex(d.Value)).Where(k => views.Contains(k.Table)))
            {
                tables[key.Table].Keys.Add(key);
            }
            foreach (KeyValuePair<string, TableDef> table in tables.Where(d => !views.Contains(d.Key) || d.Value.Keys.Count > 0))
            {
                this.Keys(table.Key, table.Value, columns[table.Key]);
                int n = 0;
                foreach (ForeignKeyDef key in table.Value.ForeignKeys)
                {
                    TableDef target;
                    if (key.RefTable != null && tables.TryGetValue(key.RefTable, out target))
                    {
                        List<string> refColumns = key.RefColumns.Count > 0 ? key.RefColumns : target.Keys.Where(k => k.Primary).SelectMany(k => k.Columns).ToList();
                        this.ForeignKey(table.Key, key, ++n, columns[table.Key], key.RefTable, refColumns, columns[key.RefTable]);
                    }
                }
            }

            foreach (object[] row in this.Query("SELECT name, definition FROM __procedures"))
            {
                this.Module((string)row[0], "P", (string)row[1]);
            }
            foreach (KeyValuePair<string, string> function in definitions.Where(d => d.Key.StartsWith("FN:", StringComparison.Ordinal)))
            {
                List<Token> t = TSql.Tokenize(function.Value);
                int returns = t.FindIndex(k => k.Is("RETURNS"));
                Token kind = returns >= 0 && returns + 1 < t.Count ? t[returns + 1] : null;
                this.Module(function.Key.Substring(3), kind != null && kind.Is("TABLE") ? "IF" : kind != null && kind.Kind == TokenKind.Variable ? "TF" : "FN", function.Value);
            }
            this.TriggersAndAssemblies(definitions);
        }

        /// <summary>
        /// The triggers (kept, not run), each under the table its ON names, and the assemblies with
        /// the permission set they were created with.
        /// </summary>
        private void TriggersAndAssemblies(Dictionary<string, string> definitions)
        {
            foreach (KeyValuePair<string, string> definition in definitions.Where(d => d.Key.StartsWith("TR:", StringComparison.Ordinal) || d.Key.StartsWith("AS:", StringComparison.Ordinal)))
            {
                string name = definition.Key.Substring(3);
                List<Token> t = TSql.Tokenize(definition.Value);
                int i = t.FindIndex(k => k.Is("ON") || k.Is("PERMISSION_SET")) + 1;
                if (definition.Key.StartsWith("TR:", StringComparison.Ordinal))
                {
                    this.Add("objects", Id(name), name, 1, i > 0 ? Id(TSql.ReadName(t, ref i)) : 0, "TR", false);
                    this.Add("sql_modules", Id(name), definition.Value, true, true);
                }
                else
                {
                    string set = i > 0 && i + 1 < t.Count ? t[i + 1].Text.ToUpperInvariant() : "SAFE";
                    this.Add("assemblies", name, Id(name), set == "UNSAFE" ? 3 : set == "EXTERNAL_ACCESS" ? 2 : 1, set == "UNSAFE" ? "UNSAFE_ACCESS" : set == "EXTERNAL_ACCESS" ? set : "SAFE_ACCESS", true);
                }
            }
        }

        private void Module(string name, string type, string definition)
        {
            this.Add("objects", Id(name), name, 1, 0, type, false);
            this.Add("sql_modules", Id(name), definition, true, true);
        }

        /// <summary>
        /// The columns of a table or view as SQLite lists them (cid, name, type, notnull,
        /// dflt_value, pk), with the declared type, identity and default of its T-SQL definition.
        /// </summary>
        private void Columns(string table, TableDef def, List<object[]> info)
        {
            int id = Id(table);
            foreach (object[] c in info)
            {
                string name = (string)c[1];
                int columnId = Convert.ToInt32(c[0]) + 1;
                ColumnDef column;
                def.Columns.TryGetValue(name, out column);
                column = column ?? new ColumnDef { Type = c[2] as string ?? "", Default = c[4] as string };

                Match m = Regex.Match(column.Type, @"^\s*(\w+)\s*(?:\(\s*(\w+)\s*(?:,\s*(\d+)\s*)?\))?");
                string typeName = m.Groups[1].Value.ToLowerInvariant();
                typeName = typeName == "integer" ? "int" : typeName;
                object[] type = Types.FirstOrDefault(k => k[0].Equals(typeName)) ?? Types.First(k => k[0].Equals("sql_variant"));
                int length = (int)type[2];
                int precision = (int)type[3];
                int scale = (int)type[4];
                int size;
                bool sized = int.TryParse(m.Groups[2].Value, out size);
                switch ((string)type[0])
                {
                    case "char":
                    case "binary":
                    case "varchar":
                    case "varbinary":
                        // A char, varchar, nchar or nvarchar column declared without a length gets
                        // max_length -1 here for the var types, the value SQL Server keeps for
                        // (max); SQL Server gives such a column a length of one character, so
                        // varchar becomes 1 and nvarchar 2 there.
                        length = sized ? size : type[0].ToString().StartsWith("var", StringComparison.Ordinal) ? -1 : 1;
                        break;
                    case "nchar":
                    case "nvarchar":
                        length = sized ? size * 2 : type[0].Equals("nvarchar") ? -1 : 2;
                        break;
                    case "decimal":
                    case "numeric":
                        precision = sized ? size : 18;
                        scale = m.Groups[3].Success ? int.Parse(m.Groups[3].Value, CultureInfo.InvariantCulture) : 0;
                        length = precision <= 9 ? 5 : precision <= 19 ? 9 : precision <= 28 ? 13 : 17;
                        break;
                    case "float":
                        length = sized && size <= 24 ? 4 : 8;
                        precision = sized && size <= 24 ? 24 : 53;
                        break;
                }

                int defaultId = 0;
                if (column.Default != null)
                {
                    // An unnamed default is called DF__table__column here, as unnamed keys are
                    // PK__table, UQ__table__n and FK__table__ref__n below; SQL Server's generated
                    // names end in a hexadecimal suffix, so names read from it differ from these.
                    string defaultName = column.DefaultName ?? "DF__" + table + "__" + name;
                    defaultId = Id(defaultName);
                    this.Add("objects", defaultId, defaultName, 1, id, "D", false);
                    this.Add("default_constraints", defaultId, defaultName, id, columnId, "(" + column.Default + ")");
                }
                bool nullable = !column.Identity && Convert.ToInt64(c[3]) == 0 && Convert.ToInt64(c[5]) == 0;
                this.Add("columns", id, columnId, name, type[1], type[0].Equals("sysname") ? 256 : type[1], length, precision, scale, nullable, column.Identity, defaultId);
                if (column.Identity)
                {
                    this.Add("identity_columns", id, columnId, name, column.Seed, column.Increment);
                }
            }
        }

        /// <summary>
        /// The primary key, unique constraints and indexes of a table: the clustered one (an
        /// explicit CLUSTERED, else the primary key unless it says NONCLUSTERED) is index 1, a
        /// heap is index 0, and the others follow from 2.
        /// </summary>
        private void Keys(string table, TableDef def, List<object[]> info)
        {
            int id = Id(table);
            KeyDef clustered = def.Keys.FirstOrDefault(k => k.Clustered == true) ?? def.Keys.FirstOrDefault(k => k.Primary && k.Clustered == null);
            if (clustered == null)
            {
                this.Add("indexes", id, 0, null, 0, false, 1, false, false, false, 0, false);
            }
            int next = 2;
            int unnamed = 0;
            foreach (KeyDef key in def.Keys.OrderBy(k => k == clustered ? 0 : 1))
            {
                int indexId = key == clustered ? 1 : next++;
                string name = key.Name ?? (key.Primary ? "PK__" + table : "UQ__" + table + "__" + ++unnamed);
                if (key.Constraint)
                {
                    this.Add("objects", Id(name), name, 1, id, key.Primary ? "PK" : "UQ", false);
                }
                this.Add("indexes", id, indexId, name, key == clustered ? 1 : 2, key.Unique, 1, key.IgnoreDupKey, key.Primary, key.Constraint && !key.Primary, key.FillFactor, key.PadIndex);
                for (int n = 0; n < key.Columns.Count; n++)
                {
                    int columnId = ColumnId(info, key.Columns[n]);
                    if (columnId > 0)
                    {
                        // is_included_column is always 0 and ParseIndex does not read INCLUDE
                        // (...), so an index's included columns are absent here, while SQL Server
                        // lists them with key_ordinal 0.
                        this.Add("index_columns", id, indexId, n + 1, columnId, n + 1, key.Descending[n], false);
                    }
                }
            }
        }

        private void ForeignKey(string table, ForeignKeyDef key, int number, List<object[]> info, string refTable, List<string> refColumns, List<object[]> refInfo)
        {
            int id = Id(table);
            int refId = Id(refTable);
            string name = key.Name ?? "FK__" + table + "__" + refTable + "__" + number;
            int keyId = Id(name);
            this.Add("objects", keyId, name, 1, id, "F", false);
            // is_disabled and is_not_trusted are always 0 here; SQL Server sets them for a key
            // disabled with NOCHECK CONSTRAINT or added WITH NOCHECK.
            this.Add("foreign_keys", keyId, name, id, refId, key.OnDelete, key.OnUpdate, false, false, key.NotForReplication);
            for (int n = 0; n < key.Columns.Count && n < refColumns.Count; n++)
            {
                this.Add("foreign_key_columns", keyId, n + 1, id, ColumnId(info, key.Columns[n]), refId, ColumnId(refInfo, refColumns[n]));
            }
        }

        private static int ColumnId(List<object[]> info, string name)
        {
            object[] column = info.FirstOrDefault(c => string.Equals((string)c[1], name, StringComparison.OrdinalIgnoreCase));
            return column == null ? 0 : Convert.ToInt32(column[0]) + 1;
        }

        /// <summary>
        /// An object's id, computed from its name so that it is the same in every statement.
        /// </summary>
        private static int Id(string name)
        {
            // The id is a hash of the lowercased name, kept to 30 bits and raised by 1000, so a
            // name has the same id in every statement and database; SQL Server allocates object_id
            // when the object is created, and it does not follow from the name.
            uint hash = 2166136261;
            foreach (char c in name.ToLowerInvariant())
            {
                hash = (hash ^ c) * 16777619;
            }
            return (int)(hash & 0x3FFFFFFF) + 1000;
        }

        private void Add(string view, params object[] values)
        {
            _Rows["sys." + view].Add(values);
        }

        private List<object[]> Query(string sql)
        {
            var rows = new List<object[]>();
            using (var command = new SqliteCommand(sql, _Connection))
            using (SqliteDataReader reader = command.ExecuteReader())
            {
                while (reader.Read())
                {
                    var row = new object[reader.FieldCount];
                    for (int i = 0; i < row.Length; i++)
                    {
                        row[i] = reader.IsDBNull(i) ? null : reader.GetValue(i);
                    }
                    rows.Add(row);
                }
            }
            return rows;
        }

        private object Scalar(string sql)
        {
            using (var command = new SqliteCommand(sql, _Connection))
            {
                return command.ExecuteScalar();
            }
        }

        /// <summary>
        /// Creates the temporary tables of the views named and fills them; names compare without
        /// case, as in SQL Server's default collation.
        /// </summary>
        private void Fill(IEnumerable<string> views)
        {
            foreach (string view in views)
            {
                string table = TSql.Quote(view);
                // SQLite's NOCASE folds only ASCII letters, so é and É still compare as different
                // here, while SQL Server's default case-insensitive collation treats them as
                // equal.
                using (var command = new SqliteCommand("DROP TABLE IF EXISTS temp." + table + "; CREATE TEMP TABLE " + table + " (" + Regex.Replace(Views[view.Substring(4)], @"char(\(\d+\))?(?=,|$)", "$0 COLLATE NOCASE") + ")", _Connection))
                {
                    command.ExecuteNonQuery();
                }
                int count = Views[view.Substring(4)].Split(',').Length;
                string insert = "INSERT INTO temp." + table + " VALUES (" + string.Join(", ", Enumerable.Range(0, count).Select(n => "@p" + n)) + ")";
                foreach (object[] row in _Rows[view])
                {
                    using (var command = new SqliteCommand(insert, _Connection))
                    {
                        for (int n = 0; n < count; n++)
                        {
                            command.Parameters.AddWithValue("@p" + n, SqlType.ToSqlite(row[n]));
                        }
                        command.ExecuteNonQuery();
                    }
                }
            }
        }
    }
}
