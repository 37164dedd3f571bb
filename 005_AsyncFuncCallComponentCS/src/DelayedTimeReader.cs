/*
 * Returns the current local time as a string, after blocking the calling thread for five seconds.
 */
using System;

namespace AsyncFuncCallComponentCS
{
	public class DelayedTimeReader
	{

	  public DelayedTimeReader()
	  {
	  }

	  public string GetTime(bool ShowSeconds)
	  {
	    // Simulate a delay
	    System.Threading.Thread.Sleep(5000);
	    
	    // The time is read after the delay, so it reflects when the call returns.
	    if (ShowSeconds)
	      return DateTime.Now.ToLongTimeString();
	    else
	      return DateTime.Now.ToShortTimeString();
	  }
	}
}
