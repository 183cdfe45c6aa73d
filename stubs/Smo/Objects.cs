// SMO stand-in: stands in for the object classes, collections and enums of SQL Server Management
// Objects (see Server.cs). The objects hold what Database read from the server's catalog.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;

namespace Microsoft.SqlServer.Management.Smo
{
    #region Enums

    /// <summary>
    /// What a foreign key does on delete or update; the values are those of
    /// sys.foreign_keys.delete_referential_action.
    /// </summary>
    public enum ForeignKeyAction
    {
        NoAction = 0,
        Cascade = 1,
        SetNull = 2,
        SetDefault = 3
    }

    /// <summary>
    /// The permission set of a CLR assembly; the values are those of sys.assemblies.permission_set.
    /// </summary>
    public enum AssemblySecurityLevel
    {
        Safe = 1,
        External = 2,
        Unrestricted = 3
    }

    /// <summary>
    /// The key an index stands for: none, a primary key or a unique constraint.
    /// </summary>
    public enum IndexKeyType
    {
        None = 0,
        DriPrimaryKey = 1,
        DriUniqueKey = 2
    }

    /// <summary>
    /// How a data file grows: by KB, by percent, or not.
    /// </summary>
    public enum FileGrowthType
    {
        KB = 0,
        Percent = 1,
        None = 2
    }

    /// <summary>
    /// The SQL Server type of a column; None for a type not listed here.
    /// </summary>
    public enum SqlDataType
    {
        None = 0,
        BigInt,
        Binary,
        Bit,
        Char,
        Date,
        DateTime,
        DateTime2,
        DateTimeOffset,
        Decimal,
        Float,
        Image,
        Int,
        Money,
        NChar,
        NText,
        NVarChar,
        NVarCharMax,
        Real,
        SmallDateTime,
        SmallInt,
        SmallMoney,
        Text,
        Timestamp,
        TinyInt,
        UniqueIdentifier,
        UserDefinedDataType,
        VarBinary,
        VarBinaryMax,
        VarChar,
        VarCharMax,
        Variant,
        Xml
    }

    #endregion

    #region Base classes and collections

    public abstract class NamedSmoObject
    {
        public string Name { get; internal set; }
    }

    /// <summary>
    /// The objects of one kind, in the order read; an object is found by its name without case.
    /// </summary>
    public abstract class SmoCollection<T> : IEnumerable<T> where T : NamedSmoObject
    {
        private readonly List<T> _Items = new List<T>();

        public int Count
        {
            get { return _Items.Count; }
        }

        public T this[int index]
        {
            get { return _Items[index]; }
        }

        public T this[string name]
        {
            get { return _Items.Find(item => string.Equals(item.Name, name, StringComparison.OrdinalIgnoreCase)); }
        }

        public bool Contains(string name)
        {
            return this[name] != null;
        }

        internal void Add(T item)
        {
            _Items.Add(item);
        }

        public IEnumerator<T> GetEnumerator()
        {
            return _Items.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return _Items.GetEnumerator();
        }
    }

    /// <summary>
    /// An object that belongs to a schema.
    /// </summary>
    public abstract class ScriptSchemaObject : NamedSmoObject
    {
        internal ScriptSchemaObject(string schema, string name, bool isSystemObject)
        {
            this.Schema = schema;
            this.Name = name;
            this.IsSystemObject = isSystemObject;
        }

        public string Schema { get; private set; }

        public bool IsSystemObject { get; private set; }
    }

    /// <summary>
    /// A view, procedure or function with its T-SQL definition: TextHeader runs from CREATE to the
    /// AS that starts the body (AS included), TextBody is the rest.
    /// </summary>
    public abstract class ScriptedSchemaObject : ScriptSchemaObject
    {
        private readonly string _Definition;
        private readonly bool _AnsiNulls;
        private readonly bool _QuotedIdentifier;

        internal ScriptedSchemaObject(string schema, string name, bool isSystemObject, string definition, bool ansiNulls, bool quotedIdentifier)
            : base(schema, name, isSystemObject)
        {
            _Definition = definition;
            _AnsiNulls = ansiNulls;
            _QuotedIdentifier = quotedIdentifier;
            int body = BodyStart(definition);
            this.TextHeader = definition.Substring(0, body);
            this.TextBody = definition.Substring(body);
        }

        public string TextHeader { get; private set; }

        public string TextBody { get; private set; }

