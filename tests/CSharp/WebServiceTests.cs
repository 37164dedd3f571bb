/*
 * Drives web services and one page on localhost over HTTP and checks what they return. Login and
 * article checks go through the generated proxy class against both the VB and C# hosts, and the
 * client's Main is called by reflection. The session demo service gets hand-built SOAP envelopes,
 * with one cookie container per session. The validator page is fetched, then posted back with its
 * hidden fields. The expiry test sleeps just over a minute, so it is slow.
 */
using System;
using System.IO;
using System.Net;
using System.Reflection;
using System.Threading;
using System.Web.Services.Protocols;
using System.Xml;
using Xunit;

namespace Tests
{
    /// <summary>The services as the host that test.sh starts serves them.</summary>
    public class WebServiceTests
    {
        /// <summary>
        /// Only the Url changes, so one proxy class reaches both hosts.
        /// </summary>
        private static SecureEnoughWebServiceClientVB.localhost.Service1 Secure(string app) =>
            new SecureEnoughWebServiceClientVB.localhost.Service1 { Url = "http://localhost/" + app + "/service1.asmx" };

        [Theory]
        [InlineData("secureenoughwebservicevb")]
        [InlineData("secureenoughwebservicecs")]
        public void LoginWithABlankPasswordGivesAKeyForArticles(string app)
        {
            var service = Secure(app);
            // The key Login returns goes straight into GetArticle. A non-blank password must
            // fault, and an arbitrary string must not pass as a key.
            Assert.Equal("Hi, alice, the text of article #42 would go here", service.GetArticle(service.Login("alice", ""), "42"));
            Assert.Contains("Password must be blank", Assert.Throws<SoapException>(() => service.Login("alice", "secret")).Message);
            Assert.Throws<SoapException>(() => service.GetArticle("not a ticket", "42"));
        }

        [Fact]
        public void KeysExpireAfterAMinute()
        {
            string vb = Secure("secureenoughwebservicevb").Login("bob", ""), cs = Secure("secureenoughwebservicecs").Login("bob", "");
            // 61 seconds is one more than a minute, so both keys are past their lifetime. Fresh
            // proxies are used afterwards, so only the key carries over.
            Thread.Sleep(61000);
            Assert.Contains("Expired", Assert.Throws<SoapException>(() => Secure("secureenoughwebservicevb").GetArticle(vb, "1")).Message);
            Assert.Contains("Expired", Assert.Throws<SoapException>(() => Secure("secureenoughwebservicecs").GetArticle(cs, "1")).Message);
        }

        [Fact]
        public void ClientPrintsTheArticleOrTheFault()
        {
            // Main is looked up as non-public and static. Its argument array holds user name,
            // password and article number, in that order.
            var main = Assembly.Load("SecureEnoughWebServiceClientVB").GetType("SecureEnoughWebServiceClientVB.Program")
                .GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static);
            Assert.Equal("Hi, carol, the text of article #7 would go here" + Environment.NewLine,
                Ui.Output(() => main.Invoke(null, new object[] { new[] { "carol", "", "7" } })));
            Assert.Contains("Password must be blank", Ui.Output(() => main.Invoke(null, new object[] { new[] { "carol", "x", "7" } })));
        }

        // One SOAP call of 029, which has no proxy; returns the result text or the fault string.
        private static string Call029(string operation, CookieContainer session)
        {
            var request = (HttpWebRequest)WebRequest.Create("http://localhost/sessionandexceptiondemoservicecs/service1.asmx");
            request.Method = "POST";
            request.ContentType = "text/xml; charset=utf-8";
            // The SOAPAction header and the body's empty element both use the operation name under
            // the tempuri namespace.
            request.Headers.Add("SOAPAction", "\"http://tempuri.org/" + operation + "\"");
            // The container keeps the session cookie the service sets, so calls that share a
            // container share a session.
            request.CookieContainer = session;
            using (var body = new StreamWriter(request.GetRequestStream()))
                body.Write("<soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body><" + operation +
                    " xmlns=\"http://tempuri.org/\" /></soap:Body></soap:Envelope>");
            WebResponse response;
            // A SOAP fault comes back with an error status, so GetResponse throws. The exception's
            // Response still holds the fault envelope and is read the same way.
            try { response = request.GetResponse(); }
            catch (WebException e) { response = e.Response; }
            var xml = new XmlDocument();
            using (response)
                xml.Load(response.GetResponseStream());
            // InnerText of the whole envelope joins every text node. For a result that is the
            // returned value, and for a fault it includes the fault string.
            return xml.DocumentElement.InnerText;
        }

        [Fact]
        public void SessionCountsPerSessionAndApplicationCountsForAll()
        {
            CookieContainer first = new CookieContainer(), second = new CookieContainer();
            Assert.Equal("1", Call029("IncrementAndReturnSessionHitCount", first));
            // Each new container is a new session, so counts start at 1 per container.
            Assert.Equal("2", Call029("IncrementAndReturnSessionHitCount", first));
            Assert.Equal("1", Call029("IncrementAndReturnSessionHitCount", second));
            int hits = int.Parse(Call029("IncrementAndReturnApplicationHitCount", first));
            // The application count is shared and outlives this test, so only the step of one
            // across sessions is checked.
            Assert.Equal((hits + 1).ToString(), Call029("IncrementAndReturnApplicationHitCount", second));
            Assert.Contains("Server was unable to process request", Call029("CauseAnException", first));
            // The fault does not lose the session, so its count goes on to 3.
            Assert.Equal("3", Call029("IncrementAndReturnSessionHitCount", first));
        }
    
        // Posts the value back through 026's page, with the state fields the page gave.
        private static string PostValue(string value)
        {
            const string page = "http://localhost/validatorcontrolvb/webform1.aspx";
            var web = new WebClient();
            var form = new System.Collections.Specialized.NameValueCollection { { "TextBox1", value }, { "Button1", "Submit" } };
            // Picks up hidden fields whose names start with two underscores, with their values, so
            // the post carries the state the page gave.
            foreach (System.Text.RegularExpressions.Match field in System.Text.RegularExpressions.Regex.Matches(
                web.DownloadString(page), "name=\"(__\\w+)\" id=\"\\w+\" value=\"([^\"]*)\""))
                form.Add(field.Groups[1].Value, field.Groups[2].Value);
            return System.Text.Encoding.UTF8.GetString(web.UploadValues(page, form));
        }

        [Fact]
        public void PageShowsTheValidatorsMessageOnlyOutOfRange()
        {
            const string message = "<span id=\"RangeValidator1\" style=\"color:Red;\">Enter a whole number from 1 to 10</span>";
            Assert.DoesNotContain(message, PostValue("7"));
            // 11 is out of range and "seven" is not a whole number, so both show the message.
            Assert.Contains(message, PostValue("11"));
            Assert.Contains(message, PostValue("seven"));
        }
    }
}
