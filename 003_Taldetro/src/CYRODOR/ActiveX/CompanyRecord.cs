/*
 * Holds a company's name, address and contact details as settable string properties, and unset
 * ones stay null. AutoDual gives COM hosts a dual interface built from these members, so a host
 * can set each field by name before passing the record on.
 */
using System.Runtime.InteropServices;

namespace Taldetro.CYRODOR.ActiveX
{
    /// <summary>
    /// The company details that GetUserRegistrationKey registers; the host fills one in.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class CompanyRecord
    {
        public string BusinessName { get; set; }
        public string Address1 { get; set; }
        public string Address2 { get; set; }
        public string Suburb { get; set; }
        public string City { get; set; }
        public string State { get; set; }
        public string PostalCode { get; set; }
        public string EMail { get; set; }
        public string Phone1 { get; set; }
        public string Phone2 { get; set; }
        public string ContactName { get; set; }
    }
}
