namespace Lifespan
{
    partial class CostModelling_Wizard
    {
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.TextBox textModelName;
        private System.Windows.Forms.TextBox textPreparedBy;
        private System.Windows.Forms.TextBox textPreparedFor;
        private System.Windows.Forms.TextBox textPurpose;
        private System.Windows.Forms.NumericUpDown numericStartYear;
        private System.Windows.Forms.NumericUpDown numericEndYear;
        private System.Windows.Forms.NumericUpDown numericAnnualBudget;
        private System.Windows.Forms.Button buttonOK;
        private System.Windows.Forms.Button buttonCancel;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
                components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.textModelName = new System.Windows.Forms.TextBox();
            this.textPreparedBy = new System.Windows.Forms.TextBox();
            this.textPreparedFor = new System.Windows.Forms.TextBox();
            this.textPurpose = new System.Windows.Forms.TextBox();
            this.numericStartYear = new System.Windows.Forms.NumericUpDown();
            this.numericEndYear = new System.Windows.Forms.NumericUpDown();
            this.numericAnnualBudget = new System.Windows.Forms.NumericUpDown();
            this.buttonOK = new System.Windows.Forms.Button();
            this.buttonCancel = new System.Windows.Forms.Button();
            System.Windows.Forms.TableLayoutPanel table = new System.Windows.Forms.TableLayoutPanel();
            this.SuspendLayout();

            this.textModelName.Width = 300;
            this.textPreparedBy.Width = 300;
            this.textPreparedFor.Width = 300;
            this.textPurpose.Width = 300;
            this.textPurpose.Multiline = true;
            this.textPurpose.Height = 60;
            this.numericStartYear.Minimum = 1900;
            this.numericStartYear.Maximum = 2200;
            this.numericEndYear.Minimum = 1900;
            this.numericEndYear.Maximum = 2200;
            this.numericAnnualBudget.Maximum = int.MaxValue;
            this.numericAnnualBudget.ThousandsSeparator = true;
            this.numericAnnualBudget.Width = 150;
            this.buttonOK.Text = "OK";
            this.buttonOK.Click += new System.EventHandler(this.buttonOK_Click);
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;

            table.Dock = System.Windows.Forms.DockStyle.Fill;
            table.ColumnCount = 2;
            string[] labels = { "Model name", "Prepared by", "Prepared for", "Purpose", "Start year", "End year", "Annual budget" };
            System.Windows.Forms.Control[] controls = { this.textModelName, this.textPreparedBy, this.textPreparedFor, this.textPurpose,
                this.numericStartYear, this.numericEndYear, this.numericAnnualBudget };
            for (int i = 0; i < labels.Length; i++)
            {
                table.Controls.Add(new System.Windows.Forms.Label() { Text = labels[i], AutoSize = true }, 0, i);
                table.Controls.Add(controls[i], 1, i);
            }
            System.Windows.Forms.FlowLayoutPanel buttons = new System.Windows.Forms.FlowLayoutPanel() { AutoSize = true };
            buttons.Controls.Add(this.buttonOK);
            buttons.Controls.Add(this.buttonCancel);
            table.Controls.Add(buttons, 1, labels.Length);

            this.AcceptButton = this.buttonOK;
            this.CancelButton = this.buttonCancel;
            this.ClientSize = new System.Drawing.Size(440, 320);
            this.Controls.Add(table);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Cost Model Wizard";
            this.ResumeLayout(false);
        }
    }
}
