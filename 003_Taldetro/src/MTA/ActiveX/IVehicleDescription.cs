/*
 * COM-visible read-only description of one vehicle variant, combining the variant's id, year, name
 * and NVIC with its make and model names.
 */
#region Direct references
using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{
    [Guid("24A9B821-5EAF-428F-A3AF-FC537F26B4DE")]
    public interface IVehicleDescription
    {
        string VariantId { get; }
        string MakeName { get; }
        string ModelName { get; }
        int VariantYear { get; }
        string VariantName { get; }
        string VariantNVIC { get; }
     }
 }
