using System;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// Edits one requirement of a WHQS assessment: its classification (which sets its compliance),
	/// cost override and cost; the assessment is then recalculated and stored.
	/// </summary>
	public class FormWHQS_Edit : FormTransferObject_Modify
	{
		public delegate void UpdateHandler(int PropertyCode);

		public event UpdateHandler UpdateParentControl;

		private static readonly string[] Classifications = { "Pass", "Fail", "AF - Cost", "AF - Timing", "AF - Resident", "AF - Physical", "Not Applicable" };

		private Whqs whqs;
		private string item;

		public void LoadFormData(Whqs whqsIn, string itemName)
		{
			whqs = whqsIn;
			// The override tick boxes open the editor of their item too (R3_10Override is item R3_10).
			item = itemName = itemName.Replace("Override", string.Empty);
			SetChoices(itemName + "Class", Classifications);
			LoadFormData("WHQS " + itemName, whqs, itemName + "Class", itemName + "Override", itemName + "Cost");
			this.FormClosed += new FormClosedEventHandler(this.FormWHQS_Edit_FormClosed);
		}

		private void FormWHQS_Edit_FormClosed(object sender, FormClosedEventArgs e)
		{
			if (this.DialogResult != DialogResult.OK) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				WhqsBusObj busObj = new WhqsBusObj();
				typeof(Whqs).GetField(item).SetValue(whqs, busObj.FailureClassificationToCompliant((string)typeof(Whqs).GetField(item + "Class").GetValue(whqs)));
				whqs.Updated = true;
				new WHQSDao().UpdateWhqs(busObj.CalculateWhqsAssessment(whqs, server, false), server);
				if (UpdateParentControl != null) UpdateParentControl(whqs.PropertyCode);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to save the WHQS assessment.", ex);
			}
			finally
			{
				server.Dispose();
			}
		}
	}
}
