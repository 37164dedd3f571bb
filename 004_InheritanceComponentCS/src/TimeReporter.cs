/*
 * Formats the current local time, with or without seconds, and wraps the inherited ToString text
 * in a fixed message.
 */
using System;

namespace InheritanceComponentCS
{
    public class TimeReporter  
    {
      public TimeReporter()
      {
      }
       
      public String GetTime(bool ShowSeconds)
      {
          if (ShowSeconds)
              return DateTime.Now.ToLongTimeString();
          else
              return DateTime.Now.ToShortTimeString();
      }

      public override string ToString()
      {
          // Here base is object, so this yields the runtime type's full name.
          string s = base.ToString();
          return "You have reached the overriding class. The base class says: " + s;
      }

  }
}
