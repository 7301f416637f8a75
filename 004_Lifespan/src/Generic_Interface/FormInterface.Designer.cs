namespace Lifespan.Generic_Interface
{
    partial class FormInterface
    {
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.ComboBox comboFileType;
        private System.Windows.Forms.RadioButton radioImport;
        private System.Windows.Forms.RadioButton radioExport;
        private System.Windows.Forms.TextBox textFilePath;
        private System.Windows.Forms.Button buttonBrowse;
        private System.Windows.Forms.TextBox textSeparator;
        private System.Windows.Forms.CheckBox checkHeaders;
        private System.Windows.Forms.Button buttonRun;
        private System.Windows.Forms.Button buttonClose;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
                components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.comboFileType = new System.Windows.Forms.ComboBox();
            this.radioImport = new System.Windows.Forms.RadioButton();
            this.radioExport = new System.Windows.Forms.RadioButton();
            this.textFilePath = new System.Windows.Forms.TextBox();
            this.buttonBrowse = new System.Windows.Forms.Button();
            this.textSeparator = new System.Windows.Forms.TextBox();
            this.checkHeaders = new System.Windows.Forms.CheckBox();
            this.buttonRun = new System.Windows.Forms.Button();
            this.buttonClose = new System.Windows.Forms.Button();
            System.Windows.Forms.TableLayoutPanel table = new System.Windows.Forms.TableLayoutPanel();
            table.SuspendLayout();
            this.SuspendLayout();

            this.comboFileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboFileType.Width = 250;
            this.radioImport.Text = "Import";
            this.radioExport.Text = "Export";
            this.textFilePath.Width = 300;
            this.buttonBrowse.Text = "Browse...";
            this.buttonBrowse.Click += new System.EventHandler(this.buttonBrowse_Click);
            this.textSeparator.Text = ",";
            this.textSeparator.Width = 40;
            this.checkHeaders.Text = "First row contains headers";
            this.checkHeaders.AutoSize = true;
            this.checkHeaders.Checked = true;
            this.buttonRun.Text = "Run";
            this.buttonRun.Click += new System.EventHandler(this.buttonRun_Click);
            this.buttonClose.Text = "Close";
            this.buttonClose.Click += new System.EventHandler(this.buttonClose_Click);

            table.Dock = System.Windows.Forms.DockStyle.Fill;
            table.ColumnCount = 3;
            table.AutoSize = true;
            table.Controls.Add(new System.Windows.Forms.Label() { Text = "File type", AutoSize = true }, 0, 0);
            table.Controls.Add(this.comboFileType, 1, 0);
            table.Controls.Add(this.radioImport, 0, 1);
            table.Controls.Add(this.radioExport, 1, 1);
            table.Controls.Add(new System.Windows.Forms.Label() { Text = "File", AutoSize = true }, 0, 2);
            table.Controls.Add(this.textFilePath, 1, 2);
            table.Controls.Add(this.buttonBrowse, 2, 2);
            table.Controls.Add(new System.Windows.Forms.Label() { Text = "Field separator", AutoSize = true }, 0, 3);
            table.Controls.Add(this.textSeparator, 1, 3);
            table.Controls.Add(this.checkHeaders, 1, 4);
            table.Controls.Add(this.buttonRun, 1, 5);
            table.Controls.Add(this.buttonClose, 2, 5);

            this.AcceptButton = this.buttonRun;
            this.CancelButton = this.buttonClose;
            this.ClientSize = new System.Drawing.Size(520, 220);
            this.Controls.Add(table);
            this.Text = "Generic Interface";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            table.ResumeLayout(false);
            table.PerformLayout();
            this.ResumeLayout(false);
        }
    }
}
