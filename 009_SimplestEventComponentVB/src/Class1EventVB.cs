/*
 * Exposes one event that carries a timestamp; handlers are added and removed under a lock, and
 * CauseComponentToFireEvent calls the attached handlers with the current local time.
 */
using Microsoft.VisualBasic;
using System;
using System.Runtime.CompilerServices;
namespace SimplestEventComponentVB
{
	public class Class1EventVB : System.ComponentModel.Component
	{
		public delegate void SomethingHappenedEventHandler(DateTime WhenItHappened);
		private SomethingHappenedEventHandler SomethingHappenedEvent;
		public virtual event SomethingHappenedEventHandler SomethingHappened
		{
			add
			{
				lock (this)
				{
					// The lock keeps concurrent add and remove calls from overwriting each other's
					// combined delegate.
					SomethingHappenedEvent = (SomethingHappenedEventHandler) System.Delegate.Combine(SomethingHappenedEvent, value);
				}
			}
			remove
			{
				lock (this)
				{
					SomethingHappenedEvent = (SomethingHappenedEventHandler) System.Delegate.Remove(SomethingHappenedEvent, value);
				}
			}
		}
		public void CauseComponentToFireEvent()
		{
			// The field is null when no handler is attached, so the event is skipped rather than
			// invoked.
			if (SomethingHappenedEvent != null)
			{
				SomethingHappenedEvent(DateAndTime.Now);
			}
		}
	}
}
