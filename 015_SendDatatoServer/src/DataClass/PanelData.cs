/*
 * Plain data holder for one month's usage report, filled by sendData and serialized to JSON as the
 * request body.
 */
using System;

namespace SendDatatoServer.DataClass
{
    public class PanelData
    {
        public string CompanyName { get; set; }
        public int Year { get; set; }
        public int Month { get; set; }
        public int QuoteCount { get; set; }
        public int PoCount { get; set; }
        public bool Audatex { get; set; }
        public bool Pnet { get; set; }
        public bool Orm { get; set; }
        public bool Readonly { get; set; }
        /// <summary>
        /// Holds DateTime.MinValue when sendData receives an empty expiry string.
        /// </summary>
        public DateTime ExpiryDate { get; set; }
        public string UserAgent { get; set; }
        public string Version { get; set; }
        public string Url { get; set; }
        public string IpAddress { get; set; }
        public DateTime ModifiedDate { get; set; }
    }
}
