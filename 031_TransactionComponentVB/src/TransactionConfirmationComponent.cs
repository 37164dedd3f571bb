/*
 * Asks the user, in a Yes/No dialog showing the current COM+ transaction id, whether to commit or
 * abort; one method votes by throwing, the other by calling ContextUtil.
 */
namespace TransactionComponentVB
{
    using System;
    using System.Windows.Forms;
    using System.EnterpriseServices;

    [Transaction(TransactionOption.Required)]
    public class TransactionConfirmationComponent : ServicedComponent
    {
        public TransactionConfirmationComponent()
        {
        }

        /// <summary>
        /// AutoComplete votes to commit when the method returns normally and to abort when it
        /// throws, so the exception is the abort signal.
        /// </summary>
        [AutoComplete]
        public void AutoCompleteMethod()
        {
            if (MessageBox.Show("Click 'Yes' to commit transaction, 'No' to abort it", 
                "AutoCompleteMethod, txid = " + ContextUtil.TransactionId.ToString(),
                MessageBoxButtons.YesNo) == DialogResult.No)
            {
                throw new Exception("User clicked button to abort transaction");
            }
        }

        /// <summary>
        /// Without AutoComplete, each branch must cast its own vote.
        /// </summary>
        public void ManualCompleteMethod()
        {
            if (MessageBox.Show("Click 'Yes' to commit transaction, 'No' to abort it", 
                "ManualCompleteMethod, txid = " + ContextUtil.TransactionId.ToString(), 
                MessageBoxButtons.YesNo) == DialogResult.Yes)
                ContextUtil.SetComplete();
            else 
            {
                ContextUtil.SetAbort();
            }
        }
    }
}
