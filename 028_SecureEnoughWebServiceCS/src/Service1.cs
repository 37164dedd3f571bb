using System ;
using System.ComponentModel ;
using System.Web ;
using System.Web.Security ;
using System.Web.Services ;

namespace SecureEnoughWebServiceCS
{
	public class Service1 : System.Web.Services.WebService
	{
		private System.ComponentModel.IContainer components = null ;

		public Service1 ()
		{ 
			InitializeComponent () ;
		}

		private void InitializeComponent ()
		{
		}

		protected override void Dispose ( bool disposing )
		{
			if ( disposing && components != null )
				components.Dispose () ;
			base.Dispose ( disposing ) ;
		}

		[WebMethod]
		public string Login ( string UserID , string Password )
		{ //NO VALIDATION OF USER NAME OR PW, ONLY RETURN COOKIE IF PW IS BLANK
			if ( Password == "" )
			{// CREATE COOKIE-ENCODED KEY ONLY
			
				FormsAuthenticationTicket SessionTicket = new FormsAuthenticationTicket ( UserID , false , 1 ) ;

				string EncryptedTicket ;

				EncryptedTicket = FormsAuthentication.Encrypt ( SessionTicket ) ;			

				return ( EncryptedTicket ) ; // return the encrypted string
			}
			else
			{ // NO PASSWORD SUPPORTED - SHOW EXCEPTION OBJECT
				throw new System.Exception ( "Password must be blank" ) ;
			}
		}

		[WebMethod]
		public string GetArticle ( string SessionKey , string ArticleID )
		{
			string UserName ;

			UserName = MyOwnDecodeAndVerify ( SessionKey ) ;

			return ( "Hi, " + UserName + ", the text of article #" + ArticleID + " would go here" ) ;
		}

		private string MyOwnDecodeAndVerify ( string SessionKey )
		{
			// Normally, you decrypt the cookie-based authentication ticket to obtain the user name stored in the cookie.

			FormsAuthenticationTicket  SessionTicket ;

			SessionTicket = FormsAuthentication.Decrypt ( SessionKey ) ;

			if ( SessionTicket.Expired )
			{
				throw new System.Exception ( "Expired" ) ;
			}

			return ( SessionTicket.Name ) ;
		}
	}
}
