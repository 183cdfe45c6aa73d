// SQL Server stand-in (stands in for Microsoft SQL Server; see Program.cs): the SQL Server data
// types that the stand-in reports over TDS, read from declared column and parameter types, and
// the conversions between them and the values that SQLite stores.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text.RegularExpressions;

namespace SqlServerStandIn
{
    /// <summary>
    /// The kinds of SQL Server types the stand-in sends and takes.
    /// </summary>
    internal enum TypeKind
    {
        Int,
        Bit,
        Decimal,
        Money,
        Float,
        DateTime,
        String,
        Binary,
        Guid
    }

    /// <summary>
    /// A SQL Server type: its kind, its size (bytes for Int, Money and Float, characters for
    /// String, bytes for Binary, -1 for MAX), and the precision and scale of a Decimal.
    /// </summary>
    internal sealed class SqlType
    {
        private const string DateFormat = "yyyy-MM-dd HH:mm:ss.fff";

        public readonly TypeKind Kind;
        public readonly int Size;
        public readonly byte Precision;
        public readonly byte Scale;

        public SqlType(TypeKind kind, int size, int precision = 0, int scale = 0)
        {
            this.Kind = kind;
            this.Size = size;
            this.Precision = (byte)precision;
            this.Scale = (byte)scale;
        }

        /// <summary>
        /// Reads a declared type such as "int", "nvarchar(255)" or "decimal(18, 2)"; returns null
        /// for an empty or unknown name. A character type without a length is taken as MAX.
        /// </summary>
        public static SqlType Parse(string declared)
        {
            Match m = Regex.Match(declared ?? "", @"^\s*(\w+)\s*(?:\(\s*(-?\d+|max)\s*(?:,\s*(\d+)\s*)?\))?", RegexOptions.IgnoreCase);
            if (!m.Success)
            {
                return null;
            }

            int length = -1;
            int.TryParse(m.Groups[2].Value, out length);
            if (length == 0)
            {
                length = -1;
            }
            int scale = m.Groups[3].Success ? int.Parse(m.Groups[3].Value) : 0;

            switch (m.Groups[1].Value.ToLowerInvariant())
            {
                case "int":
                case "integer":
                    return new SqlType(TypeKind.Int, 4);
                case "bigint":
                    return new SqlType(TypeKind.Int, 8);
                case "smallint":
                    return new SqlType(TypeKind.Int, 2);
                case "tinyint":
                    return new SqlType(TypeKind.Int, 1);
                case "bit":
                    return new SqlType(TypeKind.Bit, 1);
                case "decimal":
                case "numeric":
                    return new SqlType(TypeKind.Decimal, 17, length > 0 ? length : 18, scale);
                case "money":
                    return new SqlType(TypeKind.Money, 8);
                case "smallmoney":
                    return new SqlType(TypeKind.Money, 4);
                case "float":
                    return new SqlType(TypeKind.Float, length > 0 && length <= 24 ? 4 : 8);
                case "real":
                    return new SqlType(TypeKind.Float, 4);
                case "datetime":
                case "smalldatetime":
                case "date":
                case "datetime2":
                    return new SqlType(TypeKind.DateTime, 8);
                case "nvarchar":
                case "varchar":
                case "nchar":
                case "char":
                    return new SqlType(TypeKind.String, length > 4000 ? -1 : length);
                case "sysname":
                    return new SqlType(TypeKind.String, 128);
                case "ntext":
                case "text":
                case "xml":
                case "sql_variant":
                    return new SqlType(TypeKind.String, -1);
                case "varbinary":
                case "binary":
                    return new SqlType(TypeKind.Binary, length > 8000 ? -1 : length);
                case "image":
                case "timestamp":
                case "rowversion":
                    return new SqlType(TypeKind.Binary, -1);
                case "uniqueidentifier":
                    return new SqlType(TypeKind.Guid, 16);
                default:
                    return null;
            }
        }

