using System;

namespace SharedAssemblyComponentVB

{
	public class ComponentTimeReporter
	{
		public ComponentTimeReporter()
		{
		}

		public string GetTime(bool ShowSeconds)
		{
			// The version comes from the assembly running this code, not the caller, so each
			// side-by-side copy reports its own number.
			// GetExecutingAssembly resolves to whichever installed copy the caller bound to, so
			// output identifies that version.
			System.Reflection.AssemblyName assemblyname=System.Reflection.Assembly.GetExecutingAssembly().GetName();
			if(ShowSeconds == true) 
			{
			// ToLongTimeString includes seconds; the format follows the current culture.
			return("Shared example component version "+assemblyname.Version.ToString()+" Time is:"+DateTime.Now.ToLongTimeString()); 
			}
			else
			{
			// ToShortTimeString omits seconds, per current culture.
			return("Shared example component version "+assemblyname.Version.ToString()+" Time is:"+DateTime.Now.ToShortTimeString());
			}
		}
	}
}
