using System;
using System.Windows.Forms;
using Xunit;

namespace Tests
{
    public class TransactionTests
    {
        public static TheoryData<Func<object>> Components => new TheoryData<Func<object>>
        {
            () => new TransactionComponentCS.TransactionOutcomePrompt(),
            () => new TransactionComponentVB.TransactionConfirmationComponent(),
        };

        private static void Call(object component, string method) => component.GetType().GetMethod(method).Invoke(component, null);

        [Theory, MemberData(nameof(Components))]
        public void AutoCompleteReturnsOnYesAndThrowsOnNo(Func<object> create)
        {
            var shown = Ui.Answer(() => Call(create(), "AutoCompleteMethod"), DialogResult.Yes);
            Assert.Matches(@"^AutoCompleteMethod, txid = [0-9a-f-]{36}\|Click 'Yes' to commit transaction, 'No' to abort it$", Assert.Single(shown));
            var thrown = Assert.Throws<System.Reflection.TargetInvocationException>(
                () => Ui.Answer(() => Call(create(), "AutoCompleteMethod"), DialogResult.No));
            Assert.Equal("User clicked button to abort transaction", thrown.InnerException.Message);
        }

        [Theory, MemberData(nameof(Components))]
        public void ManualCompleteVotesTheAnswerForTheTransactionShown(Func<object> create)
        {
            string first = null, second = null;
            Assert.Equal("Transaction ID committed" + Environment.NewLine, Vote(create(), DialogResult.Yes, ref first));
            Assert.Equal("Transaction ID aborted" + Environment.NewLine, Vote(create(), DialogResult.No, ref second));
            Assert.NotEqual(first, second);
        }

        private static string Vote(object component, DialogResult answer, ref string id)
        {
            string output = null;
            var shown = Ui.Answer(() => output = Ui.Output(() => Call(component, "ManualCompleteMethod")), answer);
            id = shown[0].Substring(shown[0].IndexOf("txid = ") + 7, 36);
            return output.Replace(id, "ID");
        }
    }
}
