/*
 * COM-visible read-only record tying an operation, by OperationId, to four double-valued times:
 * TimeRR, TimeREF, TimeREF2 and TimeREF3.
 */
#region Direct references
using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{	
	/// <summary>
	/// Summary description for OperationTime.
	/// </summary>
	[Guid("03A9B820-5EAF-408F-A3AF-FC537F26B4DE")]
	public interface IOperationTime
	{
        int OperationId{ get; }
        double TimeRR { get; }
        double TimeREF { get; }
        double TimeREF2 { get; }
        double TimeREF3 { get; }
    }
}
