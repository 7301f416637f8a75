/*
 * Edits a single column of one property's survey row. LoadFormData reads the row by property code,
 * resolves the given field name to one of the table's columns and shows its current value, or
 * disables editing when the row or column is missing. buttonSave_Click converts the typed text to
 * that column's type, writes it back with a parameterised update and notifies the parent through
 * UpdateParentControl. LoadFormData must run first, because it sets the PropertyCode and column
 * fields that the save reads.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
	/// <summary>
	/// Edits one field of a property's RdSAP 2005 survey. The field is named by the control the user clicked on the
	/// energy tab (its name, or its name without a control prefix such as "textBox").
	/// </summary>
	public class FormRdSAP2005_Edit : Form
	{
		private const string TableName = "[983 RdSAP2005-Surveys - Energy Survey - Data Reduced]";
		public delegate void UpdateHandler(int PropertyCode);
		public event UpdateHandler UpdateParentControl;

		private Label labelField;
		private TextBox Value;
		private Button buttonSave;
		private Button buttonCancel;
		private int PropertyCode;
		private DataColumn column;

		public FormRdSAP2005_Edit()
		{
			InitializeComponent();
		}

		public void LoadFormData(int PropertyCode, string FieldName)
		{
			this.PropertyCode = PropertyCode;
			DataTable table = Utilities.CreateSqlServer().GetDataTable("select * from " + TableName + " where [PropertyCode] = @PropertyCode", new SqlParameter("@PropertyCode", PropertyCode));
			// "textBoxNoOfRooms" names NoOfRooms: the first tail starting at a capital that is a column.
			string strField = FieldName ?? "";
			// The loop stops once strField is a column, so a name that already matches a column is
			// used unchanged.
			for (int i = 0; i < strField.Length && !table.Columns.Contains(strField); i++)
				if (char.IsUpper(FieldName[i]) && table.Columns.Contains(FieldName.Substring(i)))
					strField = FieldName.Substring(i);
			// PropertyCode is refused because the update matches the row on it.
			if (table.Rows.Count == 0 || !table.Columns.Contains(strField) || strField == "PropertyCode")
			{
				labelField.Text = "This field cannot be edited here.";
				Value.Enabled = false;
				buttonSave.Enabled = false;
				return;
			}
			column = table.Columns[strField];
			labelField.Text = column.ColumnName;
			Value.Text = Convert.ToString(table.Rows[0][column]);
		}

		private void buttonSave_Click(object sender, EventArgs e)
		{
			object objValue;
			try
			{
				// Empty text stores NULL for non-string columns, but an empty string for string
				// columns; other text is converted with Utilities.culture, so "12.5" becomes a
				// double for a float column.
				objValue = Value.Text == "" && column.DataType != typeof(string) ? (object)DBNull.Value : Convert.ChangeType(Value.Text, column.DataType, Utilities.culture);
			}
			catch (Exception)
			{
				MessageBox.Show("'" + Value.Text + "' is not a valid value for " + column.ColumnName + ".", "Invalid value", MessageBoxButtons.OK, MessageBoxIcon.Warning);
				return;
			}
			try
			{
				// The column name comes from the table's own schema (LoadFormData), never from typed text.
				Utilities.CreateSqlServer().Execute("update " + TableName + " set [" + column.ColumnName + "] = @Value where [PropertyCode] = @PropertyCode",
					new SqlParameter("@Value", objValue), new SqlParameter("@PropertyCode", PropertyCode));
				// The parent is only notified after the update succeeds.
				if (UpdateParentControl != null)
					UpdateParentControl(PropertyCode);
				// Setting DialogResult closes the dialog; after an error it stays open.
				DialogResult = DialogResult.OK;
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to update " + column.ColumnName + ".", ex);
			}
		}

		private void InitializeComponent()
		{
			labelField = new Label();
			Value = new TextBox();
			buttonSave = new Button();
			buttonCancel = new Button();
			SuspendLayout();
			Value.Name = "Value";
			buttonSave.Name = "buttonSave";
			labelField.Location = new Point(12, 12);
			labelField.Size = new Size(300, 20);
			Value.Location = new Point(12, 36);
			Value.Size = new Size(300, 20);
			buttonSave.Text = "Save";
			buttonSave.Location = new Point(156, 66);
			buttonSave.Click += new EventHandler(buttonSave_Click);
			buttonCancel.Text = "Cancel";
			buttonCancel.Location = new Point(237, 66);
			buttonCancel.DialogResult = DialogResult.Cancel;
			AcceptButton = buttonSave;
			CancelButton = buttonCancel;
			ClientSize = new Size(324, 100);
			Controls.AddRange(new Control[] { labelField, Value, buttonSave, buttonCancel });
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			StartPosition = FormStartPosition.CenterParent;
			Text = "Edit RdSAP2005 Field";
			ResumeLayout(false);
		}
	}
}
