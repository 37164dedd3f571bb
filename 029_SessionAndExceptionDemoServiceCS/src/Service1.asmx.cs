namespace SessionAndExceptionDemoServiceCS
{
    using System;
    using System.ComponentModel;
    using System.Web;
    using System.Web.Services;

    public class Service1 : System.Web.Services.WebService
    {
        public Service1()
        {
            //CODEGEN: This call is required by the ASMX Web Services Designer.
            InitializeComponent();
        }
        //Required by the ASMX Web Services Designer.
        private IContainer components = null;
        private void InitializeComponent()
        {
        }
        protected override void Dispose(bool disposing)
        {
            //CODEGEN: This procedure is required by the ASMX Web Services Designer.
            //Do not modify it using the code editor.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// EnableSession gives this method access to Session, so the counter is kept per client
        /// session ID and starts again for a new session.
        /// </summary>
        [WebMethod(EnableSession= true)]
        public string IncrementAndReturnSessionHitCount()
        {
           //To demonstrate that the service has state that persists across invocations of the
            //service an object, representing a hit counter, is accessed
            //and then incremented by the service in the private (session)
            //space for the client.

            //obtain a reference to the session object for this session ID.
            object sessionHitCount;
            sessionHitCount =  Session["SessionHitCount"];

            // A missing entry means this is the first hit, so the counter starts at one.
            if (null == sessionHitCount)
            {
                //no session object existed so create a new one and return its value.
                Session["SessionHitCount"]="1";
                return "1";
            }
            else
            {
                //a session object existed so increase its value by one
                int added;
                // The stored value is always a string, so it is parsed back to an int here; after
                // the reset writes "0", the next call returns "1".
                added = System.Convert.ToInt32(sessionHitCount);
                added ++;
                // The counter is stored back as a string to match what the first-call branch and
                // the reset write.
                Session["SessionHitCount"]=added.ToString();

                //return the newly incremented value of the SessionHitCount
                return added.ToString();
            }
        }

        [WebMethod]
        public string IncrementAndReturnApplicationHitCount()
        {
            //To demonstrate that the service has state that persists across invocations of the
            //service an object, representing a hit counter, is accessed
            //and then incremented by the service in the shared
            // (application) space.

            //obtain a reference to the application object.
            object applicationHitCount;
            // Application state is one store shared by every caller and session of this
            // application, so all clients raise the same counter; the lock keeps concurrent
            // callers from losing each other's increments.
            Application.Lock();
            applicationHitCount = Application["ApplicationHitCount"];

            // A missing entry means no caller has hit the counter since the application started,
            // so it starts at one.
            if (null == applicationHitCount)
            {
                //no application object existed so create a new one and return its value.
                Application["ApplicationHitCount"]="1";
                Application.UnLock();
                return "1";
            }
            else
            {
                //an application object existed so increase its value by one
                int added;
                added = System.Convert.ToInt32(applicationHitCount);
                added ++;
                Application["ApplicationHitCount"] = added.ToString();
                Application.UnLock();

                //return the newly incremented value of the ApplicationHitCount
                return added.ToString();
            }
        }

        /// <summary>
        /// This writes "0" rather than removing the entry, so the next increment goes through the
        /// parse branch.
        /// </summary>
        [WebMethod]
        public void CauseAnException()
        {
            //re-initialize the session counter to zero.
            Session["SessionHitCount"]="0";
        }
    }
}
