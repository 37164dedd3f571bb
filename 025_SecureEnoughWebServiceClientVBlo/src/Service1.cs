/*
 * Calls a SOAP service with two operations: Login sends a user ID and password, and GetArticle
 * sends a session key and an article ID. Each operation returns a single string and can be called
 * blocking or through a Begin/End pair.
 */
namespace SecureEnoughWebServiceClientVB.localhost
{
	using System.Diagnostics;
	using System.Web.Services.Protocols;
	using System.Web.Services.Description;
	using System.ComponentModel;
	using System;
	using System.Web.Services;

	[WebServiceBinding(Name = "Service1Soap", Namespace = "http://tempuri.org/"), DebuggerStepThrough, DesignerCategory("code")]
	public class Service1 : SoapHttpClientProtocol
	{
		/// <summary>
		/// The endpoint is fixed here, but callers can reassign Url before any call to reach
		/// another host.
		/// </summary>
		public Service1() => Url = "http://localhost/secureenoughwebservicevb/service1.asmx";

		[SoapDocumentMethod("http://tempuri.org/Login", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
		public string Login(string UserID, string Password)
		{
			// Invoke sends the arguments in array order as the wrapped request elements, and
			// results[0] holds the returned string.
			object[] results = Invoke("Login", new object[]
			{
				UserID,
				Password
			});
			return (string)results[0];
		}

		/// <summary>
		/// Pass the returned IAsyncResult to EndLogin to get the string or any SOAP fault.
		/// </summary>
		public IAsyncResult BeginLogin(string UserID, string Password, AsyncCallback callback, object asyncState)
			=> BeginInvoke("Login", new object[]
			{
				UserID,
				Password
			}, callback, asyncState);

		public string EndLogin(IAsyncResult asyncResult)
		{
			// EndInvoke blocks until the call completes.
			object[] results = EndInvoke(asyncResult);
			return (string)results[0];
		}
		[SoapDocumentMethod("http://tempuri.org/GetArticle", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
		public string GetArticle(string SessionKey, string ArticleID)
		{
			object[] results = Invoke("GetArticle", new object[]
			{
				SessionKey,
				ArticleID
			});
			return (string)results[0];
		}

		public IAsyncResult BeginGetArticle(string SessionKey, string ArticleID, AsyncCallback callback, object asyncState)
		{
			// The array order must match the operation's parameter order.
			return BeginInvoke("GetArticle", new object[]
			{
				SessionKey,
				ArticleID
			}, callback, asyncState);
		}
		public string EndGetArticle(IAsyncResult asyncResult)
		{
			object[] results = EndInvoke(asyncResult);
			return (string)results[0];
		}
	}
}
