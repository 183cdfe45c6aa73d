// SMO stand-in: stands in for SQL Server Management Objects' connection class
// (Microsoft.SqlServer.Management.Common.ServerConnection), which can't be had here (see Server.cs).
// It holds one System.Data.SqlClient connection to the server and runs the catalog queries of the
// Smo classes on it; a failed connection throws SqlException.
using System;
using System.Data;
using System.Data.SqlClient;

namespace Microsoft.SqlServer.Management.Common
{
    /// <summary>
    /// A connection to one server: Windows authentication when only the server is given, a SQL
    /// login otherwise. The server is named as SqlClient's Data Source names it (host,port or
    /// host\instance).
    /// </summary>
    public sealed class ServerConnection
    {
        private readonly SqlConnection _Connection;

        public ServerConnection(string serverInstance)
        {
            var builder = new SqlConnectionStringBuilder { DataSource = serverInstance, IntegratedSecurity = true };
            _Connection = new SqlConnection(builder.ConnectionString);
        }

        public ServerConnection(string serverInstance, string userName, string password)
        {
            var builder = new SqlConnectionStringBuilder { DataSource = serverInstance, UserID = userName, Password = password };
            _Connection = new SqlConnection(builder.ConnectionString);
        }

        /// <summary>
        /// Opens the connection; SqlException when the server can't be reached or refuses the login.
        /// </summary>
        public void Connect()
        {
            if (_Connection.State != ConnectionState.Open)
            {
                _Connection.Open();
            }
        }

        public void Disconnect()
        {
            _Connection.Close();
        }

        /// <summary>
        /// Runs a query in the given database (the login's own when null) and returns its rows; a
        /// closed connection is opened for the query and closed again.
        /// </summary>
        internal DataTable ExecuteWithResults(string database, string sql)
        {
            bool opened = _Connection.State != ConnectionState.Open;
            if (opened)
            {
                _Connection.Open();
            }
            try
            {
                if (database != null && !string.Equals(_Connection.Database, database, StringComparison.OrdinalIgnoreCase))
                {
                    _Connection.ChangeDatabase(database);
                }
                var table = new DataTable();
                using (var adapter = new SqlDataAdapter(sql, _Connection))
                {
                    adapter.Fill(table);
                }
                return table;
            }
            finally
            {
                if (opened)
                {
                    _Connection.Close();
                }
            }
        }
    }
}
