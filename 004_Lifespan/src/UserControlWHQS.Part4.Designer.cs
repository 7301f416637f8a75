namespace Lifespan
{
	using System;
	using System.Drawing;
	using System.Windows.Forms;

	public partial class UserControlWHQS : UserControl
	{
		private void InitializeComponentPart4()
		{
			// 
			// R1_4Caption
			// 
			this.R1_4Caption.AutoSize = true;
			this.R1_4Caption.ForeColor = System.Drawing.Color.DarkGray;
			this.R1_4Caption.Location = new System.Drawing.Point(3, 171);
			this.R1_4Caption.Name = "R1_4Caption";
			this.R1_4Caption.Size = new System.Drawing.Size(33, 13);
			this.R1_4Caption.TabIndex = 25;
			this.R1_4Caption.Text = "Walls";
			this.R1_4Caption.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
			// 
			// labelKeyBuildingComponentsInGoodCondition
			// 
			this.labelKeyBuildingComponentsInGoodCondition.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.labelKeyBuildingComponentsInGoodCondition.AutoSize = true;
			this.labelKeyBuildingComponentsInGoodCondition.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.labelKeyBuildingComponentsInGoodCondition.ForeColor = System.Drawing.Color.DarkMagenta;
			this.labelKeyBuildingComponentsInGoodCondition.Location = new System.Drawing.Point(3, 152);
			this.labelKeyBuildingComponentsInGoodCondition.Name = "labelKeyBuildingComponentsInGoodCondition";
			this.labelKeyBuildingComponentsInGoodCondition.Size = new System.Drawing.Size(214, 13);
			this.labelKeyBuildingComponentsInGoodCondition.TabIndex = 24;
			this.labelKeyBuildingComponentsInGoodCondition.Text = "Key Building Components in Good Condition";
			this.labelKeyBuildingComponentsInGoodCondition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// R1_3Override
			// 
			this.R1_3Override.AutoCheck = false;
			this.R1_3Override.AutoSize = true;
			this.R1_3Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R1_3Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_3Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R1_3Override.Location = new System.Drawing.Point(531, 135);
			this.R1_3Override.Name = "R1_3Override";
			this.R1_3Override.ReadOnly = true;
			this.R1_3Override.Size = new System.Drawing.Size(53, 14);
			this.R1_3Override.TabIndex = 23;
			this.R1_3Override.UseVisualStyleBackColor = true;
			this.R1_3Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
			// 
			// R1_3Cost
			// 
			this.R1_3Cost.BackColor = System.Drawing.Color.White;
			this.R1_3Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_3Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R1_3Cost.Location = new System.Drawing.Point(443, 129);
			this.R1_3Cost.Name = "R1_3Cost";
			this.R1_3Cost.ReadOnly = true;
			this.R1_3Cost.ShortcutsEnabled = false;
			this.R1_3Cost.Size = new System.Drawing.Size(82, 20);
			this.R1_3Cost.TabIndex = 22;
			this.R1_3Cost.Tag = "R1_3";
			this.R1_3Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R1_3Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R1_3Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R1_3Caption
			// 
			this.R1_3Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R1_3Caption.AutoSize = true;
			this.R1_3Caption.ForeColor = System.Drawing.Color.Red;
			this.R1_3Caption.Location = new System.Drawing.Point(3, 132);
			this.R1_3Caption.Name = "R1_3Caption";
			this.R1_3Caption.Size = new System.Drawing.Size(95, 13);
			this.R1_3Caption.TabIndex = 20;
			this.R1_3Caption.Text = "Free from Disrepair";
			this.R1_3Caption.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
			// 
			// R1_2Override
			// 
			this.R1_2Override.AutoCheck = false;
			this.R1_2Override.AutoSize = true;
			this.R1_2Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R1_2Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_2Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R1_2Override.Location = new System.Drawing.Point(531, 109);
			this.R1_2Override.Name = "R1_2Override";
			this.R1_2Override.ReadOnly = true;
			this.R1_2Override.Size = new System.Drawing.Size(53, 14);
			this.R1_2Override.TabIndex = 19;
			this.R1_2Override.UseVisualStyleBackColor = true;
			this.R1_2Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
			// 
			// R1_2Cost
			// 
			this.R1_2Cost.BackColor = System.Drawing.Color.White;
			this.R1_2Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_2Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R1_2Cost.Location = new System.Drawing.Point(443, 103);
			this.R1_2Cost.Name = "R1_2Cost";
			this.R1_2Cost.ReadOnly = true;
			this.R1_2Cost.ShortcutsEnabled = false;
			this.R1_2Cost.Size = new System.Drawing.Size(82, 20);
			this.R1_2Cost.TabIndex = 18;
			this.R1_2Cost.Tag = "R1_2";
			this.R1_2Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R1_2Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R1_2Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R1_2Caption
			// 
			this.R1_2Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R1_2Caption.AutoSize = true;
			this.R1_2Caption.ForeColor = System.Drawing.Color.Red;
			this.R1_2Caption.Location = new System.Drawing.Point(3, 106);
			this.R1_2Caption.Name = "R1_2Caption";
			this.R1_2Caption.Size = new System.Drawing.Size(82, 13);
			this.R1_2Caption.TabIndex = 16;
			this.R1_2Caption.Text = "Free from Damp";
			this.R1_2Caption.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
			// 
			// R1_1Override
			// 
			this.R1_1Override.AutoCheck = false;
			this.R1_1Override.AutoSize = true;
			this.R1_1Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R1_1Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_1Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R1_1Override.Location = new System.Drawing.Point(531, 83);
			this.R1_1Override.Name = "R1_1Override";
			this.R1_1Override.ReadOnly = true;
			this.R1_1Override.Size = new System.Drawing.Size(53, 14);
			this.R1_1Override.TabIndex = 12;
			this.R1_1Override.UseVisualStyleBackColor = true;
			this.R1_1Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
			// 
			// labelStateOfRepaorRequirement
			// 
			this.labelStateOfRepaorRequirement.AutoSize = true;
			this.labelStateOfRepaorRequirement.Location = new System.Drawing.Point(2, 18);
			this.labelStateOfRepaorRequirement.Margin = new System.Windows.Forms.Padding(2);
			this.labelStateOfRepaorRequirement.Name = "labelStateOfRepaorRequirement";
			this.labelStateOfRepaorRequirement.Size = new System.Drawing.Size(67, 13);
			this.labelStateOfRepaorRequirement.TabIndex = 2;
			this.labelStateOfRepaorRequirement.Text = "Requirement";
			// 
			// labelStateOfRepairCompliant
			// 
			this.labelStateOfRepairCompliant.AccessibleDescription = "";
			this.labelStateOfRepairCompliant.AccessibleName = "";
			this.labelStateOfRepairCompliant.AutoSize = true;
			this.labelStateOfRepairCompliant.ForeColor = System.Drawing.Color.Green;
			this.labelStateOfRepairCompliant.Location = new System.Drawing.Point(355, 16);
			this.labelStateOfRepairCompliant.Name = "labelStateOfRepairCompliant";
			this.labelStateOfRepairCompliant.Size = new System.Drawing.Size(53, 13);
			this.labelStateOfRepairCompliant.TabIndex = 5;
			this.labelStateOfRepairCompliant.Text = "Compliant";
			this.labelStateOfRepairCompliant.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelStateOfRepairExpenditureRequried
			// 
			this.labelStateOfRepairExpenditureRequried.AutoSize = true;
			this.labelStateOfRepairExpenditureRequried.Location = new System.Drawing.Point(443, 16);
			this.labelStateOfRepairExpenditureRequried.Name = "labelStateOfRepairExpenditureRequried";
			this.labelStateOfRepairExpenditureRequried.Size = new System.Drawing.Size(63, 26);
			this.labelStateOfRepairExpenditureRequried.TabIndex = 6;
			this.labelStateOfRepairExpenditureRequried.Text = "Expenditure Required";
			this.labelStateOfRepairExpenditureRequried.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelStateOfRepairOverride
			// 
			this.labelStateOfRepairOverride.AutoSize = true;
			this.labelStateOfRepairOverride.Location = new System.Drawing.Point(531, 16);
			this.labelStateOfRepairOverride.Name = "labelStateOfRepairOverride";
			this.labelStateOfRepairOverride.Size = new System.Drawing.Size(47, 13);
			this.labelStateOfRepairOverride.TabIndex = 7;
			this.labelStateOfRepairOverride.Text = "Override";
			this.labelStateOfRepairOverride.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelStateOfRepairDwellingIs
			// 
			this.labelStateOfRepairDwellingIs.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.labelStateOfRepairDwellingIs.AutoSize = true;
			this.tableLayoutPanelStateOfRepair.SetColumnSpan(this.labelStateOfRepairDwellingIs, 4);
			this.labelStateOfRepairDwellingIs.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.labelStateOfRepairDwellingIs.ForeColor = System.Drawing.Color.DarkMagenta;
			this.labelStateOfRepairDwellingIs.Location = new System.Drawing.Point(3, 61);
			this.labelStateOfRepairDwellingIs.Name = "labelStateOfRepairDwellingIs";
			this.labelStateOfRepairDwellingIs.Size = new System.Drawing.Size(58, 13);
			this.labelStateOfRepairDwellingIs.TabIndex = 8;
			this.labelStateOfRepairDwellingIs.Text = "Dwelling Is";
			this.labelStateOfRepairDwellingIs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// R1_1Caption
			// 
			this.R1_1Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R1_1Caption.AutoSize = true;
			this.R1_1Caption.ForeColor = System.Drawing.Color.Red;
			this.R1_1Caption.Location = new System.Drawing.Point(3, 80);
			this.R1_1Caption.Name = "R1_1Caption";
			this.R1_1Caption.Size = new System.Drawing.Size(92, 13);
			this.R1_1Caption.TabIndex = 9;
			this.R1_1Caption.Text = "Structurally Stable";
			this.R1_1Caption.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
			// 
			// R1_1Cost
			// 
			this.R1_1Cost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R1_1Cost.BackColor = System.Drawing.Color.White;
			this.R1_1Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_1Cost.Location = new System.Drawing.Point(443, 77);
			this.R1_1Cost.Name = "R1_1Cost";
			this.R1_1Cost.ReadOnly = true;
			this.R1_1Cost.ShortcutsEnabled = false;
			this.R1_1Cost.Size = new System.Drawing.Size(82, 20);
			this.R1_1Cost.TabIndex = 13;
			this.R1_1Cost.Tag = "R1_1";
			this.R1_1Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R1_1Class
			// 
			this.R1_1Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R1_1Class.BackColor = System.Drawing.Color.White;
			this.R1_1Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_1Class.Location = new System.Drawing.Point(355, 77);
			this.R1_1Class.Name = "R1_1Class";
			this.R1_1Class.ReadOnly = true;
			this.R1_1Class.ShortcutsEnabled = false;
			this.R1_1Class.Size = new System.Drawing.Size(82, 20);
			this.R1_1Class.TabIndex = 94;
			this.R1_1Class.Tag = "R1_1";
			this.R1_1Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R1_2Class
			// 
			this.R1_2Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R1_2Class.BackColor = System.Drawing.Color.White;
			this.R1_2Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_2Class.Location = new System.Drawing.Point(355, 103);
			this.R1_2Class.Name = "R1_2Class";
			this.R1_2Class.ReadOnly = true;
			this.R1_2Class.ShortcutsEnabled = false;
			this.R1_2Class.Size = new System.Drawing.Size(82, 20);
			this.R1_2Class.TabIndex = 95;
			this.R1_2Class.Tag = "R1_1";
			this.R1_2Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R1_3Class
			// 
			this.R1_3Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R1_3Class.BackColor = System.Drawing.Color.White;
			this.R1_3Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_3Class.Location = new System.Drawing.Point(355, 129);
			this.R1_3Class.Name = "R1_3Class";
			this.R1_3Class.ReadOnly = true;
			this.R1_3Class.ShortcutsEnabled = false;
			this.R1_3Class.Size = new System.Drawing.Size(82, 20);
			this.R1_3Class.TabIndex = 93;
			this.R1_3Class.Tag = "R1_1";
			this.R1_3Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R1_4Class
			// 
			this.R1_4Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R1_4Class.BackColor = System.Drawing.Color.White;
			this.R1_4Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_4Class.ForeColor = System.Drawing.Color.DarkGray;
			this.R1_4Class.Location = new System.Drawing.Point(355, 168);
			this.R1_4Class.Name = "R1_4Class";
			this.R1_4Class.ReadOnly = true;
			this.R1_4Class.ShortcutsEnabled = false;
			this.R1_4Class.Size = new System.Drawing.Size(82, 20);
			this.R1_4Class.TabIndex = 92;
			this.R1_4Class.Tag = "R1_1";
			this.R1_4Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R1_5Class
			// 
			this.R1_5Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R1_5Class.BackColor = System.Drawing.Color.White;
			this.R1_5Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_5Class.ForeColor = System.Drawing.Color.DarkGray;
			this.R1_5Class.Location = new System.Drawing.Point(355, 194);
			this.R1_5Class.Name = "R1_5Class";
			this.R1_5Class.ReadOnly = true;
			this.R1_5Class.ShortcutsEnabled = false;
			this.R1_5Class.Size = new System.Drawing.Size(82, 20);
			this.R1_5Class.TabIndex = 98;
			this.R1_5Class.Tag = "R1_1";
			this.R1_5Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R1_6Class
			// 
			this.R1_6Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R1_6Class.BackColor = System.Drawing.Color.White;
			this.R1_6Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_6Class.ForeColor = System.Drawing.Color.DarkGray;
			this.R1_6Class.Location = new System.Drawing.Point(355, 220);
			this.R1_6Class.Name = "R1_6Class";
			this.R1_6Class.ReadOnly = true;
			this.R1_6Class.ShortcutsEnabled = false;
			this.R1_6Class.Size = new System.Drawing.Size(82, 20);
			this.R1_6Class.TabIndex = 99;
			this.R1_6Class.Tag = "R1_1";
			this.R1_6Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R1_7Class
			// 
			this.R1_7Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R1_7Class.BackColor = System.Drawing.Color.White;
			this.R1_7Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_7Class.ForeColor = System.Drawing.Color.DarkGray;
			this.R1_7Class.Location = new System.Drawing.Point(355, 246);
			this.R1_7Class.Name = "R1_7Class";
			this.R1_7Class.ReadOnly = true;
			this.R1_7Class.ShortcutsEnabled = false;
			this.R1_7Class.Size = new System.Drawing.Size(82, 20);
			this.R1_7Class.TabIndex = 97;
			this.R1_7Class.Tag = "R1_1";
			this.R1_7Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R1_8Class
			// 
			this.R1_8Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R1_8Class.BackColor = System.Drawing.Color.White;
			this.R1_8Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_8Class.ForeColor = System.Drawing.Color.DarkGray;
			this.R1_8Class.Location = new System.Drawing.Point(355, 272);
			this.R1_8Class.Name = "R1_8Class";
			this.R1_8Class.ReadOnly = true;
			this.R1_8Class.ShortcutsEnabled = false;
			this.R1_8Class.Size = new System.Drawing.Size(82, 20);
			this.R1_8Class.TabIndex = 96;
			this.R1_8Class.Tag = "R1_1";
			this.R1_8Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R1_9Class
			// 
			this.R1_9Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R1_9Class.BackColor = System.Drawing.Color.White;
			this.R1_9Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_9Class.ForeColor = System.Drawing.Color.DarkGray;
			this.R1_9Class.Location = new System.Drawing.Point(355, 298);
			this.R1_9Class.Name = "R1_9Class";
			this.R1_9Class.ReadOnly = true;
			this.R1_9Class.ShortcutsEnabled = false;
			this.R1_9Class.Size = new System.Drawing.Size(82, 20);
			this.R1_9Class.TabIndex = 100;
			this.R1_9Class.Tag = "R1_1";
			this.R1_9Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R1_10Class
			// 
			this.R1_10Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R1_10Class.BackColor = System.Drawing.Color.White;
			this.R1_10Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R1_10Class.ForeColor = System.Drawing.Color.DarkGray;
			this.R1_10Class.Location = new System.Drawing.Point(355, 337);
			this.R1_10Class.Name = "R1_10Class";
			this.R1_10Class.ReadOnly = true;
			this.R1_10Class.ShortcutsEnabled = false;
			this.R1_10Class.Size = new System.Drawing.Size(82, 20);
			this.R1_10Class.TabIndex = 101;
			this.R1_10Class.Tag = "R1_1";
			this.R1_10Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// tabPageSafety_Security
			// 
			this.tabPageSafety_Security.BackColor = System.Drawing.SystemColors.ControlLight;
			this.tabPageSafety_Security.Controls.Add(this.ReportType1Prompt);
			this.tabPageSafety_Security.Controls.Add(this.tableLayoutPanelSafety_Security);
			this.tabPageSafety_Security.Location = new System.Drawing.Point(4, 22);
			this.tabPageSafety_Security.Name = "tabPageSafety_Security";
			this.tabPageSafety_Security.Size = new System.Drawing.Size(603, 485);
			this.tabPageSafety_Security.TabIndex = 0;
			this.tabPageSafety_Security.Text = "Safety/Security";
			// 
			// ReportType1Prompt
			// 
			this.ReportType1Prompt.AutoSize = true;
			this.ReportType1Prompt.ForeColor = Color.FromArgb(0, 0, 192);
			this.ReportType1Prompt.Location = new System.Drawing.Point(10, 17);
			this.ReportType1Prompt.Margin = new System.Windows.Forms.Padding(2);
			this.ReportType1Prompt.Name = "ReportType1Prompt";
			this.ReportType1Prompt.Size = new System.Drawing.Size(212, 13);
			this.ReportType1Prompt.TabIndex = 12;
			this.ReportType1Prompt.Text = "Criteria 2 : The Dwelling is Safe and Secure";
			this.ReportType1Prompt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// tableLayoutPanelSafety_Security
			// 
			this.tableLayoutPanelSafety_Security.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.tableLayoutPanelSafety_Security.ColumnCount = 4;
			this.tableLayoutPanelSafety_Security.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60F));
			this.tableLayoutPanelSafety_Security.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15F));
			this.tableLayoutPanelSafety_Security.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15F));
			this.tableLayoutPanelSafety_Security.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10F));
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_7aOverride, 3, 13);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_6Class, 1, 11);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_5Class, 1, 10);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_4Class, 1, 9);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_3Class, 1, 8);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_2Class, 1, 7);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_1Class, 1, 5);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.dottedLine20, 0, 3);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.dottedLine19, 0, 1);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_12Cost, 2, 19);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_11Cost, 2, 18);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_12Override, 3, 19);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_11Override, 3, 18);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_12Caption, 0, 19);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_11Caption, 0, 18);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_10Caption, 0, 17);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.labelSafety_SecurityFireEscape, 0, 14);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_8Caption, 0, 15);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_9Caption, 0, 16);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_7Caption, 0, 12);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_6Caption, 0, 11);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_10Cost, 2, 17);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_8Cost, 2, 15);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_9Cost, 2, 16);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_7Cost, 2, 12);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_6Cost, 2, 11);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_10Override, 3, 17);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_8Override, 3, 15);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_9Override, 3, 16);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_7Override, 3, 12);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_6Override, 3, 11);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_5Cost, 2, 10);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_5Override, 3, 10);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_5Caption, 0, 10);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_4Override, 3, 9);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_4Cost, 2, 9);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_4Caption, 0, 9);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.labelSafety_SecurityKitchens, 0, 6);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_2Override, 3, 7);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_2Cost, 2, 7);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_2Caption, 0, 7);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_3Override, 3, 8);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_3Cost, 2, 8);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_3Caption, 0, 8);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_1Override, 3, 5);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.label14, 0, 2);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.label15, 1, 2);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.label16, 2, 2);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.label17, 3, 2);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.labelSafety_SecurityStairsAndLandings, 0, 4);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_1Caption, 0, 5);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_1Cost, 2, 5);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_7Class, 1, 12);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_8Class, 1, 15);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_9Class, 1, 16);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_10Class, 1, 17);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_11Class, 1, 18);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_12Class, 1, 19);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_7aCaption, 0, 13);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_7aClass, 1, 13);
			this.tableLayoutPanelSafety_Security.Controls.Add(this.R2_7aCost, 2, 13);
			this.tableLayoutPanelSafety_Security.Location = new System.Drawing.Point(10, 37);
			this.tableLayoutPanelSafety_Security.Name = "tableLayoutPanelSafety_Security";
			this.tableLayoutPanelSafety_Security.RowCount = 21;
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16F));
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29F));
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16F));
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.tableLayoutPanelSafety_Security.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.tableLayoutPanelSafety_Security.Size = new System.Drawing.Size(587, 445);
			this.tableLayoutPanelSafety_Security.TabIndex = 11;
			this.tableLayoutPanelSafety_Security.TabStop = true;
			// 
			// R2_7aOverride
			// 
			this.R2_7aOverride.AutoCheck = false;
			this.R2_7aOverride.AutoSize = true;
			this.R2_7aOverride.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R2_7aOverride.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_7aOverride.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_7aOverride.Location = new System.Drawing.Point(531, 278);
			this.R2_7aOverride.Name = "R2_7aOverride";
			this.R2_7aOverride.ReadOnly = true;
			this.R2_7aOverride.Size = new System.Drawing.Size(53, 14);
			this.R2_7aOverride.TabIndex = 37;
			this.R2_7aOverride.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			this.R2_7aOverride.ThreeState = true;
			this.R2_7aOverride.UseVisualStyleBackColor = true;
			// 
			// R2_6Class
			// 
			this.R2_6Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R2_6Class.BackColor = System.Drawing.Color.White;
			this.R2_6Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_6Class.Location = new System.Drawing.Point(355, 220);
			this.R2_6Class.Name = "R2_6Class";
			this.R2_6Class.ReadOnly = true;
			this.R2_6Class.ShortcutsEnabled = false;
			this.R2_6Class.Size = new System.Drawing.Size(82, 20);
			this.R2_6Class.TabIndex = 103;
			this.R2_6Class.Tag = "R1_1";
			this.R2_6Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R2_5Class
			// 
			this.R2_5Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R2_5Class.BackColor = System.Drawing.Color.White;
			this.R2_5Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_5Class.Location = new System.Drawing.Point(355, 194);
			this.R2_5Class.Name = "R2_5Class";
			this.R2_5Class.ReadOnly = true;
			this.R2_5Class.ShortcutsEnabled = false;
			this.R2_5Class.Size = new System.Drawing.Size(82, 20);
			this.R2_5Class.TabIndex = 102;
			this.R2_5Class.Tag = "R1_1";
			this.R2_5Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R2_4Class
			// 
			this.R2_4Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R2_4Class.BackColor = System.Drawing.Color.White;
			this.R2_4Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_4Class.Location = new System.Drawing.Point(355, 168);
			this.R2_4Class.Name = "R2_4Class";
			this.R2_4Class.ReadOnly = true;
			this.R2_4Class.ShortcutsEnabled = false;
			this.R2_4Class.Size = new System.Drawing.Size(82, 20);
			this.R2_4Class.TabIndex = 101;
			this.R2_4Class.Tag = "R1_1";
			this.R2_4Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R2_3Class
			// 
			this.R2_3Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R2_3Class.BackColor = System.Drawing.Color.White;
			this.R2_3Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_3Class.Location = new System.Drawing.Point(355, 142);
			this.R2_3Class.Name = "R2_3Class";
			this.R2_3Class.ReadOnly = true;
			this.R2_3Class.ShortcutsEnabled = false;
			this.R2_3Class.Size = new System.Drawing.Size(82, 20);
			this.R2_3Class.TabIndex = 100;
			this.R2_3Class.Tag = "R1_1";
			this.R2_3Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R2_2Class
			// 
			this.R2_2Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R2_2Class.BackColor = System.Drawing.Color.White;
			this.R2_2Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_2Class.Location = new System.Drawing.Point(355, 116);
			this.R2_2Class.Name = "R2_2Class";
			this.R2_2Class.ReadOnly = true;
			this.R2_2Class.ShortcutsEnabled = false;
			this.R2_2Class.Size = new System.Drawing.Size(82, 20);
			this.R2_2Class.TabIndex = 99;
			this.R2_2Class.Tag = "R1_1";
			this.R2_2Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// R2_1Class
			// 
			this.R2_1Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R2_1Class.BackColor = System.Drawing.Color.White;
			this.R2_1Class.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_1Class.Location = new System.Drawing.Point(355, 77);
			this.R2_1Class.Name = "R2_1Class";
			this.R2_1Class.ReadOnly = true;
			this.R2_1Class.ShortcutsEnabled = false;
			this.R2_1Class.Size = new System.Drawing.Size(82, 20);
			this.R2_1Class.TabIndex = 95;
			this.R2_1Class.Tag = "R1_1";
			this.R2_1Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			// 
			// dottedLine20
			// 
			this.dottedLine20.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.dottedLine20.BackColor = System.Drawing.Color.Transparent;
			this.tableLayoutPanelSafety_Security.SetColumnSpan(this.dottedLine20, 4);
			this.dottedLine20.LineColour = System.Drawing.Color.Gray;
			this.dottedLine20.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
			this.dottedLine20.LineThickness = 1F;
			this.dottedLine20.Location = new System.Drawing.Point(3, 48);
			this.dottedLine20.Name = "dottedLine20";
			this.dottedLine20.Size = new System.Drawing.Size(581, 10);
			this.dottedLine20.TabIndex = 90;
			// 
			// dottedLine19
			// 
			this.dottedLine19.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.dottedLine19.BackColor = System.Drawing.Color.Transparent;
			this.tableLayoutPanelSafety_Security.SetColumnSpan(this.dottedLine19, 4);
			this.dottedLine19.LineColour = System.Drawing.Color.Gray;
			this.dottedLine19.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
			this.dottedLine19.LineThickness = 1F;
			this.dottedLine19.Location = new System.Drawing.Point(3, 3);
			this.dottedLine19.Name = "dottedLine19";
			this.dottedLine19.Size = new System.Drawing.Size(581, 10);
			this.dottedLine19.TabIndex = 89;
			// 
			// R2_12Cost
			// 
			this.R2_12Cost.BackColor = System.Drawing.Color.White;
			this.R2_12Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_12Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_12Cost.Location = new System.Drawing.Point(443, 415);
			this.R2_12Cost.Name = "R2_12Cost";
			this.R2_12Cost.ReadOnly = true;
			this.R2_12Cost.ShortcutsEnabled = false;
			this.R2_12Cost.Size = new System.Drawing.Size(82, 20);
			this.R2_12Cost.TabIndex = 75;
			this.R2_12Cost.Tag = "R2_12";
			this.R2_12Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R2_12Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R2_12Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R2_11Cost
			// 
			this.R2_11Cost.BackColor = System.Drawing.Color.White;
			this.R2_11Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_11Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_11Cost.Location = new System.Drawing.Point(443, 389);
			this.R2_11Cost.Name = "R2_11Cost";
			this.R2_11Cost.ReadOnly = true;
			this.R2_11Cost.ShortcutsEnabled = false;
			this.R2_11Cost.Size = new System.Drawing.Size(82, 20);
			this.R2_11Cost.TabIndex = 74;
			this.R2_11Cost.Tag = "R2_11";
			this.R2_11Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R2_11Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R2_11Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R2_12Override
			// 
			this.R2_12Override.AutoCheck = false;
			this.R2_12Override.AutoSize = true;
			this.R2_12Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R2_12Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_12Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_12Override.Location = new System.Drawing.Point(531, 421);
			this.R2_12Override.Name = "R2_12Override";
			this.R2_12Override.ReadOnly = true;
			this.R2_12Override.Size = new System.Drawing.Size(53, 14);
			this.R2_12Override.TabIndex = 73;
			this.R2_12Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			this.R2_12Override.ThreeState = true;
			this.R2_12Override.UseVisualStyleBackColor = true;
			// 
			// R2_11Override
			// 
			this.R2_11Override.AutoCheck = false;
			this.R2_11Override.AutoSize = true;
			this.R2_11Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R2_11Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_11Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_11Override.Location = new System.Drawing.Point(531, 395);
			this.R2_11Override.Name = "R2_11Override";
			this.R2_11Override.ReadOnly = true;
			this.R2_11Override.Size = new System.Drawing.Size(53, 14);
			this.R2_11Override.TabIndex = 72;
			this.R2_11Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			this.R2_11Override.ThreeState = true;
			this.R2_11Override.UseVisualStyleBackColor = true;
			// 
			// R2_12Caption
			// 
			this.R2_12Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R2_12Caption.AutoSize = true;
			this.R2_12Caption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.R2_12Caption.Location = new System.Drawing.Point(3, 412);
			this.R2_12Caption.Name = "R2_12Caption";
			this.R2_12Caption.Size = new System.Drawing.Size(335, 26);
			this.R2_12Caption.TabIndex = 69;
			this.R2_12Caption.Text = "Are there Window Locks without Automatic Locking Action in Rooms used for Sleeping?";
			this.R2_12Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// R2_11Caption
			// 
			this.R2_11Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R2_11Caption.AutoSize = true;
			this.R2_11Caption.ForeColor = System.Drawing.Color.Red;
			this.R2_11Caption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.R2_11Caption.Location = new System.Drawing.Point(3, 392);
			this.R2_11Caption.Name = "R2_11Caption";
			this.R2_11Caption.Size = new System.Drawing.Size(234, 13);
			this.R2_11Caption.TabIndex = 68;
			this.R2_11Caption.Text = "Mains Powered Smoke Detectors on Each Floor";
			this.R2_11Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// R2_10Caption
			// 
			this.R2_10Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R2_10Caption.AutoSize = true;
			this.R2_10Caption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.R2_10Caption.Location = new System.Drawing.Point(3, 360);
			this.R2_10Caption.Name = "R2_10Caption";
			this.R2_10Caption.Size = new System.Drawing.Size(344, 26);
			this.R2_10Caption.TabIndex = 66;
			this.R2_10Caption.Text = "Do Rooms used for Sleeping have Escape Routes not passing through Another Room?";
			this.R2_10Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// labelSafety_SecurityFireEscape
			// 
			this.labelSafety_SecurityFireEscape.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.labelSafety_SecurityFireEscape.AutoSize = true;
			this.labelSafety_SecurityFireEscape.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.labelSafety_SecurityFireEscape.ForeColor = System.Drawing.Color.DarkMagenta;
			this.labelSafety_SecurityFireEscape.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.labelSafety_SecurityFireEscape.Location = new System.Drawing.Point(3, 295);
			this.labelSafety_SecurityFireEscape.Name = "labelSafety_SecurityFireEscape";
			this.labelSafety_SecurityFireEscape.Size = new System.Drawing.Size(63, 13);
			this.labelSafety_SecurityFireEscape.TabIndex = 65;
			this.labelSafety_SecurityFireEscape.Text = "Fire Escape";
			this.labelSafety_SecurityFireEscape.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// R2_8Caption
			// 
			this.R2_8Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R2_8Caption.AutoSize = true;
			this.R2_8Caption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.R2_8Caption.Location = new System.Drawing.Point(3, 314);
			this.R2_8Caption.Name = "R2_8Caption";
			this.R2_8Caption.Size = new System.Drawing.Size(193, 13);
			this.R2_8Caption.TabIndex = 60;
			this.R2_8Caption.Text = "External Fire Escape (where applicable)";
			this.R2_8Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// R2_9Caption
			// 
			this.R2_9Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R2_9Caption.AutoSize = true;
			this.R2_9Caption.ForeColor = System.Drawing.Color.Red;
			this.R2_9Caption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.R2_9Caption.Location = new System.Drawing.Point(3, 340);
			this.R2_9Caption.Name = "R2_9Caption";
			this.R2_9Caption.Size = new System.Drawing.Size(265, 13);
			this.R2_9Caption.TabIndex = 59;
			this.R2_9Caption.Text = "Adequate Fire Alarm and Equipment (where applicable)";
			this.R2_9Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// R2_7Caption
			// 
			this.R2_7Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R2_7Caption.AutoSize = true;
			this.R2_7Caption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.R2_7Caption.Location = new System.Drawing.Point(3, 249);
			this.R2_7Caption.Name = "R2_7Caption";
			this.R2_7Caption.Size = new System.Drawing.Size(269, 13);
			this.R2_7Caption.TabIndex = 58;
			this.R2_7Caption.Text = "Is the Flooring in the Kitchen Safe and Suitable for use?";
			this.R2_7Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// R2_6Caption
			// 
			this.R2_6Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R2_6Caption.AutoSize = true;
			this.R2_6Caption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.R2_6Caption.Location = new System.Drawing.Point(3, 223);
			this.R2_6Caption.Name = "R2_6Caption";
			this.R2_6Caption.Size = new System.Drawing.Size(240, 13);
			this.R2_6Caption.TabIndex = 57;
			this.R2_6Caption.Text = "Numbers of Convenient Power Sockets Sufficient";
			this.R2_6Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// R2_10Cost
			// 
			this.R2_10Cost.BackColor = System.Drawing.Color.White;
			this.R2_10Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_10Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_10Cost.Location = new System.Drawing.Point(443, 363);
			this.R2_10Cost.Name = "R2_10Cost";
			this.R2_10Cost.ReadOnly = true;
			this.R2_10Cost.ShortcutsEnabled = false;
			this.R2_10Cost.Size = new System.Drawing.Size(82, 20);
			this.R2_10Cost.TabIndex = 55;
			this.R2_10Cost.Tag = "R2_10";
			this.R2_10Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R2_10Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R2_10Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R2_8Cost
			// 
			this.R2_8Cost.BackColor = System.Drawing.Color.White;
			this.R2_8Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_8Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_8Cost.Location = new System.Drawing.Point(443, 311);
			this.R2_8Cost.Name = "R2_8Cost";
			this.R2_8Cost.ReadOnly = true;
			this.R2_8Cost.ShortcutsEnabled = false;
			this.R2_8Cost.Size = new System.Drawing.Size(82, 20);
			this.R2_8Cost.TabIndex = 52;
			this.R2_8Cost.Tag = "R2_8";
			this.R2_8Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R2_8Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R2_8Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R2_9Cost
			// 
			this.R2_9Cost.BackColor = System.Drawing.Color.White;
			this.R2_9Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_9Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_9Cost.Location = new System.Drawing.Point(443, 337);
			this.R2_9Cost.Name = "R2_9Cost";
			this.R2_9Cost.ReadOnly = true;
			this.R2_9Cost.ShortcutsEnabled = false;
			this.R2_9Cost.Size = new System.Drawing.Size(82, 20);
			this.R2_9Cost.TabIndex = 51;
			this.R2_9Cost.Tag = "R2_9";
			this.R2_9Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R2_9Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R2_9Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R2_7Cost
			// 
			this.R2_7Cost.BackColor = System.Drawing.Color.White;
			this.R2_7Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_7Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_7Cost.Location = new System.Drawing.Point(443, 246);
			this.R2_7Cost.Name = "R2_7Cost";
			this.R2_7Cost.ReadOnly = true;
			this.R2_7Cost.ShortcutsEnabled = false;
			this.R2_7Cost.Size = new System.Drawing.Size(82, 20);
			this.R2_7Cost.TabIndex = 50;
			this.R2_7Cost.Tag = "R2_7";
			this.R2_7Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R2_7Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R2_7Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R2_6Cost
			// 
			this.R2_6Cost.BackColor = System.Drawing.Color.White;
			this.R2_6Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_6Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_6Cost.Location = new System.Drawing.Point(443, 220);
			this.R2_6Cost.Name = "R2_6Cost";
			this.R2_6Cost.ReadOnly = true;
			this.R2_6Cost.ShortcutsEnabled = false;
			this.R2_6Cost.Size = new System.Drawing.Size(82, 20);
			this.R2_6Cost.TabIndex = 49;
			this.R2_6Cost.Tag = "R2_6";
			this.R2_6Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R2_6Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R2_6Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R2_10Override
			// 
			this.R2_10Override.AutoCheck = false;
			this.R2_10Override.AutoSize = true;
			this.R2_10Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R2_10Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_10Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_10Override.Location = new System.Drawing.Point(531, 369);
			this.R2_10Override.Name = "R2_10Override";
			this.R2_10Override.ReadOnly = true;
			this.R2_10Override.Size = new System.Drawing.Size(53, 14);
			this.R2_10Override.TabIndex = 46;
			this.R2_10Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			this.R2_10Override.ThreeState = true;
			this.R2_10Override.UseVisualStyleBackColor = true;
			// 
			// R2_8Override
			// 
			this.R2_8Override.AutoCheck = false;
			this.R2_8Override.AutoSize = true;
			this.R2_8Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R2_8Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_8Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_8Override.Location = new System.Drawing.Point(531, 317);
			this.R2_8Override.Name = "R2_8Override";
			this.R2_8Override.ReadOnly = true;
			this.R2_8Override.Size = new System.Drawing.Size(53, 14);
			this.R2_8Override.TabIndex = 40;
			this.R2_8Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			this.R2_8Override.ThreeState = true;
			this.R2_8Override.UseVisualStyleBackColor = true;
			// 
			// R2_9Override
			// 
			this.R2_9Override.AutoCheck = false;
			this.R2_9Override.AutoSize = true;
			this.R2_9Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R2_9Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_9Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_9Override.Location = new System.Drawing.Point(531, 343);
			this.R2_9Override.Name = "R2_9Override";
			this.R2_9Override.ReadOnly = true;
			this.R2_9Override.Size = new System.Drawing.Size(53, 14);
			this.R2_9Override.TabIndex = 38;
			this.R2_9Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			this.R2_9Override.ThreeState = true;
			this.R2_9Override.UseVisualStyleBackColor = true;
			// 
			// R2_7Override
			// 
			this.R2_7Override.AutoCheck = false;
			this.R2_7Override.AutoSize = true;
			this.R2_7Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R2_7Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_7Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_7Override.Location = new System.Drawing.Point(531, 252);
			this.R2_7Override.Name = "R2_7Override";
			this.R2_7Override.ReadOnly = true;
			this.R2_7Override.Size = new System.Drawing.Size(53, 14);
			this.R2_7Override.TabIndex = 36;
			this.R2_7Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			this.R2_7Override.ThreeState = true;
			this.R2_7Override.UseVisualStyleBackColor = true;
			// 
			// R2_6Override
			// 
			this.R2_6Override.AutoCheck = false;
			this.R2_6Override.AutoSize = true;
			this.R2_6Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R2_6Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_6Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_6Override.Location = new System.Drawing.Point(531, 226);
			this.R2_6Override.Name = "R2_6Override";
			this.R2_6Override.ReadOnly = true;
			this.R2_6Override.Size = new System.Drawing.Size(53, 14);
			this.R2_6Override.TabIndex = 34;
			this.R2_6Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			this.R2_6Override.ThreeState = true;
			this.R2_6Override.UseVisualStyleBackColor = true;
			// 
			// R2_5Cost
			// 
			this.R2_5Cost.BackColor = System.Drawing.Color.White;
			this.R2_5Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_5Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_5Cost.Location = new System.Drawing.Point(443, 194);
			this.R2_5Cost.Name = "R2_5Cost";
			this.R2_5Cost.ReadOnly = true;
			this.R2_5Cost.ShortcutsEnabled = false;
			this.R2_5Cost.Size = new System.Drawing.Size(82, 20);
			this.R2_5Cost.TabIndex = 32;
			this.R2_5Cost.Tag = "R2_5";
			this.R2_5Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R2_5Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R2_5Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R2_5Override
			// 
			this.R2_5Override.AutoCheck = false;
			this.R2_5Override.AutoSize = true;
			this.R2_5Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R2_5Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_5Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_5Override.Location = new System.Drawing.Point(531, 200);
			this.R2_5Override.Name = "R2_5Override";
			this.R2_5Override.ReadOnly = true;
			this.R2_5Override.Size = new System.Drawing.Size(53, 14);
			this.R2_5Override.TabIndex = 31;
			this.R2_5Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			this.R2_5Override.ThreeState = true;
			this.R2_5Override.UseVisualStyleBackColor = true;
			// 
			// R2_5Caption
			// 
			this.R2_5Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R2_5Caption.AutoSize = true;
			this.R2_5Caption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.R2_5Caption.Location = new System.Drawing.Point(3, 197);
			this.R2_5Caption.Name = "R2_5Caption";
			this.R2_5Caption.Size = new System.Drawing.Size(220, 13);
			this.R2_5Caption.TabIndex = 29;
			this.R2_5Caption.Text = "Cupboard Storage Adequate and Convenient";
			this.R2_5Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// R2_4Override
			// 
			this.R2_4Override.AutoCheck = false;
			this.R2_4Override.AutoSize = true;
			this.R2_4Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R2_4Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_4Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_4Override.Location = new System.Drawing.Point(531, 174);
			this.R2_4Override.Name = "R2_4Override";
			this.R2_4Override.ReadOnly = true;
			this.R2_4Override.Size = new System.Drawing.Size(53, 14);
			this.R2_4Override.TabIndex = 28;
			this.R2_4Override.UseVisualStyleBackColor = true;
			// 
			// R2_4Cost
			// 
			this.R2_4Cost.BackColor = System.Drawing.Color.White;
			this.R2_4Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_4Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_4Cost.Location = new System.Drawing.Point(443, 168);
			this.R2_4Cost.Name = "R2_4Cost";
			this.R2_4Cost.ReadOnly = true;
			this.R2_4Cost.ShortcutsEnabled = false;
			this.R2_4Cost.Size = new System.Drawing.Size(82, 20);
			this.R2_4Cost.TabIndex = 27;
			this.R2_4Cost.Tag = "R2_4";
			this.R2_4Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R2_4Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R2_4Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R2_4Caption
			// 
			this.R2_4Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R2_4Caption.AutoSize = true;
			this.R2_4Caption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.R2_4Caption.Location = new System.Drawing.Point(3, 171);
			this.R2_4Caption.Name = "R2_4Caption";
			this.R2_4Caption.Size = new System.Drawing.Size(244, 13);
			this.R2_4Caption.TabIndex = 25;
			this.R2_4Caption.Text = "Work Surface Sufficient for Safe Food Preparation";
			this.R2_4Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// labelSafety_SecurityKitchens
			// 
			this.labelSafety_SecurityKitchens.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.labelSafety_SecurityKitchens.AutoSize = true;
			this.labelSafety_SecurityKitchens.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.labelSafety_SecurityKitchens.ForeColor = System.Drawing.Color.DarkMagenta;
			this.labelSafety_SecurityKitchens.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.labelSafety_SecurityKitchens.Location = new System.Drawing.Point(3, 100);
			this.labelSafety_SecurityKitchens.Name = "labelSafety_SecurityKitchens";
			this.labelSafety_SecurityKitchens.Size = new System.Drawing.Size(48, 13);
			this.labelSafety_SecurityKitchens.TabIndex = 24;
			this.labelSafety_SecurityKitchens.Text = "Kitchens";
			this.labelSafety_SecurityKitchens.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// R2_2Override
			// 
			this.R2_2Override.AutoCheck = false;
			this.R2_2Override.AutoSize = true;
			this.R2_2Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R2_2Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_2Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_2Override.Location = new System.Drawing.Point(531, 122);
			this.R2_2Override.Name = "R2_2Override";
			this.R2_2Override.ReadOnly = true;
			this.R2_2Override.Size = new System.Drawing.Size(53, 14);
			this.R2_2Override.TabIndex = 23;
			this.R2_2Override.UseVisualStyleBackColor = true;
			// 
			// R2_2Cost
			// 
			this.R2_2Cost.BackColor = System.Drawing.Color.White;
			this.R2_2Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_2Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_2Cost.Location = new System.Drawing.Point(443, 116);
			this.R2_2Cost.Name = "R2_2Cost";
			this.R2_2Cost.ReadOnly = true;
			this.R2_2Cost.ShortcutsEnabled = false;
			this.R2_2Cost.Size = new System.Drawing.Size(82, 20);
			this.R2_2Cost.TabIndex = 22;
			this.R2_2Cost.Tag = "R2_2";
			this.R2_2Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R2_2Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R2_2Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R2_2Caption
			// 
			this.R2_2Caption.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.R2_2Caption.AutoSize = true;
			this.R2_2Caption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.R2_2Caption.Location = new System.Drawing.Point(3, 119);
			this.R2_2Caption.Name = "R2_2Caption";
			this.R2_2Caption.Size = new System.Drawing.Size(346, 13);
			this.R2_2Caption.TabIndex = 20;
			this.R2_2Caption.Text = "Adequate Space for Cooker, Refrigerator and Washing Machine";
			// 
			// R2_3Override
			// 
			this.R2_3Override.AutoCheck = false;
			this.R2_3Override.AutoSize = true;
			this.R2_3Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.R2_3Override.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_3Override.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_3Override.Location = new System.Drawing.Point(531, 148);
			this.R2_3Override.Name = "R2_3Override";
			this.R2_3Override.ReadOnly = true;
			this.R2_3Override.Size = new System.Drawing.Size(53, 14);
			this.R2_3Override.TabIndex = 19;
			this.R2_3Override.UseVisualStyleBackColor = true;
			// 
			// R2_3Cost
			// 
			this.R2_3Cost.BackColor = System.Drawing.Color.White;
			this.R2_3Cost.ContextMenuStrip = this.contextMenuStripWHQS;
			this.R2_3Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.R2_3Cost.Location = new System.Drawing.Point(443, 142);
			this.R2_3Cost.Name = "R2_3Cost";
			this.R2_3Cost.ReadOnly = true;
			this.R2_3Cost.ShortcutsEnabled = false;
			this.R2_3Cost.Size = new System.Drawing.Size(82, 20);
			this.R2_3Cost.TabIndex = 18;
			this.R2_3Cost.Tag = "R2_3";
			this.R2_3Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
			this.R2_3Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
			this.R2_3Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
			// 
			// R2_3Caption
			// 
			this.R2_3Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.R2_3Caption.AutoSize = true;
		}
	}
}
