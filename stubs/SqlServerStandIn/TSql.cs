// SQL Server stand-in (stands in for Microsoft SQL Server; see Program.cs): reads the T-SQL the
// suite sends (tokens, batches split at GO, statements, IF/ELSE and BEGIN/END blocks) and
// rewrites the forms it uses into SQLite.
using System;
using System.Collections.Generic;
using System.Text;
using System.Text.RegularExpressions;

namespace SqlServerStandIn
{
    internal enum TokenKind
    {
        Word,
        Quoted,
        String,
        Number,
        Variable,
        Symbol
    }

    /// <summary>
    /// One T-SQL token. Text is the name of a quoted identifier and the value of a string, and
    /// the source text otherwise; Pos is where the token starts in the source.
    /// </summary>
    internal sealed class Token
    {
        public TokenKind Kind;
        public string Text;
        public int Pos;

        /// <summary>True for a keyword or unquoted name spelled as word (any case).</summary>
        public bool Is(string word)
        {
            return this.Kind == TokenKind.Word && string.Equals(this.Text, word, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>True for a name, quoted or not, spelled as name (any case).</summary>
        public bool IsName(string name)
        {
            return (this.Kind == TokenKind.Word || this.Kind == TokenKind.Quoted) && string.Equals(this.Text, name, StringComparison.OrdinalIgnoreCase);
        }

        public bool IsSymbol(string symbol)
        {
            return this.Kind == TokenKind.Symbol && this.Text == symbol;
        }
    }

    internal enum StatementKind
    {
        Simple,
        Block,
        If
    }

    /// <summary>
    /// A parsed statement: a simple statement (Tokens), a BEGIN...END block (Body), or an IF with
    /// its condition (Tokens), Then and Else. Source is the batch text the tokens point into.
    /// </summary>
    internal sealed class Statement
    {
        public StatementKind Kind;
        public List<Token> Tokens;
        public List<Statement> Body;
        public Statement Then;
        public Statement Else;
        public string Source;
    }

    internal static class TSql
    {
        private static readonly HashSet<string> StatementStarts = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "ALTER", "DROP", "SET", "DECLARE", "IF", "ELSE",
            "BEGIN", "END", "EXEC", "EXECUTE", "USE", "PRINT", "RETURN", "TRUNCATE", "COMMIT", "ROLLBACK", "WHILE", "GRANT"
        };

        #region Tokens and batches

        /// <summary>
        /// Splits a script into batches at lines that hold only GO, as sqlcmd does.
        /// </summary>
        public static string[] SplitBatches(string script)
        {
            // Only a line holding GO alone ends a batch here, so the sqlcmd form GO followed by a
            // count is not split on and does not repeat the batch the way sqlcmd does.
            return Regex.Split(script, @"^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline | RegexOptions.IgnoreCase);
        }

        /// <summary>
        /// Splits T-SQL into tokens; white space and comments are dropped.
        /// </summary>
        public static List<Token> Tokenize(string sql)
        {
            var list = new List<Token>();
            int i = 0;
            int n = sql.Length;
            while (i < n)
            {
                char c = sql[i];
                int start = i;
                TokenKind kind;
                string text = null;
                if (char.IsWhiteSpace(c))
                {
                    i++;
                    continue;
                }
                if (c == '-' && i + 1 < n && sql[i + 1] == '-')
                {
                    while (i < n && sql[i] != '\n')
                    {
                        i++;
                    }
                    continue;
                }
                if (c == '/' && i + 1 < n && sql[i + 1] == '*')
                {
                    int end = sql.IndexOf("*/", i + 2, StringComparison.Ordinal);
                    i = end < 0 ? n : end + 2;
                    continue;
                }

                if (c == '[' || c == '"')
                {
                    kind = TokenKind.Quoted;
                    i = ReadQuoted(sql, i, c == '[' ? ']' : '"', out text);
                }
                else if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < n && sql[i + 1] == '\''))
                {
                    kind = TokenKind.String;
                    i = ReadQuoted(sql, c == '\'' ? i : i + 1, '\'', out text);
                }
                else if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(sql[i + 1])))
                {
                    kind = TokenKind.Number;
                    // Only digits and dots are read into a number, so a float literal with an
                    // exponent such as 1.5E10 is cut at the E, which then starts a word token,
                    // unlike SQL Server, which reads it as one float.
                    bool hex = c == '0' && i + 1 < n && (sql[i + 1] == 'x' || sql[i + 1] == 'X');
                    i += hex ? 2 : 1;
                    while (i < n && (hex ? Uri.IsHexDigit(sql[i]) : char.IsDigit(sql[i]) || sql[i] == '.'))
                    {
                        i++;
                    }
                }
                else if (c == '@' || c == '_' || c == '#' || char.IsLetter(c))
                {
                    kind = c == '@' ? TokenKind.Variable : TokenKind.Word;
                    i++;
                    while (i < n && (char.IsLetterOrDigit(sql[i]) || sql[i] == '_' || sql[i] == '@' || sql[i] == '#' || sql[i] == '$'))
                    {
                        i++;
                    }
                }
                else
                {
                    kind = TokenKind.Symbol;
                    string two = i + 1 < n ? sql.Substring(i, 2) : "";
                    i += two == "<=" || two == ">=" || two == "<>" || two == "!=" || two == "!<" || two == "!>" ? 2 : 1;
                }
                list.Add(new Token { Kind = kind, Text = text ?? sql.Substring(start, i - start), Pos = start });
            }
            return list;
        }

        private static int ReadQuoted(string sql, int i, char close, out string text)
        {
            var sb = new StringBuilder();
            for (int j = i + 1; j < sql.Length; j++)
            {
                if (sql[j] != close)
                {
                    sb.Append(sql[j]);
                }
                else if (j + 1 < sql.Length && sql[j + 1] == close)
                {
                    sb.Append(close);
                    j++;
                }
                else
                {
                    text = sb.ToString();
                    return j + 1;
                }
            }
            throw new SqlError("Unclosed quotation mark after the character string '" + sb + "'.", 105);
        }

        #endregion

        #region Statements

        /// <summary>
        /// Parses the tokens of one batch into statements.
        /// </summary>
        public static List<Statement> Parse(List<Token> t, string source)
        {
            var list = new List<Statement>();
            int i = 0;
            while (i < t.Count)
            {
                if (t[i].IsSymbol(";"))
                {
                    i++;
                    continue;
                }
                list.Add(ParseOne(t, ref i, source));
            }
            return list;
        }

        private static Statement ParseOne(List<Token> t, ref int i, string source)
        {
            Token first = t[i];
            bool transaction = i + 1 < t.Count && (t[i + 1].Is("TRAN") || t[i + 1].Is("TRANSACTION"));
            if (first.Is("BEGIN") && !transaction)
            {
                var block = new Statement { Kind = StatementKind.Block, Body = new List<Statement>(), Source = source };
                i++;
                while (true)
                {
                    if (i >= t.Count)
                    {
                        throw new SqlError("Incorrect syntax: BEGIN has no END.", 102);
                    }
                    if (t[i].IsSymbol(";"))
                    {
                        i++;
                    }
                    else if (t[i].Is("END"))
                    {
                        i++;
                        return block;
                    }
                    else
                    {
                        block.Body.Add(ParseOne(t, ref i, source));
                    }
                }
            }

            if (first.Is("IF"))
            {
                int start = ++i;
                int depth = 0;
                while (i < t.Count && !(depth == 0 && i > start && StatementStarts.Contains(t[i].Text) && t[i].Kind == TokenKind.Word))
                {
                    depth += t[i].IsSymbol("(") ? 1 : t[i].IsSymbol(")") ? -1 : 0;
                    i++;
                }
                if (i >= t.Count)
                {
                    throw new SqlError("Incorrect syntax: IF has no statement.", 102);
                }
                var test = new Statement { Kind = StatementKind.If, Tokens = t.GetRange(start, i - start), Source = source };
                test.Then = ParseOne(t, ref i, source);
                while (i < t.Count && t[i].IsSymbol(";") && i + 1 < t.Count && t[i + 1].Is("ELSE"))
                {
                    i++;
                }
                if (i < t.Count && t[i].Is("ELSE"))
                {
                    i++;
                    test.Else = ParseOne(t, ref i, source);
                }
                return test;
            }

            int from = i;
            // WHILE loops are refused here with an error, whereas SQL Server runs them.
            if (first.Is("WHILE") || first.Is("END") || first.Is("ELSE"))
            {
                throw new SqlError("The SQL Server stand-in does not take " + first.Text.ToUpperInvariant() + " here.", 156);
            }
            if ((first.Is("CREATE") || first.Is("ALTER")) && i + 1 < t.Count)
            {
                // CREATE PROCEDURE, VIEW, FUNCTION and TRIGGER take the rest of the batch.
                Token what = t[i + 1].Is("OR") && i + 3 < t.Count ? t[i + 3] : t[i + 1];
                if (what.Is("PROC") || what.Is("PROCEDURE") || what.Is("VIEW") || what.Is("FUNCTION") || what.Is("TRIGGER"))
                {
                    i = t.Count;
                    return Simple(t, from, i, source);
                }
            }

            int parens = 0;
            int cases = 0;
            bool sawSet = false;
            bool sawSelect = false;
            for (i++; i < t.Count; i++)
            {
                Token k = t[i];
                if (k.IsSymbol("("))
                {
                    parens++;
                }
                else if (k.IsSymbol(")"))
                {
                    parens--;
                }
                else if (parens > 0)
                {
                    continue;
                }
                else if (k.IsSymbol(";"))
                {
                    break;
                }
                else if (k.Is("CASE"))
                {
                    cases++;
                }
                else if (k.Is("END") && cases > 0)
                {
                    cases--;
                }
                else if (cases == 0 && k.Kind == TokenKind.Word && StatementStarts.Contains(k.Text))
                {
                    if (!Continues(t, from, i, sawSet, sawSelect))
                    {
                        break;
                    }
                    sawSet |= k.Is("SET");
                    sawSelect |= k.Is("SELECT");
                }
                else if (k.Is("VALUES"))
                {
                    sawSelect = true;
                }
            }
            return Simple(t, from, i, source);
        }

        /// <summary>
        /// Tells whether a statement keyword inside a statement belongs to it: INSERT ... SELECT,
        /// UPDATE ... SET, UNION SELECT, ON DELETE/UPDATE, ON DELETE SET NULL, DROP ... IF EXISTS,
        /// ALTER TABLE ... DROP, ALTER DATABASE ... SET and GRANT EXECUTE.
        /// </summary>
        private static bool Continues(List<Token> t, int from, int i, bool sawSet, bool sawSelect)
        {
            Token f = t[from];
            Token k = t[i];
            Token p = t[i - 1];
            if (f.Is("GRANT") || (p.Is("ON") && (k.Is("DELETE") || k.Is("UPDATE"))))
            {
                return true;
            }
            if (k.Is("SELECT"))
            {
                return p.Is("UNION") || p.Is("ALL") || p.Is("EXCEPT") || p.Is("INTERSECT") || (f.Is("INSERT") && !sawSelect);
            }
            if (k.Is("SET"))
            {
                return (f.Is("UPDATE") && !sawSet) || f.Is("ALTER") || p.Is("DELETE") || p.Is("UPDATE");
            }
            if (k.Is("EXEC") || k.Is("EXECUTE"))
            {
                return f.Is("INSERT") && !sawSelect;
            }
            if (k.Is("IF"))
            {
                return f.Is("DROP");
            }
            return k.Is("DROP") && f.Is("ALTER");
        }

        private static Statement Simple(List<Token> t, int from, int to, string source)
        {
            return new Statement { Kind = StatementKind.Simple, Tokens = t.GetRange(from, to - from), Source = source };
        }

        /// <summary>
        /// Returns the index just after the parenthesis that closes the one at open.
        /// </summary>
        public static int Close(IList<Token> t, int open)
        {
            int depth = 0;
            for (int i = open; i < t.Count; i++)
            {
                depth += t[i].IsSymbol("(") ? 1 : t[i].IsSymbol(")") ? -1 : 0;
                if (depth == 0)
                {
                    return i + 1;
                }
            }
            throw new SqlError("Incorrect syntax: a parenthesis is not closed.", 102);
        }

        /// <summary>
        /// Splits from..to at the commas outside parentheses; each part is a start and an end.
        /// </summary>
        public static List<int[]> Split(IList<Token> t, int from, int to)
        {
            var parts = new List<int[]>();
            int depth = 0;
            int start = from;
            for (int i = from; i < to; i++)
            {
                depth += t[i].IsSymbol("(") ? 1 : t[i].IsSymbol(")") ? -1 : 0;
                if (depth == 0 && t[i].IsSymbol(","))
                {
                    parts.Add(new[] { start, i });
                    start = i + 1;
                }
            }
            if (to > start)
            {
                parts.Add(new[] { start, to });
            }
            return parts;
        }

        /// <summary>
        /// Reads a name of one to three parts ([db].[dbo].[name]) and returns its last part.
        /// </summary>
        public static string ReadName(IList<Token> t, ref int i)
        {
            if (i >= t.Count || (t[i].Kind != TokenKind.Word && t[i].Kind != TokenKind.Quoted))
            {
                throw new SqlError("Incorrect syntax: a name is missing.", 102);
            }
            string name = t[i++].Text;
            while (i + 1 < t.Count && t[i].IsSymbol(".") && (t[i + 1].Kind == TokenKind.Word || t[i + 1].Kind == TokenKind.Quoted))
            {
                // Only the last part of a two- or three-part name is kept, so the database and
                // schema parts are read past and ignored rather than used to find the object as
                // SQL Server does.
                name = t[i + 1].Text;
                i += 2;
            }
            return name;
        }

        /// <summary>
        /// Reads a type such as nvarchar(50) or [decimal](18, 2) at i as text, MAX dropped.
        /// </summary>
        public static string ReadType(IList<Token> t, ref int i)
        {
            string type = t[i++].Text.ToLowerInvariant();
            if (i < t.Count && t[i].IsSymbol("("))
            {
                int close = Close(t, i);
                var args = new StringBuilder();
                for (int j = i + 1; j < close - 1; j++)
                {
                    args.Append(t[j].Text);
                }
                if (!args.ToString().Equals("max", StringComparison.OrdinalIgnoreCase))
                {
                    type += "(" + args + ")";
                }
                i = close;
            }
            return type;
        }

        #endregion

        #region Rewriting into SQLite

        /// <summary>
        /// Rewrites the tokens from..to into SQLite: [names] and "names" quoted, dbo. dropped,
        /// N'..' as '..', TOP n as LIMIT n, GETDATE(), ISNULL, LEN, SCOPE_IDENTITY() and
        /// @@IDENTITY, CLUSTERED, WITH (...) options and hints, ON [filegroup], TEXTIMAGE_ON, NOT
        /// FOR REPLICATION, and + between strings as ||. The variables used are added to vars
        /// (lower-case, bound as SQLite parameters).
        /// </summary>
        public static string ToSqlite(IList<Token> t, int from, int to, Frame frame, ISet<string> vars)
        {
            var sb = new StringBuilder();
            var limits = new Dictionary<int, string>();
            int depth = 0;
            for (int i = from; i < to; i++)
            {
                Token k = t[i];
                Token prev = i > from ? t[i - 1] : null;
                Token next = i + 1 < to ? t[i + 1] : null;
                Token after = i + 2 < to ? t[i + 2] : null;
                bool call = next != null && next.IsSymbol("(");
                string text = k.Text;
                if (k.IsName("dbo") && next != null && next.IsSymbol("."))
                {
                    i++;
                    continue;
                }

                switch (k.Kind)
                {
                    case TokenKind.Quoted:
                        text = Quote(k.Text);
                        break;
                    case TokenKind.String:
                        text = "'" + k.Text.Replace("'", "''") + "'";
                        break;
                    case TokenKind.Number:
                        text = k.Text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) ? "X'" + k.Text.Substring(2) + "'" : k.Text;
                        break;
                    case TokenKind.Variable:
                        text = Variable(k.Text, vars);
                        break;
                    case TokenKind.Symbol:
                        if (k.Text == "(")
                        {
                            depth++;
                        }
                        else if (k.Text == ")")
                        {
                            if (limits.ContainsKey(depth))
                            {
                                sb.Append("LIMIT ").Append(limits[depth]).Append(' ');
                                limits.Remove(depth);
                            }
                            depth--;
                        }
                        else if (k.Text == "+" && (IsString(prev, frame) || IsString(next, frame)))
                        {
                            // Concatenation is chosen only when a token right next to the + is a
                            // string literal or a variable known to hold or be declared as text,
                            // so two character columns added together stay a numeric + in SQLite,
                            // where SQL Server picks concatenation from their types.
                            text = "||";
                        }
                        else if (k.Text == "!<" || k.Text == "!>")
                        {
                            text = k.Text == "!<" ? ">=" : "<=";
                        }
                        break;
                    default:
                        string u = k.Text.ToUpperInvariant();
                        bool fileGroup = u == "ON" && prev != null && prev.IsSymbol(")") && next != null && !next.Is("DELETE") && !next.Is("UPDATE")
                            && (next.Kind == TokenKind.Word || next.Kind == TokenKind.Quoted)
                            && (after == null || after.Kind == TokenKind.Word || after.IsSymbol(",") || after.IsSymbol(")") || after.IsSymbol(";"));
                        if (u == "CLUSTERED" || u == "NONCLUSTERED" || u == "ROWGUIDCOL")
                        {
                            continue;
                        }
                        if (u == "TEXTIMAGE_ON" || u == "FILESTREAM_ON" || fileGroup || (u == "NOT" && next != null && next.Is("FOR")))
                        {
                            i += u == "NOT" ? 2 : 1;
                            continue;
                        }
                        if ((u == "WITH" || u == "INCLUDE") && call)
                        {
                            i = Close(t, i + 1) - 1;
                            continue;
                        }
                        if (u == "TOP" && prev != null && (prev.Is("SELECT") || prev.Is("DISTINCT") || prev.Is("ALL")) && next != null)
                        {
                            int end = call ? Close(t, i + 1) : i + 2;
                            limits[depth] = ToSqlite(t, i + 1, end, frame, vars);
                            i = end - 1;
                            continue;
                        }
                        if (call && (u == "GETDATE" || u == "GETUTCDATE" || u == "SCOPE_IDENTITY") && after != null && after.IsSymbol(")"))
                        {
                            text = u == "SCOPE_IDENTITY" ? "last_insert_rowid()" : Now(u == "GETUTCDATE");
                            i += 2;
                        }
                        else if (u == "CURRENT_TIMESTAMP")
                        {
                            text = Now(false);
                        }
                        else if (call && (u == "ISNULL" || u == "LEN"))
                        {
                            // LEN becomes SQLite's LENGTH, which counts trailing spaces, while SQL
                            // Server's LEN leaves them out, so 'ab  ' gives 4 here and 2 there.
                            text = u == "LEN" ? "LENGTH" : "IFNULL";
                        }
                        break;
                }
                sb.Append(text).Append(' ');
            }
            if (limits.ContainsKey(depth))
            {
                sb.Append("LIMIT ").Append(limits[depth]);
            }
            return sb.ToString().TrimEnd();
        }

        public static string Quote(string name)
        {
            return "\"" + name.Replace("\"", "\"\"") + "\"";
        }

        private static string Now(bool utc)
        {
            return "(strftime('%Y-%m-%d %H:%M:%f', 'now'" + (utc ? "))" : ", 'localtime'))");
        }

        private static string Variable(string name, ISet<string> vars)
        {
            switch (name.ToUpperInvariant())
            {
                case "@@IDENTITY":
                    // SCOPE_IDENTITY() and @@IDENTITY both become last_insert_rowid(), which
                    // SQLite updates on an insert into any rowid table, whereas SQL Server tells
                    // them apart by scope and only counts tables that have an identity column.
                    return "last_insert_rowid()";
                case "@@ROWCOUNT":
                    // SQLite's changes() counts only rows changed by the last INSERT, UPDATE or
                    // DELETE, while SQL Server's @@ROWCOUNT also counts rows a SELECT returned.
                    return "changes()";
                case "@@ERROR":
                    return "0";
            }
            if (name.StartsWith("@@", StringComparison.Ordinal))
            {
                throw new SqlError("The SQL Server stand-in does not know " + name + ".", 137);
            }
            name = name.ToLowerInvariant();
            if (vars != null)
            {
                vars.Add(name);
            }
            return name;
        }

        /// <summary>
        /// True for a string literal or a variable that holds or is declared as text.
        /// </summary>
        private static bool IsString(Token k, Frame frame)
        {
            Variable v;
            return k != null && (k.Kind == TokenKind.String || (k.Kind == TokenKind.Variable && frame != null && frame.Vars.TryGetValue(k.Text, out v)
                && (v.Value is string || (v.Type != null && v.Type.Kind == TypeKind.String))));
        }

        /// <summary>
        /// Rewrites CREATE TABLE into SQLite. The IDENTITY column becomes SQLite's INTEGER PRIMARY
        /// KEY AUTOINCREMENT (its seed set through sqlite_sequence) and a primary key constraint on
        /// it is dropped; character columns compare without case, as SQL Server's default
        /// collation does. Returns the statements to run.
        /// </summary>
        public static List<string> CreateTable(List<Token> t, Frame frame)
        {
            int open = 2;
            while (open < t.Count && !t[open].IsSymbol("("))
            {
                open++;
            }
            int close = Close(t, open);
            string table = t[open - 1].Text;
            List<int[]> items = Split(t, open + 1, close - 1);
            string identity = null;
            foreach (int[] item in items)
            {
                if (!IsTableConstraint(t[item[0]]) && t.GetRange(item[0], item[1] - item[0]).Exists(k => k.Is("IDENTITY")))
                {
                    identity = t[item[0]].Text;
                }
            }

            var parts = new List<string>();
            long seed = 1;
            foreach (int[] item in items)
            {
                List<Token> tokens = t.GetRange(item[0], item[1] - item[0]);
                if (!IsTableConstraint(tokens[0]))
                {
                    parts.Add(ColumnDefinition(tokens, frame, string.Equals(tokens[0].Text, identity, StringComparison.OrdinalIgnoreCase), ref seed));
                    continue;
                }
                int key = tokens.FindIndex(k => k.Is("PRIMARY"));
                if (identity != null && key >= 0)
                {
                    // SQLite keeps the identity column as its key: a key on it alone is dropped,
                    // another is kept as a unique constraint.
                    int columns = tokens.FindIndex(key, k => k.IsSymbol("("));
                    List<int[]> names = columns < 0 ? new List<int[]>() : Split(tokens, columns + 1, Close(tokens, columns) - 1);
                    if (names.Count == 1 && tokens[names[0][0]].IsName(identity))
                    {
                        continue;
                    }
                    tokens[key] = new Token { Kind = TokenKind.Word, Text = "UNIQUE" };
                    tokens.RemoveAt(key + 1);
                }
                parts.Add(ToSqlite(tokens, 0, tokens.Count, frame, null));
            }

            var sql = new List<string> { "CREATE TABLE " + ToSqlite(t, 2, open, frame, null) + " (" + string.Join(", ", parts) + ")" };
            if (seed != 1)
            {
                sql.Add("INSERT INTO sqlite_sequence (name, seq) VALUES ('" + table.Replace("'", "''") + "', " + (seed - 1) + ")");
            }
            return sql;
        }

        private static bool IsTableConstraint(Token k)
        {
            return k.Is("CONSTRAINT") || k.Is("PRIMARY") || k.Is("UNIQUE") || k.Is("FOREIGN") || k.Is("CHECK") || k.Is("INDEX");
        }

        /// <summary>
        /// Rewrites one column definition (name, type, then IDENTITY, NULL, DEFAULT, key and
        /// other constraints) into SQLite, keeping the declared type as SQLite's declared type.
        /// </summary>
        public static string ColumnDefinition(List<Token> t, Frame frame, bool identity, ref long seed)
        {
            var sb = new StringBuilder(Quote(t[0].Text));
            int i = 1;
            string type = i < t.Count ? ReadType(t, ref i) : "";
            var rest = new List<Token>();
            for (; i < t.Count; i++)
            {
                if (t[i].Is("IDENTITY"))
                {
                    if (i + 1 < t.Count && t[i + 1].IsSymbol("("))
                    {
                        string first = "";
                        for (int j = i + 2; j < t.Count && !t[j].IsSymbol(",") && !t[j].IsSymbol(")"); j++)
                        {
                            first += t[j].Text;
                        }
                        seed = long.Parse(first);
                        i = Close(t, i + 1) - 1;
                    }
                }
                else if (t[i].Is("COLLATE") || (identity && t[i].Is("PRIMARY")))
                {
                    // A column's COLLATE clause is skipped with its name, so a case-sensitive
                    // collation declared in T-SQL is lost, and character columns still get NOCASE
                    // below.
                    i++;
                }
                else
                {
                    rest.Add(t[i]);
                }
            }

            if (identity)
            {
                sb.Append(" INTEGER PRIMARY KEY AUTOINCREMENT");
            }
            else
            {
                SqlType declared = SqlType.Parse(type);
                // SQLite's NOCASE folds only ASCII letters, so letters outside ASCII still compare
                // with case, unlike SQL Server's case-insensitive default collations.
                sb.Append(' ').Append(type).Append(declared != null && declared.Kind == TypeKind.String ? " COLLATE NOCASE" : "");
            }
            return sb.Append(' ').Append(ToSqlite(rest, 0, rest.Count, frame, null)).ToString().TrimEnd();
        }

        #endregion
    }
}
