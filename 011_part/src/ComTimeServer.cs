using Microsoft.VisualBasic;/*to use Visual basic functions*/
using System.Reflection;

/*this class is visible for COM */
[System.Runtime.InteropServices.ComVisible(true)]
public class ComTimeServer
{
    /// <summary>
    /// COM clients need a public parameterless constructor to create this class.
    /// </summary>
    public ComTimeServer()
    {
    }
    /// <summary>
    /// Gets the time.
    /// </summary>
    /// <param name="ShowSeconds">if set to <c>true</c> [show seconds].</param>
    /// <returns></returns>
    //method1 to send time information to COM client
    public string GetTime(bool ShowSeconds)
    {
        // The full assembly name (name, version, culture, public key token) is reported so the COM
        // caller can see which library answered.
        AssemblyName MyName = Assembly.GetExecutingAssembly().GetName();
        // True selects the long time format with seconds; false selects the short format, both
        // following the current culture.
        if (ShowSeconds)
            return (".NET server, assembly name =" + MyName.ToString() + " Time is:" + DateAndTime.Now.ToLongTimeString());
        else
            return (".NET server, assembly name =" + MyName.ToString() + " Time is:" + DateAndTime.Now.ToShortTimeString());
    }
}
