/*
 * Common contract both COM service classes implement and forward to LocalBase.
 */
namespace MailWebBM2;

public interface IService2
{
    void SetCredentials(string userName, string password);
    void SendMail();
    int GetMails();
    string GetConnection(string userName, string password);
}
