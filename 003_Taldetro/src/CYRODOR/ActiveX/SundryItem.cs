/*
 * Holds the id, description and rule text of one sundry item, copied from the server object;
 * SundryItemList creates one per server entry.
 */
using System;
using System.Runtime.InteropServices;

namespace Taldetro.CYRODOR.ActiveX
{
    [Guid("442CA2B2-B65A-4857-84F2-ACC0C7375EAC")]
    [ClassInterface(ClassInterfaceType.None)]
    public class SundryItem: ISundryItem
    {
        internal const string ClassId = "442CA2B2-B65A-4857-84F2-ACC0C7375EAC";
        internal const string InterfaceId = "03A9B820-5EAF-428F-A3AF-FC537F26B4DE";
        internal const string EventsId = "8EBEBD3D-C0DE-4D44-945F-26E509DAD8CD";

        private int id;
        private string description;
        private string rule;

        public SundryItem()
        {
        }

        public SundryItem(Taldetro.CYRODOR.CYRODORWebService.SundryItem s)
        {
            // The server's Id is read through Value into a plain int, so the server item must have
            // an Id set for construction to succeed.
            id = s.Id.Value;
            description = s.Description;
            rule = s.Rule;
        }

        public int Id
        {
            get { return id; }
        }

        public string Description
        {
            get { return description; }
        }

        public string Rule
        {
            get { return rule; }
        }
    }
}
