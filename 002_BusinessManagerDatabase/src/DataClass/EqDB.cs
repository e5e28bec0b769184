/*
 * Counts quotes in the EQ database's QuoteHeader table whose DateEntry falls within a date range.
 * It builds Jet date literals from the two DateTime arguments and runs a single COUNT(*) query on
 * a fresh connection.
 */
using System;
using System.Linq;
using BusinessManagerDatabase.Enum;
using System.Data.OleDb;
using System.Data;


namespace BusinessManagerDatabase.DataClass
{
    public class EqDB
    {
        public int GetQuoteCount(DateTime startDate, DateTime endDate)
        {
            // Builds a Jet #month/day/year# literal without zero padding. The time of day is
            // dropped, so the upper bound is midnight at the start of endDate's day.
            string StartDate = "#" + startDate.Month.ToString() + "/" + startDate.Day.ToString() + "/" + startDate.Year.ToString() + "#";
            string EndDate = "#" + endDate.Month.ToString() + "/" + endDate.Day.ToString() + "/" + endDate.Year.ToString() + "#";

            int result = 0;
            using (BusinessManagerConnection bmConnection = new BusinessManagerConnection(DatabaseName.EQ))
            {
                using (OleDbCommand bmConnectionCommand = bmConnection.dbConnection.CreateCommand())
                {
                    bmConnectionCommand.CommandText = "Select Count(*) from [QuoteHeader] Where DateEntry >= " + StartDate + " and DateEntry <= " + EndDate;
                    using (OleDbDataReader bmDataReader = bmConnectionCommand.ExecuteReader())
                    {

                        if (bmDataReader.HasRows)
                        {
                            while (bmDataReader.Read())
                            {
                                // COUNT(*) yields one row, so the loop reads it once; the result
                                // stays 0 if no row comes back.
                                result = bmDataReader.GetInt32(0);
                            }
                        }
                    }
                }
            }
            return result;
        } //Get count of all quotes created between a specified date range.
    }
}
