/*
 * Reads and updates the CommsPartners table in the MelneroUser database. GetData loads every
 * partner row into CommsPartners objects. IsModuleEnable asks whether any enabled partner has a
 * CommsProtocols row for a given module. UpdateCommsPartner writes the log file and the five
 * miscellaneous fields back for one partner. Each method opens and disposes its own connection, so
 * calls share no state and can run in any order.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text;
using BusinessManagerDatabase.Model;
using BusinessManagerDatabase.Enum;
using System.Data.OleDb;
using System.Data;
using BusinessManagerDatabase.Model.MelneroUser;

namespace BusinessManagerDatabase.DataClass
{
    public class MelneroUsersDB
    {

        public List<CommsPartners> GetData()
        {
            // Returned only when rows exist; an empty table makes GetData return null.
            List<CommsPartners> result = new List<CommsPartners>();

            using (BusinessManagerConnection bmConnection = new BusinessManagerConnection(DatabaseName.MelneroUser))
            {
                using (OleDbCommand bmConnectionCommand = bmConnection.dbConnection.CreateCommand())
                {
                    bmConnectionCommand.CommandText = "SELECT * from CommsPartners";
                    using (OleDbDataReader bmDataReader = bmConnectionCommand.ExecuteReader())
                    {
                        var reader = new SmartDataReader(bmDataReader);

                        if (reader.HasRows)
                        {
                            while (reader.Read())
                            {
                                CommsPartners data = new CommsPartners();
                                data.partner = reader.GetString("Partner");
                                // GetBoolean and GetInt32 unbox the column value, so Enabled must
                                // come back as a boolean, and ProxyPort and Debug as 32-bit
                                // integers, or the cast throws. Null columns give false and 0.
                                data.enabled = reader.GetBoolean("Enabled");
                                data.identifier =reader.GetString("Identifier");
                                data.name = reader.GetString("Name");
                                data.companyCode = reader.GetString("CompanyCode");
                                data.address = reader.GetString("Address");
                                data.directory = reader.GetString("Directory");
                                data.username = reader.GetString("Username");
                                data.password = reader.GetString("Password");
                                data.proxy = reader.GetString("Proxy");
                                data.proxyPort = reader.GetInt32("ProxyPort");
                                data.proxyUsername = reader.GetString("ProxyUsername");
                                data.proxyPassword = reader.GetString("ProxyPassword");
                                data.logFile = reader.GetString("LogFile");
                                data.debug = reader.GetInt32("Debug");
                                // These five Miscellaneous columns are the ones UpdateCommsPartner
                                // overwrites with the values it labels QuoteCount, POCount,
                                // ExpiryDate, SentFlag and LastSentDate.
                                data.miscellaneous1 = reader.GetString("Miscellaneous1");
                                data.miscellaneous2 = reader.GetString("Miscellaneous2");
                                data.miscellaneous3 = reader.GetString("Miscellaneous3");
                                data.miscellaneous4 = reader.GetString("Miscellaneous4");
                                data.miscellaneous5 = reader.GetString("Miscellaneous5");
                                result.Add(data);
                            }
                            // Only the reader is closed here; the using blocks release the command
                            // and connection when the return leaves them.
                            bmDataReader.Close();

                            return result;
                        }
                    }
                }
            }
            return null;
        }// Get All


        /// <summary>
        /// Returns true as soon as the query yields any row and false otherwise; no column value is
        /// read.
        /// </summary>
        public bool IsModuleEnable(Modules modules)
        {
            using (BusinessManagerConnection bmConnection = new BusinessManagerConnection(DatabaseName.MelneroUser))
            {
                using (OleDbCommand bmConnectionCommand = bmConnection.dbConnection.CreateCommand())
                {
                    // Get the result if the partner is enable in Melnero
                    bmConnectionCommand.CommandText = "Select "
                        + "[CommsPartners].Partner, [CommsPartners].Enabled, [CommsProtocols].Protocol from "
                        + "[CommsPartners] Left JOIN"
                        + "[CommsProtocols] ON [CommsPartners].Partner = [CommsProtocols].Partner Where"
                        + "[CommsPartners].Enabled = True  and [CommsProtocols].Protocol = '" + modules + "'";
                    // The enum is concatenated by name, so Modules.IAG filters on Protocol =
                    // 'IAG'. The WHERE test on CommsProtocols.Protocol drops partners that have no
                    // protocol row, so the left join acts like an inner join.
                    using (OleDbDataReader bmDataReader = bmConnectionCommand.ExecuteReader())
                    {
                        var reader = new SmartDataReader(bmDataReader);

                        if (reader.HasRows)
                        {
                            bmDataReader.Close();
                            return true;
                        }
                        // With no rows, the reader is left for its using block to close.
                        return false;
                    }
                }
            }
        }

        /// <summary>
        /// Updates the row whose Partner equals the partner argument, not data.partner, and ignores
        /// the other fields of data. The affected-row count from ExecuteNonQuery is discarded, so
        /// an unknown partner changes nothing without any error.
        /// </summary>
        public void UpdateCommsPartner(string partner, CommsPartners data)
        {
            using (BusinessManagerConnection bmConnection = new BusinessManagerConnection(DatabaseName.MelneroUser))
            {
                using (OleDbCommand bmConnectionCommand = bmConnection.dbConnection.CreateCommand())
                {

                    bmConnectionCommand.CommandText = "Update CommsPartners Set LogFile = @LogFile," +
                        " Miscellaneous1 = @QuoteCount, Miscellaneous2 = @POCount ," +
                        " Miscellaneous3 = @ExpiryDate, Miscellaneous4 = @SentFlag, Miscellaneous5 = @LastSentDate" +
                        " Where partner = @Partner";
                    // OleDb binds parameters by position, not by name, so these Add calls must
                    // stay in the same order as the placeholders in the SQL above; the @ names
                    // serve only as labels.
                    bmConnectionCommand.Parameters.Add("@LogFile",
                        OleDbType.VarChar, 50).Value = data.logFile;
                    bmConnectionCommand.Parameters.Add("@QuoteCount",
                        OleDbType.VarChar, 50).Value = data.miscellaneous1;
                    bmConnectionCommand.Parameters.Add("@POCount",
                        OleDbType.VarChar, 50).Value = data.miscellaneous2;
                    bmConnectionCommand.Parameters.Add("@ExpiryDate",
                        OleDbType.VarChar, 50).Value = data.miscellaneous3;
                    bmConnectionCommand.Parameters.Add("@SentFlag",
                        OleDbType.VarChar, 50).Value = data.miscellaneous4;
                    bmConnectionCommand.Parameters.Add("@LastSentDate",
                        OleDbType.VarChar, 50).Value = data.miscellaneous5;
                    // The partner text is sent with a size of 10, while the log and miscellaneous
                    // values use 50.
                    bmConnectionCommand.Parameters.Add("@Partner",
                        OleDbType.VarChar, 10).Value = partner;
                    bmConnectionCommand.ExecuteNonQuery();

                }
            }
        }// Update Stats
    }
 
}
