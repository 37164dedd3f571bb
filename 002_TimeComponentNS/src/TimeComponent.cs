/*
 * Returns the current local time as text, using the current culture's long or short time pattern
 * as the caller chooses.
 */
using System;


namespace TimeComponentNS
{
    public class TimeComponent
    {
        public TimeComponent()
        {
        }


        public string GetTime(bool ShowSeconds)
        {
            if (ShowSeconds == true)
            {
                // The long pattern includes seconds in cultures such as en-US, while the short
                // pattern drops them.
                return DateTime.Now.ToLongTimeString();
            }
            else
            {
                return DateTime.Now.ToShortTimeString();
            }
        }
    
    }
}
