namespace MailWebBMAN
{
    using MailWebAN;
    using System;

    internal partial class LocalEVBERA : LocalBase
    {
        internal LocalEVBERA() : base(ServiceType.EVBERA, new MailWeb.MyPolicy().RemoteCertificateValidationCallback) { }

        /// <summary>
        /// Gets the pnet mails.
        /// </summary>
        /// <returns>The number of emails downloaded.</returns>
        /// <exception cref="PNET.PNetConnectException">Incorrect Username/Password</exception>
        /// <exception cref="PNET.PNetConnectException">System is not currently available</exception>
        /// <exception cref="PNET.PNetConnectException">A connection attempt failed because the connected party did not properly respond after a period of time, or established connection failed because connected host has failed to respond</exception>
        protected override int customGetMails()
        {
            // The returned count is this list's length, so mails that fail to download below still
            // count.
            PNetMail[] mailList = PNetMail.GetMailList((PNET.Credential)base.credentials, this.inboxPath);
            foreach (PNetMail mail in mailList)
            {
                try
                {
                    // Delete runs only after Download succeeds, so a failed download leaves the
                    // mail on the server for a later run; with skipDelete set none is deleted.
                    mail.Download(this.inboxPath);
                    if (!skipDelete)
                        mail.Delete();
                }
                catch (Exception ex)
                {
                    // Only an inner exception containing "System is not currently available" stops
                    // the loop. Any other failure skips just that mail and moves on.
                    if ((ex.InnerException != null) && (ex.InnerException.Message.IndexOf("System is not currently available") > -1))
                    {
                        throw ex;
                    }
                }
            }
            return mailList.Length;
        }

        /// <summary>
        /// PNets the send mail.
        /// </summary>
        protected override void customSendMail()
        {
            PNetMail.SendMail((PNET.Credential)base.credentials, this.outboxPath, this.imagePath);
        }

        /// <summary>
        /// Gets the conn.
        /// </summary>
        /// <param name="userName">Name of the user.</param>
        /// <param name="password">The password.</param>
        /// <returns>Returns the username.</returns>
        protected override string getConn(string userName, string password)
        {
            // EVBERA has no connection string, so the user name is returned and the password is
            // ignored.
            return userName;
        }

        /// <summary>
        /// Gets the credentials.
        /// </summary>
        /// <param name="userName">Name of the user.</param>
        /// <param name="password">The password.</param>
        /// <returns>returns a PNET.Credential</returns>
        protected override object getCredentials(string userName, string password)
        {
            // The PNET.Credential built here is what customGetMails and customSendMail cast
            // base.credentials back to.
            PNET.Credential credential = new PNET.Credential();
            credential.userId = userName;
            credential.password = password;
            return credential;
        }
    }
}