        /// <summary>
        /// The statements that create the object: its SET options, then its definition.
        /// </summary>
        public StringCollection Script()
        {
            var script = new StringCollection();
            script.Add("SET ANSI_NULLS " + (_AnsiNulls ? "ON" : "OFF"));
            script.Add("SET QUOTED_IDENTIFIER " + (_QuotedIdentifier ? "ON" : "OFF"));
            script.Add(_Definition);
            return script;
        }

        /// <summary>
        /// Where the body starts: just after the first AS outside parentheses, strings, quoted
        /// names and comments that follows no parameter (@a AS int) and no EXECUTE (WITH EXECUTE AS);
        /// the definition's end when there is none.
        /// </summary>
        private static int BodyStart(string sql)
        {
            int depth = 0;
            string previous = "";
            int i = 0;
            while (i < sql.Length)
            {
                char c = sql[i];
                if (c == '-' && i + 1 < sql.Length && sql[i + 1] == '-')
                {
                    int end = sql.IndexOf('\n', i);
                    i = end < 0 ? sql.Length : end;
                }
                else if (c == '/' && i + 1 < sql.Length && sql[i + 1] == '*')
                {
                    int end = sql.IndexOf("*/", i + 2, StringComparison.Ordinal);
                    i = end < 0 ? sql.Length : end + 2;
                }
                else if (c == '\'' || c == '[' || c == '"')
                {
                    char close = c == '[' ? ']' : c;
                    int end = sql.IndexOf(close, i + 1);
                    while (end >= 0 && end + 1 < sql.Length && sql[end + 1] == close)
                    {
                        end = sql.IndexOf(close, end + 2);
                    }
                    i = end < 0 ? sql.Length : end + 1;
                    previous = "'";
                }
                else if (char.IsLetter(c) || c == '@' || c == '_' || c == '#')
                {
                    int start = i;
                    while (i < sql.Length && (char.IsLetterOrDigit(sql[i]) || sql[i] == '@' || sql[i] == '_' || sql[i] == '#' || sql[i] == '$'))
                    {
                        i++;
                    }
                    string word = sql.Substring(start, i - start);
                    if (depth == 0 && word.Equals("AS", StringComparison.OrdinalIgnoreCase) && !previous.StartsWith("@", StringComparison.Ordinal)
                        && !previous.Equals("EXECUTE", StringComparison.OrdinalIgnoreCase) && !previous.Equals("EXEC", StringComparison.OrdinalIgnoreCase))
                    {
                        return i;
                    }
                    previous = word;
                }
                else
                {
                    depth += c == '(' ? 1 : c == ')' ? -1 : 0;
                    previous = char.IsWhiteSpace(c) ? previous : c.ToString();
                    i++;
                }
            }
            return sql.Length;
        }
    }

    #endregion

    #region Tables, views and their parts

    public sealed class Table : ScriptSchemaObject
    {
        internal Table(string schema, string name, bool isSystemObject) : base(schema, name, isSystemObject)
        {
            this.FileGroup = "";
            this.Columns = new ColumnCollection();
            this.Indexes = new IndexCollection();
            this.ForeignKeys = new ForeignKeyCollection();
        }

        /// <summary>The file group that holds the table's data.</summary>
        public string FileGroup { get; internal set; }

        public ColumnCollection Columns { get; private set; }

        public IndexCollection Indexes { get; private set; }

        public ForeignKeyCollection ForeignKeys { get; private set; }
    }

    public sealed class View : ScriptedSchemaObject
    {
        internal View(string schema, string name, bool isSystemObject, string definition) : base(schema, name, isSystemObject, definition, true, true)
        {
            this.Indexes = new IndexCollection();
        }

        public IndexCollection Indexes { get; private set; }
    }

    public sealed class StoredProcedure : ScriptedSchemaObject
    {
        internal StoredProcedure(string schema, string name, bool isSystemObject, string definition, bool ansiNulls, bool quotedIdentifier)
            : base(schema, name, isSystemObject, definition, ansiNulls, quotedIdentifier)
        {
        }
    }

    public sealed class UserDefinedFunction : ScriptedSchemaObject
    {
        internal UserDefinedFunction(string schema, string name, bool isSystemObject, string definition, bool ansiNulls, bool quotedIdentifier)
            : base(schema, name, isSystemObject, definition, ansiNulls, quotedIdentifier)
        {
        }
    }

