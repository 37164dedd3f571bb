/*
 * A Component whose SomethingHappened subscribers live in a private delegate field;
 * CauseComponentToFireEvent passes them the current local time.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace ClassLibrary1
{
    public class Class1EventCS : Component
    {
        public Class1EventCS()
        {
        }

        private SomethingHappenedEventHandler somethingHappenedHandler;

        public event SomethingHappenedEventHandler SomethingHappened
        {
            // Synchronized locks the instance during add and remove, so concurrent subscriptions
            // don't lose handlers.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add => somethingHappenedHandler += value;

            [MethodImpl(MethodImplOptions.Synchronized)]
            remove => somethingHappenedHandler -= value;
        }

        /// <summary>
        /// With no subscribers the field is null and the call does nothing.
        /// </summary>
        public void CauseComponentToFireEvent() => somethingHappenedHandler?.Invoke(DateTime.Now);
        public delegate void SomethingHappenedEventHandler(DateTime WhenItHappened);
    }
}
