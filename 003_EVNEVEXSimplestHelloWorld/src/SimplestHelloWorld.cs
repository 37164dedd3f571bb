/*
 * Opens one empty window with a greeting title and runs until the user closes it.
 */
namespace EVNEVEX.SimplestHelloWorld
{
    using System.Windows.Forms;

    public class SimplestHelloWorld : Form
    {
        public SimplestHelloWorld() => this.Text = "Introducing Microsoft.Net: Hello World";

        static void Main() => Application.Run(new SimplestHelloWorld());
    }
}
