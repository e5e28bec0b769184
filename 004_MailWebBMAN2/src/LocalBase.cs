/*
 * Provides the shared template for the mail back ends. Each derived class supplies credential
 * objects and the actual fetch, send and connection calls. This base builds per-service Inbox and
 * Outbox folders under an EQComms folder beside the executable, and it refuses to fetch or send
 * until credentials are set. The base folder and the skipDelete flag are static, so all instances
 * in the process share them.
 */
using System;
using System.Configuration;
using System.IO;
using System.Net.Security;
using System.Windows.Forms;
namespace MailWebBMAN2
{
    internal enum ServiceType 
    {
        EVBERA,
        SYNOTIA
    }
    
    internal abstract class LocalBase
    {
        private ServiceType _type;
        private string _inboxPath;
        private string _outboxPath;
        private string _imagePath;
        /// <summary>
        /// Credential object built by the derived class's getCredentials, which derived classes
        /// cast back to their own type. Null means SetCredentials has not been called yet.
        /// </summary>
        private object _credn;
        private static string _basePath;
        static LocalBase()
        {
            try
            {
                // A failure here is swallowed and leaves the base path null, and getTypedFolder
                // retries the combine later.
                _basePath = Path.Combine(Application.StartupPath, "EQComms");
            }
            catch (Exception)
            {
            }

            // A missing or unparsable skipDelete setting leaves the flag false, so downloaded mail
            // is deleted by default.
            bool.TryParse(ConfigurationManager.AppSettings["skipDelete"], out _skipDelete);
        }

        protected abstract int customGetMails();

        protected abstract void customSendMail();

        protected abstract string getConn(string userName, string password);
        protected internal LocalBase(ServiceType type, RemoteCertificateValidationCallback callBack)
        {
            _type = type;
            // Folder errors are swallowed, so a failed setup leaves the matching paths null
            // instead of failing construction.
            try
            {
                _inboxPath = getTypedFolder("Inbox");
                _outboxPath = getTypedFolder("Outbox");
                _imagePath = Path.Combine(Application.StartupPath, "Qdocs");
            }
            catch (Exception)
            {
            }
            
            // This setting is process-wide, so the callback of the most recently constructed
            // instance applies to every HTTPS connection in the process.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = callBack;
        }

        private string getTypedFolder(string name)
        {
            if (string.IsNullOrEmpty(_basePath))
                _basePath = Path.Combine(Application.StartupPath, "EQComms");
            // For example, EVBERA and "Inbox" gives base\EVBERA\Inbox, created when it is
            // missing.
            string path = Path.Combine(Path.Combine(_basePath, _type.ToString()), name);
            checkDirectory(path);
            return path;
        }

        protected object credentials
        {
            get
            {
                return _credn;
            }
        }

        protected string inboxPath
        {
            get
            {
                return _inboxPath;
            }
        }

        protected string imagePath
        {
            get
            {
                return _imagePath;
            }
        }

        protected string outboxPath
        {
            get
            {
                return _outboxPath;
            }
        }

        private static bool _skipDelete;

        protected bool skipDelete
        {
            get
            {
                return _skipDelete;
            }
        }

        protected void checkCredentials()
        {
            if (_credn == null)
                throw new Exception("Credentials must be set prior to calling this method.");
        }

        protected string getLocalFolder(string name)
        {
            return getTypedFolder(name);
        }

        protected static void checkDirectory(string inPath)
        {
            if (!Directory.Exists(inPath))
                Directory.CreateDirectory(inPath);
        }

        /// <summary>
        /// Checks credentials before handing off to the derived fetch, so calling GetMails before
        /// SetCredentials throws instead of reaching the server.
        /// </summary>
        public int GetMails()
        {
            checkCredentials();
            return customGetMails();
        }

        public void SendMail()
        {
            checkCredentials();
            customSendMail();
        }

        public void SetCredentials(string userName, string password)
        {
            _credn = getCredentials(userName, password);
        }

        protected abstract object getCredentials(string userName, string password);

        public string GetConnection(string userName, string password)
        {
            return getConn(userName, password);
        }

        public string AppPath
        {
            get
            {
                return _basePath;
            }
        }
    }
}
