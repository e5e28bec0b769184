/*
 * Opens an OleDb connection to an Access .mdb file chosen by a DatabaseName value. The data
 * classes create one per query inside a using block and run their commands through dbConnection.
 */
using System;
using BusinessManagerDatabase.Enum;
using System.Data.OleDb;

namespace BusinessManagerDatabase
{
    public class BusinessManagerConnection : IDisposable
    {
        private OleDbConnection _dbConnection;
        private string _connectionString;

        public BusinessManagerConnection(DatabaseName fileName)
        {

            // The enum name becomes the file name, so DatabaseName.EQ opens DB\EQ.mdb under the
            // application's base directory.
            _connectionString = string.Format(
                "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + AppDomain.CurrentDomain.BaseDirectory + @"\DB\{0}.mdb", fileName);

            _dbConnection = new OleDbConnection(_connectionString);

            _dbConnection.Open();
        }

        public void Dispose()
        {
            if (_dbConnection != null) _dbConnection.Dispose();
        }

        public void Close()
        {
            _dbConnection.Close();
        }

        public OleDbConnection dbConnection
        {
            get { return _dbConnection; }
            set { _dbConnection = value; }
        }

    }
}
