namespace Lifespan
{
    partial class FormRdSAP2005AssignRRN
    {
        private System.Windows.Forms.TableLayoutPanel table;
        private System.Windows.Forms.TextBox RRN;
        private System.Windows.Forms.DateTimePicker LodgedDate;
        private System.Windows.Forms.TextBox FirstName;
        private System.Windows.Forms.TextBox LastName;
        private System.Windows.Forms.TextBox CertificateNumber;
        private System.Windows.Forms.NumericUpDown Current_SAPvalue;
        private System.Windows.Forms.NumericUpDown Potential_SAPvalue;
        private System.Windows.Forms.NumericUpDown Current_EIvalue;
        private System.Windows.Forms.NumericUpDown Potential_EIvalue;
        private System.Windows.Forms.Button buttonOK;
        private System.Windows.Forms.Button buttonCancel;

        /// <summary>
        /// One row per field, its caption on the left; OK saves, Cancel closes.
        /// </summary>
        private void InitializeComponent()
        {
            this.table = new System.Windows.Forms.TableLayoutPanel();
            this.RRN = new System.Windows.Forms.TextBox();
            this.LodgedDate = new System.Windows.Forms.DateTimePicker();
            this.FirstName = new System.Windows.Forms.TextBox();
            this.LastName = new System.Windows.Forms.TextBox();
            this.CertificateNumber = new System.Windows.Forms.TextBox();
            this.Current_SAPvalue = new System.Windows.Forms.NumericUpDown();
            this.Potential_SAPvalue = new System.Windows.Forms.NumericUpDown();
            this.Current_EIvalue = new System.Windows.Forms.NumericUpDown();
            this.Potential_EIvalue = new System.Windows.Forms.NumericUpDown();
            this.buttonOK = new System.Windows.Forms.Button();
            this.buttonCancel = new System.Windows.Forms.Button();
            this.table.ColumnCount = 2;
            this.table.Dock = System.Windows.Forms.DockStyle.Fill;
            this.table.AutoSize = true;
            System.Windows.Forms.Control[] fields = { this.RRN, this.LodgedDate, this.FirstName, this.LastName, this.CertificateNumber, this.Current_SAPvalue, this.Potential_SAPvalue, this.Current_EIvalue, this.Potential_EIvalue, this.buttonOK };
            string[] captions = { "RRN", "Lodged date", "Assessor first name", "Assessor last name", "Certificate number", "Current SAP", "Potential SAP", "Current EI", "Potential EI", "" };
            for (int i = 0; i < fields.Length; i++)
            {
                this.table.Controls.Add(new System.Windows.Forms.Label { Text = captions[i], AutoSize = true, Anchor = System.Windows.Forms.AnchorStyles.Left }, 0, i);
                fields[i].Width = 200;
                this.table.Controls.Add(fields[i], 1, i);
            }
            this.table.Controls.Add(this.buttonCancel, 1, fields.Length);
            foreach (System.Windows.Forms.NumericUpDown n in new[] { this.Current_SAPvalue, this.Potential_SAPvalue, this.Current_EIvalue, this.Potential_EIvalue })
            {
                n.DecimalPlaces = 2;
                n.Maximum = 200;
                n.Minimum = -200;
            }
            this.buttonOK.Text = "OK";
            this.buttonOK.Click += this.buttonOK_Click;
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.AcceptButton = this.buttonOK;
            this.CancelButton = this.buttonCancel;
            this.Controls.Add(this.table);
            this.ClientSize = new System.Drawing.Size(380, 340);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Name = "FormRdSAP2005AssignRRN";
            this.Text = "Assign RRN";
        }
    }
}
