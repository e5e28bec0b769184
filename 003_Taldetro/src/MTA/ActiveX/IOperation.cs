/*
 * COM-visible read-only contract for one operation, giving its numeric id, name and Order value;
 * the Operation class implements it.
 */
#region Direct references
using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{	
	/// <summary>
	/// Summary description for Operation.
	/// </summary>
	[Guid("03A9B820-5FAF-408F-A3AF-FC537F26B4DE")]
	public interface IOperation
	{
        int Id { get; }
        string Name { get; }
        int Order { get; }
    }
}
