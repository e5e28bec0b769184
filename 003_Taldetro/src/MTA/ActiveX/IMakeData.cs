#region Direct references
using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{
    /// <summary>
    /// Interface to receive data of MakeData.
    /// </summary>
    [Guid("03A9B800-5FAF-408F-A3AF-FC537F26B4DE")]
    public interface IMakeData
    {
        /// <summary>
        /// Read-only so COM clients cannot change values returned by the service.
        /// </summary>
        string MakeId { get; }
        string MakeName { get; }
    }
}
