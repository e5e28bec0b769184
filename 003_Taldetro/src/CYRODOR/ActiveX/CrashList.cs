/*
 * Wraps a server crash list as a COM-visible object holding its version and its sections, each
 * server section turned into a Section in the same order; CYRODORWebService.GetCrashList builds
 * one only when the server returns a list.
 */
using System;
using System.Runtime.InteropServices;

namespace Taldetro.CYRODOR.ActiveX
{
    [Guid("472EA2B2-B65A-4857-84F2-ACE0C7375EAC")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CrashList:ICrashList
    {
        internal const string ClassId = "472EA2B2-B65A-4857-84F2-ACE0C7375EAC";
        internal const string InterfaceId = "24C9B821-5EAF-428F-A3AF-FE537F36B4DE";
        internal const string EventsId = "7EBEBD2C-C0DE-4D44-355F-26E509DAD9CD";
		
        private int version;
		private Section[] sectionList;

		public CrashList()
		{}
		
		public CrashList(Taldetro.CYRODOR.CYRODORWebService.CrashList c)
		{
			version = c.version;

            // The server's sectionList is read without a null check, so the server object must
            // carry an array; an empty array gives an empty SectionList.
            sectionList = new Section[c.sectionList.Length];
			for(int l=0; l < c.sectionList.Length ; l++)
			{
				sectionList[l] = new Section(c.sectionList[l]);
			}

		}

        public int Version
        {
            get { return version; }
        }

        public Section[] SectionList
        {
            get { return sectionList; }
        }


    }
}
