// Stand-in for System.Data.OleDb, which Mono does not implement (every member throws). This file
// is linked as source into the C# Template Designer, so its types win over System.Data's; it holds
// only the members that program calls and hands the work to SQLite through Mono.Data.Sqlite:
// Provider=Microsoft.Jet.OLEDB.4.0 opens the Data Source file as an SQLite database;
// Provider=SQLNCLI.1 takes the Data Source as a folder standing for the server, whose *.db files
// are its catalogs (Initial Catalog=name opens name.db). User ID, Password and Integrated
// Security are accepted and not checked. Schema tables keep OLE DB's columns.
using System;
using System.Data;
using System.Data.Common;
using System.IO;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
    public sealed class OleDbSchemaGuid
    {
        public static readonly Guid Tables = new Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d");
        public static readonly Guid Catalogs = new Guid("c8b52211-5cf3-11ce-ade5-00aa0044773d");
    }

    public sealed class OleDbConnection : IDisposable
    {
        private string connectionString = "";
        private SqliteConnection sqlite;
        private bool open;

        public OleDbConnection()
        {
        }

        public OleDbConnection(string connectionString)
        {
            ConnectionString = connectionString;
        }

        public string ConnectionString
        {
            get { return connectionString; }
            set
            {
                // As a real connection, an open one refuses a new connection string.
                if (open) throw new InvalidOperationException("The connection is open.");
                connectionString = value ?? "";
            }
        }

        private string Part(string key)
        {
            DbConnectionStringBuilder parts = new DbConnectionStringBuilder();
            parts.ConnectionString = connectionString;
            object value;
            return parts.TryGetValue(key, out value) ? value.ToString() : "";
        }

        private bool IsServer
        {
            get { return Part("Provider").StartsWith("SQLNCLI", StringComparison.OrdinalIgnoreCase); }
        }

        public string DataSource
        {
            get { return Part("Data Source"); }
        }

        public string Database
        {
            get { return Part("Initial Catalog"); }
        }

        public ConnectionState State
        {
            get { return open ? ConnectionState.Open : ConnectionState.Closed; }
        }

        /// <summary>Opens the database file; fails as a real connection would when it is not there.</summary>
        public void Open()
        {
            string file;
            if (IsServer)
            {
                if (!Directory.Exists(DataSource)) throw new InvalidOperationException("The server " + DataSource + " was not found.");
                file = Database == "" ? null : Path.Combine(DataSource, Database + ".db");
            }
            else if (Part("Provider").StartsWith("Microsoft.Jet.OLEDB", StringComparison.OrdinalIgnoreCase))
            {
                file = DataSource;
            }
            else
            {
                throw new InvalidOperationException("The provider " + Part("Provider") + " is not registered.");
            }
            if (file != null)
            {
                if (!File.Exists(file)) throw new InvalidOperationException("The database " + file + " was not found.");
                sqlite = new SqliteConnection("Data Source=" + file + ";FailIfMissing=True");
                sqlite.Open();
                using (SqliteCommand check = new SqliteCommand("SELECT count(*) FROM sqlite_master", sqlite)) check.ExecuteScalar();
            }
            open = true;
        }

        public void Close()
        {
            if (sqlite != null) sqlite.Close();
            sqlite = null;
            open = false;
        }

        public void Dispose()
        {
            Close();
        }

        internal SqliteConnection Sqlite
        {
            get
            {
                if (sqlite == null) throw new InvalidOperationException("The connection is not open on a database.");
                return sqlite;
            }
        }

        /// <summary>
        /// Tables (TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE; the fourth restriction
        /// filters the type) or Catalogs (CATALOG_NAME, DESCRIPTION) of the open connection.
        /// </summary>
        public DataTable GetOleDbSchemaTable(Guid schema, object[] restrictions)
        {
            if (!open) throw new InvalidOperationException("The connection is not open.");
            DataTable table = new DataTable();
            if (schema == OleDbSchemaGuid.Catalogs)
            {
                table.Columns.Add("CATALOG_NAME");
                table.Columns.Add("DESCRIPTION");
                if (IsServer)
                {
                    string[] files = Directory.GetFiles(DataSource, "*.db");
                    Array.Sort(files);
                    foreach (string file in files) table.Rows.Add(Path.GetFileNameWithoutExtension(file), null);
                }
                return table;
            }
            table.Columns.Add("TABLE_CATALOG");
            table.Columns.Add("TABLE_SCHEMA");
            table.Columns.Add("TABLE_NAME");
            table.Columns.Add("TABLE_TYPE");
            string type = restrictions != null && restrictions.Length > 3 ? restrictions[3] as string : null;
            using (SqliteCommand command = new SqliteCommand("SELECT name, type FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite_%' ORDER BY name", Sqlite))
            using (SqliteDataReader reader = command.ExecuteReader())
            {
                while (reader.Read())
                {
                    string tableType = reader.GetString(1) == "view" ? "VIEW" : "TABLE";
                    if (type == null || type == tableType) table.Rows.Add(Database == "" ? null : Database, null, reader.GetString(0), tableType);
                }
            }
            return table;
        }
    }

    public sealed class OleDbCommandBuilder
    {
        /// <summary>Brackets the name, doubling any closing bracket in it.</summary>
        public string QuoteIdentifier(string unquotedIdentifier, OleDbConnection connection)
        {
            return "[" + unquotedIdentifier.Replace("]", "]]") + "]";
        }
    }

    public sealed class OleDbDataAdapter
    {
        private readonly string selectCommandText;
        private readonly OleDbConnection connection;

        public OleDbDataAdapter(string selectCommandText, OleDbConnection selectConnection)
        {
            this.selectCommandText = selectCommandText;
            connection = selectConnection;
        }

        /// <summary>Runs the query into a new table of the data set, opening a closed connection for it.</summary>
        public int Fill(DataSet dataSet)
        {
            bool wasClosed = connection.State == ConnectionState.Closed;
            if (wasClosed) connection.Open();
            try
            {
                using (SqliteCommand command = new SqliteCommand(selectCommandText, connection.Sqlite))
                using (SqliteDataAdapter adapter = new SqliteDataAdapter(command))
                {
                    return adapter.Fill(dataSet);
                }
            }
            finally
            {
                if (wasClosed) connection.Close();
            }
        }
    }
}
