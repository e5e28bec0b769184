namespace MailWebBMAN
{
    /// <summary>
    /// Interface for web connectors
    /// </summary>
    public interface IService
    {
        /// <summary>
        /// Implementations expect this to be called before SendMail or GetMails, which throw
        /// otherwise.
        /// </summary>
        void SetCredentials(string userName, string password);
        void SendMail();
        int GetMails();
        string GetConnection(string userName, string password);
    }
}
