namespace Lifespan
{
    partial class FormFireSummaryAttachment_Modify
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.Cancel = new System.Windows.Forms.Button();
            this.Ok = new System.Windows.Forms.Button();
            this.tableLayoutPanelDocument = new System.Windows.Forms.TableLayoutPanel();
            this.Filename = new System.Windows.Forms.TextBox();
            this.labelDescription = new System.Windows.Forms.Label();
            this.labelFilePath = new System.Windows.Forms.Label();
            this.Description = new System.Windows.Forms.TextBox();
            this.Browse = new System.Windows.Forms.Button();
            this.tableLayoutPanelDocument.SuspendLayout();
            this.SuspendLayout();
            // 
            // Cancel
            // 
            this.Cancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Cancel.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.Cancel.Location = new System.Drawing.Point(315, 90);
            this.Cancel.Name = "Cancel";
            this.Cancel.Size = new System.Drawing.Size(75, 33);
            this.Cancel.TabIndex = 5;
            this.Cancel.Text = "&Cancel";
            this.Cancel.UseVisualStyleBackColor = true;
            this.Cancel.Click += new System.EventHandler(this.Cancel_Click);
            // 
            // Ok
            // 
            this.Ok.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Ok.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.Ok.Location = new System.Drawing.Point(234, 90);
            this.Ok.Name = "Ok";
            this.Ok.Size = new System.Drawing.Size(75, 33);
            this.Ok.TabIndex = 4;
            this.Ok.Text = "&Ok";
            this.Ok.UseVisualStyleBackColor = true;
            this.Ok.Click += new System.EventHandler(this.Ok_Click);
            // 
            // tableLayoutPanelDocument
            // 
            this.tableLayoutPanelDocument.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.tableLayoutPanelDocument.ColumnCount = 3;
            this.tableLayoutPanelDocument.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.51284F));
            this.tableLayoutPanelDocument.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.48717F));
            this.tableLayoutPanelDocument.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanelDocument.Controls.Add(this.Filename, 1, 1);
            this.tableLayoutPanelDocument.Controls.Add(this.labelDescription, 0, 0);
            this.tableLayoutPanelDocument.Controls.Add(this.labelFilePath, 0, 1);
            this.tableLayoutPanelDocument.Controls.Add(this.Description, 1, 0);
            this.tableLayoutPanelDocument.Controls.Add(this.Browse, 2, 1);
            this.tableLayoutPanelDocument.Location = new System.Drawing.Point(12, 12);
            this.tableLayoutPanelDocument.Name = "tableLayoutPanelDocument";
            this.tableLayoutPanelDocument.RowCount = 3;
            this.tableLayoutPanelDocument.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
            this.tableLayoutPanelDocument.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26F));
            this.tableLayoutPanelDocument.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanelDocument.Size = new System.Drawing.Size(378, 65);
            this.tableLayoutPanelDocument.TabIndex = 3;
            // 
            // Filename
            // 
            this.Filename.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.Filename.Location = new System.Drawing.Point(101, 28);
            this.Filename.Name = "Filename";
            this.Filename.Size = new System.Drawing.Size(219, 20);
            this.Filename.TabIndex = 2;
            // 
            // labelDescription
            // 
            this.labelDescription.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelDescription.AutoSize = true;
            this.labelDescription.Location = new System.Drawing.Point(3, 6);
            this.labelDescription.Name = "labelDescription";
            this.labelDescription.Size = new System.Drawing.Size(60, 13);
            this.labelDescription.TabIndex = 0;
            this.labelDescription.Text = "Description";
            // 
            // labelFilePath
            // 
            this.labelFilePath.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelFilePath.AutoSize = true;
            this.labelFilePath.Location = new System.Drawing.Point(3, 31);
            this.labelFilePath.Name = "labelFilePath";
            this.labelFilePath.Size = new System.Drawing.Size(23, 13);
            this.labelFilePath.TabIndex = 3;
            this.labelFilePath.Text = "File";
            // 
            // Description
            // 
            this.Description.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.tableLayoutPanelDocument.SetColumnSpan(this.Description, 2);
            this.Description.Location = new System.Drawing.Point(101, 3);
            this.Description.Name = "Description";
            this.Description.Size = new System.Drawing.Size(274, 20);
            this.Description.TabIndex = 0;
            // 
            // Browse
            // 
            this.Browse.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.Browse.AutoSize = true;
            this.Browse.Location = new System.Drawing.Point(325, 26);
            this.Browse.Margin = new System.Windows.Forms.Padding(1);
            this.Browse.Name = "Browse";
            this.Browse.Size = new System.Drawing.Size(52, 23);
            this.Browse.TabIndex = 3;
            this.Browse.Text = "Browse";
            this.Browse.UseVisualStyleBackColor = true;
            this.Browse.Click += new System.EventHandler(this.Browse_Click);
            // 
            // FormFireSummaryAttachment_Modify
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(402, 135);
            this.Controls.Add(this.Cancel);
            this.Controls.Add(this.Ok);
            this.Controls.Add(this.tableLayoutPanelDocument);
            this.HelpButton = true;
            this.Icon = global::Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FormCyclicalMaintenance_Attachment";
            this.Text = "Attachment";
            this.Load += new System.EventHandler(this.Form_Load);
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.Form_HelpButtonClicked);
            this.Shown += new System.EventHandler(this.Form_Shown);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Form_FormClosing);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.Form_HelpRequested);
            this.tableLayoutPanelDocument.ResumeLayout(false);
            this.tableLayoutPanelDocument.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Button Cancel;
        private System.Windows.Forms.Button Ok;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanelDocument;
        private System.Windows.Forms.TextBox Filename;
        private System.Windows.Forms.Label labelDescription;
        private System.Windows.Forms.Label labelFilePath;
        private System.Windows.Forms.TextBox Description;
        private System.Windows.Forms.Button Browse;
    }
}
