/*
 * Builds a message pairing this component's assembly version with the current local time,
 * formatted in long or short form on request.
 */
using System;
using System.Reflection;
namespace SharedAssemblyComponentCS {
	public class ComponentTimeReporter {
		public ComponentTimeReporter() {

		}

		public string GetTime(bool ShowSeconds) {
			// GetExecutingAssembly yields the assembly holding this class, so the version reported
			// is the component's own, not the calling program's.
			AssemblyName n = Assembly.GetExecutingAssembly().GetName();

			if (ShowSeconds)
				return "Shared example component version " + n.Version.ToString() + " Time is:" + DateTime.Now.ToLongTimeString();
			else
				return "Shared example component version " + n.Version.ToString() + " Time is:" + DateTime.Now.ToShortTimeString();
		}
	}
}
