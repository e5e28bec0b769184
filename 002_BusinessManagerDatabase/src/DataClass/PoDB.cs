/*
 * Counts rows of the PO database's Orders table whose DateOrdered lies within a date range. It
 * selects the matching rows and steps through them one at a time.
 */
using System;
using System.Linq;
using BusinessManagerDatabase.Enum;
using System.Data.OleDb;
namespace BusinessManagerDatabase.DataClass
{
    public class PoDB
    {
        public int GetPOCount(DateTime startDate, DateTime endDate)
        {
            // Uses the same #month/day/year# Jet literal as EqDB: no zero padding and no time, so
            // the upper bound is the start of endDate's day.
            string StartDate = "#" + startDate.Month.ToString() + "/" + startDate.Day.ToString() + "/" + startDate.Year.ToString() + "#";
            string EndDate = "#" + endDate.Month.ToString() + "/" + endDate.Day.ToString() + "/" + endDate.Year.ToString() + "#";

            int result = 0;
            using (BusinessManagerConnection bmConnection = new BusinessManagerConnection(DatabaseName.PO))
            {
                using (OleDbCommand bmConnectionCommand = bmConnection.dbConnection.CreateCommand())
                {
                    bmConnectionCommand.CommandText = "Select * from [Orders] Where DateOrdered >= " + StartDate + " and DateOrdered <= " + EndDate;
                    using (OleDbDataReader bmDataReader = bmConnectionCommand.ExecuteReader())
                    {

                        if (bmDataReader.HasRows)
                        {
                            while (bmDataReader.Read())
                            {
                                // Every column is fetched but none is read; only the number of
                                // successful Read calls is kept.
                                result = result + 1;
                            }
                        }
                    }
                }
            }
           return result;
        } //Get count of all POs created between a specified date range.
    }
}
