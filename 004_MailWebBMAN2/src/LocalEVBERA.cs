using Microsoft.VisualBasic.CompilerServices;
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
            PNetMail[] emails = PNetMail.GetMailList(((PNET.Credential)(credentials)), inboxPath);
            PNetMail[] _emailArray = emails;
            foreach (PNetMail email in _emailArray)
            {
                try
                {
                    email.Download(inboxPath);
                    if (!skipDelete)
                        email.Delete();
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    Exception localException = ex;
                    // Only a "System is not currently available" inner error stops the loop; any
                    // other failure skips that message and the loop goes on.
                    if ((localException.InnerException != null) && (localException.InnerException.Message.IndexOf("System is not currently available") > -1))
                        throw localException;
                    ProjectData.ClearProjectError();
                }
            }

            // Counts every listed message, including any that failed to download.
            return emails.Length;
        }

        protected override void customSendMail()
        {
            PNetMail.SendMail(((PNET.Credential)(credentials)), outboxPath, imagePath);
        }

        /// <summary>
        /// Returns the user name without contacting the server.
        /// </summary>
        protected override string getConn(string userName, string password)
        {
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
