/*
 * Builds an editing window for chosen public fields of any object, using reflection. LoadFormData
 * must come after any SetChoices and before the form is shown. For each named field, it picks an
 * editor from the field type or the choices, names the editor after the field, adds a caption
 * label before it and records the field. Ok_Click finds the editors again by those names, converts
 * every value first and only then writes them all into the object. A bad number therefore leaves
 * the object unchanged.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Custom_Controls;

namespace Lifespan
{
	/// <summary>
	/// Edits chosen public fields of a transfer object, one labelled field each (text, number, tick
	/// box or date); OK writes the values back into the object and closes with DialogResult.OK. A
	/// number that does not convert keeps the form open.
	/// </summary>
	public class FormTransferObject_Modify : Form
	{
		/// <summary>
		/// The object being edited. Values are written into it only when OK succeeds.
		/// </summary>
		private object item;
		/// <summary>
		/// Kept in the order added, which matches the label-editor pairs in the table.
		/// </summary>
		private readonly List<FieldInfo> fields = new List<FieldInfo>();
		private readonly Dictionary<string, string[]> choices = new Dictionary<string, string[]>();

		private TableLayoutPanel tableLayoutPanelFields;
		private FlowLayoutPanel flowLayoutPanelButtons;
		private Button Ok;
		private Button Cancel;

		public FormTransferObject_Modify()
		{
			InitializeComponent();
		}

		/// <summary>
		/// A field given choices is edited with a drop-down list of them.
		/// </summary>
		public void SetChoices(string fieldName, string[] values)
		{
			// Must be set before LoadFormData, which reads it while building the editors.
			choices[fieldName] = values;
		}

		public void LoadFormData(string title, object itemIn, params string[] fieldNames)
		{
			this.Text = title;
			this.item = itemIn;
			// Captions are the data dictionary's for the item's data set, the first whose name starts with the item's type name
			// (Hhsrs is HHSRS, Appliance ApplianceServicing); a field it does not caption keeps its name, spaced.
			DataDictionary.LifespanDataSets? dataSet = null;
			foreach (DataDictionary.LifespanDataSets set in Enum.GetValues(typeof(DataDictionary.LifespanDataSets)))
				if (dataSet == null && set.ToString().StartsWith(itemIn.GetType().Name, StringComparison.OrdinalIgnoreCase)) dataSet = set;
			foreach (string name in fieldNames)
			{
				string caption = dataSet == null ? name : new DataDictionary().GetHumanDescription(dataSet.Value, name);
				// GetField finds public fields only. Each name must match one, because its value
				// is read at once.
				FieldInfo field = itemIn.GetType().GetField(name);
				object value = field.GetValue(itemIn);
				Control editor;
				// Types are checked before choices, so a bool or date field never gets a drop-down
				// list.
				if (field.FieldType == typeof(bool))
					editor = new CheckBox { Checked = (bool)value };
				else if (field.FieldType == typeof(DateTime?) || field.FieldType == typeof(DateTime))
					editor = new NullableDateTimePicker { NullableValue = (DateTime?)value };
				else if (choices.ContainsKey(name))
				{
					ComboBox combo = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
					combo.Items.AddRange(choices[name]);
					// A value that is not among the choices leaves the list with nothing selected.
					combo.SelectedItem = Convert.ToString(value);
					editor = combo;
				}
				else
					editor = new TextBox { Text = Convert.ToString(value) };
				// Ok_Click finds the editor again by this name, so each field name should appear
				// only once.
				editor.Name = name;
				editor.Width = 350;
				this.tableLayoutPanelFields.Controls.Add(new Label { Text = caption != name ? caption : System.Text.RegularExpressions.Regex.Replace(name, "(?<=[a-z])(?=[A-Z])", " "), AutoSize = true });
				this.tableLayoutPanelFields.Controls.Add(editor);
				fields.Add(field);
			}
		}

		private void Ok_Click(object sender, EventArgs e)
		{
			object[] values = new object[fields.Count];
			for (int i = 0; i < fields.Count; i++)
			{
				Control editor = this.tableLayoutPanelFields.Controls[fields[i].Name];
				Type type = fields[i].FieldType;
				try
				{
					if (editor is CheckBox) values[i] = ((CheckBox)editor).Checked;
					else if (editor is NullableDateTimePicker)
						values[i] = type == typeof(DateTime) ? (object)(((NullableDateTimePicker)editor).NullableValue ?? DateTime.Today) : ((NullableDateTimePicker)editor).NullableValue;
					else if (type == typeof(string)) values[i] = editor.Text;
					else values[i] = Convert.ChangeType(editor.Text == string.Empty ? "0" : editor.Text, type);
				}
				catch (FormatException)
				{
					// Each caption label sits just before its editor among the table's controls,
					// so index minus one gives the label.
					MessageBox.Show(this.tableLayoutPanelFields.Controls[this.tableLayoutPanelFields.Controls.IndexOf(editor) - 1].Text + " must be a number.", "Invalid value", MessageBoxButtons.OK, MessageBoxIcon.Warning);
					editor.Focus();
					return;
				}
			}
			// Values are written only after every editor has converted.
			for (int i = 0; i < fields.Count; i++) fields[i].SetValue(item, values[i]);
			this.DialogResult = DialogResult.OK;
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
			this.Cancel.DialogResult = DialogResult.Cancel;
			this.flowLayoutPanelButtons.Controls.Add(this.Cancel);
			this.flowLayoutPanelButtons.Controls.Add(this.Ok);
			this.Controls.Add(this.tableLayoutPanelFields);
			this.Controls.Add(this.flowLayoutPanelButtons);
			this.CancelButton = this.Cancel;
			this.ClientSize = new System.Drawing.Size(560, 500);
			this.StartPosition = FormStartPosition.CenterParent;
			this.ResumeLayout(false);
		}
	}
}
