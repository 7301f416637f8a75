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
	/// Starts or edits the WHQS assessment of a property: survey date, surveyor, comments and the
	/// compliance override. A new assessment is calculated with the SAP-dependent requirements
	/// defaulted from the energy rating; each requirement is then set from the WHQS screen.
	/// </summary>
	public class FormWHQS_Modify : FormTransferObject_Modify
	{
		public delegate void UpdateHandler(int PropertyCode);

		public event UpdateHandler UpdateParentControl;

		private Whqs whqs;
		private bool isNew;

		public void LoadFormData(int propertyCode, Utilities.EditMode editMode)
		{
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				whqs = editMode == Utilities.EditMode.Update ? new WHQSDao().SelectWhqs(propertyCode, server) : null;
			}
			finally
			{
				server.Dispose();
			}
			isNew = whqs == null;
			if (isNew) whqs = new Whqs { PropertyCode = propertyCode, SurveyDate = DateTime.Today, SurveyorName = string.Empty, Comments = string.Empty, CompliantOverrideReason = string.Empty };
			LoadFormData(isNew ? "New WHQS Assessment" : "Edit WHQS Assessment", whqs, "SurveyDate", "SurveyorName", "Comments", "CompliantOverride", "CompliantOverrideReason");
			this.FormClosed += new FormClosedEventHandler(this.FormWHQS_Modify_FormClosed);
		}

		private void FormWHQS_Modify_FormClosed(object sender, FormClosedEventArgs e)
		{
			if (this.DialogResult != DialogResult.OK) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				whqs.Updated = true;
				whqs = new WhqsBusObj().CalculateWhqsAssessment(whqs, server, isNew);
				if (isNew) new WHQSDao().CreateWhqs(whqs, server);
				else new WHQSDao().UpdateWhqs(whqs, server);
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
