/*
 * Wraps an OleDbDataReader so columns can be read by name, with database nulls replaced by
 * defaults: 0 for numbers, false, an empty string, or the earliest SQL Server date. The wrapper
 * does not close the reader; callers close or dispose the underlying OleDbDataReader, and Read and
 * HasRows pass straight through to it.
 */
using System;
using System.Data.OleDb;
using System.Data.SqlTypes;

namespace BusinessManagerDatabase
{
    public sealed class SmartDataReader
    {
        #region Private members
        private DateTime _defaultDate;
        private OleDbDataReader _reader;
        #endregion


        #region Constructor
        public SmartDataReader(OleDbDataReader reader)
        {
            // Null DateTime columns return this value rather than DateTime.MinValue.
            _defaultDate = (DateTime)SqlDateTime.MinValue;
            _reader = reader;
        }
        #endregion

        #region Public methods
        public bool HasRows
        {
            get { return _reader.HasRows; }
        }

        public int GetInt32(string column)
        {
            // The column is looked up twice, by GetOrdinal and by the indexer. The unboxing cast
            // needs an exact Int32, so a 16-bit or decimal column throws InvalidCastException.
            return _reader.IsDBNull(_reader.GetOrdinal(column)) ? 0 : (int)_reader[column];
        }

        public short GetInt16(string column)
        {
            // Unlike GetInt32, this getter and the float, double and decimal getters convert
            // through ToString and Parse, so any numeric column type works if its text parses
            // under the current culture.
            return _reader.IsDBNull(_reader.GetOrdinal(column)) ? (short)0 : short.Parse(_reader[column].ToString());
        }

        public float GetFloat(string column)
        {
            return _reader.IsDBNull(_reader.GetOrdinal(column)) ? 0.0F : float.Parse(_reader[column].ToString());
        }

        public double GetDouble(string column)
        {
            return _reader.IsDBNull(_reader.GetOrdinal(column)) ? 0.0D : double.Parse(_reader[column].ToString());
        }

        public Decimal GetDecimal(string column)
        {
            return _reader.IsDBNull(_reader.GetOrdinal(column)) ? Decimal.Zero : decimal.Parse(_reader[column].ToString());
        }

        public bool GetBoolean(string column)
        {
            return _reader.IsDBNull(_reader.GetOrdinal(column)) ? false : (bool)_reader[column];
        }

        public string GetString(string column)
        {
            return _reader.IsDBNull(_reader.GetOrdinal(column)) ? "" : _reader[column].ToString();
        }

        public DateTime GetDateTime(string column)
        {
            return _reader.IsDBNull(_reader.GetOrdinal(column)) ? _defaultDate : (DateTime)_reader[column];
        }

        public bool Read()
        {
            return _reader.Read();

        }
        #endregion
    }
}
