#region Direct references
using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{
    /// <summary>
    /// Interface to retrieve model list.
    /// </summary>
    [Guid("04A9B800-5FAF-408F-A3AF-FC537F26B4DE")]
    public interface IModelData
    {
        /// <summary>
        /// This GUID matches ModelData.InterfaceId; the two must change together.
        /// </summary>
        string ModelId { get; }
        string ModelName { get; }
    }
}
