/*
 * Holds one CompanyOpts row from the Bpsystem database as string properties filled by
 * BpsystemDB.GetCompanyOpts, where null columns arrive as empty strings.
 */
namespace BusinessManagerDatabase.Model.Bpsystem
{
    public class CompanyOpts
    {
        /// <summary>
        /// Every property is a string, including acn, abn, phone and fax, so no value is parsed
        /// when the row is read.
        /// </summary>
        public string compId { get; set; }
        public string compName { get; set; }
        public string compAdd1 { get; set; }
        public string compAdd2 { get; set; }
        public string compAdd3 { get; set; }
        public string compPhone { get; set; }
        public string compFax { get; set; }
        public string altName { get; set; }
        public string altAdd1 { get; set; }
        public string altAdd2 { get; set; }
        public string altAdd3 { get; set; }
        public string altPhone { get; set; }
        public string altFax { get; set; }
        public string email { get; set; }
        public string acn { get; set; }
        public string abn { get; set; }
        public string countryCode { get; set; }
    }
}
