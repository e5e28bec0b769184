namespace MailWebBMAN
{
    using System.Runtime.InteropServices;
    using Microsoft.VisualBasic;

    /// <summary>
    /// The class, interface and events GUIDs must match the constants below. They differ from
    /// EVBERAService's so both connectors can be registered side by side.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("3F83AD18-720B-4924-BA4F-3786D1C6C8A8"), ComClass("3F83AD18-720B-4924-BA4F-3786D1C6C8A8", "F3B4FF73-438A-46F8-A738-B9F9C1E797AE", "38EACD7E-00C4-47DC-BB36-A633AE8F381D")]
    public class SYNOTIAService : SYNOTIAService._SYNOTIAService, IService
    {
        #region COM
        
        /// <summary>
        /// The Service ClassId
        /// </summary>
        public const string ClassId = "3F83AD18-720B-4924-BA4F-3786D1C6C8A8";
        
        /// <summary>
        /// The Service interface Id
        /// </summary>
        public const string InterfaceId = "F3B4FF73-438A-46F8-A738-B9F9C1E797AE";
        
        /// <summary>
        /// The Service event Id
        /// </summary>
        public const string EventsId = "38EACD7E-00C4-47DC-BB36-A633AE8F381D";
        /// <summary>
        /// The properties and methods that will be your service's interface to the world.
        /// </summary>
        [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsDual), Guid(SYNOTIAService.InterfaceId)]
        public partial interface _SYNOTIAService
        {
            /// <summary>
            /// Gets the mails.
            /// </summary>
            /// <returns>Returns the number of emails downloaded.</returns>
            [DispId(1)]
            int GetMails();

            /// <summary>
            /// Sends the mail.
            /// </summary>
            [DispId(2)]
            void SendMail();

            /// <summary>
            /// Gets the connection.
            /// </summary>
            /// <param name="userName">Name of the user.</param>
            /// <param name="password">The password.</param>
            /// <returns>Returns a string that identifies the connection type as well as any configuration settings.</returns>
            [DispId(3)]
            string GetConnection(string userName, string password);

            /// <summary>
            /// Sets the credentials. Used by InitLink and process hooks.
            /// </summary>
            /// <param name="userName">Name of the user.</param>
            /// <param name="password">The password.</param>
            [DispId(4)]
            void SetCredentials(string userName, string password);
        }

        /// <summary>
        /// Initializes the SYNOTIAService type.
        /// Of particular importance is the set up of a ServicePointManger
        /// to specify a 1.2 SecurityProtocolType with Tls12 to support ORMs updated security.
        /// </summary>
        static SYNOTIAService()
        {
            // This runs once before the first SYNOTIAService is used. It sets TLS 1.2 as the only
            // protocol for the whole process, including EVBERA traffic.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12;
        }
        #endregion

        /// <summary>
        /// Every call is forwarded to this instance, so all behaviour lives in LocalSYNOTIA and
        /// LocalBase.
        /// </summary>
        private LocalBase _base;
        public SYNOTIAService()
        {
            // Creating the local connector creates the EQComms\SYNOTIA\Inbox and Outbox folders and
            // replaces the process-wide certificate validation callback.
            this._base = new LocalSYNOTIA();
        }

        // Interface functions
        /// <summary>
        /// Gets the mails.
        /// </summary>
        /// <returns>Returns the number of emails downloaded.</returns>
        public int GetMails()
        {
            return this._base.GetMails();
        }

        /// <summary>
        /// The explicit IService members only forward to the public methods, so the COM interface
        /// and IService share one implementation.
        /// </summary>
        void IService.SendMail()
        {
            this.SendMail();
        }

        /// <summary>
        /// Sends the mail.
        /// </summary>
        public void SendMail()
        {
            this._base.SendMail();
        }

        void IService.SetCredentials(string userName, string password)
        {
            this.SetCredentials(userName, password);
        }

        /// <summary>
        /// Sets the credentials. Used by InitLink and process hooks.
        /// </summary>
        /// <param name="userName">Name of the user.</param>
        /// <param name="password">The password.</param>
        public void SetCredentials(string userName, string password)
        {
            this._base.SetCredentials(userName, password);
        }

        string IService.GetConnection(string userName, string password)
        {
            return this.GetConnection(userName, password);
        }

        /// <summary>
        /// Gets the connection.
        /// </summary>
        /// <param name="userName">Name of the user.</param>
        /// <param name="password">The password.</param>
        /// <returns>Returns a string that identifies the connection type as well as any configuration settings.</returns>
        public string GetConnection(string userName, string password)
        {
            // Unlike EVBERAService, this returns the connector's own result, which is the ORM
            // connection string.
            return this._base.GetConnection(userName, password);
        }

        /// <summary>
        /// Gives EasyQ access to the service's Application directory.
        /// </summary>
        public string Path
        {
            get
            {
                // This returns EQComms under the startup folder, not the SYNOTIA subfolder.
                return this._base.AppPath;
            }
        }
    }
}
