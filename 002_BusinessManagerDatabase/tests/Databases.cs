/*
 * Rebuilds a named test database from scratch: Make deletes the file, then runs the schema script
 * plus the test's rows as one batch through Query. Tests run one at a time because they all share
 * these files.
 */
using System;
using System.IO;
using Mono.Data.Sqlite;

[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

namespace BusinessManagerDatabase.Tests
{
    // Makes DB\Name.mdb where the code looks for it, from the schema DB/Name.sql and the test's rows.
    public static class Databases
    {
        static readonly string Folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DB");

        public static void Make(string name, string rows = "")
        {
            Directory.CreateDirectory(Folder);
            var file = Path.Combine(Folder, name + ".mdb");
            File.Delete(file);
            // The rows are appended straight after the schema text, so the script must end with a
            // complete statement.
            Query(name, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Schema", name + ".sql")) + rows);
        }

        public static object Query(string name, string sql)
        {
            using (var connection = new SqliteConnection("Data Source=" + Path.Combine(Folder, name + ".mdb")))
            {
                connection.Open();
                using (var command = connection.CreateCommand())
                {
                    command.CommandText = sql;
                    // Returns the first column of the first result row, or null when the batch
                    // yields no rows.
                    return command.ExecuteScalar();
                }
            }
        }
    }
}
