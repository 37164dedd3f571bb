/*
 * Returns the current local time as text, with or without seconds, and overrides ToString to add a
 * fixed message before the inherited description.
 */
using Microsoft.VisualBasic;
namespace InheritanceComponentVB
{
	public class TimeReporter
	{
		public TimeReporter()
		{
		}

		public string GetTime(bool ShowSeconds)  // Method
		{
			//GetTime returns the time as a string

			if (ShowSeconds == true)
			{
				return DateAndTime.Now.ToLongTimeString();
			}
			else
			{
				return DateAndTime.Now.ToShortTimeString();
			}
		}
		public override string ToString()
		{
			string strClassType;
			// The base is Object, so this yields the full type name,
			// InheritanceComponentVB.TimeReporter.
			strClassType = base.ToString();
			return("You have reached the overriding class. The base class says: " + strClassType);
		}
	}
}
