using System;
using System.Reflection;
using System.Runtime.InteropServices;

namespace DotNetServerForComClientCS
{
    public class TimeServer
    {
        /// <summary>
        /// COM activation needs a public parameterless constructor.
        /// </summary>
        public TimeServer()
        {
        }

        // every public, ComVisible method gets into an automatically generated
        // server interface that is visible for any com client
        [ComVisible(true)]
        public String GetTime(Boolean ShowSeconds)
        {
            // ToString gives the full display name of the executing assembly, including version,
            // culture and public key token, not only the simple name.
            AssemblyName name = Assembly.GetExecutingAssembly().GetName();
            // Both forms use the current culture's time pattern and local time.
            if (ShowSeconds)
                return ".NET server, assembly name =" + name.ToString() + " Time is:" + DateTime.Now.ToLongTimeString();
            else
                return ".NET server, assembly name =" + name.ToString() + " Time is:" + DateTime.Now.ToShortTimeString();
        }
    }
}
