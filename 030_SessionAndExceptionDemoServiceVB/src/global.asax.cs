/*
 * Defines the ASP.NET application class, whose handlers for application and session start and end,
 * request start, authentication and errors all have empty bodies, so none of these events changes
 * any state. The constructor only builds a components container that nothing else here uses.
 */
using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;

namespace SessionAndExceptionDemoServiceVB
{
    public class Global : System.Web.HttpApplication
    {
        #region " Component Designer-generated code "
        private System.ComponentModel.IContainer components;

        public Global()
        {
            InitializeComponent();
        }

        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
        }
        #endregion

        public void Application_Start(object sender, System.EventArgs e)
        {
        }

        public void Session_Start(object sender, System.EventArgs e)
        {
        }

        public void Application_BeginRequest(object sender, System.EventArgs e)
        {
        }

        public void Application_AuthenticateRequest(object sender, System.EventArgs e)
        {
        }

        /// <summary>
        /// Unhandled errors, including any from the web methods, pass through this handler without
        /// being logged or cleared.
        /// </summary>
        public void Application_Error(object sender, System.EventArgs e)
        {
        }

        public void Session_End(object sender, System.EventArgs e)
        {
        }

        public void Application_End(object sender, System.EventArgs e)
        {
        }
    }
}
