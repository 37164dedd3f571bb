/*
 * Calls the authors web service over SOAP and checks what GetAuthors returns and what
 * UpdateAuthors stores. AuthorsProxy is a hand-written client whose methods send a document-style
 * call and cast the first returned value. Each update test fetches a DataSet, edits rows, sends
 * only GetChanges(), then fetches again to see what was kept.
 */
using System.Data;
using System.Web.Services;
using System.Web.Services.Protocols;
using Xunit;

namespace Tests
{
    /// <summary>001's service as the host serves it, over the SQL Server stand-in.</summary>
    public class AuthorsServiceTests
    {
        [WebServiceBinding(Namespace = "http://tempuri.org/")]
        public class AuthorsProxy : SoapHttpClientProtocol
        {
            public AuthorsProxy() => Url = "http://localhost/adonetwebservicevb/service1.asmx";

            [SoapDocumentMethod("http://tempuri.org/GetAuthors")]
            public DataSet GetAuthors() => (DataSet)Invoke("GetAuthors", new object[0])[0];

            /// <summary>
            /// The SOAP body names its element after this parameter, so ChangedItemsDS is part of
            /// the message, not only a local name.
            /// </summary>
            [SoapDocumentMethod("http://tempuri.org/UpdateAuthors")]
            public int UpdateAuthors(DataSet ChangedItemsDS) => (int)Invoke("UpdateAuthors", new object[] { ChangedItemsDS })[0];
        }

        private readonly AuthorsProxy service = new AuthorsProxy();

        [Fact]
        public void GetAuthorsReturnsTheAuthorsTable()
        {
            DataTable authors = service.GetAuthors().Tables["Authors"];
            Assert.Equal(5, authors.Rows.Count);
            Assert.Equal(new object[] { "101-01-0002", "Brook", "Robin", "555 010-0002", "22 Oak Avenue", "Riverton", "WY", "82501", false },
                authors.Rows[1].ItemArray);
            Assert.Equal(System.DBNull.Value, authors.Rows[4]["address"]);
        }

        [Fact]
        public void UpdateAuthorsSavesAChangedContractFlag()
        {
            DataSet authors = service.GetAuthors();
            DataRow row = authors.Tables["Authors"].Rows[3];
            // The flag is read, not assumed, because each run flips the stored value and the test
            // has to pass from either starting state.
            bool contract = (bool)row["contract"];
            row["contract"] = !contract;
            row["city"] = "not saved";
            Assert.Equal(1, service.UpdateAuthors(authors.GetChanges()));
            DataRow saved = service.GetAuthors().Tables["Authors"].Rows[3];
            Assert.Equal(!contract, saved["contract"]);
            // The city edit rides in the same changed row, yet the old city is expected back, so
            // only the contract column may be written.
            Assert.Equal("Hillsboro", saved["city"]);
        }

        [Fact]
        public void UpdateAuthorsFaultsForAnUnknownOrAnAddedRow()
        {
            DataSet authors = service.GetAuthors();
            DataRow row = authors.Tables["Authors"].Rows[0];
            row["au_id"] = "999-99-9999";
            row["contract"] = false;
            // A key that matches no stored row must fault with a message that mentions concurrency
            // instead of reporting success.
            Assert.Contains("Concurrency", Assert.Throws<SoapException>(() => service.UpdateAuthors(authors.GetChanges())).Message);
            authors = service.GetAuthors();
            authors.Tables["Authors"].Rows.Add("202-02-0001", "New", "Author", "555 020-0001", null, null, null, null, true);
            Assert.Throws<SoapException>(() => service.UpdateAuthors(authors.GetChanges()));
            // Five rows afterward shows that neither the unknown key nor the added row was saved.
            Assert.Equal(5, service.GetAuthors().Tables["Authors"].Rows.Count);
        }
    }
}
