/*
 * COM-visible read-only contract for a sundry item: a numeric id, a description and a rule string.
 */
#region Direct references

using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{
    [Guid("03A9B820-5EAF-428F-A3AF-FC537F26B4DE")]
    public interface ISundryItem
    {
        int Id { get; }
        string Description { get; }
        string Rule { get; }
    }
}
