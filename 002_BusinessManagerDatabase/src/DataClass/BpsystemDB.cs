/*
 * Reads every row of the CompanyOpts table in the Bpsystem database into CompanyOpts objects.
 * GetCompanyOpts opens its own connection, runs one SELECT and maps each column by name through
 * SmartDataReader, which turns database nulls into empty strings. Callers get a list with one item
 * per row, or null when the table is empty.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text;
using BusinessManagerDatabase.Model;
using BusinessManagerDatabase.Enum;
using System.Data.OleDb;
using System.Data;
using BusinessManagerDatabase.Model.Bpsystem;

namespace BusinessManagerDatabase.DataClass
{
    public class BpsystemDB
    {
        public List<CompanyOpts> GetCompanyOpts()
        {

            // This list is returned only when rows exist; an empty table returns null instead.
            List<CompanyOpts> result = new List<CompanyOpts>();

            using (BusinessManagerConnection bmConnection = new BusinessManagerConnection(DatabaseName.Bpsystem))
            {
                using (OleDbCommand bmConnectionCommand = bmConnection.dbConnection.CreateCommand())
                {
                    bmConnectionCommand.CommandText = "SELECT * from CompanyOpts";
                    using (OleDbDataReader bmDataReader = bmConnectionCommand.ExecuteReader())
                    {
                        // The wrapper gives access by column name, but reading still advances
                        // bmDataReader itself, which is closed directly below.
                        var reader = new SmartDataReader(bmDataReader);

                        if (reader.HasRows)
                        {
                            while (reader.Read())
                            {
                                CompanyOpts data = new CompanyOpts();
                                // Each GetString call looks its column up by name, so a column
                                // missing from the table throws rather than yielding an empty
                                // string.
                                data.compId = reader.GetString("CompId");
                                data.compName = reader.GetString("CompName");
                                data.compPhone = reader.GetString("CompPhone");
                                data.compAdd1 = reader.GetString("CompAdd1");
                                data.compAdd2 = reader.GetString("CompAdd2");
                                data.compAdd3 = reader.GetString("CompAdd3");
                                data.compPhone =reader.GetString("CompPhone");
                                data.compFax =reader.GetString("CompFax");
                                data.altName = reader.GetString("AltName");
                                data.altPhone = reader.GetString("AltPhone");
                                data.altAdd1 = reader.GetString("AltAdd1");
                                data.altAdd2 = reader.GetString("AltAdd2");
                                data.altAdd3 = reader.GetString("AltAdd3");
                                data.altPhone = reader.GetString("AltPhone");
                                data.altFax = reader.GetString("AltFax");
                                data.email = reader.GetString("Email");
                                data.acn = reader.GetString("ACN");
                                data.abn = reader.GetString("ABN");
                                data.countryCode = reader.GetString("CountryCode");
                                result.Add(data);
                            }
                            // The reader, connection and command are closed here, and the
                            // enclosing using blocks dispose them again as the return leaves them.
                            bmDataReader.Close();
                            bmConnection.Close();
                            bmConnectionCommand.Dispose();

                            return result;
                        }
                        else
                        {
                            bmDataReader.Close();
                            bmConnection.Close();
                            bmConnectionCommand.Dispose();

                        }
                    }
                }
            }
            // Reached only when the query returned no rows, so callers must check for null before
            // iterating.
            return null;
        }// Get All
    }

}
