/*
 * Provides the shared contract and base behaviour for the mail services. IService names the four
 * operations, and LocalBase holds per-type folders and credentials while subclasses supply the
 * transport. A static constructor fixes the base folder under the startup path and reads
 * skipDelete once per process. Each instance creates its type's Inbox and Outbox folders and
 * installs the certificate callback. SetCredentials must run before GetMails or SendMail, which
 * check for credentials and then call the subclass hook.
 */
namespace MailWebBM
{
	using System;
	using System.IO;
	using System.Windows.Forms;
	using System.Net.Security;
	using System.Configuration;
	using System.Security.Cryptography.X509Certificates;
	using System.Net;
	public interface IService
	{
		void SetCredentials( string userName, string password );
		void SendMail();
		int GetMails();
		string GetConnection( string userName, string password );
	}
	internal enum ServiceType
	{
		EVBERA,
		SYNOTIA
	}
	internal abstract class LocalBase
	{
		private static string _basePath;
		private static bool _skipDelete;
		private ServiceType _type;
		private string _inboxPath;
		private string _outboxPath;
		private string _imagePath;
		private object _credn;
		protected abstract int customGetMails();
		protected abstract void customSendMail();
		protected abstract string getConn( string userName, string password );
		protected abstract object getCredentials( string userName, string password );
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
		protected bool skipDelete
		{
			get
			{
				return _skipDelete;
			}
		}
		static LocalBase()
		{
			try
			{
				_basePath = Path.Combine( Application.StartupPath, "EQComms" );
			}
			catch ( Exception ex )
			{
			}
			// TryParse leaves _skipDelete false when the setting is missing or not a boolean, so
			// downloaded mail is deleted by default.
			bool.TryParse( ConfigurationManager.AppSettings[ "skipDelete" ], out _skipDelete );
		}
		protected internal LocalBase( ServiceType type, RemoteCertificateValidationCallback callBack )
		{
			_type = type;
			try
			{
				// If folder creation throws, the error is swallowed and the paths stay null, and
				// subclasses receive them as they are.
				_inboxPath = getTypedFolder( "Inbox" );
				_outboxPath = getTypedFolder( "Outbox" );
				_imagePath = Path.Combine( Application.StartupPath, "images" );
			}
			catch ( Exception ex )
			{
			}
			// This assignment is process-wide, so the most recently constructed instance's
			// callback replaces any earlier one.
			ServicePointManager.ServerCertificateValidationCallback = callBack;
		}
		private string getTypedFolder( string name )
		{
			// Retries the base path in case the static constructor's attempt failed and left it
			// null.
			if ( string.IsNullOrEmpty( _basePath ) ) _basePath = Path.Combine( Application.StartupPath, "EQComms" );
			// Gives, for example, StartupPath\EQComms\SYNOTIA\Inbox. The enum name becomes the folder
			// name, so renaming a member moves its mail.
			string path = Path.Combine( Path.Combine( _basePath, _type.ToString() ), name );
			checkDirectory( path );
			return path;
		}
		protected void checkCredentials()
		{
			if ( _credn == null ) throw new Exception( "Credentials must be set prior to calling this method." );
		}
		protected string getLocalFolder( string name )
		{
			return getTypedFolder( name );
		}
		protected static void checkDirectory( string inPath )
		{
			if ( !Directory.Exists( inPath ) ) Directory.CreateDirectory( inPath );
		}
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
		public void SetCredentials( string userName, string password )
		{
			_credn = getCredentials( userName, password );
		}
		/// <summary>
		/// Unlike GetMails and SendMail, this needs no prior SetCredentials.
		/// </summary>
		public string GetConnection( string userName, string password )
		{
			return getConn( userName, password );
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
