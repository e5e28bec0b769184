/*
 * COM-visible read-only contract for a section: its id, name and Order value, plus the array of
 * Operation objects it groups.
 */
#region Direct references
using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{
	/// <summary>
	/// Summary description for Section.
	/// </summary>
	[Guid("24A9B800-5FAF-408F-A3AF-FC537F26B4DE")]
	public interface ISection
	{
        int Id { get; }
        string Name { get; }
        int Order { get; }     
        Operation[] OperationList { get; }
    }
}
