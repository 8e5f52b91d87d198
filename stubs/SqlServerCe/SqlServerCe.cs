// Stand-in for System.Data.SqlServerCe (SQL Server Compact, the terminal's local database), kept
// over SQLite through Mono.Data.Sqlite. The .sdf path of the connection string is the SQLite file,
// taken as written (backslashes are folder separators). The SQL CE forms that the program sends
// are turned into SQLite's: "INT ... identity(1,1)" and INFORMATION_SCHEMA.COLUMNS.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.SqlServerCe
{
    internal static class SqlCeText
    {
        private static readonly Regex Identity = new Regex(@"\bINT\b([^,]*?)\bidentity\s*\(\s*\d+\s*,\s*\d+\s*\)", RegexOptions.IgnoreCase);
        private static readonly Regex Columns = new Regex(@"\bINFORMATION_SCHEMA\.COLUMNS\b", RegexOptions.IgnoreCase);

        public static string FileOf(string connectionString)
        {
            foreach (string part in connectionString.Split(';'))
            {
                int eq = part.IndexOf('=');
                if (eq > 0 && part.Substring(0, eq).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase))
                    return part.Substring(eq + 1).Trim().Replace('\\', '/');
            }
            throw new ArgumentException("Data Source is missing", "connectionString");
        }

        public static string ToSqlite(string sql)
        {
            sql = Identity.Replace(sql, "INTEGER PRIMARY KEY AUTOINCREMENT$1");
            return Columns.Replace(sql, "(SELECT m.name AS TABLE_NAME, p.name AS COLUMN_NAME FROM sqlite_master m, pragma_table_info(m.name) p WHERE m.type = 'table')");
        }
    }

    public class SqlCeException : Exception
    {
        public SqlCeException(string message, Exception inner) : base(message, inner) { }
    }

    public class SqlCeEngine : IDisposable
    {
        private readonly string file;

        public SqlCeEngine(string connectionString) { file = SqlCeText.FileOf(connectionString); }

        /// <summary>Creates the empty database file; like SQL CE, fails when it already exists.</summary>
        public void CreateDatabase()
        {
            if (File.Exists(file)) throw new SqlCeException("The database file already exists: " + file, null);
            SqliteConnection.CreateFile(file);
        }

        /// <summary>Holds nothing open between calls.</summary>
        public void Dispose() { }
    }

    public class SqlCeConnection : IDisposable
    {
        internal readonly SqliteConnection Inner;

        public SqlCeConnection(string connectionString)
        {
            Inner = new SqliteConnection("Data Source=" + SqlCeText.FileOf(connectionString) + ";Version=3;FailIfMissing=True");
        }

        public ConnectionState State { get { return Inner.State; } }

        public void Open()
        {
            try { Inner.Open(); }
            catch (SqliteException ex) { throw new SqlCeException(ex.Message, ex); }
        }

        public void Close() { Inner.Close(); }

        public SqlCeCommand CreateCommand() { return new SqlCeCommand(this); }

        public void Dispose() { Inner.Dispose(); }
    }

    public class SqlCeCommand : IDisposable
    {
        private readonly SqlCeConnection connection;

        private readonly SqlCeParameterCollection parameters = new SqlCeParameterCollection();

        internal SqlCeCommand(SqlCeConnection connection)
        {
            this.connection = connection;
            CommandType = CommandType.Text;
        }

        public SqlCeCommand(string commandText, SqlCeConnection connection) : this(connection)
        {
            CommandText = commandText;
        }

        public CommandType CommandType { get; set; }
        public string CommandText { get; set; }
        public SqlCeParameterCollection Parameters { get { return parameters; } }

        private SqliteCommand Make()
        {
            SqliteCommand cmd = connection.Inner.CreateCommand();
            cmd.CommandText = SqlCeText.ToSqlite(CommandText);
            foreach (KeyValuePair<string, object> p in parameters.Values)
                cmd.Parameters.AddWithValue(p.Key, p.Value ?? DBNull.Value);
            return cmd;
        }

        public object ExecuteScalar()
        {
            using (SqliteCommand cmd = Make())
            {
                try { return cmd.ExecuteScalar(); }
                catch (SqliteException ex) { throw new SqlCeException(ex.Message, ex); }
            }
        }

        public int ExecuteNonQuery()
        {
            using (SqliteCommand cmd = Make())
            {
                try { return cmd.ExecuteNonQuery(); }
                catch (SqliteException ex) { throw new SqlCeException(ex.Message, ex); }
            }
        }

        public SqlCeDataReader ExecuteReader()
        {
            // The rows are read at once, so a reader the program leaves open holds no lock on the
            // file (SQL CE lets other connections write meanwhile).
            try
            {
                using (SqliteCommand cmd = Make())
                using (SqliteDataReader r = cmd.ExecuteReader())
                {
                    SqlCeDataReader result = new SqlCeDataReader();
                    for (int i = 0; i < r.FieldCount; i++) result.Names.Add(r.GetName(i));
                    while (r.Read())
                    {
                        object[] row = new object[r.FieldCount];
                        r.GetValues(row);
                        result.Rows.Add(row);
                    }
                    return result;
                }
            }
            catch (SqliteException ex) { throw new SqlCeException(ex.Message, ex); }
        }

        public void Dispose() { }
    }

    public class SqlCeParameterCollection
    {
        internal readonly List<KeyValuePair<string, object>> Values = new List<KeyValuePair<string, object>>();

        public void AddWithValue(string parameterName, object value)
        {
            Values.Add(new KeyValuePair<string, object>(parameterName, value));
        }
    }

    public class SqlCeDataReader : IDisposable
    {
        internal readonly List<string> Names = new List<string>();
        internal readonly List<object[]> Rows = new List<object[]>();
        private int current = -1;

        internal SqlCeDataReader() { }

        public bool Read() { return ++current < Rows.Count; }
        public int FieldCount { get { return Names.Count; } }
        public object this[int i] { get { return Rows[current][i]; } }
        public object this[string name] { get { return Rows[current][Names.FindIndex(n => string.Equals(n, name, StringComparison.OrdinalIgnoreCase))]; } }
        public void Close() { current = Rows.Count; }
        public void Dispose() { Close(); }
    }
}
