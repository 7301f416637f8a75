namespace Lifespan
{
    partial class FormRdSAP2005ImprovementMeasures
    {
        private System.Windows.Forms.TableLayoutPanel tableMeasures;
        private System.Windows.Forms.Label labelRatings;
        private System.Windows.Forms.FlowLayoutPanel flowButtons;
        private System.Windows.Forms.Button buttonRecalculate;
        private System.Windows.Forms.Button buttonSave;
        private System.Windows.Forms.Button buttonCancel;

        /// <summary>
        /// The measures grid fills the form (rows are added by ShowMeasures); ratings and buttons
        /// sit below it.
        /// </summary>
        private void InitializeComponent()
        {
            this.tableMeasures = new System.Windows.Forms.TableLayoutPanel();
            this.labelRatings = new System.Windows.Forms.Label();
            this.flowButtons = new System.Windows.Forms.FlowLayoutPanel();
            this.buttonRecalculate = new System.Windows.Forms.Button();
            this.buttonSave = new System.Windows.Forms.Button();
            this.buttonCancel = new System.Windows.Forms.Button();
            this.tableMeasures.ColumnCount = 5;
            this.tableMeasures.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableMeasures.AutoScroll = true;
            this.labelRatings.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.labelRatings.Height = 24;
            this.flowButtons.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.flowButtons.Height = 36;
            this.flowButtons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft;
            this.flowButtons.Controls.AddRange(new System.Windows.Forms.Control[] { this.buttonCancel, this.buttonSave, this.buttonRecalculate });
            this.buttonRecalculate.Text = "Recalculate";
            this.buttonRecalculate.AutoSize = true;
            this.buttonRecalculate.Click += this.buttonRecalculate_Click;
            this.buttonSave.Text = "Save";
            this.buttonSave.Click += this.buttonSave_Click;
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.CancelButton = this.buttonCancel;
            this.Controls.Add(this.tableMeasures);
            this.Controls.Add(this.labelRatings);
            this.Controls.Add(this.flowButtons);
            this.ClientSize = new System.Drawing.Size(560, 520);
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Name = "FormRdSAP2005ImprovementMeasures";
            this.Text = "RdSAP 2005 Improvement Measures";
        }
    }
}
