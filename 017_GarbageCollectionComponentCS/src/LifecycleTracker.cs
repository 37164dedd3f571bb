/*
 * Gives each instance a creation-order number, starting at 0, and shows a message box when it is
 * constructed, finalized or disposed, so its lifecycle can be watched.
 */
using System;
using System.Windows.Forms;

namespace GarbageCollectionComponentCS
{
	public class LifecycleTracker : IDisposable
	{
		private  int MyObjectNumber;
		private static int ClassObjectCount;

		public LifecycleTracker ()
		{
			MyObjectNumber = ClassObjectCount;
			ClassObjectCount ++;
			MessageBox.Show ("New object, my number = " + MyObjectNumber.ToString ());
		}
		~LifecycleTracker()
		{
			MessageBox.Show ("In Finalize, my number = " + MyObjectNumber.ToString ());
		}
		public void Dispose()
		{
			MessageBox.Show ("In Dispose(), my number = " + MyObjectNumber.ToString ());
			// Once Dispose has run, the garbage collector skips the finalizer, so this object's
			// "In Finalize" message never appears.
			GC.SuppressFinalize(this);
		}
	}
}
