/*
 * A modal dialog whose three radio buttons choose which properties in the current filter a job
 * runs on; the caller reads ApplySetting once ShowDialog returns OK.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
	/// <summary>
	/// Asks which properties of the current filter a job runs on: the highlighted ones, the ticked ones or all.
	/// The caller reads ApplySetting after OK.
	/// </summary>
	public class FormGenericPropertySelection : Form
	{
		private RadioButton ApplyToHighlighted;
		private RadioButton ApplyToSelected;
		private RadioButton ApplyToAll;
		private Button buttonOk;
		private Button buttonCancel;

		/// <summary>
		/// Checks All first, then Selected; anything else, including the default Highlighted
		/// choice, gives paApplyHighlightedOnly.
		/// </summary>
		public Utilities.paApply ApplySetting
		{
			get
			{
				if (ApplyToAll.Checked)
					return Utilities.paApply.paApplyAll;
				if (ApplyToSelected.Checked)
					return Utilities.paApply.paApplySelected;
				return Utilities.paApply.paApplyHighlightedOnly;
			}
		}

		public FormGenericPropertySelection()
		{
			InitializeComponent();
		}

		private void FormGenericPropertySelection_Load(object sender, EventArgs e)
		{
			// With nothing ticked, "Selected" cannot apply.
			if (Utilities.GetSelectedPropertiesCount() == 0)
			{
				ApplyToSelected.Enabled = false;
				// Moves a checked Selected option to All, so the answer never names an empty set.
				if (ApplyToSelected.Checked)
					ApplyToAll.Checked = true;
			}
		}

		private void buttonOk_Click(object sender, EventArgs e)
		{
			// Setting DialogResult before Close makes ShowDialog return OK to the caller.
			DialogResult = DialogResult.OK;
			Close();
		}

		private void buttonCancel_Click(object sender, EventArgs e)
		{
			DialogResult = DialogResult.Cancel;
			Close();
		}

		private void InitializeComponent()
		{
			ApplyToHighlighted = new RadioButton();
			ApplyToSelected = new RadioButton();
			ApplyToAll = new RadioButton();
			buttonOk = new Button();
			buttonCancel = new Button();
			SuspendLayout();
			ApplyToHighlighted.Text = "Highlighted properties within the current filter";
			ApplyToHighlighted.Location = new Point(12, 12);
			ApplyToHighlighted.Size = new Size(300, 20);
			ApplyToHighlighted.Checked = true;
			ApplyToSelected.Text = "Selected properties within the current filter";
			ApplyToSelected.Location = new Point(12, 36);
			ApplyToSelected.Size = new Size(300, 20);
			ApplyToAll.Text = "ALL properties within the current filter";
			ApplyToAll.Location = new Point(12, 60);
			ApplyToAll.Size = new Size(300, 20);
			buttonOk.Text = "Ok";
			buttonOk.Location = new Point(156, 92);
			buttonOk.Click += new EventHandler(buttonOk_Click);
			buttonCancel.Text = "Cancel";
			buttonCancel.Location = new Point(237, 92);
			buttonCancel.Click += new EventHandler(buttonCancel_Click);
			AcceptButton = buttonOk;
			CancelButton = buttonCancel;
			ClientSize = new Size(324, 126);
			Controls.AddRange(new Control[] { ApplyToHighlighted, ApplyToSelected, ApplyToAll, buttonOk, buttonCancel });
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			StartPosition = FormStartPosition.CenterParent;
			Text = "Apply To";
			Load += new EventHandler(FormGenericPropertySelection_Load);
			ResumeLayout(false);
		}
	}
}
