using System;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using MailWeb2;

namespace MailWebBM2;
[Guid("5C988C00-086C-4F7B-BB95-87283CA516EC")]
[ClassInterface(ClassInterfaceType.None)]
[ComClass("5C988C00-086C-4F7B-BB95-87283CA516EC", "7513EAD7-8D0E-4B78-A38F-FFBCEA2AA456", "4E326844-8166-4052-8464-F4AAA241AC79")]
public class EVBERAService2 : EVBERAService2._EVBERAService2, IService2
{
    private LocalBase _base;

    public const string ClassId = "5C988C00-086C-4F7B-BB95-87283CA516EC";
    public const string InterfaceId = "7513EAD7-8D0E-4B78-A38F-FFBCEA2AA456";
    public const string EventsId = "4E326844-8166-4052-8464-F4AAA241AC79";

    public EVBERAService2()
    {
        _base = new LocalEVBERA();
    }

    // These methods are the only methods exposed to the client via our special COM interface.  They
    // must use the DispId attribute.  Documentation can be found at:
    //   _MyClass: http://msdn.microsoft.com/en-us/library/system.runtime.interopservices.dispidattribute.aspx
    //   _MyClass: http://msdn.microsoft.com/en-us/library/58f9kyt5.aspx

    // Exposed methods
    public int GetMails()
    {
        return _base.GetMails();
    }

    public void SendMail()
    {
        _base.SendMail();

    }

    public string GetConnection(string userName, string password)
    {
        // The result of the local call is not used, and the user name is returned instead.
        // LocalEVBERA.getConn returns that same value.
        _base.GetConnection(userName, password);
        return userName;
    }

    public void SetCredentials(string userName, string password)
    {
        _base.SetCredentials(userName, password);
    }

    /// <summary>
    /// Not on the COM interface, so clients that call through DispIds cannot reach it.
    /// </summary>
    public string Path
    {
        get { return _base.AppPath; }
    }

    [Guid("7513EAD7-8D0E-4B78-A38F-FFBCEA2AA456")]
    [ComVisible(true)]
    public interface _EVBERAService2
    {
        /// <summary>
        /// These DispIds are the contract with already-built COM clients. Keep them matching the
        /// SYNOTIA class so both partners are called the same way.
        /// </summary>
        [DispId(1)]
        int GetMails();

        [DispId(2)]
        void SendMail();

        [DispId(3)]
        string GetConnection(string userName, string password);

        [DispId(4)]
        void SetCredentials(string userName, string password);
    }

}