    public sealed class Column : NamedSmoObject
    {
        internal Column(string name, DataType dataType, bool nullable, bool identity, long identitySeed, long identityIncrement, DefaultConstraint defaultConstraint)
        {
            this.Name = name;
            this.DataType = dataType;
            this.Nullable = nullable;
            this.Identity = identity;
            this.IdentitySeed = identitySeed;
            this.IdentityIncrement = identityIncrement;
            this.DefaultConstraint = defaultConstraint;
            this.ExtendedProperties = new ExtendedPropertyCollection();
        }

        public DataType DataType { get; private set; }

        public bool Nullable { get; private set; }

        public bool Identity { get; private set; }

        public long IdentitySeed { get; private set; }

        public long IdentityIncrement { get; private set; }

        /// <summary>True when the column is part of the table's primary key.</summary>
        public bool InPrimaryKey { get; internal set; }

        /// <summary>The column's default, or null when it has none.</summary>
        public DefaultConstraint DefaultConstraint { get; private set; }

        public ExtendedPropertyCollection ExtendedProperties { get; private set; }
    }

    /// <summary>
    /// A column's type: MaximumLength counts characters for nchar and nvarchar (-1 for max) and
    /// bytes otherwise.
    /// </summary>
    public sealed class DataType
    {
        internal DataType(string name, bool userDefined, int maxLength, int precision, int scale)
        {
            this.Name = name;
            string lower = name.ToLowerInvariant();
            this.MaximumLength = (lower == "nchar" || lower == "nvarchar") && maxLength > 0 ? maxLength / 2 : maxLength;
            this.NumericPrecision = precision;
            this.NumericScale = scale;

            SqlDataType type;
            if (userDefined)
            {
                type = SqlDataType.UserDefinedDataType;
            }
            else if (lower == "numeric")
            {
                type = SqlDataType.Decimal;
            }
            else if (lower == "sql_variant")
            {
                type = SqlDataType.Variant;
            }
            else if (lower == "rowversion")
            {
                type = SqlDataType.Timestamp;
            }
            else if (lower == "sysname")
            {
                type = SqlDataType.NVarChar;
            }
            else if (!Enum.TryParse(maxLength == -1 && (lower == "varchar" || lower == "nvarchar" || lower == "varbinary") ? lower + "max" : lower, true, out type)
                || type == SqlDataType.UserDefinedDataType || lower.EndsWith("max", StringComparison.Ordinal))
            {
                type = SqlDataType.None;
            }
            this.SqlDataType = type;
        }

        public SqlDataType SqlDataType { get; private set; }

        public string Name { get; private set; }

        public int MaximumLength { get; private set; }

        public int NumericPrecision { get; private set; }

        public int NumericScale { get; private set; }
    }

    public sealed class DefaultConstraint : NamedSmoObject
    {
        internal DefaultConstraint(string name, string text)
        {
            this.Name = name;
            this.Text = text;
        }

        /// <summary>The default's expression as the server keeps it.</summary>
        public string Text { get; private set; }
    }

    public sealed class ExtendedProperty : NamedSmoObject
    {
        internal ExtendedProperty(string name, object value)
        {
            this.Name = name;
            this.Value = value;
        }

        public object Value { get; private set; }
    }

    public sealed class Index : NamedSmoObject
    {
        internal Index(string name, bool isClustered, bool isUnique, IndexKeyType indexKeyType, bool ignoreDuplicateKeys, byte fillFactor, bool padIndex, string fileGroup)
        {
            this.Name = name;
            this.IsClustered = isClustered;
            this.IsUnique = isUnique;
            this.IndexKeyType = indexKeyType;
            this.IgnoreDuplicateKeys = ignoreDuplicateKeys;
            this.FillFactor = fillFactor;
            this.PadIndex = padIndex;
            this.FileGroup = fileGroup;
            this.IndexedColumns = new IndexedColumnCollection();
        }

        public bool IsClustered { get; private set; }

        public bool IsUnique { get; private set; }

        public IndexKeyType IndexKeyType { get; private set; }

        public bool IgnoreDuplicateKeys { get; private set; }

        /// <summary>The fill factor in percent; 0 for the server's default.</summary>
        public byte FillFactor { get; private set; }

        public bool PadIndex { get; private set; }

        public string FileGroup { get; private set; }

        /// <summary>The key columns in key order.</summary>
        public IndexedColumnCollection IndexedColumns { get; private set; }
    }

    public sealed class IndexedColumn : NamedSmoObject
    {
        internal IndexedColumn(string name, bool descending)
        {
            this.Name = name;
            this.Descending = descending;
        }

        public bool Descending { get; private set; }
    }

