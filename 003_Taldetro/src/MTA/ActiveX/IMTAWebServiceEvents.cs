using System.Runtime.InteropServices;

namespace Taldetro.MTA.ActiveX
{
    /// <summary>
    /// The COM event source of CYRODORWebService (its EventsId); it raises no events.
    /// </summary>
    [Guid("02E3954F-5DC1-4ad9-9167-354F0E82BCA3")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IMTAWebServiceEvents
    {
    }
}
