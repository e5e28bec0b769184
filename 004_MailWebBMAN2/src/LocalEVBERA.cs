/*
 * Implements the EVBERA back end over PNetMail, using a PNET.Credential for authentication and the
 * EVBERA Inbox, Outbox and Qdocs folders from the base class.
 */
using System;
using MailWebAN2;

namespace MailWebBMAN2
{
    
    internal partial class LocalEVBERA : LocalBase
    {
        internal LocalEVBERA() : base(ServiceType.EVBERA, new MailWeb.MyPolicy().RemoteCertificateValidationCallback) { }

        /// <summary>
        /// Downloads each message and then deletes it from the server, unless skipDelete is set, so
        /// a failed download keeps the message for the next run.
        /// </summary>
        protected override int customGetMails()
        {
            PNetMail[] emails = PNetMail.GetMailList((PNET.Credential)credentials, inboxPath);
            foreach (PNetMail email in emails)
            {
                try
                {
                    email.Download(inboxPath);
                    if (!skipDelete)
                        email.Delete();
                }
                catch (Exception ex)
                {
                    // Other per-message errors are ignored and the loop moves on. Only an inner
                    // error saying the system is not available stops the run.
                    if ((ex.InnerException != null) && (ex.InnerException.Message.IndexOf("System is not currently available") > -1))
                        throw ex;
                }
            }

            // Counts every listed message, including any whose download or delete failed.
            return emails.Length;
        }

        protected override void customSendMail()
        {
            PNetMail.SendMail((PNET.Credential)credentials, outboxPath, imagePath);
        }

        protected override string getConn(string userName, string password)
        {
            // No server call is made here, and the user name comes straight back.
            return userName;
        }

        protected override object getCredentials(string userName, string password)
        {
            PNET.Credential credn = new PNET.Credential();
            credn.userId = userName;
            credn.password = password;
            return credn;
        }
    }
}
