namespace MailWebBMAN
{
    using MailWebAN;
    using System;
    using System.Net;

    internal partial class LocalSYNOTIA : LocalBase
    {
        internal LocalSYNOTIA() : base(ServiceType.SYNOTIA, new MailWeb.MyPolicy().RemoteCertificateValidationCallback) { }

        /// <summary>
        /// Orms the get mails.
        /// </summary>
        /// <returns>The number of emails downloaded.</returns>
        /// <exception cref="System.Exception">Unattended Password Not Valid</exception>
        /// <exception cref="System.Exception">Connection to the server could not be made at this time, please try again later.</exception>
        protected override int customGetMails()
        {
            // The count comes straight from OrmMail; whether mail is removed from the server is
            // decided there.
            return OrmMail.GetMails((NetworkCredential)base.credentials, this.inboxPath);
        }

        /// <summary>
        /// Orms the send mail.
        /// </summary>
        /// <exception cref="System.Exception">Unattended Password Not Valid</exception>
        protected override void customSendMail()
        {
            OrmMail.SendMail((NetworkCredential)base.credentials, this.outboxPath, this.imagePath);
        }

        /// <summary>
        /// Gets the conn.
        /// </summary>
        /// <param name="userName">Name of the user.</param>
        /// <param name="password">The password.</param>
        /// <returns>Returns a valid ORM connection string</returns>
        /// <exception cref="System.Exception">Unattended Password Not Valid</exception>
        /// <exception cref="System.Exception">Connection to the server could not be made at this time, please try again later.</exception>
        protected override string getConn(string userName, string password)
        {
            // Unlike the other calls here, this needs no prior SetCredentials because it uses the
            // arguments directly.
            return OrmMail.GetConnection(userName, password);
        }

        /// <summary>
        /// Gets the credentials.
        /// </summary>
        /// <param name="userName">Name of the user.</param>
        /// <param name="password">The password.</param>
        /// <returns>Returns a NetworkCredential</returns>
        protected override object getCredentials(string userName, string password)
        {
            // The NetworkCredential built here is what customGetMails and customSendMail cast
            // base.credentials back to.
            NetworkCredential credential = new NetworkCredential();
            credential.UserName = userName;
            credential.Password = password;
            return credential;
        }
    }
}
