using System;
using System.Drawing;
using System.Windows.Forms;

namespace Lifespan
  {
  public partial class UserControlWHQS
    {
    private void InitializeComponentPart5()
      {
      R2_3Caption.ImageAlign = ContentAlignment.MiddleLeft;
      R2_3Caption.Location = new System.Drawing.Point(3, 145);
      R2_3Caption.Name = "R2_3Caption";
      R2_3Caption.Size = new System.Drawing.Size(266, 13);
      R2_3Caption.TabIndex = 16;
      R2_3Caption.Text = "Sufficient, Safe Clear Space in Front for the Appliances";
      // 
      // R2_1Override
      // 
      this.R2_1Override.AutoCheck = false;
      this.R2_1Override.AutoSize = true;
      this.R2_1Override.CheckAlign = ContentAlignment.MiddleCenter;
      this.R2_1Override.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_1Override.Dock = DockStyle.Bottom;
      this.R2_1Override.Location = new System.Drawing.Point(531, 83);
      this.R2_1Override.Name = "R2_1Override";
      this.R2_1Override.ReadOnly = true;
      this.R2_1Override.Size = new System.Drawing.Size(53, 14);
      this.R2_1Override.TabIndex = 12;
      this.R2_1Override.UseVisualStyleBackColor = true;
      // 
      // label14
      // 
      label14.AutoSize = true;
      label14.Location = new System.Drawing.Point(2, 18);
      label14.Margin = new Padding(2);
      label14.Name = "label14";
      label14.Size = new System.Drawing.Size(67, 13);
      label14.TabIndex = 2;
      label14.Text = "Requirement";
      // 
      // label15
      // 
      label15.AccessibleDescription = "";
      label15.AccessibleName = "";
      label15.AutoSize = true;
      label15.ForeColor = Color.Green;
      label15.Location = new System.Drawing.Point(355, 16);
      label15.Name = "label15";
      label15.Size = new System.Drawing.Size(53, 13);
      label15.TabIndex = 5;
      label15.Text = "Compliant";
      label15.TextAlign = ContentAlignment.MiddleCenter;
      // 
      // label16
      // 
      label16.AutoSize = true;
      label16.Location = new System.Drawing.Point(443, 16);
      label16.Name = "label16";
      label16.Size = new System.Drawing.Size(63, 26);
      label16.TabIndex = 6;
      label16.Text = "Expenditure Required";
      label16.TextAlign = ContentAlignment.MiddleCenter;
      // 
      // label17
      // 
      label17.AutoSize = true;
      label17.Location = new System.Drawing.Point(531, 16);
      label17.Name = "label17";
      label17.Size = new System.Drawing.Size(47, 13);
      label17.TabIndex = 7;
      label17.Text = "Override";
      label17.TextAlign = ContentAlignment.MiddleCenter;
      // 
      // labelSafety_SecurityStairsAndLandings
      // 
      this.labelSafety_SecurityStairsAndLandings.Anchor = AnchorStyles.Left;
      this.labelSafety_SecurityStairsAndLandings.AutoSize = true;
      this.tableLayoutPanelSafety_Security.SetColumnSpan(this.labelSafety_SecurityStairsAndLandings, 4);
      this.labelSafety_SecurityStairsAndLandings.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      this.labelSafety_SecurityStairsAndLandings.ForeColor = Color.DarkMagenta;
      this.labelSafety_SecurityStairsAndLandings.ImageAlign = ContentAlignment.MiddleLeft;
      this.labelSafety_SecurityStairsAndLandings.Location = new System.Drawing.Point(3, 61);
      this.labelSafety_SecurityStairsAndLandings.Name = "labelSafety_SecurityStairsAndLandings";
      this.labelSafety_SecurityStairsAndLandings.Size = new System.Drawing.Size(100, 13);
      this.labelSafety_SecurityStairsAndLandings.TabIndex = 8;
      this.labelSafety_SecurityStairsAndLandings.Text = "Stairs and Landings";
      this.labelSafety_SecurityStairsAndLandings.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // R2_1Caption
      // 
      R2_1Caption.Anchor = AnchorStyles.Left;
      R2_1Caption.AutoSize = true;
      R2_1Caption.ForeColor = Color.Red;
      R2_1Caption.ImageAlign = ContentAlignment.MiddleLeft;
      R2_1Caption.Location = new System.Drawing.Point(3, 80);
      R2_1Caption.Name = "R2_1Caption";
      R2_1Caption.Size = new System.Drawing.Size(158, 13);
      R2_1Caption.TabIndex = 9;
      R2_1Caption.Text = "Staircase and Balustrading Safe";
      R2_1Caption.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // R2_1Cost
      // 
      this.R2_1Cost.BackColor = Color.White;
      this.R2_1Cost.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_1Cost.Dock = DockStyle.Bottom;
      this.R2_1Cost.Location = new System.Drawing.Point(443, 77);
      this.R2_1Cost.Name = "R2_1Cost";
      this.R2_1Cost.ReadOnly = true;
      this.R2_1Cost.ShortcutsEnabled = false;
      this.R2_1Cost.Size = new System.Drawing.Size(82, 20);
      this.R2_1Cost.TabIndex = 13;
      this.R2_1Cost.Tag = "R2_1";
      this.R2_1Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      this.R2_1Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
      this.R2_1Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
      // 
      // R2_7Class
      // 
      this.R2_7Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_7Class.BackColor = Color.White;
      this.R2_7Class.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_7Class.Location = new System.Drawing.Point(355, 246);
      this.R2_7Class.Name = "R2_7Class";
      this.R2_7Class.ReadOnly = true;
      this.R2_7Class.ShortcutsEnabled = false;
      this.R2_7Class.Size = new System.Drawing.Size(82, 20);
      this.R2_7Class.TabIndex = 98;
      this.R2_7Class.Tag = "R1_1";
      this.R2_7Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      // 
      // R2_8Class
      // 
      this.R2_8Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_8Class.BackColor = Color.White;
      this.R2_8Class.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_8Class.Location = new System.Drawing.Point(355, 311);
      this.R2_8Class.Name = "R2_8Class";
      this.R2_8Class.ReadOnly = true;
      this.R2_8Class.ShortcutsEnabled = false;
      this.R2_8Class.Size = new System.Drawing.Size(82, 20);
      this.R2_8Class.TabIndex = 97;
      this.R2_8Class.Tag = "R1_1";
      this.R2_8Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      // 
      // R2_9Class
      // 
      this.R2_9Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_9Class.BackColor = Color.White;
      this.R2_9Class.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_9Class.Location = new System.Drawing.Point(355, 337);
      this.R2_9Class.Name = "R2_9Class";
      this.R2_9Class.ReadOnly = true;
      this.R2_9Class.ShortcutsEnabled = false;
      this.R2_9Class.Size = new System.Drawing.Size(82, 20);
      this.R2_9Class.TabIndex = 96;
      this.R2_9Class.Tag = "R1_1";
      this.R2_9Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      // 
      // R2_10Class
      // 
      this.R2_10Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_10Class.BackColor = Color.White;
      this.R2_10Class.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_10Class.Location = new System.Drawing.Point(355, 363);
      this.R2_10Class.Name = "R2_10Class";
      this.R2_10Class.ReadOnly = true;
      this.R2_10Class.ShortcutsEnabled = false;
      this.R2_10Class.Size = new System.Drawing.Size(82, 20);
      this.R2_10Class.TabIndex = 106;
      this.R2_10Class.Tag = "R1_1";
      this.R2_10Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      // 
      // R2_11Class
      // 
      this.R2_11Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_11Class.BackColor = Color.White;
      this.R2_11Class.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_11Class.Location = new System.Drawing.Point(355, 389);
      this.R2_11Class.Name = "R2_11Class";
      this.R2_11Class.ReadOnly = true;
      this.R2_11Class.ShortcutsEnabled = false;
      this.R2_11Class.Size = new System.Drawing.Size(82, 20);
      this.R2_11Class.TabIndex = 105;
      this.R2_11Class.Tag = "R1_1";
      this.R2_11Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      // 
      // R2_12Class
      // 
      this.R2_12Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_12Class.BackColor = Color.White;
      this.R2_12Class.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_12Class.Location = new System.Drawing.Point(355, 415);
      this.R2_12Class.Name = "R2_12Class";
      this.R2_12Class.ReadOnly = true;
      this.R2_12Class.ShortcutsEnabled = false;
      this.R2_12Class.Size = new System.Drawing.Size(82, 20);
      this.R2_12Class.TabIndex = 104;
      this.R2_12Class.Tag = "R1_1";
      this.R2_12Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      // 
      // R2_7aCaption
      // 
      this.R2_7aCaption.Anchor = AnchorStyles.Left;
      this.R2_7aCaption.AutoSize = true;
      this.R2_7aCaption.ImageAlign = ContentAlignment.MiddleLeft;
      this.R2_7aCaption.Location = new System.Drawing.Point(3, 275);
      this.R2_7aCaption.Name = "R2_7aCaption";
      this.R2_7aCaption.Size = new System.Drawing.Size(278, 13);
      this.R2_7aCaption.TabIndex = 107;
      this.R2_7aCaption.Text = "Is the Flooring in the Bathroom Safe and Suitable for use?";
      this.R2_7aCaption.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // R2_7aClass
      // 
      this.R2_7aClass.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_7aClass.BackColor = Color.White;
      this.R2_7aClass.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_7aClass.Location = new System.Drawing.Point(355, 272);
      this.R2_7aClass.Name = "R2_7aClass";
      this.R2_7aClass.ReadOnly = true;
      this.R2_7aClass.ShortcutsEnabled = false;
      this.R2_7aClass.Size = new System.Drawing.Size(82, 20);
      this.R2_7aClass.TabIndex = 108;
      this.R2_7aClass.Tag = "R1_1";
      // 
      // R2_7aCost
      // 
      this.R2_7aCost.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_7aCost.BackColor = Color.White;
      this.R2_7aCost.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_7aCost.Location = new System.Drawing.Point(443, 272);
      this.R2_7aCost.Name = "R2_7aCost";
      this.R2_7aCost.ReadOnly = true;
      this.R2_7aCost.ShortcutsEnabled = false;
      this.R2_7aCost.Size = new System.Drawing.Size(82, 20);
      this.R2_7aCost.TabIndex = 109;
      this.R2_7aCost.Tag = "R1_1";
      this.R2_7aCost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      this.R2_7aCost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
      this.R2_7aCost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
      // 
      // tabPageSafety_Security2
      // 
      this.tabPageSafety_Security2.BackColor = SystemColors.ControlLight;
      this.tabPageSafety_Security2.Controls.Add(this.label13);
      this.tabPageSafety_Security2.Controls.Add(this.tableLayoutPanelSafe_Security2);
      this.tabPageSafety_Security2.Location = new System.Drawing.Point(4, 22);
      this.tabPageSafety_Security2.Margin = new Padding(0);
      this.tabPageSafety_Security2.Name = "tabPageSafety_Security2";
      this.tabPageSafety_Security2.Size = new System.Drawing.Size(603, 485);
      this.tabPageSafety_Security2.TabIndex = 1;
      this.tabPageSafety_Security2.Text = "Safety/Security";
      // 
      // label13
      // 
      label13.AutoSize = true;
      label13.ForeColor = Color.FromArgb(0, 0, 192);
      label13.Location = new System.Drawing.Point(10, 17);
      label13.Margin = new System.Windows.Forms.Padding(2);
      label13.Name = "label13";
      label13.Size = new System.Drawing.Size(212, 13);
      label13.TabIndex = 12;
      label13.Text = "Criteria 2 : The Dwelling is Safe and Secure";
      label13.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // tableLayoutPanelSafe_Security2
      // 
      this.tableLayoutPanelSafe_Security2.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
      this.tableLayoutPanelSafe_Security2.ColumnCount = 4;
      this.tableLayoutPanelSafe_Security2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60F));
      this.tableLayoutPanelSafe_Security2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15F));
      this.tableLayoutPanelSafe_Security2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15F));
      this.tableLayoutPanelSafe_Security2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10F));
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.dottedLine18, 0, 11);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.dottedLine17, 0, 3);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.dottedLine16, 0, 1);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.DH2CompliantCaption, 0, 12);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2Compliant, 1, 12);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2Cost, 2, 12);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.label7, 0, 10);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_17Cost, 2, 10);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_17Override, 3, 10);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_16Cost, 2, 9);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_16Override, 3, 9);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.label8, 0, 9);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_15Override, 3, 8);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_15Cost, 2, 8);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.label9, 0, 8);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.label10, 0, 7);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_14Override, 3, 6);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_14Cost, 2, 6);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_14Caption, 0, 6);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_13Override, 3, 5);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.label18, 0, 2);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.label19, 1, 2);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.label20, 2, 2);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.label21, 3, 2);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.label22, 0, 4);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_13Caption, 0, 5);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_13Cost, 2, 5);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_13Class, 1, 5);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_14Class, 1, 6);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_15Class, 1, 8);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_16Class, 1, 9);
      this.tableLayoutPanelSafe_Security2.Controls.Add(this.R2_17Class, 1, 10);
      this.tableLayoutPanelSafe_Security2.Location = new System.Drawing.Point(10, 37);
      this.tableLayoutPanelSafe_Security2.Name = "tableLayoutPanelSafe_Security2";
      this.tableLayoutPanelSafe_Security2.RowCount = 14;
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelSafe_Security2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelSafe_Security2.Size = new System.Drawing.Size(587, 300);
      this.tableLayoutPanelSafe_Security2.TabIndex = 11;
      this.tableLayoutPanelSafe_Security2.TabStop = true;
      // 
      // dottedLine18
      // 
      this.dottedLine18.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
      this.dottedLine18.BackColor = System.Drawing.Color.Transparent;
      this.tableLayoutPanelSafe_Security2.SetColumnSpan(this.dottedLine18, 4);
      this.dottedLine18.LineColour = System.Drawing.Color.Gray;
      this.dottedLine18.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
      this.dottedLine18.LineThickness = 1F;
      this.dottedLine18.Location = new System.Drawing.Point(3, 242);
      this.dottedLine18.Name = "dottedLine18";
      this.dottedLine18.Size = new System.Drawing.Size(581, 10);
      this.dottedLine18.TabIndex = 90;
      // 
      // dottedLine17
      // 
      this.dottedLine17.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
      this.dottedLine17.BackColor = System.Drawing.Color.Transparent;
      this.tableLayoutPanelSafe_Security2.SetColumnSpan(this.dottedLine17, 4);
      this.dottedLine17.LineColour = System.Drawing.Color.Gray;
      this.dottedLine17.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
      this.dottedLine17.LineThickness = 1F;
      this.dottedLine17.Location = new System.Drawing.Point(3, 48);
      this.dottedLine17.Name = "dottedLine17";
      this.dottedLine17.Size = new System.Drawing.Size(581, 10);
      this.dottedLine17.TabIndex = 89;
      // 
      // dottedLine16
      // 
      this.dottedLine16.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
      this.dottedLine16.BackColor = System.Drawing.Color.Transparent;
      this.tableLayoutPanelSafe_Security2.SetColumnSpan(this.dottedLine16, 4);
      this.dottedLine16.LineColour = System.Drawing.Color.Gray;
      this.dottedLine16.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
      this.dottedLine16.LineThickness = 1F;
      this.dottedLine16.Location = new System.Drawing.Point(3, 3);
      this.dottedLine16.Name = "dottedLine16";
      this.dottedLine16.Size = new System.Drawing.Size(581, 10);
      this.dottedLine16.TabIndex = 88;
      // 
      // DH2CompliantCaption
      // 
      this.DH2CompliantCaption.AutoSize = true;
      this.DH2CompliantCaption.Dock = DockStyle.Bottom;
      this.DH2CompliantCaption.ForeColor = SystemColors.Desktop;
      this.DH2CompliantCaption.Location = new System.Drawing.Point(3, 268);
      this.DH2CompliantCaption.Name = "DH2CompliantCaption";
      this.DH2CompliantCaption.Size = new System.Drawing.Size(346, 13);
      this.DH2CompliantCaption.TabIndex = 71;
      this.DH2CompliantCaption.Text = "Criteria 2 (Summary)";
      this.DH2CompliantCaption.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // R2Compliant
      // 
      this.R2Compliant.AutoCheck = false;
      this.R2Compliant.AutoSize = true;
      this.R2Compliant.CheckAlign = ContentAlignment.MiddleCenter;
      this.R2Compliant.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2Compliant.Dock = DockStyle.Bottom;
      this.R2Compliant.Location = new System.Drawing.Point(355, 264);
      this.R2Compliant.Name = "R2Compliant";
      this.R2Compliant.ReadOnly = false;
      this.R2Compliant.Size = new System.Drawing.Size(82, 14);
      this.R2Compliant.TabIndex = 70;
      this.R2Compliant.TextAlign = ContentAlignment.TopCenter;
      this.R2Compliant.ThreeState = true;
      this.R2Compliant.UseVisualStyleBackColor = true;
      // 
      // R2Cost
      // 
      this.R2Cost.BackColor = Color.White;
      this.R2Cost.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2Cost.Dock = DockStyle.Bottom;
      this.R2Cost.Location = new System.Drawing.Point(443, 258);
      this.R2Cost.Name = "R2Cost";
      this.R2Cost.ReadOnly = true;
      this.R2Cost.ShortcutsEnabled = false;
      this.R2Cost.Size = new System.Drawing.Size(82, 20);
      this.R2Cost.TabIndex = 69;
      this.R2Cost.Tag = "";
      // 
      // label7
      // 
      this.label7.Anchor = AnchorStyles.Left;
      this.label7.AutoSize = true;
      this.label7.ForeColor = System.Drawing.Color.Red;
      this.label7.Location = new System.Drawing.Point(3, 213);
      this.label7.Name = "label7";
      this.label7.Size = new System.Drawing.Size(344, 26);
      this.label7.TabIndex = 57;
      this.label7.Text = "Rear Garden Easy to Maintain, Reasonably Private, Convenient to Use, Safe and Sui" +
          "table for Young Children to Play in";
      this.label7.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // R2_17Cost
      // 
      this.R2_17Cost.BackColor = Color.White;
      this.R2_17Cost.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_17Cost.Dock = DockStyle.Bottom;
      this.R2_17Cost.Location = new System.Drawing.Point(443, 216);
      this.R2_17Cost.Name = "R2_17Cost";
      this.R2_17Cost.ReadOnly = true;
      this.R2_17Cost.ShortcutsEnabled = false;
      this.R2_17Cost.Size = new System.Drawing.Size(82, 20);
      this.R2_17Cost.TabIndex = 49;
      this.R2_17Cost.Tag = "R2_17";
      this.R2_17Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      this.R2_17Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
      this.R2_17Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
      // 
      // R2_17Override
      // 
      this.R2_17Override.AutoCheck = false;
      this.R2_17Override.AutoSize = true;
      this.R2_17Override.CheckAlign = ContentAlignment.MiddleCenter;
      this.R2_17Override.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_17Override.Dock = DockStyle.Bottom;
      this.R2_17Override.Location = new System.Drawing.Point(531, 222);
      this.R2_17Override.Name = "R2_17Override";
      this.R2_17Override.ReadOnly = true;
      this.R2_17Override.Size = new System.Drawing.Size(53, 14);
      this.R2_17Override.TabIndex = 34;
      this.R2_17Override.TextAlign = ContentAlignment.TopCenter;
      this.R2_17Override.ThreeState = true;
      this.R2_17Override.UseVisualStyleBackColor = true;
      this.R2_17Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
      // 
      // R2_16Cost
      // 
      this.R2_16Cost.BackColor = Color.White;
      this.R2_16Cost.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_16Cost.Dock = DockStyle.Bottom;
      this.R2_16Cost.ForeColor = System.Drawing.Color.DarkGray;
      this.R2_16Cost.Location = new System.Drawing.Point(443, 190);
      this.R2_16Cost.Name = "R2_16Cost";
      this.R2_16Cost.ReadOnly = true;
      this.R2_16Cost.ShortcutsEnabled = false;
      this.R2_16Cost.Size = new System.Drawing.Size(82, 20);
      this.R2_16Cost.TabIndex = 32;
      this.R2_16Cost.Tag = "R2_16";
      this.R2_16Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      this.R2_16Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
      this.R2_16Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
      // 
      // R2_16Override
      // 
      this.R2_16Override.AutoCheck = false;
      this.R2_16Override.AutoSize = true;
      this.R2_16Override.CheckAlign = ContentAlignment.MiddleCenter;
      this.R2_16Override.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_16Override.Dock = DockStyle.Bottom;
      this.R2_16Override.Location = new System.Drawing.Point(531, 196);
      this.R2_16Override.Name = "R2_16Override";
      this.R2_16Override.ReadOnly = true;
      this.R2_16Override.Size = new System.Drawing.Size(53, 14);
      this.R2_16Override.TabIndex = 31;
      this.R2_16Override.TextAlign = ContentAlignment.TopCenter;
      this.R2_16Override.ThreeState = true;
      this.R2_16Override.UseVisualStyleBackColor = true;
      this.R2_16Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
      // 
      // label8
      // 
      this.label8.Anchor = AnchorStyles.Left;
      this.label8.AutoSize = true;
      this.label8.ForeColor = System.Drawing.Color.DarkGray;
      this.label8.Location = new System.Drawing.Point(3, 193);
      this.label8.Name = "label8";
      this.label8.Size = new System.Drawing.Size(279, 13);
      this.label8.TabIndex = 29;
      this.label8.Text = "Dwelling Complies with Police Force \"Secured by Design\"";
      this.label8.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // R2_15Override
      // 
      this.R2_15Override.AutoCheck = false;
      this.R2_15Override.AutoSize = true;
      this.R2_15Override.CheckAlign = ContentAlignment.MiddleCenter;
      this.R2_15Override.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_15Override.Dock = DockStyle.Bottom;
      this.R2_15Override.Location = new System.Drawing.Point(531, 170);
      this.R2_15Override.Name = "R2_15Override";
      this.R2_15Override.ReadOnly = true;
      this.R2_15Override.Size = new System.Drawing.Size(53, 14);
      this.R2_15Override.TabIndex = 28;
      this.R2_15Override.UseVisualStyleBackColor = true;
      this.R2_15Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
      // 
      // R2_15Cost
      // 
      this.R2_15Cost.BackColor = Color.White;
      this.R2_15Cost.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_15Cost.Dock = DockStyle.Bottom;
      this.R2_15Cost.Location = new System.Drawing.Point(443, 164);
      this.R2_15Cost.Name = "R2_15Cost";
      this.R2_15Cost.ReadOnly = true;
      this.R2_15Cost.ShortcutsEnabled = false;
      this.R2_15Cost.Size = new System.Drawing.Size(82, 20);
      this.R2_15Cost.TabIndex = 27;
      this.R2_15Cost.Tag = "R2_15";
      this.R2_15Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      this.R2_15Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
      this.R2_15Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
      // 
      // label9
      // 
      this.label9.Anchor = AnchorStyles.Left;
      this.label9.AutoSize = true;
      this.label9.ForeColor = System.Drawing.Color.Red;
      this.label9.Location = new System.Drawing.Point(3, 161);
      this.label9.Name = "label9";
      this.label9.Size = new System.Drawing.Size(339, 26);
      this.label9.TabIndex = 25;
      this.label9.Text = "Do External Doors and Windows give a Reasonable Level of Physical Security?";
      this.label9.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // label10
      // 
      this.label10.Anchor = AnchorStyles.Left;
      this.label10.AutoSize = true;
      this.label10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      this.label10.ForeColor = Color.DarkMagenta;
      this.label10.Location = new System.Drawing.Point(3, 145);
      this.label10.Name = "label10";
      this.label10.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
      this.label10.Size = new System.Drawing.Size(45, 16);
      this.label10.TabIndex = 24;
      this.label10.Text = "Security";
      this.label10.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // R2_14Override
      // 
      this.R2_14Override.AutoCheck = false;
      this.R2_14Override.AutoSize = true;
      this.R2_14Override.CheckAlign = ContentAlignment.MiddleCenter;
      this.R2_14Override.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_14Override.Dock = DockStyle.Bottom;
      this.R2_14Override.Location = new System.Drawing.Point(531, 128);
      this.R2_14Override.Name = "R2_14Override";
      this.R2_14Override.ReadOnly = true;
      this.R2_14Override.Size = new System.Drawing.Size(53, 14);
      this.R2_14Override.TabIndex = 19;
      this.R2_14Override.UseVisualStyleBackColor = true;
      this.R2_14Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
      // 
      // R2_14Cost
      // 
      this.R2_14Cost.BackColor = Color.White;
      this.R2_14Cost.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_14Cost.Dock = DockStyle.Bottom;
      this.R2_14Cost.Location = new System.Drawing.Point(443, 122);
      this.R2_14Cost.Name = "R2_14Cost";
      this.R2_14Cost.ReadOnly = true;
      this.R2_14Cost.ShortcutsEnabled = false;
      this.R2_14Cost.Size = new System.Drawing.Size(82, 20);
      this.R2_14Cost.TabIndex = 18;
      this.R2_14Cost.Tag = "R2_14";
      this.R2_14Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      this.R2_14Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
      this.R2_14Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
      // 
      // R2_14Caption
      // 
      this.R2_14Caption.Anchor = AnchorStyles.Left;
      this.R2_14Caption.AutoSize = true;
      this.R2_14Caption.ForeColor = System.Drawing.Color.Red;
      this.R2_14Caption.Location = new System.Drawing.Point(3, 116);
      this.R2_14Caption.Name = "R2_14Caption";
      this.R2_14Caption.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
      this.R2_14Caption.Size = new System.Drawing.Size(333, 29);
      this.R2_14Caption.TabIndex = 16;
      this.R2_14Caption.Text = "Have Electrical Lighting and Power Installations been checked and Certified Safe" +
          " by an appropriately qualified person as required by law?";
      this.R2_14Caption.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // R2_13Override
      // 
      this.R2_13Override.AutoCheck = false;
      this.R2_13Override.AutoSize = true;
      this.R2_13Override.CheckAlign = ContentAlignment.MiddleCenter;
      this.R2_13Override.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_13Override.Dock = DockStyle.Bottom;
      this.R2_13Override.Location = new System.Drawing.Point(531, 99);
      this.R2_13Override.Name = "R2_13Override";
      this.R2_13Override.ReadOnly = true;
      this.R2_13Override.Size = new System.Drawing.Size(53, 14);
      this.R2_13Override.TabIndex = 12;
      this.R2_13Override.UseVisualStyleBackColor = true;
      this.R2_13Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
      // 
      // label18
      // 
      label18.AutoSize = true;
      label18.Location = new System.Drawing.Point(2, 18);
      label18.Margin = new Padding(2);
      label18.Name = "label18";
      label18.Size = new System.Drawing.Size(67, 13);
      label18.TabIndex = 2;
      label18.Text = "Requirement";
      // 
      // label19
      // 
      label19.AccessibleDescription = "";
      label19.AccessibleName = "";
      label19.AutoSize = true;
      label19.ForeColor = Color.Green;
      label19.Location = new System.Drawing.Point(355, 16);
      label19.Name = "label19";
      label19.Size = new System.Drawing.Size(53, 13);
      label19.TabIndex = 5;
      label19.Text = "Compliant";
      label19.TextAlign = ContentAlignment.MiddleCenter;
      // 
      // label20
      // 
      label20.AutoSize = true;
      label20.Location = new System.Drawing.Point(443, 16);
      label20.Name = "label20";
      label20.Size = new System.Drawing.Size(63, 26);
      label20.TabIndex = 6;
      label20.Text = "Expenditure Required";
      label20.TextAlign = ContentAlignment.MiddleCenter;
      // 
      // label21
      // 
      label21.AutoSize = true;
      label21.Location = new System.Drawing.Point(531, 16);
      label21.Name = "label21";
      label21.Size = new System.Drawing.Size(47, 13);
      label21.TabIndex = 7;
      label21.Text = "Override";
      label21.TextAlign = ContentAlignment.MiddleCenter;
      // 
      // label22
      // 
      label22.Anchor = AnchorStyles.Left;
      label22.AutoSize = true;
      this.tableLayoutPanelSafe_Security2.SetColumnSpan(label22, 4);
      label22.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      label22.ForeColor = Color.DarkMagenta;
      label22.Location = new System.Drawing.Point(3, 61);
      label22.Name = "label22";
      label22.Size = new System.Drawing.Size(169, 13);
      label22.TabIndex = 8;
      label22.Text = "Electrical and Heating Installations";
      label22.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // R2_13Caption
      // 
      this.R2_13Caption.Anchor = AnchorStyles.Left;
      this.R2_13Caption.AutoSize = true;
      this.R2_13Caption.ForeColor = System.Drawing.Color.Red;
      this.R2_13Caption.Location = new System.Drawing.Point(3, 74);
      this.R2_13Caption.Name = "R2_13Caption";
      this.R2_13Caption.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
      this.R2_13Caption.Size = new System.Drawing.Size(346, 42);
      this.R2_13Caption.TabIndex = 9;
      this.R2_13Caption.Text = "Is the Gas, Solid Fuel, or Oil Service and Safety Certificate up to date, and ha" +
          "ve all Heating Installations and Appliances been Certified Safe by an appropria" +
          "tely qualified person as required by law?";
      this.R2_13Caption.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // R2_13Cost
      // 
      this.R2_13Cost.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_13Cost.BackColor = Color.White;
      this.R2_13Cost.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_13Cost.Location = new System.Drawing.Point(443, 85);
      this.R2_13Cost.Name = "R2_13Cost";
      this.R2_13Cost.ReadOnly = true;
      this.R2_13Cost.ShortcutsEnabled = false;
      this.R2_13Cost.Size = new System.Drawing.Size(82, 20);
      this.R2_13Cost.TabIndex = 13;
      this.R2_13Cost.Tag = "R2_13";
      this.R2_13Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      this.R2_13Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
      this.R2_13Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
      // 
      // R2_13Class
      // 
      this.R2_13Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_13Class.BackColor = Color.White;
      this.R2_13Class.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_13Class.Location = new System.Drawing.Point(355, 85);
      this.R2_13Class.Name = "R2_13Class";
      this.R2_13Class.ReadOnly = true;
      this.R2_13Class.ShortcutsEnabled = false;
      this.R2_13Class.Size = new System.Drawing.Size(82, 20);
      this.R2_13Class.TabIndex = 98;
      this.R2_13Class.Tag = "R1_1";
      this.R2_13Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      // 
      // R2_14Class
      // 
      this.R2_14Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_14Class.BackColor = Color.White;
      this.R2_14Class.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_14Class.Location = new System.Drawing.Point(355, 120);
      this.R2_14Class.Name = "R2_14Class";
      this.R2_14Class.ReadOnly = true;
      this.R2_14Class.ShortcutsEnabled = false;
      this.R2_14Class.Size = new System.Drawing.Size(82, 20);
      this.R2_14Class.TabIndex = 96;
      this.R2_14Class.Tag = "R1_1";
      this.R2_14Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      // 
      // R2_15Class
      // 
      this.R2_15Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_15Class.BackColor = Color.White;
      this.R2_15Class.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_15Class.Location = new System.Drawing.Point(355, 164);
      this.R2_15Class.Name = "R2_15Class";
      this.R2_15Class.ReadOnly = true;
      this.R2_15Class.ShortcutsEnabled = false;
      this.R2_15Class.Size = new System.Drawing.Size(82, 20);
      this.R2_15Class.TabIndex = 97;
      this.R2_15Class.Tag = "R1_1";
      this.R2_15Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      // 
      // R2_16Class
      // 
      this.R2_16Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_16Class.BackColor = Color.White;
      this.R2_16Class.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_16Class.ForeColor = System.Drawing.Color.DarkGray;
      this.R2_16Class.Location = new System.Drawing.Point(355, 190);
      this.R2_16Class.Name = "R2_16Class";
      this.R2_16Class.ReadOnly = true;
      this.R2_16Class.ShortcutsEnabled = false;
      this.R2_16Class.Size = new System.Drawing.Size(82, 20);
      this.R2_16Class.TabIndex = 99;
      this.R2_16Class.Tag = "R1_1";
      this.R2_16Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      // 
      // R2_17Class
      // 
      this.R2_17Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R2_17Class.BackColor = Color.White;
      this.R2_17Class.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R2_17Class.Location = new System.Drawing.Point(355, 216);
      this.R2_17Class.Name = "R2_17Class";
      this.R2_17Class.ReadOnly = true;
      this.R2_17Class.ShortcutsEnabled = false;
      this.R2_17Class.Size = new System.Drawing.Size(82, 20);
      this.R2_17Class.TabIndex = 100;
      this.R2_17Class.Tag = "R1_1";
      this.R2_17Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      // 
      // tabPageMgmt
      // 
      this.tabPageMgmt.BackColor = SystemColors.ControlLight;
      this.tabPageMgmt.Controls.Add(label66);
      this.tabPageMgmt.Controls.Add(this.tableLayoutPanelMgmt);
      this.tabPageMgmt.Location = new System.Drawing.Point(4, 22);
      this.tabPageMgmt.Margin = new Padding(0);
      this.tabPageMgmt.Name = "tabPageMgmt";
      this.tabPageMgmt.Size = new System.Drawing.Size(603, 485);
      this.tabPageMgmt.TabIndex = 5;
      this.tabPageMgmt.Text = "Mgmt";
      // 
      // label66
      // 
      label66.AutoSize = true;
      label66.ForeColor = Color.FromArgb(0, 0, 192);
      label66.Location = new System.Drawing.Point(10, 17);
      label66.Margin = new System.Windows.Forms.Padding(2);
      label66.Name = "label66";
      label66.Size = new System.Drawing.Size(295, 13);
      label66.TabIndex = 12;
      label66.Text = "Criteria 5 : The Dwelling is Well Managed (for rented housing)";
      // 
      // tableLayoutPanelMgmt
      // 
      this.tableLayoutPanelMgmt.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
      this.tableLayoutPanelMgmt.ColumnCount = 4;
      this.tableLayoutPanelMgmt.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60F));
      this.tableLayoutPanelMgmt.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15F));
      this.tableLayoutPanelMgmt.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15F));
      this.tableLayoutPanelMgmt.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10F));
      this.tableLayoutPanelMgmt.Controls.Add(this.dottedLine8, 0, 1);
      this.tableLayoutPanelMgmt.Controls.Add(this.dottedLine7, 0, 3);
      this.tableLayoutPanelMgmt.Controls.Add(this.label54, 0, 6);
      this.tableLayoutPanelMgmt.Controls.Add(this.R5Compliant, 1, 6);
      this.tableLayoutPanelMgmt.Controls.Add(this.R5Cost, 2, 6);
      this.tableLayoutPanelMgmt.Controls.Add(this.R5_1Override, 3, 4);
      this.tableLayoutPanelMgmt.Controls.Add(label67, 0, 2);
      this.tableLayoutPanelMgmt.Controls.Add(label68, 1, 2);
      this.tableLayoutPanelMgmt.Controls.Add(label69, 2, 2);
      this.tableLayoutPanelMgmt.Controls.Add(label70, 3, 2);
      this.tableLayoutPanelMgmt.Controls.Add(this.R5_1Caption, 0, 4);
      this.tableLayoutPanelMgmt.Controls.Add(this.R5_1Cost, 2, 4);
      this.tableLayoutPanelMgmt.Controls.Add(this.dottedLine9, 0, 5);
      this.tableLayoutPanelMgmt.Controls.Add(this.R5_1Class, 1, 4);
      this.tableLayoutPanelMgmt.Location = new System.Drawing.Point(10, 37);
      this.tableLayoutPanelMgmt.Name = "tableLayoutPanelMgmt";
      this.tableLayoutPanelMgmt.RowCount = 8;
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.tableLayoutPanelMgmt.Size = new System.Drawing.Size(587, 182);
      this.tableLayoutPanelMgmt.TabIndex = 11;
      this.tableLayoutPanelMgmt.TabStop = true;
      // 
      // dottedLine8
      // 
      this.dottedLine8.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
      this.dottedLine8.BackColor = System.Drawing.Color.Transparent;
      this.tableLayoutPanelMgmt.SetColumnSpan(this.dottedLine8, 4);
      this.dottedLine8.LineColour = System.Drawing.Color.Gray;
      this.dottedLine8.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
      this.dottedLine8.LineThickness = 1F;
      this.dottedLine8.Location = new System.Drawing.Point(3, 3);
      this.dottedLine8.Name = "dottedLine8";
      this.dottedLine8.Size = new System.Drawing.Size(581, 10);
      this.dottedLine8.TabIndex = 83;
      // 
      // dottedLine7
      // 
      this.dottedLine7.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
      this.dottedLine7.BackColor = System.Drawing.Color.Transparent;
      this.tableLayoutPanelMgmt.SetColumnSpan(this.dottedLine7, 4);
      this.dottedLine7.LineColour = System.Drawing.Color.Gray;
      this.dottedLine7.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
      this.dottedLine7.LineThickness = 1F;
      this.dottedLine7.Location = new System.Drawing.Point(3, 48);
      this.dottedLine7.Name = "dottedLine7";
      this.dottedLine7.Size = new System.Drawing.Size(581, 10);
      this.dottedLine7.TabIndex = 83;
      // 
      // label54
      // 
      this.label54.AutoSize = true;
      this.label54.Dock = DockStyle.Bottom;
      this.label54.ForeColor = SystemColors.Desktop;
      this.label54.Location = new System.Drawing.Point(3, 116);
      this.label54.Name = "label54";
      this.label54.Size = new System.Drawing.Size(346, 13);
      this.label54.TabIndex = 71;
      this.label54.Text = "Criteria 5 (Summary)";
      this.label54.TextAlign = ContentAlignment.BottomLeft;
      // 
      // R5Compliant
      // 
      this.R5Compliant.AutoCheck = false;
      this.R5Compliant.AutoSize = true;
      this.R5Compliant.CheckAlign = ContentAlignment.MiddleCenter;
      this.R5Compliant.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R5Compliant.Dock = DockStyle.Bottom;
      this.R5Compliant.Location = new System.Drawing.Point(355, 112);
      this.R5Compliant.Name = "R5Compliant";
      this.R5Compliant.ReadOnly = false;
      this.R5Compliant.Size = new System.Drawing.Size(82, 14);
      this.R5Compliant.TabIndex = 70;
      this.R5Compliant.TextAlign = ContentAlignment.TopCenter;
      this.R5Compliant.ThreeState = true;
      this.R5Compliant.UseVisualStyleBackColor = true;
      // 
      // R5Cost
      // 
      this.R5Cost.BackColor = Color.White;
      this.R5Cost.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R5Cost.Dock = DockStyle.Bottom;
      this.R5Cost.Location = new System.Drawing.Point(443, 106);
      this.R5Cost.Name = "R5Cost";
      this.R5Cost.ReadOnly = true;
      this.R5Cost.ShortcutsEnabled = false;
      this.R5Cost.Size = new System.Drawing.Size(82, 20);
      this.R5Cost.TabIndex = 69;
      this.R5Cost.Tag = "";
      // 
      // R5_1Override
      // 
      this.R5_1Override.AutoCheck = false;
      this.R5_1Override.AutoSize = true;
      this.R5_1Override.CheckAlign = ContentAlignment.MiddleCenter;
      this.R5_1Override.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R5_1Override.Dock = DockStyle.Bottom;
      this.R5_1Override.Location = new System.Drawing.Point(531, 70);
      this.R5_1Override.Name = "R5_1Override";
      this.R5_1Override.ReadOnly = true;
      this.R5_1Override.Size = new System.Drawing.Size(53, 14);
      this.R5_1Override.TabIndex = 12;
      this.R5_1Override.UseVisualStyleBackColor = true;
      this.R5_1Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
      // 
      // label67
      // 
      label67.AutoSize = true;
      label67.Location = new System.Drawing.Point(2, 18);
      label67.Margin = new Padding(2);
      label67.Name = "label67";
      label67.Size = new System.Drawing.Size(67, 13);
      label67.TabIndex = 2;
      label67.Text = "Requirement";
      // 
      // label68
      // 
      label68.AccessibleDescription = "";
      label68.AccessibleName = "";
      label68.AutoSize = true;
      label68.ForeColor = Color.Green;
      label68.Location = new System.Drawing.Point(355, 16);
      label68.Name = "label68";
      label68.Size = new System.Drawing.Size(53, 13);
      label68.TabIndex = 5;
      label68.Text = "Compliant";
      label68.TextAlign = ContentAlignment.MiddleCenter;
      // 
      // label69
      // 
      label69.AutoSize = true;
      label69.Location = new System.Drawing.Point(443, 16);
      label69.Name = "label69";
      label69.Size = new System.Drawing.Size(63, 26);
      label69.TabIndex = 6;
      label69.Text = "Expenditure Required";
      label69.TextAlign = ContentAlignment.MiddleCenter;
      // 
      // label70
      // 
      label70.AutoSize = true;
      label70.Location = new System.Drawing.Point(531, 16);
      label70.Name = "label70";
      label70.Size = new System.Drawing.Size(47, 13);
      label70.TabIndex = 7;
      label70.Text = "Override";
      label70.TextAlign = ContentAlignment.MiddleCenter;
      // 
      // R5_1Caption
      // 
      this.R5_1Caption.Anchor = AnchorStyles.Left;
      this.R5_1Caption.AutoSize = true;
      this.R5_1Caption.Location = new System.Drawing.Point(3, 67);
      this.R5_1Caption.Name = "R5_1Caption";
      this.R5_1Caption.Size = new System.Drawing.Size(218, 13);
      this.R5_1Caption.TabIndex = 9;
      this.R5_1Caption.Text = "Dwelling Fairly, Efficiently and Well Managed";
      this.R5_1Caption.TextAlign = ContentAlignment.BottomLeft;
      // 
      // R5_1Cost
      // 
      this.R5_1Cost.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R5_1Cost.BackColor = Color.White;
      this.R5_1Cost.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R5_1Cost.Location = new System.Drawing.Point(443, 64);
      this.R5_1Cost.Name = "R5_1Cost";
      this.R5_1Cost.ReadOnly = true;
      this.R5_1Cost.ShortcutsEnabled = false;
      this.R5_1Cost.Size = new System.Drawing.Size(82, 20);
      this.R5_1Cost.TabIndex = 13;
      this.R5_1Cost.Tag = "R5_1";
      this.R5_1Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      this.R5_1Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
      this.R5_1Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
      // 
      // dottedLine9
      // 
      this.dottedLine9.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
      this.dottedLine9.BackColor = System.Drawing.Color.Transparent;
      this.tableLayoutPanelMgmt.SetColumnSpan(this.dottedLine9, 4);
      this.dottedLine9.LineColour = System.Drawing.Color.Gray;
      this.dottedLine9.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
      this.dottedLine9.LineThickness = 1F;
      this.dottedLine9.Location = new System.Drawing.Point(3, 90);
      this.dottedLine9.Name = "dottedLine9";
      this.dottedLine9.Size = new System.Drawing.Size(581, 10);
      this.dottedLine9.TabIndex = 84;
      // 
      // R5_1Class
      // 
      this.R5_1Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
      this.R5_1Class.BackColor = Color.White;
      this.R5_1Class.ContextMenuStrip = this.contextMenuStripWHQS;
      this.R5_1Class.Location = new System.Drawing.Point(355, 64);
      this.R5_1Class.Name = "R5_1Class";
      this.R5_1Class.ReadOnly = true;
      this.R5_1Class.ShortcutsEnabled = false;
      this.R5_1Class.Size = new System.Drawing.Size(82, 20);
      this.R5_1Class.TabIndex = 103;
      this.R5_1Class.Tag = "R1_1";
      this.R5_1Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
      // 
      // tabPageLocation
      // 
      this.tabPageLocation.BackColor = SystemColors.ControlLight;
      this.tabPageLocation.Controls.Add(label85);
      this.tabPageLocation.Controls.Add(this.tableLayoutPanelLocation);
      this.tabPageLocation.Location = new System.Drawing.Point(4, 22);
      this.tabPageLocation.Margin = new Padding(0);
      this.tabPageLocation.Name = "tabPageLocation";
      this.tabPageLocation.Size = new System.Drawing.Size(603, 485);
      this.tabPageLocation.TabIndex = 6;
      this.tabPageLocation.Text = "Location";
      // 
      // label85
      // 
      label85.AutoSize = true;
      label85.ForeColor = Color.FromArgb(0, 0, 192);
      label85.Location = new System.Drawing.Point(10, 17);
      label85.Margin = new System.Windows.Forms.Padding(2);
      label85.Name = "label85";
      label85.Size = new System.Drawing.Size(343, 13);
      label85.TabIndex = 12;
      label85.Text = "Criteria 6 : The Dwelling is Located in Attractive and Safe Environments";
      label85.TextAlign = ContentAlignment.MiddleLeft;
      // 
      // tableLayoutPanelLocation
      // 
      this.tableLayoutPanelLocation.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
      this.tableLayoutPanelLocation.ColumnCount = 4;
      this.tableLayoutPanelLocation.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60F));
      this.tableLayoutPanelLocation.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15F));
      this.tableLayoutPanelLocation.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15F));
      this.tableLayoutPanelLocation.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10F));
      this.tableLayoutPanelLocation.Controls.Add(this.label1, 2, 2);
      this.tableLayoutPanelLocation.Controls.Add(this.dottedLine5, 0, 3);
      this.tableLayoutPanelLocation.Controls.Add(this.dottedLine4, 0, 1);
      this.tableLayoutPanelLocation.Controls.Add(this.label73, 0, 13);
      this.tableLayoutPanelLocation.Controls.Add(this.R6Compliant, 1, 13);
      this.tableLayoutPanelLocation.Controls.Add(this.R6Cost, 2, 13);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_1Caption, 0, 4);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_5Caption, 0, 8);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_8Caption, 0, 11);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_1Cost, 2, 4);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_5Cost, 2, 8);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_8Cost, 2, 11);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_1Override, 3, 4);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_5Override, 3, 8);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_8Override, 3, 11);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_7Cost, 2, 10);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_7Override, 3, 10);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_7Caption, 0, 10);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_6Override, 3, 9);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_6Cost, 2, 9);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_6Caption, 0, 9);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_4Override, 3, 7);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_4Cost, 2, 7);
      this.tableLayoutPanelLocation.Controls.Add(this.R6_4Caption, 0, 7);
      }
    }
  }
