using System;
using System.Windows.Forms;
using System.Drawing;

namespace InheritTextBoxControlCS
{
   /// <summary>
   /// Background turns LightGreen when Text holds both "@" and "." anywhere, in any order, and
   /// LightPink otherwise, including when empty.
   /// </summary>
   public class InheritTextBoxControlCS : TextBox
   {
      /// <summary>
      /// Base call first, so TextChanged subscribers run before BackColor is set.
      /// </summary>
      protected override void OnTextChanged(EventArgs e)
      {
         // Call the OnTextChanged method of the base class.
         base.OnTextChanged(e);

         // If the TextBox has an e-mail address, color it green.
         if (this.Text.IndexOf("@") != -1 && this.Text.IndexOf(".") != -1)
            this.BackColor = Color.LightGreen;
         else
            // Otherwise, color it red.
            this.BackColor = Color.LightPink;
      }
   }
}
