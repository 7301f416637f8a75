using Lifespan.Properties;

namespace Lifespan
{
    partial class FormChangeLocationName
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormChangeLocationName));
            this.LocationNameField = new System.Windows.Forms.ComboBox();
            this.UpdateFieldName = new System.Windows.Forms.Label();
            this.buttonCancel = new System.Windows.Forms.Button();
            this.buttonSave = new System.Windows.Forms.Button();
            this.groupBoxApplyTo = new System.Windows.Forms.GroupBox();
            this.ApplyToHighlighted = new System.Windows.Forms.RadioButton();
            this.ApplyToAll = new System.Windows.Forms.RadioButton();
            this.ApplyToSelected = new System.Windows.Forms.RadioButton();
            this.groupBoxApplyTo.SuspendLayout();
            this.SuspendLayout();
            // 
            // LocationNameField
            // 
            this.LocationNameField.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.LocationNameField.FormattingEnabled = true;
            this.LocationNameField.Location = new System.Drawing.Point(12, 25);
            this.LocationNameField.Name = "LocationNameField";
            this.LocationNameField.Size = new System.Drawing.Size(240, 21);
            this.LocationNameField.TabIndex = 0;
            // 
            // UpdateFieldName
            // 
            this.UpdateFieldName.AutoSize = true;
            this.UpdateFieldName.Location = new System.Drawing.Point(9, 9);
            this.UpdateFieldName.Name = "UpdateFieldName";
            this.UpdateFieldName.Size = new System.Drawing.Size(71, 13);
            this.UpdateFieldName.TabIndex = 1;
            this.UpdateFieldName.Text = "Estate Name:";
            // 
            // buttonCancel
            // 
            this.buttonCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.buttonCancel.ForeColor = System.Drawing.Color.Black;
            this.buttonCancel.Location = new System.Drawing.Point(177, 162);
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.Size = new System.Drawing.Size(75, 25);
            this.buttonCancel.TabIndex = 3;
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.UseVisualStyleBackColor = true;
            this.buttonCancel.Click += new System.EventHandler(this.buttonCancel_Click);
            // 
            // buttonSave
            // 
            this.buttonSave.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.buttonSave.ForeColor = System.Drawing.Color.Black;
            this.buttonSave.Location = new System.Drawing.Point(96, 162);
            this.buttonSave.Name = "buttonSave";
            this.buttonSave.Size = new System.Drawing.Size(75, 25);
            this.buttonSave.TabIndex = 2;
            this.buttonSave.Text = "Ok";
            this.buttonSave.UseVisualStyleBackColor = true;
            this.buttonSave.Click += new System.EventHandler(this.buttonSave_Click);
            // 
            // groupBoxApplyTo
            // 
            this.groupBoxApplyTo.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBoxApplyTo.Controls.Add(this.ApplyToHighlighted);
            this.groupBoxApplyTo.Controls.Add(this.ApplyToAll);
            this.groupBoxApplyTo.Controls.Add(this.ApplyToSelected);
            this.groupBoxApplyTo.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.groupBoxApplyTo.Location = new System.Drawing.Point(10, 52);
            this.groupBoxApplyTo.Name = "groupBoxApplyTo";
            this.groupBoxApplyTo.Size = new System.Drawing.Size(242, 95);
            this.groupBoxApplyTo.TabIndex = 1;
            this.groupBoxApplyTo.TabStop = false;
            this.groupBoxApplyTo.Text = "Apply To";
            // 
            // ApplyToHighlighted
            // 
            this.ApplyToHighlighted.AutoSize = true;
            this.ApplyToHighlighted.Checked = true;
            this.ApplyToHighlighted.Location = new System.Drawing.Point(6, 16);
            this.ApplyToHighlighted.Name = "ApplyToHighlighted";
            this.ApplyToHighlighted.Size = new System.Drawing.Size(174, 17);
            this.ApplyToHighlighted.TabIndex = 0;
            this.ApplyToHighlighted.TabStop = true;
            this.ApplyToHighlighted.Text = "The Highlighted Property ONLY";
            this.ApplyToHighlighted.UseVisualStyleBackColor = true;
            // 
            // ApplyToAll
            // 
            this.ApplyToAll.AutoSize = true;
            this.ApplyToAll.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.ApplyToAll.Location = new System.Drawing.Point(6, 62);
            this.ApplyToAll.Name = "ApplyToAll";
            this.ApplyToAll.Size = new System.Drawing.Size(210, 18);
            this.ApplyToAll.TabIndex = 2;
            this.ApplyToAll.Text = "ALL Properties within the Current Filter";
            this.ApplyToAll.UseVisualStyleBackColor = true;
            // 
            // ApplyToSelected
            // 
            this.ApplyToSelected.AutoSize = true;
            this.ApplyToSelected.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.ApplyToSelected.Location = new System.Drawing.Point(6, 39);
            this.ApplyToSelected.Name = "ApplyToSelected";
            this.ApplyToSelected.Size = new System.Drawing.Size(233, 18);
            this.ApplyToSelected.TabIndex = 1;
            this.ApplyToSelected.Text = "Selected Properties within the Current Filter";
            this.ApplyToSelected.UseVisualStyleBackColor = true;
            // 
            // FormChangeLocationName
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(258, 194);
            this.Controls.Add(this.buttonCancel);
            this.Controls.Add(this.buttonSave);
            this.Controls.Add(this.groupBoxApplyTo);
            this.Controls.Add(this.UpdateFieldName);
            this.Controls.Add(this.LocationNameField);
            this.HelpButton = true;
            this.Icon = Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(266, 223);
            this.Name = "FormChangeLocationName";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "FormChangeLocationName";
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.Form_HelpButtonClicked);
            this.Shown += new System.EventHandler(this.Form_Shown);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.Form_HelpRequested);
            this.Load += new System.EventHandler(this.Form_Load);
            this.groupBoxApplyTo.ResumeLayout(false);
            this.groupBoxApplyTo.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.ComboBox LocationNameField;
        private System.Windows.Forms.Label UpdateFieldName;
        private System.Windows.Forms.Button buttonCancel;
        private System.Windows.Forms.Button buttonSave;
        private System.Windows.Forms.GroupBox groupBoxApplyTo;
        private System.Windows.Forms.RadioButton ApplyToHighlighted;
        private System.Windows.Forms.RadioButton ApplyToAll;
        private System.Windows.Forms.RadioButton ApplyToSelected;
    }
}
