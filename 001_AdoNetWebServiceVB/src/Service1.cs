/*
 * Exposes two web methods over the Authors table of the database named by the "pubs" connection
 * string. GetAuthors returns every row in a DataSet table called Authors. UpdateAuthors takes such
 * a DataSet back from the client and writes the contract flags of its changed rows to the
 * database.
 */
using System.ComponentModel;
using System.Configuration;
using System.Data;
using System.Web;
using System.Web.SessionState;
using System.Web.Services;
using System.Data.SqlClient;

namespace AdoNetWebServiceVB
{
public partial class Service1 : WebService
{
    public Service1()
    {
        //CODEGEN: This call is required by the ASP.NET Web Services Designer
        InitializeComponent();
    }

    //Web service Dispose method.
    protected override void Dispose(bool disposing)
    {
        if(disposing)
        {
            if(components != null)
            {
                components.Dispose();
            }
        }

        base.Dispose(disposing);
    }
    /**
    * This method retrieves the Authors DataSet
    **/
    [WebMethod]
    public DataSet GetAuthors()
    {
        // Throws NullReferenceException if configuration has no "pubs" connection string entry.
        string DSN = ConfigurationManager.ConnectionStrings["pubs"].ConnectionString;
        SqlConnection myConnection;
        myConnection = new SqlConnection(DSN);
        SqlDataAdapter myAdapter;
        myAdapter = new SqlDataAdapter("select * from Authors", myConnection);
        DataSet AuthorDS = new DataSet();
        // Fill opens the closed connection and closes it again itself; the table name Authors must
        // match the one UpdateAuthors reads.
        myAdapter.Fill(AuthorDS, "Authors");
        return AuthorDS;
    }

    /**
    * This method Update the Authors DataSet
           */
    [WebMethod]
    public int UpdateAuthors(DataSet ChangedItemsDS)
    {
        string DSN = ConfigurationManager.ConnectionStrings["pubs"].ConnectionString;
        SqlConnection myConnection;
        myConnection = new SqlConnection(DSN);
        SqlDataAdapter myAdapter;
        myAdapter = new SqlDataAdapter();

        SqlCommand myCommand;
        myCommand = new SqlCommand("UPDATE Authors SET contract = @contract WHERE au_id = @au_id", myConnection);
        myAdapter.UpdateCommand = myCommand;
        // For each modified row in turn, each parameter takes its value from the row's current
        // value in the named source column.
        myAdapter.UpdateCommand.Parameters.Add("@contract", SqlDbType.Bit, 1, "contract");
        myAdapter.UpdateCommand.Parameters.Add("@au_id", SqlDbType.VarChar, 11, "au_id");
        // Returns the count of rows updated; the passed DataSet must contain a table named
        // Authors.
        return myAdapter.Update(ChangedItemsDS, "Authors");
    }
}
}
