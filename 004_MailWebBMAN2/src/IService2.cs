/*
 * Common contract for both COM mail services, so callers can treat them alike.
 */
namespace MailWebBMAN2
{
    
    public interface IService2
    {
        void SetCredentials(string userName, string password);

        void SendMail();

        int GetMails();

        string GetConnection(string userName, string password);
    }
}
