/*
 * Exposes SYNOTIA mail handling to COM and .NET callers as a thin wrapper over a LocalSYNOTIA
 * instance. The explicit IService2 and _SYNOTIAService2 implementations are routed to the public
 * methods, so each entry point behaves the same. Before the first instance is created, the static
 * constructor forces TLS 1.2 for outgoing connections. SetCredentials must come before GetMails or
 * SendMail.
 */
using System;
using System.Net;
using System.Runtime.InteropServices;
using MailWebAN2;
using Microsoft.VisualBasic;
namespace MailWebBMAN2
{
    
    /// <summary>
    /// The three GUIDs repeat the ClassId, InterfaceId and EventsId constants below and must stay
    /// unchanged once the class is registered.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("AA8A812D-12C4-40EE-9470-047A01CAC828"), ComClass("AA8A812D-12C4-40EE-9470-047A01CAC828", "7B85B8C6-A4DB-4DD2-84D1-D0314A347485", "6DDF27A3-80E4-4C3B-83D4-11E554A6091E")]
    public class SYNOTIAService2 : SYNOTIAService2._SYNOTIAService2, IService2
    {
        public const string ClassId = "AA8A812D-12C4-40EE-9470-047A01CAC828";

        public const string InterfaceId = "7B85B8C6-A4DB-4DD2-84D1-D0314A347485";

        public const string EventsId = "6DDF27A3-80E4-4C3B-83D4-11E554A6091E";

        private LocalBase _base;
        static SYNOTIAService2()
        {
            // This assignment replaces any protocols already set for the whole process, so EVBERA
            // connections made afterwards also use only TLS 1.2.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
        }
    
        public SYNOTIAService2()
        {
            // The LocalSYNOTIA constructor builds its Inbox and Outbox folders under a SYNOTIA
            // subfolder.
            _base = new LocalSYNOTIA();
        }

        public int GetMails()
        {
            return _base.GetMails();
        }

        int IService2.GetMails()
        {
            return GetMails();
        }

        int _SYNOTIAService2.GetMails()
        {
            return GetMails();
        }

        public void SendMail()
        {
            _base.SendMail();
        }

        void IService2.SendMail()
        {
            SendMail();
        }

        void _SYNOTIAService2.SendMail()
        {
            SendMail();
        }

        public string GetConnection(string userName, string password)
        {
            // Unlike the EVBERA service, this returns whatever the mail library reports for the
            // connection.
            return _base.GetConnection(userName, password);
        }

        string IService2.GetConnection(string userName, string password)
        {
            return GetConnection(userName, password);
        }

        string _SYNOTIAService2.GetConnection(string userName, string password)
        {
            return GetConnection(userName, password);
        }

        /// <summary>
        /// Stores credentials on the LocalSYNOTIA instance, and a later call replaces them.
        /// </summary>
        public void SetCredentials(string userName, string password)
        {
            _base.SetCredentials(userName, password);
        }

        void IService2.SetCredentials(string userName, string password)
        {
            SetCredentials(userName, password);
        }

        void _SYNOTIAService2.SetCredentials(string userName, string password)
        {
            SetCredentials(userName, password);
        }

        /// <summary>
        /// Returns the static EQComms folder shared with the EVBERA service. It is not part of
        /// _SYNOTIAService2.
        /// </summary>
        public string Path
        {
            get
            {
                return _base.AppPath;
            }
        }

        /// <summary>
        /// DispIds 1 to 4 match the EVBERA interface, so late-bound callers can use either service
        /// the same way.
        /// </summary>
        [Guid("7B85B8C6-A4DB-4DD2-84D1-D0314A347485"), ComVisible(true)]
        public interface _SYNOTIAService2
        {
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
}
