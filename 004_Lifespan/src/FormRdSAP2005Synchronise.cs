/*
 * Reads one property's survey on load and shows its date. On Synchronise, it recalculates the
 * survey through FormRdSAP2005Calculate.CalculateSurvey, which replaces the stored measures, and
 * then asks the parent to reload. LoadFormData must run before the button is used. When no survey
 * is found, the button is disabled, so survey is never null in the click handler.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
	/// <summary>
	/// Brings one property's stored RdSAP 2005 results in line with the calculation service: the survey is sent
	/// again (SAP2005WS), its results replace the stored ones, and the caller reloads through UpdateParentControl.
	/// </summary>
	public class FormRdSAP2005Synchronise : Form
	{
		public delegate void UpdateHandler(int PropertyCode);
		public event UpdateHandler UpdateParentControl;

		private Label labelStatus;
		private Button buttonSynchronise;
		private Button buttonClose;
		private int PropertyCode;
		/// <summary>
		/// The survey is read once in LoadFormData and sent as it was then. Later changes to the
		/// stored survey are not picked up until LoadFormData runs again.
		/// </summary>
		private SAP2005.SAP2005DataReduced survey;

		public FormRdSAP2005Synchronise()
		{
			InitializeComponent();
		}

		public void LoadFormData(int PropertyCode)
		{
			this.PropertyCode = PropertyCode;
			survey = FormRdSAP2005Calculate.SelectSurvey(PropertyCode);
			if (survey == null)
			{
				labelStatus.Text = "This property has no RdSAP2005 survey to synchronise.";
				buttonSynchronise.Enabled = false;
			}
			else
			{
				labelStatus.Text = "Survey dated " + (survey.SurveyDate.HasValue ? survey.SurveyDate.Value.ToShortDateString() : "(none)")
					+ ". Synchronise sends it to the calculation service and stores the ratings and improvement measures it returns.";
			}
		}

		private void buttonSynchronise_Click(object sender, EventArgs e)
		{
			Cursor = Cursors.WaitCursor;
			try
			{
				if (FormRdSAP2005Calculate.CalculateSurvey(survey))
				{
					labelStatus.Text = "Synchronised.";
					// The button is disabled after a success, so the same survey cannot be sent
					// twice from this form.
					buttonSynchronise.Enabled = false;
					if (UpdateParentControl != null)
						UpdateParentControl(PropertyCode);
				}
				else
				{
					// A false result leaves the button enabled, so the user can try again.
					labelStatus.Text = "The service returned no results; nothing was changed.";
				}
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to synchronise the RdSAP2005 survey.", ex);
			}
			finally
			{
				Cursor = Cursors.Default;
			}
		}

		private void InitializeComponent()
		{
			labelStatus = new Label();
			buttonSynchronise = new Button();
			buttonClose = new Button();
			SuspendLayout();
			labelStatus.Location = new Point(12, 12);
			labelStatus.Size = new Size(320, 52);
			buttonSynchronise.Text = "Synchronise";
			buttonSynchronise.Location = new Point(160, 72);
			buttonSynchronise.Size = new Size(91, 23);
			buttonSynchronise.Click += new EventHandler(buttonSynchronise_Click);
			buttonClose.Text = "Close";
			buttonClose.Location = new Point(257, 72);
			buttonClose.DialogResult = DialogResult.Cancel;
			CancelButton = buttonClose;
			ClientSize = new Size(344, 106);
			Controls.AddRange(new Control[] { labelStatus, buttonSynchronise, buttonClose });
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			StartPosition = FormStartPosition.Manual;
			Text = "Synchronise RdSAP2005";
			ResumeLayout(false);
		}
	}
}
