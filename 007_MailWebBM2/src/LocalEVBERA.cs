namespace MailWebBM2;
using System;
using MailWeb2;
using MailWeb.PNET;

internal partial class LocalEVBERA : LocalBase
{
    internal LocalEVBERA() : base(ServiceType.EVBERA, new MailWeb.MyPolicy().RemoteCertificateValidationCallback) { }

    protected override int customGetMails()
    {
        var mlist = PNetMail.GetMailList((Credential)this.credentials, inboxPath);
        foreach (PNetMail nmail in mlist)
        {
            try
            {
                nmail.Download(inboxPath);
                // Deletes only after Download succeeds, so a message that failed to save stays on
                // the server for the next run; with skipDelete set none is deleted.
                if (!skipDelete)
                    nmail.Delete();
            }
            catch (Exception e)
            {
                // Only an unavailable-system error stops the whole run. Any other per-message
                // failure is skipped so the remaining messages are still tried.
                if (e.InnerException != null && e.InnerException.Message.IndexOf("System is not currently available") > -1)
                    throw e;
                // else problem downloading one of the messages; try the others
            }
        }

        // Counts every listed message, including those that failed to download.
        return mlist.Length;
    }

    protected override void customSendMail()
    {
        PNetMail.SendMail((Credential)this.credentials, outboxPath, imagePath);
    }

    protected override string getConn(string userName, string password)
    {
        return userName;
    }

    protected override object getCredentials(string userName, string password)
    {
        Credential credn = new Credential();
        credn.userId = userName;
        credn.password = password;

        return credn;
    }
}
