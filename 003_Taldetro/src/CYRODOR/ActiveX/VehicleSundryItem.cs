/*
 * Pairs a sundry item id with its price for one vehicle; CYRODORWebService.GetVehicleSundryItems
 * builds one per server entry for the requested variant id.
 */
using System;
using System.Runtime.InteropServices;

namespace Taldetro.CYRODOR.ActiveX
{
    [Guid("482EA2B2-B65A-4857-84F2-ACE0C7375EAC")]
    [ClassInterface(ClassInterfaceType.None)]
    public class VehicleSundryItem: IVehicleSundryItem
    {
        internal const string ClassId = "482EA2B2-B65A-4857-84F2-ACE0C7375EAC";
        internal const string InterfaceId = "24A9B821-5EAF-428F-A3AF-FE537F36B4DE";
        internal const string EventsId = "7EBEBD2C-C0DE-4D44-945F-26E509DAD9CD";

        private int id;
        private string price;

        public VehicleSundryItem()
        {
        }

        public VehicleSundryItem(Taldetro.CYRODOR.CYRODORWebService.VehicleSundryItem e)
        {
            // Id is read through Value into an int, so the server entry must carry an Id; Price
            // stays text and is passed on without parsing.
            id = e.Id.Value;
            price = e.Price;
        }

        public int Id
        {
            get { return id; }
        }

        public string Price
        {
            get { return price; }
        }

    }
}
