/*
 * Wraps the server's sundry item list with its version number, converting each entry into a
 * SundryItem in server order; CYRODORWebService.GetSundryItems passes the server result straight
 * in, so s must not be null.
 */
using System;
using System.Runtime.InteropServices;

namespace Taldetro.CYRODOR.ActiveX
{
    [Guid("432CA2B2-B65A-4857-84F2-ACC0C7375EAC")]
    [ClassInterface(ClassInterfaceType.None)]
    public class SundryItemList:ISundryItemList
    {
        internal const string ClassId = "432CA2B2-B65A-4857-84F2-ACC0C7375EAC";
        internal const string InterfaceId = "23A9B820-5EAF-428F-A3AF-FC537F26B4DE";
        internal const string EventsId = "7EBEBD3D-C0DE-4D44-945F-26E509DAD8CD";
		
        private int version;
        private SundryItem[] sundryItemLIST;

        public SundryItemList()
        {
        }
        public SundryItemList(Taldetro.CYRODOR.CYRODORWebService.SundryItemList s)
        {
            version = s.version;

            // When the server sends no items, Version is still set but SundryItemLIST stays null
            // rather than an empty array, so callers must test it.
            if (s.sundryItemList != null)
            {
                sundryItemLIST = new SundryItem[s.sundryItemList.Length];
                for(int r=0; r < s.sundryItemList.Length ; r++)
                {
                    sundryItemLIST[r] = new SundryItem(s.sundryItemList[r]);
                }
            }
        }

        public int Version
        {
            get { return version; }
        }

        public SundryItem[] SundryItemLIST
        {
            get { return sundryItemLIST; }
        }
    }
}
