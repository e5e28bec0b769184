namespace MailWebBMAN
{
    using System;
    using System.Configuration;
    using System.IO;
    using System.Net.Security;
    using System.Windows.Forms;

    /// <summary>
    /// Holds the per-service folders and credentials. Subclasses supply the transfer calls, and the
    /// public methods check credentials before calling them.
    /// </summary>
    internal abstract class LocalBase
    {
        private static string _basePath;
        private object _credn;
        private static bool _skipDelete;

        #region Static
        static LocalBase()
        {
            try
            {
                // A failure is swallowed so the type still loads. getTypedFolder retries the same
                // path when this stays empty.
                LocalBase._basePath = Path.Combine(Application.StartupPath, "EQComms");
            }
            catch (Exception)
            {
            }
            // A missing or unparsable "skipDelete" setting leaves the value false.
            bool.TryParse(ConfigurationManager.AppSettings["skipDelete"], out _skipDelete);
        }
        #endregion

        private string _inboxPath;
        private string _outboxPath;
        private string _imagePath;
        private ServiceType _type;

        /// <summary>
        /// Customs the get mails.
        /// </summary>
        /// <returns>Returns the number of emails downloaded.</returns>
        protected abstract int customGetMails();
        protected abstract void customSendMail();
        protected abstract object getCredentials(string userName, string password);
        protected abstract string getConn(string userName, string password);

        /// <summary>
        /// Returns whether we should be deleting from the Mail Server after download.
        /// </summary>
        protected bool skipDelete
        {
            get { return _skipDelete; }
        }

        /// <summary>
        /// An encapsulation of the connection credentials for the given connector
        /// </summary>
        /// For SYNOTIA a NetworkCredential, for EVBERA a PNET.
        protected object credentials
        {
            get { return _credn; }
        }

        /// <summary>
        /// Gets the Local path for the Inbox.
        /// </summary>
        protected string inboxPath
        {
            get { return _inboxPath; }
        }

        /// <summary>
        /// Gets the Local path for the Outbox.
        /// </summary>
        protected string outboxPath
        {
            get { return _outboxPath; }
        }

        /// <summary>
        /// Gets the Location for local Image file attachments.
        /// </summary>
        protected string imagePath
        {
            get { return _imagePath; }
        }

        /// <summary>
        /// Common handling of inbox and outbox paths on object creation.
        /// </summary>
        /// <param name="type">The type.</param>
        protected internal LocalBase(ServiceType type, RemoteCertificateValidationCallback callBack)
        {
            _type = type;
            try
            {
                // Both folders are created here if absent. If creation fails, the exception is
                // swallowed and the path stays null.
                _inboxPath = getTypedFolder("Inbox");
                _outboxPath = getTypedFolder("Outbox");

                // The images folder is only combined, not created.
                _imagePath = Path.Combine(Application.StartupPath, "images");
            }
            catch (Exception)
            {
            }
            // This is a process-wide setting, so every new connector replaces the callback for all
            // HTTPS calls in the process, including those of the other service.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = callBack;
        }

        /// <summary>
        /// Gets the local folder for the service.
        /// If the folder doesn't exist, it will be created.
        /// </summary>
        /// <param name="name">The name.</param>
        /// <returns>Returns a path to the Service / Name folder to save download or attachment data to.</returns>
        private string getTypedFolder(string name)
        {
            if (string.IsNullOrEmpty(LocalBase._basePath))
                LocalBase._basePath = Path.Combine(Application.StartupPath, "EQComms");
            // The enum member name becomes a folder, e.g. ServiceType.SYNOTIA with "Inbox" gives
            // EQComms\SYNOTIA\Inbox.
            string path = Path.Combine(Path.Combine(LocalBase._basePath, this._type.ToString()), name);
            checkDirectory(path);
            return path;
        }

        /// <summary>
        /// Checks that the _credn object exists.
        /// </summary>
        /// Throws an exception if the credentials have not been initially set.
        protected void checkCredentials()
        {
            // Checked in GetMails and SendMail so they fail with a clear message before a subclass
            // casts a null credential.
            if (_credn == null)
                throw new Exception("Credentials must be set prior to calling this method.");
        }
        #region Protected Methods
        /// <summary>
        /// Gets the local folder for the service.
        /// If the folder doesn't exist, it will be created.
        /// </summary>
        /// <param name="name">The name.</param>
        /// <returns>Returns a path to the Service / Name folder to save download or attachment data to.</returns>
        protected string getLocalFolder(string name)
        {
            return getTypedFolder(name);
        }

        /// <summary>
        /// Checks that the specified folder exists, and creates it if it doesn't
        /// </summary>
        /// <param name="inPath">The in path.</param>
        protected static void checkDirectory(string inPath)
        {
            // CreateDirectory also creates missing parent folders such as EQComms itself.
            if (!Directory.Exists(inPath))
                Directory.CreateDirectory(inPath);
        }
        #endregion
        #region Abstract functions for specific service implementations
        /// <summary>
        /// Downloads available mail from the service server into a local
        /// folder called EQComms/(ServiceName)/Inbox.
        /// </summary>
        /// <returns>returns the downloaded mail count</returns>
        public int GetMails()
        {
            checkCredentials();
            return customGetMails();
        }

        /// <summary>
        /// Sends the available mail to the service server from a local
        /// folder called EQComms/(ServiceName)/Outbox.
        /// </summary>
        public void SendMail()
        {
            checkCredentials();
            customSendMail();
        }

        /// <summary>
        /// Sets the credentials. Encapsulates the service type specific credentials.
        /// </summary>
        /// <param name="userName">Name of the user.</param>
        /// <param name="password">The password.</param>
        public void SetCredentials(string userName, string password)
        {
            // Each call replaces the previous credentials. The object's type comes from the
            // subclass.
            _credn = this.getCredentials(userName, password);
        }

        /// <summary>
        /// Gets the connection.
        /// </summary>
        /// <param name="userName">Name of the user.</param>
        /// <param name="password">The password.</param>
        /// <returns>Returns a string that identifies the connection type as well as any configuration settings.</returns>
        public string GetConnection(string userName, string password)
        {
            // No credential check here, so this can be called before SetCredentials.
            return this.getConn(userName, password);
        }
        #endregion

        /// <summary>
        /// Gets the application path.
        /// </summary>
        public string AppPath
        {
            get { return _basePath; }
        }

        
    }
}
