namespace Lifespan
{
    partial class FormRatesTypes {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }


        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(FormRatesTypes));
            this.CloseDialog = new System.Windows.Forms.Button();
            this.PrintPreview = new System.Windows.Forms.Button();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.AttributeList = new System.Windows.Forms.ListBox();
            this.New = new System.Windows.Forms.Button();
            this.Edit = new System.Windows.Forms.Button();
            this.Delete = new System.Windows.Forms.Button();
            this.dottedLine1 = new DottedLine();
            this.tableLayoutPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // CloseDialog
            // 
            this.CloseDialog.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.CloseDialog.Location = new System.Drawing.Point(343, 227);
            this.CloseDialog.Name = "CloseDialog";
            this.CloseDialog.Size = new System.Drawing.Size(74, 23);
            this.CloseDialog.TabIndex = 2;
            this.CloseDialog.Text = "&Close";
            this.CloseDialog.UseVisualStyleBackColor = true;
            this.CloseDialog.Click += new System.EventHandler(this.CloseDialog_Click);
            // 
            // PrintPreview
            // 
            this.PrintPreview.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.PrintPreview.ForeColor = System.Drawing.Color.Green;
            this.PrintPreview.Location = new System.Drawing.Point(240, 227);
            this.PrintPreview.Name = "PrintPreview";
            this.PrintPreview.Size = new System.Drawing.Size(96, 23);
            this.PrintPreview.TabIndex = 1;
            this.PrintPreview.Text = "&Print Preview";
            this.PrintPreview.UseVisualStyleBackColor = true;
            this.PrintPreview.Click += new System.EventHandler(this.PrintPreview_Click);
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.tableLayoutPanel1.ColumnCount = 2;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70F));
            this.tableLayoutPanel1.Controls.Add(this.AttributeList, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.New, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.Edit, 1, 1);
            this.tableLayoutPanel1.Controls.Add(this.Delete, 1, 2);
            this.tableLayoutPanel1.Location = new System.Drawing.Point(6, 8);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 4;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(411, 199);
            this.tableLayoutPanel1.TabIndex = 0;
            // 
            // AttributeList
            // 
            this.AttributeList.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AttributeList.FormattingEnabled = true;
            this.AttributeList.Location = new System.Drawing.Point(3, 3);
            this.AttributeList.Name = "AttributeList";
            this.tableLayoutPanel1.SetRowSpan(this.AttributeList, 4);
            this.AttributeList.Size = new System.Drawing.Size(335, 186);
            this.AttributeList.TabIndex = 0;
            this.AttributeList.SelectedIndexChanged += new System.EventHandler(this.AttributeList_SelectedIndexChanged);
            // 
            // New
            // 
            this.New.Location = new System.Drawing.Point(344, 3);
            this.New.Name = "New";
            this.New.Size = new System.Drawing.Size(64, 21);
            this.New.TabIndex = 1;
            this.New.Text = "&New";
            this.New.UseVisualStyleBackColor = true;
            this.New.Click += new System.EventHandler(this.New_Click);
            // 
            // Edit
            // 
            this.Edit.Enabled = false;
            this.Edit.Location = new System.Drawing.Point(344, 30);
            this.Edit.Name = "Edit";
            this.Edit.Size = new System.Drawing.Size(64, 21);
            this.Edit.TabIndex = 2;
            this.Edit.Text = "&Edit";
            this.Edit.UseVisualStyleBackColor = true;
            this.Edit.Click += new System.EventHandler(this.Edit_Click);
            // 
            // Delete
            // 
            this.Delete.Enabled = false;
            this.Delete.Location = new System.Drawing.Point(344, 57);
            this.Delete.Name = "Delete";
            this.Delete.Size = new System.Drawing.Size(64, 21);
            this.Delete.TabIndex = 3;
            this.Delete.Text = "&Delete";
            this.Delete.UseVisualStyleBackColor = true;
            this.Delete.Click += new System.EventHandler(this.Delete_Click);
            // 
            // dottedLine1
            // 
            this.dottedLine1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.dottedLine1.BackColor = System.Drawing.Color.Transparent;
            this.dottedLine1.LineColour = System.Drawing.Color.Gray;
            this.dottedLine1.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
            this.dottedLine1.LineThickness = 1F;
            this.dottedLine1.Location = new System.Drawing.Point(3, 213);
            this.dottedLine1.Name = "dottedLine1";
            this.dottedLine1.Size = new System.Drawing.Size(420, 10);
            this.dottedLine1.TabIndex = 5;
            // 
            // FormRatesTypes
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(423, 256);
            this.Controls.Add(this.CloseDialog);
            this.Controls.Add(this.PrintPreview);
            this.Controls.Add(this.dottedLine1);
            this.Controls.Add(this.tableLayoutPanel1);
            this.HelpButton = true;
            this.Icon = Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(250, 180);
            this.Name = "FormRatesTypes";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Survey Types";
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.FormRatesTypes_HelpButtonClicked);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.FormRatesTypes_HelpRequested);
            this.Load += new System.EventHandler(this.FormRatesTypes_Load);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Button CloseDialog;
        private System.Windows.Forms.Button PrintPreview;
        private DottedLine dottedLine1;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.ListBox AttributeList;
        private System.Windows.Forms.Button New;
        private System.Windows.Forms.Button Edit;
        private System.Windows.Forms.Button Delete;
    }
}
