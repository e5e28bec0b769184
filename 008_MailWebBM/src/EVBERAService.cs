using System;
using System.IO;
using System.Windows.Forms;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;
using Microsoft.VisualBasic;
using System.Runtime.InteropServices;

namespace MailWebBM
{
    /// <summary>
    /// COM service.
    /// </summary>
    /// <remarks></remarks>
    [Guid("D3605A85-6E9C-4F7B-8A8D-667B965695A9")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComClass("D3605A85-6E9C-4F7B-8A8D-667B965695A9", "C5295426-4C7E-4829-92AE-33E553EAA27E", "AE777F95-E696-445F-95D9-6D89C0C39481")]
    public class EVBERAService : EVBERAService._EVBERAService, IService
    {
        #region GUIDs

        /// <summary>
        /// These values must match the ComClass attribute and the _EVBERAService Guid, or COM
        /// registration and existing callers will not find the class.
        /// </summary>
        public const string ClassId = "D3605A85-6E9C-4F7B-8A8D-667B965695A9";
        public const string InterfaceId = "C5295426-4C7E-4829-92AE-33E553EAA27E";
        public const string EventsId = "AE777F95-E696-445F-95D9-6D89C0C39481";
        #endregion

        private LocalBase _base = null;

        /// <summary>
        /// Default constructor.
        /// </summary>
        /// <remarks></remarks>
        public EVBERAService() : base()
        {
            // Each COM instance gets its own LocalEVBERA, so credentials set on one instance never
            // reach another.
            _base = new LocalEVBERA();
        }

        /// <summary>
        /// Gets the new mails.
        /// </summary>
        /// <remarks></remarks>
        public int GetMails()
        {
            return _base.GetMails();
        }
        int IService.GetMails()
        {
            return this.GetMails();
        }
        int _EVBERAService.GetMails()
        {
            return this.GetMails();
        }

        /// <summary>
        /// Sends the new mails.
        /// </summary>
        /// <remarks></remarks>
        public void SendMail()
        {
            _base.SendMail();
        }
        void IService.SendMail()
        {
            this.SendMail();
        }
        void _EVBERAService.SendMail()
        {
            this.SendMail();
        }

        /// <summary>
        /// Gets the current connection for a given user in the system.
        /// </summary>
        /// <param name="userName"></param>
        /// <param name="password"></param>
        /// <returns></returns>
        /// <remarks></remarks>
        public string GetConnection(string userName, string password)
        {
            // For EVBERA the base call already returns userName, so the caller always gets back
            // exactly the name it passed in, even when it is null or empty, and no portal is
            // contacted.
            _base.GetConnection(userName, password);
            return userName;
        }
        /// <summary>
        /// The IService and COM interface members forward to the public methods, so callers get the
        /// same result whichever way the object is reached.
        /// </summary>
        string IService.GetConnection(string userName, string password)
        {
            return this.GetConnection(userName, password);
        }
        string _EVBERAService.GetConnection(string userName, string password)
        {
            return this.GetConnection(userName, password);
        }

        public void SetCredentials(string userName, string password)
        {
            _base.SetCredentials(userName, password);
        }
        void IService.SetCredentials(string userName, string password)
        {
            this.SetCredentials(userName, password);
        }
        void _EVBERAService.SetCredentials(string userName, string password)
        {
            this.SetCredentials(userName, password);
        }

        /// <summary>
        /// Exposes the shared EQComms base folder. It is not in the dispatch interface, so
        /// late-bound COM clients cannot read it.
        /// </summary>
        public string Path
        {
            get
            {
                return _base.AppPath;
            }
        }

        /// <summary>
        /// This Guid must match InterfaceId above. DispIds 1 to 4 are fixed by existing COM
        /// clients, so new members should take new numbers rather than renumber these.
        /// </summary>
        [Guid("C5295426-4C7E-4829-92AE-33E553EAA27E")]
        [ComVisible(true)]
        public interface _EVBERAService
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
