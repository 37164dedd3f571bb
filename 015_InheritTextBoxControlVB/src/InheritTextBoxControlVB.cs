using System;
using System.Drawing;
using System.Windows.Forms;

// Here is a look at an inherited TextBox that only displays particular colors according to
// the state of the text box.  If the text has a '@' and a '.' in it, the text box will be
// green, otherwise it will be pink.  This example illustrates how to derive from an existing
// Windows Forms control and add functionality.

namespace InheritTextBoxControlVB
{
    public class InheritTextBoxControlVB : TextBox
    {
        public InheritTextBoxControlVB() : base()
        {
        }

        protected override void OnTextChanged(EventArgs e)
        {
            // Calling the base first still raises TextChanged for subscribers. The colour only
            // changes on an edit, so a new empty box keeps its default colour.
            base.OnTextChanged(e);

            // Both characters may appear anywhere and in any order, so "x.y@z" also turns green;
            // empty text turns pink.
            if (!(Text.IndexOf("@") == -1) & !(Text.IndexOf(".") == -1))
                this.BackColor = Color.LightGreen;
            else
                this.BackColor = Color.LightPink;
        }
    }
}
