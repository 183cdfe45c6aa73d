// SMO stand-in: stands in for SQL Server Management Objects (Microsoft.SqlServer.Management.Smo),
// which can't be had here (NuGet's build fails under Mono in a type initializer). Only the members
// the suite calls: the server list, the server's databases, and per database its file groups and
// data files, tables with columns, indexes and foreign keys, views, stored procedures, functions
// and user-defined data types. Everything is read from the live server through
// System.Data.SqlClient with queries on the sys catalog views, which SQL Server and the SQL Server
// stand-in (stubs/SqlServerStandIn) both answer.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data;
using Microsoft.SqlServer.Management.Common;

namespace Microsoft.SqlServer.Management.Smo
{
    /// <summary>
    /// Finds servers. There is no network browsing here: the servers are the ones named by the
    /// setting SmoSqlServers (appSettings of the program's .config), else by the environment
    /// variable SMO_SQL_SERVERS, separated by semicolons, each as SqlClient's Data Source names it
    /// (such as 127.0.0.1,1433 or host\instance).
    /// </summary>
    public static class SmoApplication
    {
        /// <summary>
        /// One row per server: Name, Server, Instance, IsClustered, Version (unknown without a
        /// login, so empty) and IsLocal; localOnly keeps the servers on this machine.
        /// </summary>
        public static DataTable EnumAvailableSqlServers(bool localOnly)
        {
            var table = new DataTable("SqlServers");
            table.Columns.Add("Name", typeof(string));
            table.Columns.Add("Server", typeof(string));
            table.Columns.Add("Instance", typeof(string));
            table.Columns.Add("IsClustered", typeof(bool));
            table.Columns.Add("Version", typeof(string));
            table.Columns.Add("IsLocal", typeof(bool));

            string setting = ConfigurationManager.AppSettings["SmoSqlServers"] ?? Environment.GetEnvironmentVariable("SMO_SQL_SERVERS") ?? "";
            foreach (string entry in setting.Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string name = entry.Trim();
                string host = name.Split(',', '\\')[0].Trim();
                int slash = name.IndexOf('\\');
                string instance = slash < 0 ? "" : name.Substring(slash + 1).Split(',')[0].Trim();
                bool isLocal = host == "." || host == "127.0.0.1" || host == "::1" || host.Equals("(local)", StringComparison.OrdinalIgnoreCase)
                    || host.Equals("localhost", StringComparison.OrdinalIgnoreCase) || host.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase);
                if (name.Length > 0 && (isLocal || !localOnly))
                {
                    // IsClustered is always false in this stub, unlike SMO, which fills it from
                    // what each server reports when it is browsed.
                    table.Rows.Add(name, host, instance, false, DBNull.Value, isLocal);
                }
            }
            return table;
        }
    }

    /// <summary>
    /// A server reached through a ServerConnection; its databases are read at first use.
    /// </summary>
    public sealed class Server
    {
        private readonly ServerConnection _ConnectionContext;
        private DatabaseCollection _Databases;

        public Server(ServerConnection serverConnection)
        {
            _ConnectionContext = serverConnection;
        }

        public ServerConnection ConnectionContext
        {
            get { return _ConnectionContext; }
        }

        public DatabaseCollection Databases
        {
            get
            {
                if (_Databases == null)
                {
                    _Databases = new DatabaseCollection();
                    foreach (DataRow row in _ConnectionContext.ExecuteWithResults(null, "SELECT name FROM sys.databases ORDER BY name").Rows)
                    {
                        _Databases.Add(new Database(this, (string)row["name"]));
                    }
                }
                return _Databases;
            }
        }
    }

    /// <summary>
    /// One database. Its objects are read together at the first use of Tables, Views,
    /// StoredProcedures or UserDefinedFunctions; file groups and data types at their own first use.
    /// </summary>
    public sealed class Database : NamedSmoObject
    {
        /// <summary>
        /// Only T-SQL modules are read: CLR procedures and functions (types PC, FS and FT) are left
        /// out, unlike SMO, whose StoredProcedures and UserDefinedFunctions include them.
        /// </summary>
        private const string ObjectsSql =
            "SELECT o.object_id, s.name AS schema_name, o.name, o.type, o.is_ms_shipped, m.definition, m.uses_ansi_nulls, m.uses_quoted_identifier " +
            "FROM sys.objects o JOIN sys.schemas s ON s.schema_id = o.schema_id LEFT JOIN sys.sql_modules m ON m.object_id = o.object_id " +
            "WHERE o.type IN ('U', 'V', 'P', 'FN', 'IF', 'TF') ORDER BY o.name";

        private const string ColumnsSql =
            "SELECT c.object_id, c.column_id, c.name, t.name AS type_name, t.is_user_defined, c.max_length, c.precision, c.scale, c.is_nullable, " +
            "c.is_identity, ic.seed_value, ic.increment_value, d.name AS default_name, d.definition AS default_definition " +
            "FROM sys.columns c JOIN sys.types t ON t.user_type_id = c.user_type_id " +
            "LEFT JOIN sys.identity_columns ic ON ic.object_id = c.object_id AND ic.column_id = c.column_id " +
            "LEFT JOIN sys.default_constraints d ON d.parent_object_id = c.object_id AND d.parent_column_id = c.column_id " +
            "ORDER BY c.object_id, c.column_id";

        private const string ExtendedPropertiesSql =
            "SELECT p.major_id, p.minor_id, p.name, p.value FROM sys.extended_properties p WHERE p.class = 1 ORDER BY p.major_id, p.minor_id, p.name";

        private const string IndexesSql =
            "SELECT i.object_id, i.index_id, i.name, i.type, i.is_unique, i.is_primary_key, i.is_unique_constraint, i.ignore_dup_key, " +
            "i.fill_factor, i.is_padded, f.name AS file_group FROM sys.indexes i LEFT JOIN sys.filegroups f ON f.data_space_id = i.data_space_id " +
            "ORDER BY i.object_id, i.index_id";

        /// <summary>
        /// Included columns are left out, so IndexedColumns holds only key columns in this stub,
        /// unlike SMO, which also lists included columns and marks them IsIncluded.
        /// </summary>
        private const string IndexColumnsSql =
            "SELECT ic.object_id, ic.index_id, c.name, ic.is_descending_key FROM sys.index_columns ic " +
            "JOIN sys.columns c ON c.object_id = ic.object_id AND c.column_id = ic.column_id " +
            "WHERE ic.is_included_column = 0 ORDER BY ic.object_id, ic.index_id, ic.key_ordinal";

        private const string ForeignKeysSql =
            "SELECT f.object_id, f.parent_object_id, f.name, r.name AS referenced_table, f.delete_referential_action, f.update_referential_action, " +
            "f.is_disabled, f.is_not_trusted, f.is_not_for_replication FROM sys.foreign_keys f JOIN sys.objects r ON r.object_id = f.referenced_object_id " +
            "ORDER BY f.name";

        private const string ForeignKeyColumnsSql =
            "SELECT fc.constraint_object_id, pc.name AS column_name, rc.name AS referenced_column FROM sys.foreign_key_columns fc " +
            "JOIN sys.columns pc ON pc.object_id = fc.parent_object_id AND pc.column_id = fc.parent_column_id " +
            "JOIN sys.columns rc ON rc.object_id = fc.referenced_object_id AND rc.column_id = fc.referenced_column_id " +
            "ORDER BY fc.constraint_object_id, fc.constraint_column_id";

        private const string FileGroupsSql = "SELECT f.data_space_id, f.name, f.is_default, f.is_read_only FROM sys.filegroups f ORDER BY f.data_space_id";

        private const string DataFilesSql =
            "SELECT d.data_space_id, d.name, d.growth, d.is_percent_growth, d.max_size FROM sys.database_files d WHERE d.type = 0 ORDER BY d.file_id";

        private const string UserDefinedDataTypesSql =
            "SELECT t.name, b.name AS system_type FROM sys.types t JOIN sys.types b ON b.user_type_id = t.system_type_id " +
            "WHERE t.is_user_defined = 1 ORDER BY t.name";

        private readonly Server _Parent;
        private TableCollection _Tables;
        private ViewCollection _Views;
        private StoredProcedureCollection _StoredProcedures;
        private UserDefinedFunctionCollection _UserDefinedFunctions;
        private FileGroupCollection _FileGroups;
        private UserDefinedDataTypeCollection _UserDefinedDataTypes;

        internal Database(Server parent, string name)
        {
            _Parent = parent;
            this.Name = name;
        }

        public TableCollection Tables
        {
            get { this.LoadObjects(); return _Tables; }
        }

        public ViewCollection Views
        {
            get { this.LoadObjects(); return _Views; }
        }

        public StoredProcedureCollection StoredProcedures
        {
            get { this.LoadObjects(); return _StoredProcedures; }
        }

        public UserDefinedFunctionCollection UserDefinedFunctions
        {
            get { this.LoadObjects(); return _UserDefinedFunctions; }
        }

        public FileGroupCollection FileGroups
        {
            get
            {
                if (_FileGroups == null)
                {
                    _FileGroups = new FileGroupCollection();
                    var byId = new Dictionary<int, FileGroup>();
                    foreach (DataRow row in this.Query(FileGroupsSql).Rows)
                    {
                        var group = new FileGroup((string)row["name"], Flag(row["is_default"]), Flag(row["is_read_only"]));
                        byId[Number(row["data_space_id"])] = group;
                        _FileGroups.Add(group);
                    }
                    foreach (DataRow row in this.Query(DataFilesSql).Rows)
                    {
                        FileGroup group;
                        if (byId.TryGetValue(Number(row["data_space_id"]), out group))
                        {
                            group.Files.Add(new DataFile((string)row["name"], Number(row["growth"]), Flag(row["is_percent_growth"]), Number(row["max_size"])));
                        }
                    }
                }
                return _FileGroups;
            }
        }

        public UserDefinedDataTypeCollection UserDefinedDataTypes
        {
            get
            {
                if (_UserDefinedDataTypes == null)
                {
                    _UserDefinedDataTypes = new UserDefinedDataTypeCollection();
                    foreach (DataRow row in this.Query(UserDefinedDataTypesSql).Rows)
                    {
                        _UserDefinedDataTypes.Add(new UserDefinedDataType((string)row["name"], (string)row["system_type"]));
                    }
                }
                return _UserDefinedDataTypes;
            }
        }

        private DataTable Query(string sql)
        {
            return _Parent.ConnectionContext.ExecuteWithResults(this.Name, sql);
        }

        /// <summary>
        /// Reads the tables, views, procedures and functions with their columns, indexes and
        /// foreign keys.
        /// </summary>
        private void LoadObjects()
        {
            if (_Tables != null)
            {
                return;
            }
            var tables = new TableCollection();
            var views = new ViewCollection();
            var procedures = new StoredProcedureCollection();
            var functions = new UserDefinedFunctionCollection();
            var tablesById = new Dictionary<int, Table>();
            var viewsById = new Dictionary<int, View>();

            foreach (DataRow row in this.Query(ObjectsSql).Rows)
            {
                int id = Number(row["object_id"]);
                string schema = (string)row["schema_name"];
                string name = (string)row["name"];
                bool system = Flag(row["is_ms_shipped"]);
                string definition = row["definition"] as string ?? "";
                bool ansiNulls = row["uses_ansi_nulls"] == DBNull.Value || Flag(row["uses_ansi_nulls"]);
                bool quotedIdentifier = row["uses_quoted_identifier"] == DBNull.Value || Flag(row["uses_quoted_identifier"]);
                switch (((string)row["type"]).Trim())
                {
                    case "U":
                        var table = new Table(schema, name, system);
                        tablesById[id] = table;
                        tables.Add(table);
                        break;
                    case "V":
                        // The view's uses_ansi_nulls and uses_quoted_identifier read on this row
                        // are not passed on. The view's Script therefore always writes both SET
                        // options as ON, unlike SMO, which scripts the view's stored settings.
                        var view = new View(schema, name, system, definition);
                        viewsById[id] = view;
                        views.Add(view);
                        break;
                    case "P":
                        procedures.Add(new StoredProcedure(schema, name, system, definition, ansiNulls, quotedIdentifier));
                        break;
                    default:
                        functions.Add(new UserDefinedFunction(schema, name, system, definition, ansiNulls, quotedIdentifier));
                        break;
                }
            }

            var columns = new Dictionary<string, Column>();
            foreach (DataRow row in this.Query(ColumnsSql).Rows)
            {
                Table table;
                if (!tablesById.TryGetValue(Number(row["object_id"]), out table))
                {
                    continue;
                }
                var type = new DataType((string)row["type_name"], Flag(row["is_user_defined"]), Number(row["max_length"]), Number(row["precision"]), Number(row["scale"]));
                var column = new Column((string)row["name"], type, Flag(row["is_nullable"]), Flag(row["is_identity"]),
                    row["seed_value"] == DBNull.Value ? 0 : Convert.ToInt64(row["seed_value"]), row["increment_value"] == DBNull.Value ? 0 : Convert.ToInt64(row["increment_value"]),
                    row["default_definition"] == DBNull.Value ? null : new DefaultConstraint((string)row["default_name"], (string)row["default_definition"]));
                table.Columns.Add(column);
                columns[row["object_id"] + "." + row["column_id"]] = column;
            }
            foreach (DataRow row in this.Query(ExtendedPropertiesSql).Rows)
            {
                Column column;
                if (columns.TryGetValue(row["major_id"] + "." + row["minor_id"], out column))
                {
                    column.ExtendedProperties.Add(new ExtendedProperty((string)row["name"], row["value"] == DBNull.Value ? null : row["value"]));
                }
            }

            var indexes = new Dictionary<string, Index>();
            foreach (DataRow row in this.Query(IndexesSql).Rows)
            {
                int id = Number(row["object_id"]);
                int indexId = Number(row["index_id"]);
                Table table;
                View view;
                tablesById.TryGetValue(id, out table);
                viewsById.TryGetValue(id, out view);
                string fileGroup = row["file_group"] as string ?? "";
                if (table != null && indexId <= 1)
                {
                    table.FileGroup = fileGroup;
                }
                if ((table == null && view == null) || indexId == 0)
                {
                    continue;
                }
                IndexKeyType keyType = Flag(row["is_primary_key"]) ? IndexKeyType.DriPrimaryKey : Flag(row["is_unique_constraint"]) ? IndexKeyType.DriUniqueKey : IndexKeyType.None;
                var index = new Index((string)row["name"], Number(row["type"]) == 1, Flag(row["is_unique"]), keyType, Flag(row["ignore_dup_key"]),
                    (byte)Number(row["fill_factor"]), Flag(row["is_padded"]), fileGroup);
                (table != null ? table.Indexes : view.Indexes).Add(index);
                indexes[id + "." + indexId] = index;
            }
            foreach (DataRow row in this.Query(IndexColumnsSql).Rows)
            {
                Index index;
                if (indexes.TryGetValue(row["object_id"] + "." + row["index_id"], out index))
                {
                    index.IndexedColumns.Add(new IndexedColumn((string)row["name"], Flag(row["is_descending_key"])));
                }
            }
            foreach (Table table in tables)
            {
                foreach (Index index in table.Indexes)
                {
                    foreach (IndexedColumn key in index.IndexedColumns)
                    {
                        if (index.IndexKeyType == IndexKeyType.DriPrimaryKey && table.Columns.Contains(key.Name))
                        {
                            table.Columns[key.Name].InPrimaryKey = true;
                        }
                    }
                }
            }

            var foreignKeys = new Dictionary<int, ForeignKey>();
            foreach (DataRow row in this.Query(ForeignKeysSql).Rows)
            {
                Table table;
                if (tablesById.TryGetValue(Number(row["parent_object_id"]), out table))
                {
                    var key = new ForeignKey((string)row["name"], (string)row["referenced_table"], (ForeignKeyAction)Number(row["delete_referential_action"]),
                        (ForeignKeyAction)Number(row["update_referential_action"]), !Flag(row["is_not_trusted"]), !Flag(row["is_disabled"]), Flag(row["is_not_for_replication"]));
                    foreignKeys[Number(row["object_id"])] = key;
                    table.ForeignKeys.Add(key);
                }
            }
            foreach (DataRow row in this.Query(ForeignKeyColumnsSql).Rows)
            {
                ForeignKey key;
                if (foreignKeys.TryGetValue(Number(row["constraint_object_id"]), out key))
                {
                    key.Columns.Add(new ForeignKeyColumn((string)row["column_name"], (string)row["referenced_column"]));
                }
            }

            _Views = views;
            _StoredProcedures = procedures;
            _UserDefinedFunctions = functions;
            _Tables = tables;
        }

        /// <summary>
        /// A catalog number as SQL Server sends it (tinyint, smallint, int or bigint).
        /// </summary>
        private static int Number(object value)
        {
            return value == DBNull.Value ? 0 : Convert.ToInt32(value);
        }

        private static bool Flag(object value)
        {
            return value != DBNull.Value && Convert.ToBoolean(value);
        }
    }

    public sealed class DatabaseCollection : SmoCollection<Database>
    {
    }
}
