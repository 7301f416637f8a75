using System.Windows.Forms;

namespace Lifespan
{
    partial class FormSettingsFields
    {
        private System.ComponentModel.IContainer components = null;
        protected TableLayoutPanel tableFields;
        protected FlowLayoutPanel panelButtons;
        protected Button buttonOk;
        protected Button buttonCancel;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            tableFields = new TableLayoutPanel();
            panelButtons = new FlowLayoutPanel();
            buttonOk = new Button();
            buttonCancel = new Button();
            SuspendLayout();
            tableFields.Dock = DockStyle.Fill;
            tableFields.ColumnCount = 2;
            tableFields.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            tableFields.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            tableFields.RowCount = 0;
            tableFields.AutoScroll = true;
            tableFields.Padding = new Padding(6);
            tableFields.Name = "tableFields";
            buttonOk.Name = "buttonOk";
            buttonOk.Text = "&OK";
            buttonOk.Click += buttonOk_Click;
            buttonCancel.Name = "buttonCancel";
            buttonCancel.Text = "&Cancel";
            buttonCancel.Click += buttonCancel_Click;
            panelButtons.Dock = DockStyle.Bottom;
            panelButtons.FlowDirection = FlowDirection.RightToLeft;
            panelButtons.Height = 34;
            panelButtons.Controls.AddRange(new Control[] { buttonCancel, buttonOk });
            Controls.Add(tableFields);
            Controls.Add(panelButtons);
            AcceptButton = buttonOk;
            CancelButton = buttonCancel;
            ClientSize = new System.Drawing.Size(460, 120);
            MinimizeBox = false;
            MaximizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Name = "FormSettingsFields";
            ResumeLayout(false);
        }
    }
}
