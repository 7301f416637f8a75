/*
 * Shows a modal dialog that asks whether a copy applies to every property in the current filter or
 * only the selected ones, then confirms the count before closing with OK. Callers read intApply
 * after the dialog closes.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Core;
using Lifespan.Properties;

namespace Lifespan
{
	public class FormGenericCopySelection : Form
	{
		private IContainer components;

		private Button buttonCancel;

		private Button buttonSave;

		private GroupBox groupBoxApplyTo;

		private RadioButton ApplyToAll;

		private RadioButton ApplyToSelected;

		/// <summary>
		/// Any state other than ApplyToAll checked counts as applying to the selection.
		/// </summary>
		public Utilities.paApply intApply
		{
			get
			{
				if (ApplyToAll.Checked)
				{
					return Utilities.paApply.paApplyAll;
				}
				return Utilities.paApply.paApplySelected;
			}
		}

		public FormGenericCopySelection()
		{
			InitializeComponent();
		}

		private void FormGenericCopySelection_Load(object sender, EventArgs e)
		{
			// With nothing selected, only the ALL choice stays usable.
			if (Utilities.GetSelectedPropertiesCount() == 0)
			{
				ApplyToSelected.Enabled = false;
				ApplyToAll.Checked = true;
			}
		}

		private void buttonSave_Click(object sender, EventArgs e)
		{
			int num;
			if (ApplyToAll.Checked)
			{
				// For example, 40 properties in the filter makes the prompt read "40 Properties
				// will be updated."
				num = Utilities.PropertyFilter.AddressItemArray.Length;
			}
			else
			{
				num = Utilities.GetSelectedPropertiesCount();
			}
			if (DialogResult.Yes == MessageBox.Show(num + " Properties will be updated.\r\n\r\nDo you wish to continue?", "Confirm Copy", MessageBoxButtons.YesNo, MessageBoxIcon.Question))
			{
				base.DialogResult = DialogResult.OK;
			}
			else
			{
				// Answering No closes the whole dialog as Cancel; it does not go back to the
				// choice.
				base.DialogResult = DialogResult.Cancel;
			}
			Close();
		}

		private void buttonCancel_Click(object sender, EventArgs e)
		{
			base.DialogResult = DialogResult.Cancel;
			Close();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			ComponentResourceManager componentResourceManager = new ComponentResourceManager(typeof(FormGenericCopySelection));
			buttonCancel = new System.Windows.Forms.Button();
			buttonSave = new System.Windows.Forms.Button();
			groupBoxApplyTo = new System.Windows.Forms.GroupBox();
			ApplyToAll = new System.Windows.Forms.RadioButton();
			ApplyToSelected = new System.Windows.Forms.RadioButton();
			groupBoxApplyTo.SuspendLayout();
			SuspendLayout();
			buttonCancel.Anchor = (AnchorStyles.Bottom | AnchorStyles.Right);
			buttonCancel.ForeColor = Color.Black;
			buttonCancel.Location = new System.Drawing.Point(204, 94);
			buttonCancel.Name = "buttonCancel";
			buttonCancel.Size = new System.Drawing.Size(75, 26);
			buttonCancel.TabIndex = 5;
			buttonCancel.Text = "Cancel";
			buttonCancel.UseVisualStyleBackColor = true;
			buttonCancel.Click += new System.EventHandler(buttonCancel_Click);
			buttonSave.Anchor = (AnchorStyles.Bottom | AnchorStyles.Right);
			buttonSave.ForeColor = Color.Black;
			buttonSave.Location = new System.Drawing.Point(123, 94);
			buttonSave.Name = "buttonSave";
			buttonSave.Size = new System.Drawing.Size(75, 26);
			buttonSave.TabIndex = 4;
			buttonSave.Text = "Ok";
			buttonSave.UseVisualStyleBackColor = true;
			buttonSave.Click += new System.EventHandler(buttonSave_Click);
			groupBoxApplyTo.Anchor = (AnchorStyles.Left | AnchorStyles.Top | AnchorStyles.Right);
			groupBoxApplyTo.Controls.Add(ApplyToAll);
			groupBoxApplyTo.Controls.Add(ApplyToSelected);
			groupBoxApplyTo.FlatStyle = FlatStyle.System;
			groupBoxApplyTo.Location = new System.Drawing.Point(9, 10);
			groupBoxApplyTo.Name = "groupBoxApplyTo";
			groupBoxApplyTo.Size = new System.Drawing.Size(270, 71);
			groupBoxApplyTo.TabIndex = 3;
			groupBoxApplyTo.TabStop = false;
			groupBoxApplyTo.Text = "Apply To";
			ApplyToAll.AutoSize = true;
			ApplyToAll.Checked = true;
			ApplyToAll.FlatStyle = FlatStyle.System;
			ApplyToAll.Location = new System.Drawing.Point(12, 42);
			ApplyToAll.Name = "ApplyToAll";
			ApplyToAll.Size = new System.Drawing.Size(210, 18);
			ApplyToAll.TabIndex = 1;
			ApplyToAll.TabStop = true;
			ApplyToAll.Text = "ALL Properties within the Current Filter";
			ApplyToAll.UseVisualStyleBackColor = true;
			ApplyToSelected.AutoSize = true;
			ApplyToSelected.FlatStyle = FlatStyle.System;
			ApplyToSelected.Location = new System.Drawing.Point(12, 19);
			ApplyToSelected.Name = "ApplyToSelected";
			ApplyToSelected.Size = new System.Drawing.Size(233, 18);
			ApplyToSelected.TabIndex = 0;
			ApplyToSelected.Text = "Selected Properties within the Current Filter";
			ApplyToSelected.UseVisualStyleBackColor = true;
			base.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
			base.AutoScaleMode = AutoScaleMode.Font;
			base.ClientSize = new System.Drawing.Size(288, 131);
			base.Controls.Add(buttonCancel);
			base.Controls.Add(buttonSave);
			base.Controls.Add(groupBoxApplyTo);
			base.Icon = Lifespan.Properties.Resources.LifespanHousing;
			base.MaximizeBox = false;
			base.MinimizeBox = false;
			base.MinimumSize = new System.Drawing.Size(296, 160);
			base.Name = "FormGenericCopySelection";
			base.StartPosition = FormStartPosition.CenterParent;
			Text = "Copy";
			base.Load += new System.EventHandler(FormGenericCopySelection_Load);
			groupBoxApplyTo.ResumeLayout(false);
			groupBoxApplyTo.PerformLayout();
			ResumeLayout(false);
		}
	}
}
