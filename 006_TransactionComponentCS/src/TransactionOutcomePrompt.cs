/*
 * A COM+ serviced component whose methods each run inside a required transaction and ask the user,
 * in a Yes/No message box, whether to commit or abort.
 */
using System;
using System.EnterpriseServices;
using System.Windows.Forms;

namespace TransactionComponentCS
{
	[Transaction(TransactionOption.Required)]
	public class TransactionOutcomePrompt : ServicedComponent
	{
		public TransactionOutcomePrompt()
		{
		}

		[AutoComplete]
		public void AutoCompleteMethod()
		{
			if(MessageBox.Show("Click 'Yes' to commit transaction, 'No' to abort it", "AutoCompleteMethod, txid = " + ContextUtil.TransactionId.ToString(), MessageBoxButtons.YesNo) == System.Windows.Forms.DialogResult.No)
			{
				// Under AutoComplete, throwing this exception aborts the transaction, while
				// returning normally commits it.
				throw new Exception("User clicked button to abort transaction");
			}
		}

		public void ManualCompleteMethod()
		{
			// With no AutoComplete, the outcome is set explicitly here.
			if(MessageBox.Show("Click 'Yes' to commit transaction, 'No' to abort it", "ManualCompleteMethod, txid = " + ContextUtil.TransactionId.ToString(), MessageBoxButtons.YesNo) == System.Windows.Forms.DialogResult.Yes)
				ContextUtil.SetComplete();
			else
				ContextUtil.SetAbort();
		}
	}
}
