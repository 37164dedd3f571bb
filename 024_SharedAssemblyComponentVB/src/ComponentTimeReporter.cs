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
			System.Reflection.AssemblyName assemblyname=System.Reflection.Assembly.GetExecutingAssembly().GetName();
			if(ShowSeconds == true) 
			{
			// ToLongTimeString includes seconds; the format follows the current culture.
			return("Shared example component version "+assemblyname.Version.ToString()+" Time is:"+DateTime.Now.ToLongTimeString()); 
			}
			else
			{
			return("Shared example component version "+assemblyname.Version.ToString()+" Time is:"+DateTime.Now.ToShortTimeString());
			}
		}
	}
}
