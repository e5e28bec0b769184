/*
 * Exposes SYNOTIA mail operations to COM clients by forwarding each call to one LocalSYNOTIA
 * instance, which holds the credentials and folders. SetCredentials must be called before GetMails
 * or SendMail.
 */
using System;
using System.Runtime.InteropServices;
using System.Security.Cryptography.X509Certificates;
using System.Net;
using System.Net.Security;
using Microsoft.VisualBasic;
using MailWeb2;

namespace MailWebBM2;
[Guid("E268FCF2-B9D4-4DF1-B485-97D4D172794B")]
[ClassInterface(ClassInterfaceType.None)]
[ComClass("E268FCF2-B9D4-4DF1-B485-97D4D172794B", "0757D7EC-7C6A-457B-822D-35E3D0465426", "4E84B048-1DFF-47F4-92F2-D485F662CCE8")]
public class SYNOTIAService2 : SYNOTIAService2._SYNOTIAService2, IService2
{

    public const string ClassId = "E268FCF2-B9D4-4DF1-B485-97D4D172794B";
    public const string InterfaceId = "0757D7EC-7C6A-457B-822D-35E3D0465426";
    public const string EventsId = "4E84B048-1DFF-47F4-92F2-D485F662CCE8";

    LocalBase _base;

    /// <summary>
    /// Runs before the first instance is built; it assigns rather than adds, so only TLS 1.2 stays
    /// enabled for the whole process.
    /// </summary>
    static SYNOTIAService2()
    {
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
    }

    public SYNOTIAService2()
    {
        _base = new LocalSYNOTIA();
    }

    // These methods are the only methods exposed to the client via our special COM interface.  They
    //   must use the DispId attribute.  Documentation can be found at:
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
        // Unlike the EVBERA class, this returns the local result unchanged.
        return _base.GetConnection(userName, password);
    }

    public void SetCredentials(string userName, string password)
    {
        _base.SetCredentials(userName, password);
    }

    /// <summary>
    /// Not declared on _SYNOTIAService2 or IService2, so it is reachable only through the class
    /// type.
    /// </summary>
    public string Path
    {
        get { return _base.AppPath; }
    }

    [Guid("0757D7EC-7C6A-457B-822D-35E3D0465426")]
    [ComVisible(true)]
    public interface _SYNOTIAService2
    {
        /// <summary>
        /// The numbers 1 to 4 match _EVBERAService2, so late-bound clients call either class the
        /// same way; renumbering breaks them.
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
