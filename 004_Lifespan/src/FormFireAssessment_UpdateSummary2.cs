/*
 * Builds the editor at run time by reflecting over FireSummary's public fields. Each field gets a
 * caption label and a control named after the field, and SaveFormData finds that control again by
 * the same name to write the value back. LoadFormData must run before the form is used, because it
 * creates CurrentSummary and the editors. Ok_Click then inserts or updates through FireDAO and
 * tells the parent.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Custom_Controls;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// Edits the fire summary of one property ([Surveys - Fire - Summary2]): one labelled field for
	/// each field of FireSummary (text, tick box or date); a property without a summary gets a new one.
	/// </summary>
	public class FormFireAssessment_UpdateSummary2 : Form
	{
		public delegate void UpdateHandler();

		public event UpdateHandler UpdateParentControl;

		private FireSummary CurrentSummary;
		/// <summary>
		/// This is true when no summary row existed for the property. Ok_Click uses it to choose
		/// between create and update.
		/// </summary>
		private bool isNew;

		private TableLayoutPanel tableLayoutPanelFields;
		private FlowLayoutPanel flowLayoutPanelButtons;
		private Button Ok;
		private Button Cancel;

		public FormFireAssessment_UpdateSummary2()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Inserts a space wherever a lower-case letter is followed by a capital, so
		/// "IsFireAssessmentRequired" becomes "Is Fire Assessment Required".
		/// </summary>
		private static string Caption(string name)
		{
			return System.Text.RegularExpressions.Regex.Replace(name, "(?<=[a-z])(?=[A-Z])", " ");
		}

		public void LoadFormData(int propertyCode)
		{
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				this.CurrentSummary = new FireDAO().SelectFireSummary(propertyCode, server);
			}
			finally
			{
				// The connection is disposed even if the select throws. There is no catch, so the
				// exception reaches the caller.
				server.Dispose();
			}
			this.isNew = this.CurrentSummary == null;
			// A new summary starts with the fire assessment marked as required.
			if (this.isNew) this.CurrentSummary = new FireSummary { PropertyCode = propertyCode, IsFireAssessmentRequired = true };

			foreach (FieldInfo field in typeof(FireSummary).GetFields())
			{
				// The key fields get no editor and cannot be edited.
				if (field.Name == "FireSummaryCode" || field.Name == "PropertyCode") continue;
				Control editor;
				object value = field.GetValue(this.CurrentSummary);
				// A bool field gets a tick box and a DateTime? field gets a nullable date picker.
				// Any other field gets a text box holding the value cast to string.
				if (field.FieldType == typeof(bool))
					editor = new CheckBox { Checked = (bool)value, Text = string.Empty };
				else if (field.FieldType == typeof(DateTime?))
					editor = new NullableDateTimePicker { NullableValue = (DateTime?)value };
				else
					editor = new TextBox { Text = (string)value, Multiline = true, Height = 40, ScrollBars = ScrollBars.Vertical };
				// The control's name must equal the field name, because SaveFormData looks the
				// control up by it.
				editor.Name = field.Name;
				editor.Width = 450;
				this.tableLayoutPanelFields.Controls.Add(new Label { Text = Caption(field.Name), AutoSize = true });
				this.tableLayoutPanelFields.Controls.Add(editor);
			}
		}

		private void SaveFormData()
		{
			foreach (FieldInfo field in typeof(FireSummary).GetFields())
			{
				// For the key fields this lookup finds no control, so none of the branches below
				// run and their values stay as they are.
				Control editor = this.tableLayoutPanelFields.Controls[field.Name];
				if (editor is CheckBox) field.SetValue(this.CurrentSummary, ((CheckBox)editor).Checked);
				else if (editor is NullableDateTimePicker) field.SetValue(this.CurrentSummary, ((NullableDateTimePicker)editor).NullableValue);
				else if (editor is TextBox) field.SetValue(this.CurrentSummary, editor.Text);
			}
		}

		private void Ok_Click(object sender, EventArgs e)
		{
			SaveFormData();
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				Cursor.Current = Cursors.WaitCursor;
				FireDAO dao = new FireDAO();
				if (this.isNew)
					this.CurrentSummary.FireSummaryCode = dao.CreateFireSummary(this.CurrentSummary, server);
				else
					dao.UpdateFireSummary(this.CurrentSummary, server);
				// The parent is told only after a successful write. On an exception
				// HandleException runs and the form stays open.
				if (this.UpdateParentControl != null) this.UpdateParentControl();
				this.DialogResult = DialogResult.OK;
				this.Close();
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to save the Fire Summary.", ex);
			}
			finally
			{
				server.Dispose();
				Cursor.Current = Cursors.Default;
			}
		}

		private void Cancel_Click(object sender, EventArgs e)
		{
			this.Close();
		}

		private void InitializeComponent()
		{
			this.tableLayoutPanelFields = new TableLayoutPanel();
			this.flowLayoutPanelButtons = new FlowLayoutPanel();
			this.Ok = new Button();
			this.Cancel = new Button();
			this.SuspendLayout();
			this.tableLayoutPanelFields.ColumnCount = 2;
			this.tableLayoutPanelFields.AutoScroll = true;
			this.tableLayoutPanelFields.Dock = DockStyle.Fill;
			this.tableLayoutPanelFields.GrowStyle = TableLayoutPanelGrowStyle.AddRows;
			this.flowLayoutPanelButtons.FlowDirection = FlowDirection.RightToLeft;
			this.flowLayoutPanelButtons.Dock = DockStyle.Bottom;
			this.flowLayoutPanelButtons.Height = 35;
			this.Ok.Text = "OK";
			this.Ok.Click += new EventHandler(this.Ok_Click);
			this.Cancel.Text = "Cancel";
			this.Cancel.Click += new EventHandler(this.Cancel_Click);
			this.flowLayoutPanelButtons.Controls.Add(this.Cancel);
			this.flowLayoutPanelButtons.Controls.Add(this.Ok);
			this.Controls.Add(this.tableLayoutPanelFields);
			this.Controls.Add(this.flowLayoutPanelButtons);
			this.CancelButton = this.Cancel;
			this.ClientSize = new System.Drawing.Size(700, 600);
			this.StartPosition = FormStartPosition.CenterParent;
			this.Text = "Fire Summary";
			this.ResumeLayout(false);
		}
	}
}
