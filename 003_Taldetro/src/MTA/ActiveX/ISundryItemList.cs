/*
 * COM-visible contract pairing an integer version with the array of SundryItem objects it carries,
 * the same shape as the crash list.
 */
#region Direct references

using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{
    /// <summary>
    /// Summary description for SundryItemList.
    /// </summary>
    [Guid("23A9B820-5EAF-428F-A3AF-FC537F26B4DE")]
    public interface ISundryItemList
    {
        int Version { get; }
        SundryItem[] SundryItemLIST { get; }
    }
}
