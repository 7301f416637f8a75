/*
 * Dialog that offers four export formats in a drop-down list and, once closed with Export, gives
 * the Aspose.Cells save format for the chosen entry; the first entry is preselected, so SaveFormat
 * always has a value to return.
 */
using System;
using System.Windows.Forms;
using Aspose.Cells;

namespace Lifespan
{
    /// <summary>Asks which file format a tabular report export is written in.</summary>
    public class CustomReports_ExportTabular : Form
    {
        /// <summary>
        /// Entry i here pairs with Formats[i] by position, so both arrays must keep the same order
        /// and length.
        /// </summary>
        private static readonly string[] FormatNames = { "Excel 97-2003 (.xls)", "Excel 2007 (.xlsx)", "Comma separated (.csv)", "Tab delimited (.txt)" };
        private static readonly SaveFormat[] Formats = { SaveFormat.Excel97To2003, SaveFormat.Xlsx, SaveFormat.CSV, SaveFormat.TabDelimited };

        private ComboBox comboFormat;
        private Button buttonOK;
        private Button buttonCancel;

        public CustomReports_ExportTabular()
        {
            InitializeComponent();
            comboFormat.Items.AddRange(FormatNames);
            comboFormat.SelectedIndex = 0;
        }

        /// <summary>The format chosen.</summary>
        public SaveFormat SaveFormat
        {
            get { return Formats[comboFormat.SelectedIndex]; }
        }

        private void InitializeComponent()
        {
            this.comboFormat = new ComboBox();
            this.buttonOK = new Button();
            this.buttonCancel = new Button();
            FlowLayoutPanel panel = new FlowLayoutPanel();
            this.SuspendLayout();

            this.comboFormat.DropDownStyle = ComboBoxStyle.DropDownList;
            this.comboFormat.Width = 200;
            this.buttonOK.Text = "Export";
            this.buttonOK.DialogResult = DialogResult.OK;
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.DialogResult = DialogResult.Cancel;
            panel.Dock = DockStyle.Fill;
            panel.Controls.Add(new Label() { Text = "Export format", AutoSize = true });
            panel.Controls.Add(this.comboFormat);
            panel.Controls.Add(this.buttonOK);
            panel.Controls.Add(this.buttonCancel);

            this.AcceptButton = this.buttonOK;
            this.CancelButton = this.buttonCancel;
            this.ClientSize = new System.Drawing.Size(320, 80);
            this.Controls.Add(panel);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Export Report";
            this.ResumeLayout(false);
        }
    }
}
