namespace Lifespan
{
	partial class FormDecentHomes_ModifyCostOverride
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormDecentHomes_ModifyCostOverride));
			this.buttonCancel = new System.Windows.Forms.Button();
			this.buttonOk = new System.Windows.Forms.Button();
			this.groupBox2 = new System.Windows.Forms.GroupBox();
			this.ApplyToAll = new System.Windows.Forms.RadioButton();
			this.ApplyToSelected = new System.Windows.Forms.RadioButton();
			this.HighlightedOnly = new System.Windows.Forms.RadioButton();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			this.Override = new System.Windows.Forms.CheckBox();
			this.Completed = new System.Windows.Forms.CheckBox();
			this.Compliant = new System.Windows.Forms.CheckBox();
			this.label3 = new System.Windows.Forms.Label();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.label5 = new System.Windows.Forms.Label();
			this.label6 = new System.Windows.Forms.Label();
			this.label7 = new System.Windows.Forms.Label();
			this.Cost = new System.Windows.Forms.TextBox();
			this.Poor = new System.Windows.Forms.CheckBox();
			this.Type = new Lifespan.Custom_Controls.ComboRows();
			this.Age = new System.Windows.Forms.ComboBox();
			this.groupBox2.SuspendLayout();
			this.groupBox1.SuspendLayout();
			this.tableLayoutPanel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// buttonCancel
			// 
			this.buttonCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonCancel.Location = new System.Drawing.Point(290, 309);
			this.buttonCancel.Name = "buttonCancel";
			this.buttonCancel.Size = new System.Drawing.Size(75, 25);
			this.buttonCancel.TabIndex = 3;
			this.buttonCancel.Text = "Cancel";
			this.buttonCancel.UseVisualStyleBackColor = true;
			this.buttonCancel.Click += new System.EventHandler(this.buttonCancel_Click);
			// 
			// buttonOk
			// 
			this.buttonOk.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonOk.Location = new System.Drawing.Point(223, 309);
			this.buttonOk.Name = "buttonOk";
			this.buttonOk.Size = new System.Drawing.Size(63, 25);
			this.buttonOk.TabIndex = 2;
			this.buttonOk.Text = "Ok";
			this.buttonOk.UseVisualStyleBackColor = true;
			this.buttonOk.Click += new System.EventHandler(this.buttonOk_Click);
			// 
			// groupBox2
			// 
			this.groupBox2.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.groupBox2.Controls.Add(this.ApplyToAll);
			this.groupBox2.Controls.Add(this.ApplyToSelected);
			this.groupBox2.Controls.Add(this.HighlightedOnly);
			this.groupBox2.Location = new System.Drawing.Point(6, 210);
			this.groupBox2.Name = "groupBox2";
			this.groupBox2.Size = new System.Drawing.Size(359, 93);
			this.groupBox2.TabIndex = 1;
			this.groupBox2.TabStop = false;
			this.groupBox2.Text = "Apply To";
			// 
			// ApplyToAll
			// 
			this.ApplyToAll.AutoSize = true;
			this.ApplyToAll.Location = new System.Drawing.Point(12, 65);
			this.ApplyToAll.Name = "ApplyToAll";
			this.ApplyToAll.Size = new System.Drawing.Size(204, 17);
			this.ApplyToAll.TabIndex = 2;
			this.ApplyToAll.Text = "ALL Properties within the Current Filter";
			this.ApplyToAll.UseVisualStyleBackColor = true;
			// 
			// ApplyToSelected
			// 
			this.ApplyToSelected.AutoSize = true;
			this.ApplyToSelected.Location = new System.Drawing.Point(12, 42);
			this.ApplyToSelected.Name = "ApplyToSelected";
			this.ApplyToSelected.Size = new System.Drawing.Size(209, 17);
			this.ApplyToSelected.TabIndex = 1;
			this.ApplyToSelected.Text = "Selected Properties within Current Filter";
			this.ApplyToSelected.UseVisualStyleBackColor = true;
			// 
			// HighlightedOnly
			// 
			this.HighlightedOnly.AutoSize = true;
			this.HighlightedOnly.Checked = true;
			this.HighlightedOnly.Location = new System.Drawing.Point(12, 19);
			this.HighlightedOnly.Name = "HighlightedOnly";
			this.HighlightedOnly.Size = new System.Drawing.Size(174, 17);
			this.HighlightedOnly.TabIndex = 0;
			this.HighlightedOnly.TabStop = true;
			this.HighlightedOnly.Text = "The Highlighted Property ONLY";
			this.HighlightedOnly.UseVisualStyleBackColor = true;
			// 
			// groupBox1
			// 
			this.groupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.groupBox1.Controls.Add(this.tableLayoutPanel1);
			this.groupBox1.Location = new System.Drawing.Point(6, 2);
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.Size = new System.Drawing.Size(359, 202);
			this.groupBox1.TabIndex = 0;
			this.groupBox1.TabStop = false;
			this.groupBox1.Text = "** Populated By Call **";
			// 
			// tableLayoutPanel1
			// 
			this.tableLayoutPanel1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.tableLayoutPanel1.ColumnCount = 2;
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180F));
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
			this.tableLayoutPanel1.Controls.Add(this.Override, 1, 5);
			this.tableLayoutPanel1.Controls.Add(this.Completed, 1, 4);
			this.tableLayoutPanel1.Controls.Add(this.Compliant, 1, 3);
			this.tableLayoutPanel1.Controls.Add(this.label3, 0, 1);
			this.tableLayoutPanel1.Controls.Add(this.label1, 0, 0);
			this.tableLayoutPanel1.Controls.Add(this.label2, 0, 3);
			this.tableLayoutPanel1.Controls.Add(this.label4, 0, 2);
			this.tableLayoutPanel1.Controls.Add(this.label5, 0, 4);
			this.tableLayoutPanel1.Controls.Add(this.label6, 0, 5);
			this.tableLayoutPanel1.Controls.Add(this.label7, 0, 6);
			this.tableLayoutPanel1.Controls.Add(this.Cost, 1, 6);
			this.tableLayoutPanel1.Controls.Add(this.Poor, 1, 1);
			this.tableLayoutPanel1.Controls.Add(this.Type, 1, 2);
			this.tableLayoutPanel1.Controls.Add(this.Age, 1, 0);
			this.tableLayoutPanel1.Location = new System.Drawing.Point(6, 19);
			this.tableLayoutPanel1.Name = "tableLayoutPanel1";
			this.tableLayoutPanel1.RowCount = 8;
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.tableLayoutPanel1.Size = new System.Drawing.Size(347, 174);
			this.tableLayoutPanel1.TabIndex = 0;
			// 
			// Override
			// 
			this.Override.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.Override.AutoSize = true;
			this.Override.Checked = true;
			this.Override.CheckState = System.Windows.Forms.CheckState.Checked;
			this.Override.Location = new System.Drawing.Point(183, 130);
			this.Override.Name = "Override";
			this.Override.Size = new System.Drawing.Size(15, 14);
			this.Override.TabIndex = 5;
			this.Override.UseVisualStyleBackColor = true;
			this.Override.CheckStateChanged += new System.EventHandler(this.Override_CheckStateChanged);
			// 
			// Completed
			// 
			this.Completed.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.Completed.AutoSize = true;
			this.Completed.Checked = true;
			this.Completed.CheckState = System.Windows.Forms.CheckState.Checked;
			this.Completed.Location = new System.Drawing.Point(183, 105);
			this.Completed.Name = "Completed";
			this.Completed.Size = new System.Drawing.Size(15, 14);
			this.Completed.TabIndex = 4;
			this.Completed.UseVisualStyleBackColor = true;
			// 
			// Compliant
			// 
			this.Compliant.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.Compliant.AutoSize = true;
			this.Compliant.Checked = true;
			this.Compliant.CheckState = System.Windows.Forms.CheckState.Checked;
			this.Compliant.Location = new System.Drawing.Point(183, 80);
			this.Compliant.Name = "Compliant";
			this.Compliant.Size = new System.Drawing.Size(15, 14);
			this.Compliant.TabIndex = 3;
			this.Compliant.UseVisualStyleBackColor = true;
			this.Compliant.CheckStateChanged += new System.EventHandler(this.Compliant_CheckStateChanged);
			// 
			// label3
			// 
			this.label3.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.label3.AutoSize = true;
			this.label3.Location = new System.Drawing.Point(3, 31);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(82, 13);
			this.label3.TabIndex = 2;
			this.label3.Text = "Poor Condition :";
			// 
			// label1
			// 
			this.label1.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.label1.AutoSize = true;
			this.label1.Location = new System.Drawing.Point(3, 6);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(125, 13);
			this.label1.TabIndex = 0;
			this.label1.Text = "Component Age (Years) :";
			// 
			// label2
			// 
			this.label2.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.label2.AutoSize = true;
			this.label2.ForeColor = System.Drawing.Color.Green;
			this.label2.Location = new System.Drawing.Point(3, 81);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(53, 13);
			this.label2.TabIndex = 1;
			this.label2.Text = "Compliant";
			// 
			// label4
			// 
			this.label4.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.label4.AutoSize = true;
			this.label4.Location = new System.Drawing.Point(3, 56);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(37, 13);
			this.label4.TabIndex = 3;
			this.label4.Text = "Type :";
			// 
			// label5
			// 
			this.label5.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.label5.AutoSize = true;
			this.label5.Location = new System.Drawing.Point(3, 106);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(92, 13);
			this.label5.TabIndex = 4;
			this.label5.Text = "Work Completed :";
			// 
			// label6
			// 
			this.label6.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.label6.AutoSize = true;
			this.label6.Location = new System.Drawing.Point(3, 131);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(165, 13);
			this.label6.TabIndex = 5;
			this.label6.Text = "Calculated Expenditure Override :";
			// 
			// label7
			// 
			this.label7.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.label7.AutoSize = true;
			this.label7.Location = new System.Drawing.Point(3, 156);
			this.label7.Name = "label7";
			this.label7.Size = new System.Drawing.Size(142, 13);
			this.label7.TabIndex = 6;
			this.label7.Text = "Total Expenditure Required :";
			// 
			// Cost
			// 
			this.Cost.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.Cost.Location = new System.Drawing.Point(183, 153);
			this.Cost.Name = "Cost";
			this.Cost.Size = new System.Drawing.Size(100, 20);
			this.Cost.TabIndex = 6;
			// 
			// Poor
			// 
			this.Poor.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.Poor.AutoSize = true;
			this.Poor.Checked = true;
			this.Poor.CheckState = System.Windows.Forms.CheckState.Checked;
			this.Poor.Location = new System.Drawing.Point(183, 30);
			this.Poor.Name = "Poor";
			this.Poor.Size = new System.Drawing.Size(15, 14);
			this.Poor.TabIndex = 1;
			this.Poor.UseVisualStyleBackColor = true;
			this.Poor.CheckStateChanged += new System.EventHandler(this.Poor_CheckStateChanged);
			// 
			// Type
			// 
			this.Type.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.Type.FormattingEnabled = true;
			this.Type.Location = new System.Drawing.Point(183, 53);
			this.Type.Name = "Type";
			this.Type.Size = new System.Drawing.Size(161, 21);
			this.Type.SQLPopulate = "";
			this.Type.TabIndex = 2;
			this.Type.SelectedIndexChanged += new System.EventHandler(this.Type_SelectedIndexChanged);
			// 
			// Age
			// 
			this.Age.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.Age.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.Age.FormattingEnabled = true;
			this.Age.Location = new System.Drawing.Point(183, 3);
			this.Age.Name = "Age";
			this.Age.Size = new System.Drawing.Size(161, 21);
			this.Age.TabIndex = 0;
			this.Age.SelectedIndexChanged += new System.EventHandler(this.Poor_CheckStateChanged);
			// 
			// FormDecentHomes_ModifyCostOverride
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(369, 348);
			this.Controls.Add(this.buttonCancel);
			this.Controls.Add(this.buttonOk);
			this.Controls.Add(this.groupBox2);
			this.Controls.Add(this.groupBox1);
			this.HelpButton = true;
			this.Icon = global::Lifespan.Properties.Resources.LifespanHousing;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(377, 377);
			this.Name = "FormDecentHomes_ModifyCostOverride";
			this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
			this.Text = "Edit Decent Homes Assessment";
			this.Load += new System.EventHandler(this.Form_Load);
			this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.FormDecentHomes_ModifyCostOverride_HelpButtonClicked);
			this.Shown += new System.EventHandler(this.Form_Shown);
			this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.FormDecentHomes_ModifyCostOverride_HelpRequested);
			this.groupBox2.ResumeLayout(false);
			this.groupBox2.PerformLayout();
			this.groupBox1.ResumeLayout(false);
			this.tableLayoutPanel1.ResumeLayout(false);
			this.tableLayoutPanel1.PerformLayout();
			this.ResumeLayout(false);

		}

		#endregion

		private System.Windows.Forms.Button buttonCancel;
		private System.Windows.Forms.Button buttonOk;
		private System.Windows.Forms.GroupBox groupBox2;
		private System.Windows.Forms.RadioButton ApplyToAll;
		private System.Windows.Forms.RadioButton ApplyToSelected;
		private System.Windows.Forms.RadioButton HighlightedOnly;
		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.CheckBox Override;
		private System.Windows.Forms.CheckBox Completed;
		private System.Windows.Forms.CheckBox Compliant;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.TextBox Cost;
		private Lifespan.Custom_Controls.ComboRows Type;
		public System.Windows.Forms.CheckBox Poor;
		private System.Windows.Forms.ComboBox Age;
	}
}
