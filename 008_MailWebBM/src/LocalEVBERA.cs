namespace MailWebBM
{
	using System;
	using MailWeb;
	using MailWeb.PNET;
	internal partial class LocalEVBERA : LocalBase
	{
		internal LocalEVBERA() : base( ServiceType.EVBERA, new MyPolicy().RemoteCertificateValidationCallback ) { }
		protected override int customGetMails()
		{
			PNetMail[] messages = PNetMail.GetMailList( ( Credential )credentials, inboxPath );
			// Each message is downloaded before it is deleted, so a failed download never removes
			// the message from the portal; with skipDelete set it is not deleted at all.
			foreach ( PNetMail msg in messages )
			{
				try
				{
					msg.Download( inboxPath );
					if ( !skipDelete )
						msg.Delete();
				}
				catch ( Exception ex )
				{
					// Only a "System is not currently available" inner error stops the loop; any
					// other failure skips that message and leaves it on the portal.
					if ( ex.InnerException != null && ex.InnerException.Message.IndexOf( "System is not currently available" ) > -1 )
						throw ex;
				}
			}
			// Counts every listed message, including ones that failed, so with 5 listed and 1
			// failure the result is still 5.
			return messages.Length;
		}
		protected override void customSendMail()
		{
			PNetMail.SendMail( ( Credential )credentials, outboxPath, imagePath );
		}
		protected override string getConn( string userName, string password )
		{
			return userName;
		}
		protected override object getCredentials( string userName, string password )
		{
			var cred = new Credential();
			cred.userId = userName;
			cred.password = password;
			return cred;
		}
	}
}
