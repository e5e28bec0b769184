/*
 * Carries one CommsPartners row. MelneroUsersDB.GetData fills it, and UpdateCommsPartner writes
 * back only logFile and the five miscellaneous fields.
 */
namespace BusinessManagerDatabase.Model.MelneroUser
{
    public class CommsPartners
    {
        public string partner { get; set; }
        public bool enabled { get; set; }
        public string identifier { get; set; }
        public string name { get; set; }
        public string companyCode { get; set; }
        public string address { get; set; }
        public string directory { get; set; }
        public string username { get; set; }
        public string password { get; set; }
        public string proxy { get; set; }
        /// <summary>
        /// proxyPort and debug are ints and enabled is a bool, so nulls read as 0 or false; the
        /// string fields read nulls as empty text.
        /// </summary>
        public int proxyPort { get; set; }
        public string proxyUsername { get; set; }
        public string proxyPassword { get; set; }
        public string logFile { get; set; }
        public int debug { get; set; }
        public string miscellaneous1 { get; set; }
        public string miscellaneous2 { get; set; }
        public string miscellaneous3 { get; set; }
        public string miscellaneous4 { get; set; }
        public string miscellaneous5 { get; set; }
    }
}
