/*
 * Adapts the shared workflow to SYNOTIA: credentials are kept as a NetworkCredential, and getting,
 * sending and connecting are handed to OrmMail with this service's folders.
 */
namespace MailWebBM2;
using System.Net;
using MailWeb2;

internal partial class LocalSYNOTIA : LocalBase
{
    internal LocalSYNOTIA() : base(ServiceType.SYNOTIA, new MailWeb.MyPolicy().RemoteCertificateValidationCallback) { }

    /// <summary>
    /// The count is whatever OrmMail reports; nothing is counted here.
    /// </summary>
    protected override int customGetMails()
    {
        return OrmMail.GetMails((NetworkCredential)this.credentials, inboxPath);
    }

    protected override void customSendMail()
    {
        OrmMail.SendMail((NetworkCredential)this.credentials, outboxPath, imagePath);
    }

    protected override object getCredentials(string userName, string password)
    {
        NetworkCredential credn = new NetworkCredential();
        credn.UserName = userName;
        credn.Password = password;

        return credn;
    }

    protected override string getConn(string userName, string password)
    {
        // Works without SetCredentials, using only the arguments given.
        return OrmMail.GetConnection(userName, password);
    }
}
