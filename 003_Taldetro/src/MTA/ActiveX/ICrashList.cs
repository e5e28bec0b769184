/*
 * COM-visible contract exposing a crash list as an integer version plus an array of Section
 * objects.
 */
#region Direct references
using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{
    /// <summary>
    /// Summary description for CrashList.
    /// </summary>
    [Guid("24C9B821-5EAF-428F-A3AF-FE537F36B4DE")]
    public interface ICrashList
    {
        int Version { get; }
        Section[] SectionList { get; }
    }
}
