using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

namespace Tests
{
    /// <summary>Answers the message boxes that a job shows, on whichever thread shows them.</summary>
    public static class Ui
    {
        private static readonly FieldInfo MessageText = typeof(Form).Assembly
            .GetType("System.Windows.Forms.MessageBox+MessageBoxForm")
            .GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);

        /// <summary>
        /// Runs the action, answering each modal window (a message box or a dialog, which
        /// choose may set first) on its own thread, then waits until at least wait windows were
        /// answered and closed. Returns "caption|text" of each in order.
        /// </summary>
        public static List<string> Answer(Action action, DialogResult answer = DialogResult.OK, int wait = 0, Action<Form> choose = null)
        {
            CultureInfo.CurrentCulture = CultureInfo.InvariantCulture;
            var seen = new List<string>();
            var answered = new HashSet<Form>();
            using (var poll = new System.Threading.Timer(_ =>
            {
                Form[] open;
                try { open = Application.OpenForms.Cast<Form>().ToArray(); }
                catch (InvalidOperationException) { return; }
                foreach (Form f in open.Where(f => f.Modal && f.IsHandleCreated))
                    lock (seen)
                        if (answered.Add(f))
                        {
                            seen.Add(f.Text + "|" + (f.GetType() == MessageText.DeclaringType ? MessageText.GetValue(f) : ""));
                            f.BeginInvoke(new MethodInvoker(() => { choose?.Invoke(f); f.DialogResult = answer; }));
                        }
            }, null, 50, 50))
            {
                bool StillOpen() { lock (seen) return answered.Any(f => f.Visible); }
                action();
                for (int i = 0; i < 200 && (seen.Count < wait || StillOpen()); i++)
                    Thread.Sleep(50);
                lock (seen)
                    return seen.ToList();
            }
        }

        /// <summary>What the action writes to the console.</summary>
        public static string Output(Action action)
        {
            var was = Console.Out;
            var text = new StringWriter();
            Console.SetOut(text);
            try { action(); } finally { Console.SetOut(was); }
            return text.ToString();
        }
    }
}
