// Stand-in for the Access (Jet 4.0) OLE DB provider, which Mono does not have. It declares the
// System.Data.OleDb members that its callers use, over SQLite files that keep their .mdb names
// (Mono.Data.Sqlite), and is compiled into each project from source so that these types take the
// place of System.Data's. The Jet syntax that the callers' SQL uses is rewritten for SQLite.
using System.IO;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
    public enum OleDbType { VarChar = 200 }

    public class OleDbConnection : IDisposable
    {
        internal readonly SqliteConnection Sqlite;

        public OleDbConnection(string connectionString)
        {
            var source = Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups[1].Value;
            Sqlite = new SqliteConnection("Data Source=" + FindFile(source.Replace('\\', '/')) + ";FailIfMissing=True");
        }

        // Jet finds a file whatever the case of its name.
        static string FindFile(string path)
        {
            var folder = Path.GetDirectoryName(path);
            if (File.Exists(path) || !Directory.Exists(folder)) return path;
            foreach (var file in Directory.GetFiles(folder))
                if (string.Equals(Path.GetFileName(file), Path.GetFileName(path), StringComparison.OrdinalIgnoreCase)) return file;
            return path;
        }

        public void Open() { Sqlite.Open(); }
        public void Close() { Sqlite.Close(); }
        public void Dispose() { Sqlite.Dispose(); }
        public OleDbCommand CreateCommand() { return new OleDbCommand { Connection = this }; }
    }

    public class OleDbParameter
    {
        public string ParameterName;
        public int Size;
        public object Value { get; set; }
    }

    public class OleDbParameterCollection : Collections.Generic.List<OleDbParameter>
    {
        public OleDbParameter Add(string name, OleDbType type, int size)
        {
            var parameter = new OleDbParameter { ParameterName = name, Size = size };
            Add(parameter);
            return parameter;
        }
    }

    public class OleDbCommand : IDisposable
    {
        public OleDbConnection Connection { get; set; }
        public string CommandText { get; set; }
        public OleDbParameterCollection Parameters { get; } = new OleDbParameterCollection();

        public OleDbDataReader ExecuteReader() { return new OleDbDataReader(Prepare().ExecuteReader()); }
        public int ExecuteNonQuery() { using (var command = Prepare()) return command.ExecuteNonQuery(); }
        public void Dispose() { }

        SqliteCommand Prepare()
        {
            var command = Connection.Sqlite.CreateCommand();
            command.CommandText = Jet.ToSqlite(CommandText);
            foreach (var parameter in Parameters)
            {
                var value = parameter.Value;
                // A text value longer than the parameter's size is cut to that size.
                if (value is string text && parameter.Size > 0 && text.Length > parameter.Size) value = text.Substring(0, parameter.Size);
                command.Parameters.AddWithValue(parameter.ParameterName, value ?? DBNull.Value);
            }
            return command;
        }
    }

    public class OleDbDataReader : IDisposable
    {
        readonly SqliteDataReader reader;
        internal OleDbDataReader(SqliteDataReader reader) { this.reader = reader; }

        public bool HasRows { get { return reader.HasRows; } }
        public object this[string name] { get { return reader[name]; } }
        public bool Read() { return reader.Read(); }
        public int GetInt32(int i) { return reader.GetInt32(i); }
        public bool IsDBNull(int i) { return reader.IsDBNull(i); }
        public int GetOrdinal(string name) { return reader.GetOrdinal(name); }
        public void Close() { reader.Close(); }
        public void Dispose() { reader.Dispose(); }
    }

    // Dates are kept as 'YYYY-MM-DD HH:MM:SS' text, so a Jet literal #M/D/YYYY# becomes midnight of that day.
    static class Jet
    {
        internal static string ToSqlite(string sql)
        {
            return Regex.Replace(sql, @"#(\d{1,2})/(\d{1,2})/(\d{4})#",
                m => string.Format("'{0}-{1:00}-{2:00} 00:00:00'", m.Groups[3].Value, int.Parse(m.Groups[1].Value), int.Parse(m.Groups[2].Value)));
        }
    }
}
