/*
 * COM-visible read-only view of one model variant: its identifier, name, year and month, door
 * count, body type, transmission and engine strings, and its NVIC string.
 */
#region Direct references

using System;
using System.Runtime.InteropServices;

#endregion

namespace Taldetro.MTA.ActiveX
{
    /// <summary>
    /// Model Variant Interface
    /// </summary>
    [Guid("04A9B800-5FAF-508F-A3AF-FC537F26B4DE")]
    public interface IModelVariant
    {
        string VariantId { get; }
        string VariantName { get; }
        int VariantYear { get; }
        int VariantDoors { get; }
        string VariantBodyType { get; }
        string VariantTransmission { get; }
        string VariantEngine { get; }
        int VariantMonth { get; }
        string Nvic { get; }
    }
}
