/*
 * ASP.NET application class for the web service: the constructor runs InitializeComponent, and
 * ASP.NET matches the public Application_ and Session_ methods by name to the application, request
 * and session lifecycle events it raises.
 */
using System;
using System.Web;
using System.Web.SessionState;

namespace AdoNetWebServiceVB
{
public partial class Global : HttpApplication
{
    public Global()
    {
        InitializeComponent();
    }

    public void Application_Start(Object sender, EventArgs e)
    {

    }

    public void Session_Start(Object sender, EventArgs e)
    {

    }

    public void Application_BeginRequest(Object sender, EventArgs e)
    {

    }

    public void Application_AuthenticateRequest(Object sender, EventArgs e)
    {

    }

    public void Application_Error(Object sender, EventArgs e)
    {

    }

    public void Session_End(Object sender, EventArgs e)
    {

    }

    public void Application_End(Object sender, EventArgs e)
    {

    }

}
}
