/*
 * Numbers each instance from a shared static counter, showing a message box when it is constructed
 * and when Dispose runs, and Dispose also suppresses finalization.
 */
using System;
using System.Windows.Forms;

namespace GarbageCollectionComponentVB {
   public class TrackedObject : IDisposable  {
      private int MyObjectNumber;
      private static int ClassObjectCount;

      public TrackedObject() {
         MyObjectNumber = ClassObjectCount;
         // The first instance gets number 0, so the counter always holds the next free number;
         // checked throws OverflowException instead of wrapping past int.MaxValue.
         ClassObjectCount = checked(ClassObjectCount + 1);
         MessageBox.Show("New object, my number = " + MyObjectNumber.ToString());
      }

      public void Dispose() {
         MessageBox.Show("In Dispose(), my number = " + MyObjectNumber.ToString());
         GC.SuppressFinalize(this);
      }
   }
}
