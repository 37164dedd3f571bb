/*
 * Exposes three web methods that keep hit counters as strings: one per caller session, one in
 * application state shared by all callers, and one that writes "0" into the session counter and
 * returns null. Each counter starts at "1" when its key is absent, and otherwise parses the stored
 * text, adds one under checked arithmetic and stores the new count back as text.
 */
using System;
using System.ComponentModel;
using System.Web;
using System.Web.Services;

namespace SessionAndExceptionDemoServiceVB
{
    [WebService(Namespace = "http://www.sampleco.example/")]
    public class Service1 : System.Web.Services.WebService
    {
        private System.ComponentModel.IContainer components;

        public Service1()
        {
            InitializeComponent();
        }

        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // The null check lets Dispose run even if InitializeComponent never assigned the
                // container.
                if (components != null)
                    components.Dispose();
            }
            base.Dispose(disposing);
        }

        [WebMethod(EnableSession = true)]
        public string IncrementAndReturnSessionHitCount()
        {
            // The value is null on the first call in a new session, because nothing else here
            // seeds this key.
            object hitCount = Session["SessionHitCount"];
            if (hitCount == null)
            {
                Session["SessionHitCount"] = "1";
                return "1";
            }
            else
            {
                // Convert.ToInt32 parses the stored string, for example "4" becomes 5, which is
                // then stored and returned as "5"; checked makes a count past int.MaxValue throw
                // an OverflowException.
                int numericHitCount = checked(Convert.ToInt32(hitCount) + 1);
                Session["SessionHitCount"] = numericHitCount.ToString();
                return numericHitCount.ToString();
            }
        }

        /// <summary>
        /// This uses Application state rather than Session, so one counter is shared by every
        /// caller until the application restarts. The lock keeps concurrent callers from losing
        /// each other's increments.
        /// </summary>
        [WebMethod()]
        public object IncrementAndReturnApplicationHitCount()
        {
            Application.Lock();
            object hitCount = Application["ApplicationHitCount"];
            if (hitCount == null)
            {
                Application["ApplicationHitCount"] = "1";
                Application.UnLock();
                return "1";
            }
            else
            {
                int numericHitCount = checked(Convert.ToInt32(hitCount) + 1);
                Application["ApplicationHitCount"] = numericHitCount.ToString();
                Application.UnLock();
                return numericHitCount.ToString();
            }
        }

        /// <summary>
        /// Resets the same session key the session counter reads, so that counter's next call
        /// returns "1" again.
        /// </summary>
        [WebMethod()]
        public object CauseAnException()
        {
            Session["SessionHitCount"] = "0";
            return null;
        }
    }
}
