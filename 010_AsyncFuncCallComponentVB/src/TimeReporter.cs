/*
 * Returns the current local time as a string after a blocking five-second pause, formatted long or
 * short according to a flag.
 */
using System;

namespace AsyncFuncCallComponentVB
{
    public class TimeReporter
    {
        public TimeReporter()
        {
        }

        public string GetTime(bool ShowSeconds)
        {
            // The clock is read only after this 5000 ms sleep, so callers wait and receive the
            // post-delay time.
            System.Threading.Thread.Sleep(5000);
            if (ShowSeconds)
            {
                return DateTime.Now.ToLongTimeString();
            }
            else
            {
                return DateTime.Now.ToShortTimeString();
            }
        }
    }
}
