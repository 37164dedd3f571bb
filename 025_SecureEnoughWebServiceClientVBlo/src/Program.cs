namespace SecureEnoughWebServiceClientVB
{
	using System;
	using System.Web.Services.Protocols;

	internal static class Program
	{
		/// <summary>
		/// Arguments: UserID, Password, ArticleID. Logs in, then reads the article with the key
		/// that Login returned.
		/// </summary>
		private static void Main(string[] args)
		{
			localhost.Service1 service = new localhost.Service1();
			try
			{
				string key = service.Login(args[0], args[1]);
				Console.WriteLine(service.GetArticle(key, args[2]));
			}
			catch (SoapException e)
			{
				Console.WriteLine(e.Message);
			}
		}
	}
}
