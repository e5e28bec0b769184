/*
 * Holds one make's id and name as read-only COM properties; CYRODORWebService.GetMakeList creates
 * one per server entry, in server order.
 */
using System;
using System.Runtime.InteropServices;

namespace Taldetro.CYRODOR.ActiveX
{
    [Guid("442CA2B2-B65A-4857-84F2-ACC0C7375FAC")]
    [ClassInterface(ClassInterfaceType.None)]
    public class MakeData:IMakeData
    {
        internal const string ClassId = "442CA2B2-B65A-4857-84F2-ACC0C7375FAC";
        internal const string InterfaceId = "03A9B800-5FAF-408F-A3AF-FC537F26B4DE";
        internal const string EventsId = "8EBEBD3D-C0DE-4D44-945F-26E509DBD8CD";

        /// <summary>
        /// Both fields start as empty strings, so an instance from the parameterless constructor
        /// reports empty text rather than null; the two-argument constructor stores whatever it is
        /// given, null included.
        /// </summary>
        private string makeId =string.Empty;
        private string makeName =string.Empty;

        public MakeData()
        {
        }
        public MakeData(string makeId, string makeName)
        {
            this.makeId = makeId;
            this.makeName = makeName;
        }

        public string MakeId
        {
            get { return makeId; }
        }
        public string MakeName
        {
            get { return makeName; }
        }
    }
}
