using System;
using System.IO;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
    /// <summary>
    /// Options of a report (FormReport_Cells, FormReport_Words): which properties it covers, the file
    /// format, an optional file to save as and whether to open the file once written.
    /// </summary>
    public class FormReportOptions<TSaveFormat> : Form
    {
        private readonly string[] FormatNames;
        private readonly TSaveFormat[] Formats;
        private readonly string[] Extensions;

        private RadioButton radioHighlightedItem;
        private RadioButton radioHighlighted;
        private RadioButton radioSelected;
        private RadioButton radioAll;
        private ComboBox comboFormat;
        private TextBox textFilePath;
        private Button buttonBrowse;
        private CheckBox checkLaunch;
        private Button buttonOK;
        private Button buttonCancel;

        /// <summary>Which properties the report covers.</summary>
        public Utilities.paApply intApply = Utilities.paApply.paApplySelected;

        protected FormReportOptions(string[] formatNames, TSaveFormat[] formats, string[] extensions, bool offersHighlightedItem)
        {
            FormatNames = formatNames;
            Formats = formats;
            Extensions = extensions;
            InitializeComponent(offersHighlightedItem);
            comboFormat.Items.AddRange(FormatNames);
            comboFormat.SelectedIndex = 0;
            radioSelected.Checked = true;
        }

        /// <summary>The file to save as; empty for a new file in the documents folder.</summary>
        public string FilePath
        {
            get { return textFilePath.Text; }
        }

        public TSaveFormat SaveFormat
        {
            get { return Formats[comboFormat.SelectedIndex]; }
        }

        public bool LaunchAfterExport
        {
            get { return checkLaunch.Checked; }
        }

        /// <summary>AllowHighlightedItem offers the single highlighted item (of the calling list) as the scope.</summary>
        public void LoadFormData(string ReportName, bool AllowHighlightedItem)
        {
            Text = ReportName + " - Report Options";
            radioHighlightedItem.Enabled = AllowHighlightedItem;
        }

        private void buttonBrowse_Click(object sender, EventArgs e)
        {
            SaveFileDialog dialog = new SaveFileDialog();
            dialog.Filter = FormatNames[comboFormat.SelectedIndex] + "|*" + Extensions[comboFormat.SelectedIndex];
            if (dialog.ShowDialog(this) == DialogResult.OK)
                textFilePath.Text = dialog.FileName;
        }

        private void buttonOK_Click(object sender, EventArgs e)
        {
            if (textFilePath.Text.Length > 0 && !Directory.Exists(Path.GetDirectoryName(Path.GetFullPath(textFilePath.Text))))
            {
                MessageBox.Show("The folder of the file does not exist.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            intApply = radioHighlightedItem.Checked ? Utilities.paApply.paApplyHighlightedItemOnly : radioHighlighted.Checked ? Utilities.paApply.paApplyHighlightedOnly : radioAll.Checked ? Utilities.paApply.paApplyAll : Utilities.paApply.paApplySelected;
            DialogResult = DialogResult.OK;
        }

        private void InitializeComponent(bool offersHighlightedItem)
        {
            this.radioHighlightedItem = new RadioButton() { Text = "Highlighted item only", AutoSize = true, Enabled = false };
            this.radioHighlighted = new RadioButton() { Text = "Highlighted property", AutoSize = true };
            this.radioSelected = new RadioButton() { Text = "Selected properties", AutoSize = true };
            this.radioAll = new RadioButton() { Text = "All properties in the list", AutoSize = true };
            this.comboFormat = new ComboBox() { DropDownStyle = ComboBoxStyle.DropDownList, Width = 200 };
            this.textFilePath = new TextBox() { Width = 260 };
            this.buttonBrowse = new Button() { Text = "Browse..." };
            this.checkLaunch = new CheckBox() { Text = "Open the file after export", AutoSize = true, Checked = true };
            this.buttonOK = new Button() { Text = "OK" };
            this.buttonCancel = new Button() { Text = "Cancel", DialogResult = DialogResult.Cancel };
            this.buttonBrowse.Click += new EventHandler(this.buttonBrowse_Click);
            this.buttonOK.Click += new EventHandler(this.buttonOK_Click);

            FlowLayoutPanel panel = new FlowLayoutPanel() { Dock = DockStyle.Fill, FlowDirection = FlowDirection.TopDown, WrapContents = false };
            if (offersHighlightedItem) panel.Controls.Add(this.radioHighlightedItem);
            panel.Controls.Add(this.radioHighlighted);
            panel.Controls.Add(this.radioSelected);
            panel.Controls.Add(this.radioAll);
            panel.Controls.Add(new Label() { Text = "Format", AutoSize = true });
            panel.Controls.Add(this.comboFormat);
            panel.Controls.Add(new Label() { Text = "Save as (optional)", AutoSize = true });
            panel.Controls.Add(this.textFilePath);
            panel.Controls.Add(this.buttonBrowse);
            panel.Controls.Add(this.checkLaunch);
            FlowLayoutPanel buttons = new FlowLayoutPanel() { AutoSize = true };
            buttons.Controls.Add(this.buttonOK);
            buttons.Controls.Add(this.buttonCancel);
            panel.Controls.Add(buttons);

            this.AcceptButton = this.buttonOK;
            this.CancelButton = this.buttonCancel;
            this.ClientSize = new System.Drawing.Size(300, 330);
            this.Controls.Add(panel);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Report Options";
        }
    }
}
