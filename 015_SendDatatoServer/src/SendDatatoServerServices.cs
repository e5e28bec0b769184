/*
 * Collects this month's quote and PO counts, module flags and expiry into a PanelData and posts it
 * as JSON with a bearer token. sendData reads the URLs and key from the BMSettings comms partner
 * row and calls getToken. After a successful send or a name-resolution failure it writes the
 * counts and the outcome back to that row. It returns the PanelData only when the post answers OK,
 * otherwise null.
 */
using BusinessManagerDatabase.DataClass;
using BusinessManagerDatabase.Enum;
using BusinessManagerDatabase.Model.Bpsystem;
using BusinessManagerDatabase.Model.MelneroUser;
using Newtonsoft.Json;
using SendDatatoServer.DataClass;
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Runtime.InteropServices;
using System.Text;

namespace SendDatatoServer
{
    /// <summary>
    /// AutoDual exposes the public members to COM clients through a generated dual class interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class SendDatatoServerServices : ISendDatatoServerServices
    {
        /// <summary>
        /// expiryDate must be empty or exactly dd/MM/yyyy; anything else makes ParseExact throw,
        /// which the catch turns into null.
        /// </summary>
        public PanelData sendData(string bmVersion, bool isReadOnly, string expiryDate)
        {
            try
            {
                var preData = new PanelData();
                var bmSettingsUpdate = new CommsPartners();
                var bpSystemDB = new BpsystemDB();

                var melneroUserDB = new MelneroUsersDB();
                var eqDb = new EqDB();
                var poDb = new PoDB();

                var dtNow = DateTime.Now;
                // For a 30-day month, day 1 plus one month minus one day gives day 30; both bounds
                // are at midnight.
                var firstDayOfMonth = new DateTime(dtNow.Year, dtNow.Month, 1);
                var lastDayOfMonth = firstDayOfMonth.AddMonths(1).AddDays(-1);

                // Partner names match in any casing; if no BMSettings row exists, bmSettings is
                // null and the next dereference throws into the catch.
                var bmSettings = melneroUserDB.GetData().Where(
                     i =>
                         i.partner.ToLower() == "bmsettings"
                     )
                     .FirstOrDefault();

                preData.CompanyName = bpSystemDB.GetCompanyOpts().Where(
                    i =>
                    i.compId.ToLower() == bmSettings.companyCode.ToLower()
                    )
                    .FirstOrDefault()
                    .compName;

                preData.Version = bmVersion;
                preData.Year = dtNow.Year;
                preData.Month = dtNow.Month;
                preData.Audatex = melneroUserDB.GetData().Where(
                                    i =>
                                    i.partner.ToLower() == "audanet"
                                    )
                                    .FirstOrDefault()
                                    .enabled;

                preData.Pnet = melneroUserDB.IsModuleEnable(Modules.PNET);
                preData.Orm = melneroUserDB.IsModuleEnable(Modules.ORM);
                preData.Readonly = isReadOnly;
                preData.QuoteCount = eqDb.GetQuoteCount(firstDayOfMonth, lastDayOfMonth);
                preData.PoCount = poDb.GetPOCount(firstDayOfMonth, lastDayOfMonth);
                preData.ExpiryDate = string.IsNullOrEmpty(expiryDate) ? DateTime.MinValue : DateTime.ParseExact(expiryDate, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture);
                preData.UserAgent = $"BusinessManager/{bmVersion}";
                // The token URL is address followed by username, and the password goes in as the
                // authToken query value.
                var tokenData = getToken(bmSettings.address + bmSettings.username, bmSettings.password);
                // getToken returns an exception message instead of throwing, so a DNS failure is
                // recognised by its message text; the counts are still saved, with miscellaneous4
                // False and an Internet Connection Failed log entry.
                if (tokenData.ToLower().Contains("the remote name could not be resolved"))
                {
                    bmSettingsUpdate.miscellaneous1 = preData.QuoteCount.ToString();
                    bmSettingsUpdate.miscellaneous2 = preData.PoCount.ToString();
                    bmSettingsUpdate.miscellaneous3 = preData.ExpiryDate.ToShortDateString();

                    bmSettingsUpdate.miscellaneous4 = "False";
                    bmSettingsUpdate.miscellaneous5 = DateTime.Now.ToString();
                    bmSettingsUpdate.logFile = DateTime.Now.ToString() + "  - Internet Connection Failed";
                    melneroUserDB.UpdateCommsPartner("BMSettings", bmSettingsUpdate);
                    return null;
                }

                if (tokenData != "unauthorized")
                {
                    var finalData = JsonConvert.SerializeObject(preData);
                    var URL = bmSettings.address + bmSettings.proxyUsername;
                    var data = Encoding.UTF8.GetBytes(finalData);
                    // Double quotes are stripped so a token returned as a JSON string literal is
                    // sent as a bare bearer value.
                    tokenData = tokenData.Replace("\"", "");
                    HttpWebRequest request = (HttpWebRequest)WebRequest.Create(URL);
                    request.Method = "POST";
                    request.ContentType = "application/json";
                    request.ContentLength = data.Length;
                    request.Headers.Add("Authorization", "Bearer " + tokenData);

                    using (var stream = request.GetRequestStream())
                    {
                        stream.Write(data, 0, data.Length);
                    }

                    // HttpWebRequest.GetResponse throws WebException for error status codes, which
                    // lands in the catch and returns null.
                    HttpWebResponse response = (HttpWebResponse)request.GetResponse();
                    Console.WriteLine(response.StatusCode.ToString());
                    var resStream = response.GetResponseStream();
                    var streamReader = new StreamReader(resStream);
                    string dataInfo = streamReader.ReadToEnd();
                    response.Close();

                    // Only an OK reply records the send as successful, with miscellaneous4 True
                    // and a Data Send log entry; other success codes return null without updating
                    // the row.
                    if (response.StatusCode == HttpStatusCode.OK)
                    {
                        bmSettingsUpdate.miscellaneous1 = preData.QuoteCount.ToString();
                        bmSettingsUpdate.miscellaneous2 = preData.PoCount.ToString();
                        bmSettingsUpdate.miscellaneous3 = preData.ExpiryDate.ToShortDateString();

                        bmSettingsUpdate.miscellaneous4 = "True";
                        bmSettingsUpdate.miscellaneous5 = DateTime.Now.ToString();
                        bmSettingsUpdate.logFile = DateTime.Now.ToString() + "  - Data Send";
                        melneroUserDB.UpdateCommsPartner("BMSettings", bmSettingsUpdate);
                        return preData;
                    }
                    return null;
                }

                return null;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Returns the response body on success and the exception's message on any failure, so
        /// callers must tell a token from an error by its content.
        /// </summary>
        public string getToken(string apiUrl, string key)
        {
            try
            {
                // EscapeDataString keeps characters such as & or = in the key from splitting the
                // query string.
                string url = $"{apiUrl}?authToken={Uri.EscapeDataString(key)}";
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);

                request.ContentType = "application/json";
                request.Method = "GET";
                HttpWebResponse response = (HttpWebResponse)request.GetResponse();
                Console.WriteLine(response.StatusCode.ToString());
                var resStream = response.GetResponseStream();
                var streamReader = new StreamReader(resStream);
                string dataInfo = streamReader.ReadToEnd();
                response.Close();
                return dataInfo;
            }
            catch (Exception ex)
            {
                return ex.Message;
            }
        }
    }
}