    public sealed class ForeignKey : NamedSmoObject
    {
        internal ForeignKey(string name, string referencedTable, ForeignKeyAction deleteAction, ForeignKeyAction updateAction, bool isChecked, bool isEnabled, bool notForReplication)
        {
            this.Name = name;
            this.ReferencedTable = referencedTable;
            this.DeleteAction = deleteAction;
            this.UpdateAction = updateAction;
            this.IsChecked = isChecked;
            this.IsEnabled = isEnabled;
            this.NotForReplication = notForReplication;
            this.Columns = new ForeignKeyColumnCollection();
        }

        /// <summary>The name of the table the key refers to.</summary>
        public string ReferencedTable { get; private set; }

        public ForeignKeyAction DeleteAction { get; private set; }

        public ForeignKeyAction UpdateAction { get; private set; }

        /// <summary>True when the existing rows were checked against the key.</summary>
        public bool IsChecked { get; private set; }

        public bool IsEnabled { get; private set; }

        public bool NotForReplication { get; private set; }

        /// <summary>The key's columns, each with the column it refers to.</summary>
        public ForeignKeyColumnCollection Columns { get; private set; }
    }

    public sealed class ForeignKeyColumn : NamedSmoObject
    {
        internal ForeignKeyColumn(string name, string referencedColumn)
        {
            this.Name = name;
            this.ReferencedColumn = referencedColumn;
        }

        public string ReferencedColumn { get; private set; }
    }

    public sealed class UserDefinedDataType : NamedSmoObject
    {
        internal UserDefinedDataType(string name, string systemType)
        {
            this.Name = name;
            this.SystemType = systemType;
        }

        /// <summary>The name of the system type the type is based on.</summary>
        public string SystemType { get; private set; }
    }

    #endregion

    #region File groups

    public sealed class FileGroup : NamedSmoObject
    {
        internal FileGroup(string name, bool isDefault, bool readOnly)
        {
            this.Name = name;
            this.IsDefault = isDefault;
            this.ReadOnly = readOnly;
            this.Files = new DataFileCollection();
        }

        public bool IsDefault { get; private set; }

        public bool ReadOnly { get; private set; }

        public DataFileCollection Files { get; private set; }
    }

    /// <summary>
    /// A data file: Growth in KB or percent as GrowthType tells, MaxSize in KB (-1 for no limit).
    /// </summary>
    public sealed class DataFile : NamedSmoObject
    {
        /// <summary>
        /// growth and maxSize as sys.database_files gives them: in 8 KB pages (growth in percent
        /// when isPercentGrowth), max_size -1 for no limit.
        /// </summary>
        internal DataFile(string name, int growth, bool isPercentGrowth, int maxSize)
        {
            this.Name = name;
            this.GrowthType = growth == 0 ? FileGrowthType.None : isPercentGrowth ? FileGrowthType.Percent : FileGrowthType.KB;
            this.Growth = isPercentGrowth ? growth : growth * 8.0;
            this.MaxSize = maxSize == -1 ? -1 : maxSize * 8.0;
        }

        public double Growth { get; private set; }

        public FileGrowthType GrowthType { get; private set; }

        public double MaxSize { get; private set; }
    }

    #endregion

    #region Collections

    public sealed class TableCollection : SmoCollection<Table>
    {
    }

    public sealed class ViewCollection : SmoCollection<View>
    {
    }

    public sealed class StoredProcedureCollection : SmoCollection<StoredProcedure>
    {
    }

    public sealed class UserDefinedFunctionCollection : SmoCollection<UserDefinedFunction>
    {
    }

    public sealed class ColumnCollection : SmoCollection<Column>
    {
    }

    public sealed class ExtendedPropertyCollection : SmoCollection<ExtendedProperty>
    {
    }

    public sealed class IndexCollection : SmoCollection<Index>
    {
    }

    public sealed class IndexedColumnCollection : SmoCollection<IndexedColumn>
    {
    }

    public sealed class ForeignKeyCollection : SmoCollection<ForeignKey>
    {
    }

    public sealed class ForeignKeyColumnCollection : SmoCollection<ForeignKeyColumn>
    {
    }

    public sealed class UserDefinedDataTypeCollection : SmoCollection<UserDefinedDataType>
    {
    }

    public sealed class FileGroupCollection : SmoCollection<FileGroup>
    {
    }

    public sealed class DataFileCollection : SmoCollection<DataFile>
    {
    }

    #endregion
}
