namespace MailWebBM
{
	using System.Net;
	using System.Runtime.InteropServices;
	using MailWeb;
	internal partial class LocalSYNOTIA : LocalBase
	{
		internal LocalSYNOTIA() : base( ServiceType.SYNOTIA, new MyPolicy().RemoteCertificateValidationCallback ) { }
		protected override int customGetMails()
		{
			// The cast relies on getCredentials below always producing a NetworkCredential.
			return OrmMail.GetMails( ( NetworkCredential )credentials, inboxPath );
		}
		protected override void customSendMail()
		{
			OrmMail.SendMail( ( NetworkCredential )credentials, outboxPath, imagePath );
		}
		protected override object getCredentials( string userName, string password )
		{
			// Built with its settable properties, so null or empty values are stored as given.
			NetworkCredential cred = new NetworkCredential();
			cred.UserName = userName;
			cred.Password = password;
			return cred;
		}
		protected override string getConn( string userName, string password )
		{
			return OrmMail.GetConnection( userName, password );
		}
	}
	/// <summary>
	/// COM service.
	/// </summary>
	[Guid( "F2CEFD5B-8C43-4992-8B86-BF0C13F7B177" )]
	[ClassInterface( ClassInterfaceType.None )]
	[Microsoft.VisualBasic.ComClass( "F2CEFD5B-8C43-4992-8B86-BF0C13F7B177", "DA32F552-FCC7-4A96-9B3A-960973011D90", "6159BE18-6EC4-42B8-9296-6ACD1BE39D76" )]
	public class SYNOTIAService : SYNOTIAService._SYNOTIAService, IService
	{
		public const string ClassId = "F2CEFD5B-8C43-4992-8B86-BF0C13F7B177";
		public const string InterfaceId = "DA32F552-FCC7-4A96-9B3A-960973011D90";
		public const string EventsId = "6159BE18-6EC4-42B8-9296-6ACD1BE39D76";
		private LocalBase _base = null;
		/// <summary>
		/// Forces TLS 1.2 for the whole process as soon as this type is first used, which also
		/// affects EVBERAService in the same process.
		/// </summary>
		static SYNOTIAService()
		{
			ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
		}
		/// <summary>
		/// Default constructor.
		/// </summary>
		public SYNOTIAService()
		{
			// Each COM instance owns its own LocalSYNOTIA, so credentials are never shared between
			// instances.
			_base = new LocalSYNOTIA();
		}
		/// <summary>
		/// Gets the new mails.
		/// </summary>
		public int GetMails()
		{
			return _base.GetMails();
		}
		/// <summary>
		/// The explicit IService and _SYNOTIAService members all forward to the public method, so .NET
		/// and COM callers get the same behaviour.
		/// </summary>
		int IService.GetMails()
		{
			return this.GetMails();
		}
		int _SYNOTIAService.GetMails()
		{
			return this.GetMails();
		}
		/// <summary>
		/// Sends the new mails.
		/// </summary>
		public void SendMail()
		{
			_base.SendMail();
		}
		void IService.SendMail()
		{
			this.SendMail();
		}
		void _SYNOTIAService.SendMail()
		{
			this.SendMail();
		}
		/// <summary>
		/// Gets the current connection for a given user in the system.
		/// </summary>
		public string GetConnection( string userName, string password )
		{
			return _base.GetConnection( userName, password );
		}
		string IService.GetConnection( string userName, string password )
		{
			return this.GetConnection( userName, password );
		}
		string _SYNOTIAService.GetConnection( string userName, string password )
		{
			return this.GetConnection( userName, password );
		}
		public void SetCredentials( string userName, string password )
		{
			_base.SetCredentials( userName, password );
		}
		void IService.SetCredentials( string userName, string password )
		{
			this.SetCredentials( userName, password );
		}
		void _SYNOTIAService.SetCredentials( string userName, string password )
		{
			this.SetCredentials( userName, password );
		}
		/// <summary>
		/// Not in the COM interface, so late-bound COM callers cannot reach it through
		/// _SYNOTIAService.
		/// </summary>
		public string Path
		{
			get
			{
				return _base.AppPath;
			}
		}
		/// <summary>
		/// The DispIds are the COM contract; changing them or their order breaks callers that are
		/// already compiled against them.
		/// </summary>
		[Guid( "DA32F552-FCC7-4A96-9B3A-960973011D90" )]
		[ComVisible( true )]
		public interface _SYNOTIAService
		{
			[DispId( 1 )]
			int GetMails();
			[DispId( 2 )]
			void SendMail();
			[DispId( 3 )]
			string GetConnection( string userName, string password );
			[DispId( 4 )]
			void SetCredentials( string userName, string password );
		}
	}
}
