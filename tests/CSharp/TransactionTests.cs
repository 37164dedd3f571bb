using System;
using System.Windows.Forms;
using Xunit;

namespace Tests
{
    public class TransactionTests
    {
        /// <summary>
        /// Factories, not instances, so each Vote call gets a fresh component.
        /// </summary>
        public static TheoryData<Func<object>> Components => new TheoryData<Func<object>>
        {
            () => new TransactionComponentCS.TransactionOutcomePrompt(),
            () => new TransactionComponentVB.TransactionConfirmationComponent(),
        };

        private static void Call(object component, string method) => component.GetType().GetMethod(method).Invoke(component, null);

        [Theory, MemberData(nameof(Components))]
        public void AutoCompleteVotesByReturnOrException(Func<object> create)
        {
            string first = null, second = null;
            Assert.Equal(("Transaction ID committed" + Environment.NewLine, null), Vote(create(), "AutoCompleteMethod", DialogResult.Yes, ref first));
            var (output, thrown) = Vote(create(), "AutoCompleteMethod", DialogResult.No, ref second);
            Assert.Equal("Transaction ID aborted" + Environment.NewLine, output);
            Assert.Equal("User clicked button to abort transaction", thrown);
            // Different ids show that the first vote ended its transaction and the next call
            // started a new one.
            Assert.NotEqual(first, second);
        }

        [Theory, MemberData(nameof(Components))]
        public void ManualCompleteVotesTheAnswerForTheTransactionShown(Func<object> create)
        {
            string first = null, second = null;
            Assert.Equal(("Transaction ID committed" + Environment.NewLine, null), Vote(create(), "ManualCompleteMethod", DialogResult.Yes, ref first));
            // In manual mode a No answer is expected to abort without throwing.
            Assert.Equal(("Transaction ID aborted" + Environment.NewLine, null), Vote(create(), "ManualCompleteMethod", DialogResult.No, ref second));
            Assert.NotEqual(first, second);
        }

        private static (string, string) Vote(object component, string method, DialogResult answer, ref string id)
        {
            string output = null, thrown = null;
            var shown = Ui.Answer(() => output = Ui.Output(() =>
            {
                try { Call(component, method); }
                catch (System.Reflection.TargetInvocationException e) { thrown = e.InnerException.Message; }
            }), answer);
            Assert.Matches("^" + method + @", txid = [0-9a-f-]{36}\|Click 'Yes' to commit transaction, 'No' to abort it$", Assert.Single(shown));
            // The id follows "txid = " (seven characters) and is 36 characters long, the
            // hyphenated Guid form the pattern above requires.
            id = shown[0].Substring(shown[0].IndexOf("txid = ") + 7, 36);
            return (output.Replace(id, "ID"), thrown);
        }
    }
}
