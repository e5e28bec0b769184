/*
 * COM-visible contract pairing a sundry item id with its price, which is exposed as a string.
 */
#region Direct references
using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{
    [Guid("24A9B821-5EAF-428F-A3AF-FE537F36B4DE")]
    public interface IVehicleSundryItem
    {
        int Id { get; }
        string Price { get; }
    }
}
