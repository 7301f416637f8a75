/*
 * Fills a list with the five clone type labels, preselects the property's current one and, on Ok,
 * writes the chosen index back to its data reduced survey row. LoadFormData must be called before
 * the form is shown, because it sets the property code and fills the list.
 */
using System;
using System.Data.SqlClient;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
	/// <summary>
	/// Changes the clone/lodgement status of a property's RdSAP 2005 survey (the labels of SAP2005.GetCloneType).
	/// Returns OK once the new status is stored.
	/// </summary>
	public class FormRdSAP2005CloneType : Form
	{
		private ComboBox CloneType;
		private Button buttonOk;
		private Button buttonCancel;
		private int PropertyCode;

		public FormRdSAP2005CloneType()
		{
			InitializeComponent();
		}

		public void LoadFormData(int PropertyCode, int CloneTypeIndex)
		{
			this.PropertyCode = PropertyCode;
			foreach (int i in new int[] { 1, 2, 3, 4, 5 })
				CloneType.Items.Add(SAP2005.GetCloneType(i).Replace("&&", "&"));
			// If no label matches the current index, FindStringExact gives -1 and nothing is
			// selected, and the Ok handler then asks for a choice.
			CloneType.SelectedIndex = CloneType.FindStringExact(SAP2005.GetCloneType(CloneTypeIndex).Replace("&&", "&"));
		}

		private void buttonOk_Click(object sender, EventArgs e)
		{
			if (CloneType.SelectedIndex < 0)
			{
				MessageBox.Show("Please select a status.", "Clone type", MessageBoxButtons.OK, MessageBoxIcon.Information);
				return;
			}
			try
			{
				Utilities.CreateSqlServer().Execute("update [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] set [CloneType] = @CloneType where [PropertyCode] = @PropertyCode",
					new SqlParameter("@CloneType", SAP2005.GetCloneTypeIndex(CloneType.Text)), new SqlParameter("@PropertyCode", PropertyCode));
				DialogResult = DialogResult.OK;
			}
			catch (Exception ex)
			{
				// The dialog result is left unset on failure, so the form stays open.
				Utilities.HandleException("Unable to update the clone type.", ex);
			}
		}

		private void InitializeComponent()
		{
			CloneType = new ComboBox();
			buttonOk = new Button();
			buttonCancel = new Button();
			SuspendLayout();
			CloneType.DropDownStyle = ComboBoxStyle.DropDownList;
			CloneType.Location = new Point(12, 12);
			CloneType.Size = new Size(220, 21);
			buttonOk.Text = "Ok";
			buttonOk.Location = new Point(76, 44);
			buttonOk.Click += new EventHandler(buttonOk_Click);
			buttonCancel.Text = "Cancel";
			buttonCancel.Location = new Point(157, 44);
			buttonCancel.DialogResult = DialogResult.Cancel;
			CancelButton = buttonCancel;
			ClientSize = new Size(244, 78);
			Controls.AddRange(new Control[] { CloneType, buttonOk, buttonCancel });
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			StartPosition = FormStartPosition.CenterParent;
			Text = "Survey Status";
			ResumeLayout(false);
		}
	}
}
