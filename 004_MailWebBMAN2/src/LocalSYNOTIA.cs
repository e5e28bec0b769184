/*
 * Implements the SYNOTIA back end by passing a NetworkCredential and the base class's folders to
 * OrmMail for fetching, sending and connection checks.
 */
using System.Net;
using MailWebAN2;

namespace MailWebBMAN2
{
    
    internal partial class LocalSYNOTIA : LocalBase
    {
        internal LocalSYNOTIA() : base(ServiceType.SYNOTIA, new MailWeb.MyPolicy().RemoteCertificateValidationCallback) { }

        protected override int customGetMails()
        {
            // The count is whatever OrmMail reports, and this class adds no per-message handling.
            return OrmMail.GetMails((NetworkCredential)credentials, inboxPath);
        }

        protected override void customSendMail()
        {
            OrmMail.SendMail((NetworkCredential)credentials, outboxPath, imagePath);
        }

        protected override object getCredentials(string userName, string password)
        {
            NetworkCredential credn = new NetworkCredential();
            credn.UserName = userName;
            credn.Password = password;
            return credn;
        }

        /// <summary>
        /// Takes the raw strings, so it does not need SetCredentials to have been called first.
        /// </summary>
        protected override string getConn(string userName, string password)
        {
            return OrmMail.GetConnection(userName, password);
        }
    }
}