        /// <summary>
        /// Picks the type of a result column that has no declared type from the values it holds:
        /// whole numbers give int (bigint when one does not fit), any text gives nvarchar(max).
        /// </summary>
        public static SqlType Infer(List<object[]> rows, int column)
        {
            SqlType found = null;
            foreach (object[] row in rows)
            {
                object value = row[column];
                SqlType type;
                if (value == null)
                {
                    continue;
                }
                else if (value is long || value is int || value is short || value is byte)
                {
                    long n = Convert.ToInt64(value);
                    type = new SqlType(TypeKind.Int, n < int.MinValue || n > int.MaxValue ? 8 : 4);
                }
                else if (value is double || value is float)
                {
                    type = new SqlType(TypeKind.Float, 8);
                }
                else if (value is decimal)
                {
                    type = new SqlType(TypeKind.Decimal, 17, 38, 10);
                }
                else if (value is bool)
                {
                    type = new SqlType(TypeKind.Bit, 1);
                }
                else if (value is DateTime)
                {
                    type = new SqlType(TypeKind.DateTime, 8);
                }
                else if (value is byte[])
                {
                    type = new SqlType(TypeKind.Binary, -1);
                }
                else if (value is Guid)
                {
                    type = new SqlType(TypeKind.Guid, 16);
                }
                else
                {
                    return new SqlType(TypeKind.String, -1);
                }

                if (found == null || (found.Kind == type.Kind && type.Size > found.Size))
                {
                    found = type;
                }
                else if (found.Kind != type.Kind)
                {
                    bool numbers = (found.Kind == TypeKind.Int || found.Kind == TypeKind.Float) && (type.Kind == TypeKind.Int || type.Kind == TypeKind.Float);
                    found = numbers ? new SqlType(TypeKind.Float, 8) : new SqlType(TypeKind.String, -1);
                }
            }
            return found ?? new SqlType(TypeKind.Int, 4);
        }

        /// <summary>
        /// Converts a value read from SQLite or sent by the client into the .NET value of this
        /// type; null stays null. A value that does not convert raises the error SQL Server gives.
        /// </summary>
        public object Coerce(object value)
        {
            if (value == null || value is DBNull)
            {
                return null;
            }

            try
            {
                switch (this.Kind)
                {
                    case TypeKind.Int:
                        long n = value is bool ? ((bool)value ? 1 : 0) : value is string ? long.Parse(((string)value).Trim(), CultureInfo.InvariantCulture) : (long)Math.Truncate(Convert.ToDecimal(value, CultureInfo.InvariantCulture));
                        switch (this.Size)
                        {
                            case 1: return checked((byte)n);
                            case 2: return checked((short)n);
                            case 4: return checked((int)n);
                            default: return n;
                        }
                    case TypeKind.Bit:
                        string s = value as string;
                        return s != null ? s.Trim() == "1" || s.Trim().Equals("true", StringComparison.OrdinalIgnoreCase) : Convert.ToDecimal(value, CultureInfo.InvariantCulture) != 0;
                    case TypeKind.Decimal:
                        return Math.Round(Convert.ToDecimal(value, CultureInfo.InvariantCulture), this.Scale);
                    case TypeKind.Money:
                        return Math.Round(Convert.ToDecimal(value, CultureInfo.InvariantCulture), 4);
                    case TypeKind.Float:
                        double d = Convert.ToDouble(value, CultureInfo.InvariantCulture);
                        return this.Size == 4 ? (object)(float)d : d;
                    case TypeKind.DateTime:
                        return value is DateTime ? value : DateTime.Parse(Convert.ToString(value, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture);
                    case TypeKind.String:
                        if (value is DateTime)
                        {
                            return ((DateTime)value).ToString(DateFormat, CultureInfo.InvariantCulture);
                        }
                        if (value is bool)
                        {
                            return (bool)value ? "1" : "0";
                        }
                        return value is Guid ? value.ToString().ToUpperInvariant() : Convert.ToString(value, CultureInfo.InvariantCulture);
                    case TypeKind.Binary:
                        return value is Guid ? ((Guid)value).ToByteArray() : (byte[])value;
                    default:
                        byte[] bytes = value as byte[];
                        return value is Guid ? value : bytes != null ? new Guid(bytes) : new Guid(Convert.ToString(value, CultureInfo.InvariantCulture));
                }
            }
            catch (Exception e) when (e is FormatException || e is InvalidCastException || e is OverflowException)
            {
                throw new SqlError("Conversion failed when converting the value '" + Convert.ToString(value, CultureInfo.InvariantCulture) + "' to data type " + this.Kind.ToString().ToLowerInvariant() + ".", 245);
            }
        }

        /// <summary>
        /// Converts a .NET value into what SQLite stores: dates as sortable text, bits as 1 and 0,
        /// decimals as doubles, unique identifiers as upper-case text, DBNull for null.
        /// </summary>
        public static object ToSqlite(object value)
        {
            if (value == null)
            {
                return DBNull.Value;
            }
            if (value is DateTime)
            {
                return ((DateTime)value).ToString(DateFormat, CultureInfo.InvariantCulture);
            }
            if (value is bool)
            {
                return (bool)value ? 1L : 0L;
            }
            if (value is decimal || value is float)
            {
                return Convert.ToDouble(value, CultureInfo.InvariantCulture);
            }
            if (value is Guid)
            {
                return value.ToString().ToUpperInvariant();
            }
            if (value is byte || value is short || value is int)
            {
                return Convert.ToInt64(value);
            }
            return value;
        }
    }
}
