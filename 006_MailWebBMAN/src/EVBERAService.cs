namespace MailWebBMAN
{
    using System.Runtime.InteropServices;
    using Microsoft.VisualBasic;

    /// <summary>
    /// The COM class, interface and events GUIDs are repeated in the constants below and must stay
    /// identical to them, or COM registration and the host's bindings will disagree.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("77E4A376-255C-47AD-85DC-EA76080E0DA8"), ComClass("77E4A376-255C-47AD-85DC-EA76080E0DA8", "EAA30091-717B-4778-93D9-E399C1D42D75", "4A7BC673-9917-4802-B6F0-F7AF08D5D6C6")]
    public class EVBERAService : EVBERAService._EVBERAService, IService
    {
        #region COM

        /// <summary>
        /// The Service ClassId
        /// </summary>
        public const string ClassId = "77E4A376-255C-47AD-85DC-EA76080E0DA8";

        /// <summary>
        /// The Service interface Id
        /// </summary>
        public const string InterfaceId = "EAA30091-717B-4778-93D9-E399C1D42D75";

        /// <summary>
        /// The Service event Id
        /// </summary>
        public const string EventsId = "4A7BC673-9917-4802-B6F0-F7AF08D5D6C6";
        /// <summary>
        /// The properties and methods that will be your service's interface to the world.
        /// </summary>
        [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsDual), Guid(EVBERAService.InterfaceId)]
        public partial interface _EVBERAService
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
        /// Every call is forwarded to this instance, so all behaviour lives in LocalEVBERA and
        /// LocalBase.
        /// </summary>
        private LocalBase _base;

        public EVBERAService()
        {
            // Creating the local connector creates the EQComms\EVBERA\Inbox and Outbox folders and
            // replaces the process-wide certificate validation callback.
            this._base = new LocalEVBERA();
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
            // The local connector's result is discarded and the user name is returned whatever it
            // says. GetConnection does not store credentials, so SetCredentials is still needed
            // before GetMails or SendMail.
            this._base.GetConnection(userName, password);
            return userName;
        }

        /// <summary>
        /// Gives EasyQ access to the service's Application directory.
        /// </summary>
        public string Path
        {
            get
            {
                // This returns EQComms under the startup folder, not the EVBERA subfolder.
                return this._base.AppPath;
            }
        }
        #endregion
    }
}
