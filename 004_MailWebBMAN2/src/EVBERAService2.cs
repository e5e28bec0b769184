/*
 * Exposes EVBERA mail handling to COM and .NET callers as a thin wrapper around a LocalEVBERA
 * instance created in the constructor. Every public method forwards to that instance. The explicit
 * IService2 and _EVBERAService2 implementations forward back to those public methods, so all three
 * entry points behave alike. Callers must call SetCredentials before GetMails or SendMail, because
 * those calls otherwise throw from the shared base class.
 */
using System.Runtime.InteropServices;
using MailWebAN2;
using Microsoft.VisualBasic;
namespace MailWebBMAN2
{
    
    /// <summary>
    /// COM class exposing the EVBERA mail service; the three GUIDs must match the ClassId,
    /// InterfaceId and EventsId constants and stay fixed once registered, or existing COM clients
    /// lose the class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("60E61732-0344-4F1F-BF80-846AFC9A9D2D"), ComClass("60E61732-0344-4F1F-BF80-846AFC9A9D2D", "82899BD7-52A6-4508-9A57-597F231B44CC", "AB2607B3-1173-48C9-BEF9-44081F785C2B")]
    public class EVBERAService2 : EVBERAService2._EVBERAService2, IService2
    {
        /// <summary>
        /// Holds the only LocalBase for this object, so credentials and folder paths set through it
        /// last as long as this wrapper does.
        /// </summary>
        private LocalBase _base;
        public const string ClassId = "60E61732-0344-4F1F-BF80-846AFC9A9D2D";

        public const string InterfaceId = "82899BD7-52A6-4508-9A57-597F231B44CC";

        public const string EventsId = "AB2607B3-1173-48C9-BEF9-44081F785C2B";

        public EVBERAService2()
        {
            // All work is delegated to this instance; its constructor builds the EVBERA Inbox and
            // Outbox folders.
            _base = new LocalEVBERA();
        }

        public int GetMails()
        {
            return _base.GetMails();
        }

        int IService2.GetMails()
        {
            return GetMails();
        }

        int _EVBERAService2.GetMails()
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

        void _EVBERAService2.SendMail()
        {
            SendMail();
        }

        /// <summary>
        /// Returns userName itself. The delegated call is made but its result is dropped, and no
        /// credentials are stored, so SetCredentials is still required.
        /// </summary>
        public string GetConnection(string userName, string password)
        {
            _base.GetConnection(userName, password);
            return userName;
        }

        string IService2.GetConnection(string userName, string password)
        {
            return GetConnection(userName, password);
        }

        string _EVBERAService2.GetConnection(string userName, string password)
        {
            return GetConnection(userName, password);
        }

        public void SetCredentials(string userName, string password)
        {
            _base.SetCredentials(userName, password);
        }

        void IService2.SetCredentials(string userName, string password)
        {
            SetCredentials(userName, password);
        }

        void _EVBERAService2.SetCredentials(string userName, string password)
        {
            SetCredentials(userName, password);
        }

        /// <summary>
        /// Reports the shared EQComms base folder, not the EVBERA subfolder. It is not in
        /// _EVBERAService2, so callers that use only that interface cannot reach it.
        /// </summary>
        public string Path
        {
            get
            {
                return _base.AppPath;
            }
        }

        /// <summary>
        /// Late-bound callers rely on these DispId values, so renumbering them breaks existing
        /// clients.
        /// </summary>
        [Guid("82899BD7-52A6-4508-9A57-597F231B44CC"), ComVisible(true)]
        public interface _EVBERAService2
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
