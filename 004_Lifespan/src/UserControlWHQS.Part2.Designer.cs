 using System.Windows.Forms.VisualStyles;
using System.Drawing;
using System;
using System.Windows.Forms;

namespace Lifespan
{
    partial class UserControlWHQS
    {
        #region Component Designer generated code
        
        private void InitializeComponentPart2()
        {
            this.R3_8Cost.Size = new System.Drawing.Size(82, 20);
            this.R3_8Cost.TabIndex = 49;
            this.R3_8Cost.Tag = "R3_8";
            this.R3_8Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R3_8Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
            this.R3_8Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R3_1Override
            // 
            this.R3_1Override.AutoCheck = false;
            this.R3_1Override.AutoSize = true;
            this.R3_1Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R3_1Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_1Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_1Override.Location = new System.Drawing.Point(531, 70);
            this.R3_1Override.Name = "R3_1Override";
            this.R3_1Override.ReadOnly = true;
            this.R3_1Override.Size = new System.Drawing.Size(53, 14);
            this.R3_1Override.TabIndex = 46;
            this.R3_1Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R3_1Override.ThreeState = true;
            this.R3_1Override.UseVisualStyleBackColor = true;
            this.R3_1Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
            // 
            // R3_5Override
            // 
            this.R3_5Override.AutoCheck = false;
            this.R3_5Override.AutoSize = true;
            this.R3_5Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R3_5Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_5Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_5Override.Location = new System.Drawing.Point(531, 174);
            this.R3_5Override.Name = "R3_5Override";
            this.R3_5Override.ReadOnly = true;
            this.R3_5Override.Size = new System.Drawing.Size(53, 14);
            this.R3_5Override.TabIndex = 40;
            this.R3_5Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R3_5Override.ThreeState = true;
            this.R3_5Override.UseVisualStyleBackColor = true;
            this.R3_5Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
            // 
            // R3_10Override
            // 
            this.R3_10Override.AutoCheck = false;
            this.R3_10Override.AutoSize = true;
            this.R3_10Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R3_10Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_10Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_10Override.Location = new System.Drawing.Point(531, 304);
            this.R3_10Override.Name = "R3_10Override";
            this.R3_10Override.ReadOnly = true;
            this.R3_10Override.Size = new System.Drawing.Size(53, 14);
            this.R3_10Override.TabIndex = 38;
            this.R3_10Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R3_10Override.ThreeState = true;
            this.R3_10Override.UseVisualStyleBackColor = true;
            this.R3_10Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
            // 
            // R3_9Override
            // 
            this.R3_9Override.AutoCheck = false;
            this.R3_9Override.AutoSize = true;
            this.R3_9Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R3_9Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_9Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_9Override.Location = new System.Drawing.Point(531, 278);
            this.R3_9Override.Name = "R3_9Override";
            this.R3_9Override.ReadOnly = true;
            this.R3_9Override.Size = new System.Drawing.Size(53, 14);
            this.R3_9Override.TabIndex = 36;
            this.R3_9Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R3_9Override.ThreeState = true;
            this.R3_9Override.UseVisualStyleBackColor = true;
            this.R3_9Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
            // 
            // R3_8Override
            // 
            this.R3_8Override.AutoCheck = false;
            this.R3_8Override.AutoSize = true;
            this.R3_8Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R3_8Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_8Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_8Override.Location = new System.Drawing.Point(531, 252);
            this.R3_8Override.Name = "R3_8Override";
            this.R3_8Override.ReadOnly = true;
            this.R3_8Override.Size = new System.Drawing.Size(53, 14);
            this.R3_8Override.TabIndex = 34;
            this.R3_8Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R3_8Override.ThreeState = true;
            this.R3_8Override.UseVisualStyleBackColor = true;
            this.R3_8Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
            // 
            // R3_7Cost
            // 
            this.R3_7Cost.BackColor = System.Drawing.Color.White;
            this.R3_7Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_7Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_7Cost.ForeColor = System.Drawing.Color.DarkGray;
            this.R3_7Cost.Location = new System.Drawing.Point(443, 220);
            this.R3_7Cost.Name = "R3_7Cost";
            this.R3_7Cost.ReadOnly = true;
            this.R3_7Cost.ShortcutsEnabled = false;
            this.R3_7Cost.Size = new System.Drawing.Size(82, 20);
            this.R3_7Cost.TabIndex = 32;
            this.R3_7Cost.Tag = "R3_7";
            this.R3_7Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R3_7Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
            this.R3_7Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R3_7Override
            // 
            this.R3_7Override.AutoCheck = false;
            this.R3_7Override.AutoSize = true;
            this.R3_7Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R3_7Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_7Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_7Override.Location = new System.Drawing.Point(531, 226);
            this.R3_7Override.Name = "R3_7Override";
            this.R3_7Override.ReadOnly = true;
            this.R3_7Override.Size = new System.Drawing.Size(53, 14);
            this.R3_7Override.TabIndex = 31;
            this.R3_7Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R3_7Override.ThreeState = true;
            this.R3_7Override.UseVisualStyleBackColor = true;
            this.R3_7Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
            // 
            // R3_7Caption
            // 
            this.R3_7Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R3_7Caption.AutoSize = true;
            this.R3_7Caption.ForeColor = System.Drawing.Color.DarkGray;
            this.R3_7Caption.Location = new System.Drawing.Point(3, 223);
            this.R3_7Caption.Name = "R3_7Caption";
            this.R3_7Caption.Size = new System.Drawing.Size(229, 13);
            this.R3_7Caption.TabIndex = 29;
            this.R3_7Caption.Text = "All Pipes and Tanks in the Roof Space Lagged";
            this.R3_7Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R3_6Override
            // 
            this.R3_6Override.AutoCheck = false;
            this.R3_6Override.AutoSize = true;
            this.R3_6Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R3_6Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_6Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_6Override.Location = new System.Drawing.Point(531, 200);
            this.R3_6Override.Name = "R3_6Override";
            this.R3_6Override.ReadOnly = true;
            this.R3_6Override.Size = new System.Drawing.Size(53, 14);
            this.R3_6Override.TabIndex = 28;
            this.R3_6Override.UseVisualStyleBackColor = true;
            this.R3_6Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
            // 
            // R3_6Cost
            // 
            this.R3_6Cost.BackColor = System.Drawing.Color.White;
            this.R3_6Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_6Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_6Cost.ForeColor = System.Drawing.Color.DarkGray;
            this.R3_6Cost.Location = new System.Drawing.Point(443, 194);
            this.R3_6Cost.Name = "R3_6Cost";
            this.R3_6Cost.ReadOnly = true;
            this.R3_6Cost.ShortcutsEnabled = false;
            this.R3_6Cost.Size = new System.Drawing.Size(82, 20);
            this.R3_6Cost.TabIndex = 27;
            this.R3_6Cost.Tag = "R3_6";
            this.R3_6Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R3_6Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
            this.R3_6Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R3_6Caption
            // 
            this.R3_6Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R3_6Caption.AutoSize = true;
            this.R3_6Caption.ForeColor = System.Drawing.Color.DarkGray;
            this.R3_6Caption.Location = new System.Drawing.Point(3, 197);
            this.R3_6Caption.Name = "R3_6Caption";
            this.R3_6Caption.Size = new System.Drawing.Size(193, 13);
            this.R3_6Caption.TabIndex = 25;
            this.R3_6Caption.Text = "At Least 200mm of Insulation in the Loft";
            this.R3_6Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R3_4Override
            // 
            this.R3_4Override.AutoCheck = false;
            this.R3_4Override.AutoSize = true;
            this.R3_4Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R3_4Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_4Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_4Override.Location = new System.Drawing.Point(531, 148);
            this.R3_4Override.Name = "R3_4Override";
            this.R3_4Override.ReadOnly = true;
            this.R3_4Override.Size = new System.Drawing.Size(53, 14);
            this.R3_4Override.TabIndex = 23;
            this.R3_4Override.UseVisualStyleBackColor = true;
            this.R3_4Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
            // 
            // R3_4Cost
            // 
            this.R3_4Cost.BackColor = System.Drawing.Color.White;
            this.R3_4Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_4Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_4Cost.Location = new System.Drawing.Point(443, 142);
            this.R3_4Cost.Name = "R3_4Cost";
            this.R3_4Cost.ReadOnly = true;
            this.R3_4Cost.ShortcutsEnabled = false;
            this.R3_4Cost.Size = new System.Drawing.Size(82, 20);
            this.R3_4Cost.TabIndex = 22;
            this.R3_4Cost.Tag = "R3_4";
            this.R3_4Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R3_4Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
            this.R3_4Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R3_4Caption
            // 
            this.R3_4Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R3_4Caption.AutoSize = true;
            this.R3_4Caption.Location = new System.Drawing.Point(3, 145);
            this.R3_4Caption.Name = "R3_4Caption";
            this.R3_4Caption.Size = new System.Drawing.Size(257, 13);
            this.R3_4Caption.TabIndex = 20;
            this.R3_4Caption.Text = "Living Room Separated from the Main Entrance Door";
            this.R3_4Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R3_3Override
            // 
            this.R3_3Override.AutoCheck = false;
            this.R3_3Override.AutoSize = true;
            this.R3_3Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R3_3Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_3Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_3Override.Location = new System.Drawing.Point(531, 122);
            this.R3_3Override.Name = "R3_3Override";
            this.R3_3Override.ReadOnly = true;
            this.R3_3Override.Size = new System.Drawing.Size(53, 14);
            this.R3_3Override.TabIndex = 19;
            this.R3_3Override.UseVisualStyleBackColor = true;
            this.R3_3Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
            // 
            // R3_3Cost
            // 
            this.R3_3Cost.BackColor = System.Drawing.Color.White;
            this.R3_3Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_3Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_3Cost.Location = new System.Drawing.Point(443, 116);
            this.R3_3Cost.Name = "R3_3Cost";
            this.R3_3Cost.ReadOnly = true;
            this.R3_3Cost.ShortcutsEnabled = false;
            this.R3_3Cost.Size = new System.Drawing.Size(82, 20);
            this.R3_3Cost.TabIndex = 18;
            this.R3_3Cost.Tag = "R3_3";
            this.R3_3Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R3_3Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
            this.R3_3Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R3_3Caption
            // 
            this.R3_3Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R3_3Caption.AutoSize = true;
            this.R3_3Caption.ForeColor = System.Drawing.Color.Red;
            this.R3_3Caption.Location = new System.Drawing.Point(3, 119);
            this.R3_3Caption.Name = "R3_3Caption";
            this.R3_3Caption.Size = new System.Drawing.Size(306, 13);
            this.R3_3Caption.TabIndex = 16;
            this.R3_3Caption.Text = "Are External Doors and Windows Adequately Draught-Proofed?";
            this.R3_3Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R3_2Override
            // 
            this.R3_2Override.AutoCheck = false;
            this.R3_2Override.AutoSize = true;
            this.R3_2Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R3_2Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_2Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_2Override.Location = new System.Drawing.Point(531, 96);
            this.R3_2Override.Name = "R3_2Override";
            this.R3_2Override.ReadOnly = true;
            this.R3_2Override.Size = new System.Drawing.Size(53, 14);
            this.R3_2Override.TabIndex = 12;
            this.R3_2Override.UseVisualStyleBackColor = true;
            this.R3_2Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);

            // 
            // label29
            // 
            this.label29.AutoSize = true;
            this.label29.Location = new System.Drawing.Point(2, 18);
            this.label29.Margin = new System.Windows.Forms.Padding(2, 2, 2, 2);
            this.label29.Name = "label29";
            this.label29.Size = new System.Drawing.Size(67, 13);
            this.label29.TabIndex = 2;
            this.label29.Text = "Requirement";
            // 
            // label30
            // 
            this.label30.AccessibleDescription = "";
            this.label30.AccessibleName = "";
            this.label30.AutoSize = true;
            this.label30.ForeColor = System.Drawing.Color.Green;
            this.label30.Location = new System.Drawing.Point(355, 16);
            this.label30.Name = "label30";
            this.label30.Size = new System.Drawing.Size(53, 13);
            this.label30.TabIndex = 5;
            this.label30.Text = "Compliant";
            this.label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // label31
            // 
            this.label31.AutoSize = true;
            this.label31.Location = new System.Drawing.Point(443, 16);
            this.label31.Name = "label31";
            this.label31.Size = new System.Drawing.Size(63, 26);
            this.label31.TabIndex = 6;
            this.label31.Text = "Expenditure Required";
            this.label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // label32
            // 
            this.label32.AutoSize = true;
            this.label32.Location = new System.Drawing.Point(531, 16);
            this.label32.Name = "label32";
            this.label32.Size = new System.Drawing.Size(47, 13);
            this.label32.TabIndex = 7;
            this.label32.Text = "Override";
            this.label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;

            // 
            // R3_2Caption
            // 
            this.R3_2Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R3_2Caption.AutoSize = true;
            this.R3_2Caption.ForeColor = System.Drawing.Color.Red;
            this.R3_2Caption.Location = new System.Drawing.Point(3, 93);
            this.R3_2Caption.Name = "R3_2Caption";
            this.R3_2Caption.Size = new System.Drawing.Size(198, 13);
            this.R3_2Caption.TabIndex = 9;
            this.R3_2Caption.Text = "Heating System Reasonably Economical";
            this.R3_2Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R3_2Cost
            // 
            this.R3_2Cost.BackColor = System.Drawing.Color.White;
            this.R3_2Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_2Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R3_2Cost.Location = new System.Drawing.Point(443, 90);
            this.R3_2Cost.Name = "R3_2Cost";
            this.R3_2Cost.ReadOnly = true;
            this.R3_2Cost.ShortcutsEnabled = false;
            this.R3_2Cost.Size = new System.Drawing.Size(82, 20);
            this.R3_2Cost.TabIndex = 13;
            this.R3_2Cost.Tag = "R3_2";
            this.R3_2Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R3_2Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
            this.R3_2Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R3_1Class
            // 
            this.R3_1Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R3_1Class.BackColor = System.Drawing.Color.White;
            this.R3_1Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_1Class.Location = new System.Drawing.Point(355, 64);
            this.R3_1Class.Name = "R3_1Class";
            this.R3_1Class.ReadOnly = true;
            this.R3_1Class.ShortcutsEnabled = false;
            this.R3_1Class.Size = new System.Drawing.Size(82, 20);
            this.R3_1Class.TabIndex = 100;
            this.R3_1Class.Tag = "R1_1";
            this.R3_1Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R3_2Class
            // 
            this.R3_2Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R3_2Class.BackColor = System.Drawing.Color.White;
            this.R3_2Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_2Class.Location = new System.Drawing.Point(355, 90);
            this.R3_2Class.Name = "R3_2Class";
            this.R3_2Class.ReadOnly = true;
            this.R3_2Class.ShortcutsEnabled = false;
            this.R3_2Class.Size = new System.Drawing.Size(82, 20);
            this.R3_2Class.TabIndex = 99;
            this.R3_2Class.Tag = "R1_1";
            this.R3_2Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R3_3Class
            // 
            this.R3_3Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R3_3Class.BackColor = System.Drawing.Color.White;
            this.R3_3Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_3Class.Location = new System.Drawing.Point(355, 116);
            this.R3_3Class.Name = "R3_3Class";
            this.R3_3Class.ReadOnly = true;
            this.R3_3Class.ShortcutsEnabled = false;
            this.R3_3Class.Size = new System.Drawing.Size(82, 20);
            this.R3_3Class.TabIndex = 101;
            this.R3_3Class.Tag = "R1_1";
            this.R3_3Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R3_4Class
            // 
            this.R3_4Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R3_4Class.BackColor = System.Drawing.Color.White;
            this.R3_4Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_4Class.Location = new System.Drawing.Point(355, 142);
            this.R3_4Class.Name = "R3_4Class";
            this.R3_4Class.ReadOnly = true;
            this.R3_4Class.ShortcutsEnabled = false;
            this.R3_4Class.Size = new System.Drawing.Size(82, 20);
            this.R3_4Class.TabIndex = 102;
            this.R3_4Class.Tag = "R1_1";
            this.R3_4Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R3_5Class
            // 
            this.R3_5Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R3_5Class.BackColor = System.Drawing.Color.White;
            this.R3_5Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_5Class.Location = new System.Drawing.Point(355, 168);
            this.R3_5Class.Name = "R3_5Class";
            this.R3_5Class.ReadOnly = true;
            this.R3_5Class.ShortcutsEnabled = false;
            this.R3_5Class.Size = new System.Drawing.Size(82, 20);
            this.R3_5Class.TabIndex = 104;
            this.R3_5Class.Tag = "R1_1";
            this.R3_5Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R3_6Class
            // 
            this.R3_6Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R3_6Class.BackColor = System.Drawing.Color.White;
            this.R3_6Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_6Class.ForeColor = System.Drawing.Color.DarkGray;
            this.R3_6Class.Location = new System.Drawing.Point(355, 194);
            this.R3_6Class.Name = "R3_6Class";
            this.R3_6Class.ReadOnly = true;
            this.R3_6Class.ShortcutsEnabled = false;
            this.R3_6Class.Size = new System.Drawing.Size(82, 20);
            this.R3_6Class.TabIndex = 103;
            this.R3_6Class.Tag = "R1_1";
            this.R3_6Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R3_7Class
            // 
            this.R3_7Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R3_7Class.BackColor = System.Drawing.Color.White;
            this.R3_7Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_7Class.ForeColor = System.Drawing.Color.DarkGray;
            this.R3_7Class.Location = new System.Drawing.Point(355, 220);
            this.R3_7Class.Name = "R3_7Class";
            this.R3_7Class.ReadOnly = true;
            this.R3_7Class.ShortcutsEnabled = false;
            this.R3_7Class.Size = new System.Drawing.Size(82, 20);
            this.R3_7Class.TabIndex = 105;
            this.R3_7Class.Tag = "R1_1";
            this.R3_7Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R3_8Class
            // 
            this.R3_8Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R3_8Class.BackColor = System.Drawing.Color.White;
            this.R3_8Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_8Class.ForeColor = System.Drawing.Color.DarkGray;
            this.R3_8Class.Location = new System.Drawing.Point(355, 246);
            this.R3_8Class.Name = "R3_8Class";
            this.R3_8Class.ReadOnly = true;
            this.R3_8Class.ShortcutsEnabled = false;
            this.R3_8Class.Size = new System.Drawing.Size(82, 20);
            this.R3_8Class.TabIndex = 106;
            this.R3_8Class.Tag = "R1_1";
            this.R3_8Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R3_9Class
            // 
            this.R3_9Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R3_9Class.BackColor = System.Drawing.Color.White;
            this.R3_9Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_9Class.ForeColor = System.Drawing.Color.DarkGray;
            this.R3_9Class.Location = new System.Drawing.Point(355, 272);
            this.R3_9Class.Name = "R3_9Class";
            this.R3_9Class.ReadOnly = true;
            this.R3_9Class.ShortcutsEnabled = false;
            this.R3_9Class.Size = new System.Drawing.Size(82, 20);
            this.R3_9Class.TabIndex = 107;
            this.R3_9Class.Tag = "R1_1";
            this.R3_9Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R3_10Class
            // 
            this.R3_10Class.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R3_10Class.BackColor = System.Drawing.Color.White;
            this.R3_10Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_10Class.Location = new System.Drawing.Point(355, 298);
            this.R3_10Class.Name = "R3_10Class";
            this.R3_10Class.ReadOnly = true;
            this.R3_10Class.ShortcutsEnabled = false;
            this.R3_10Class.Size = new System.Drawing.Size(82, 20);
            this.R3_10Class.TabIndex = 108;
            this.R3_10Class.Tag = "R1_1";
            this.R3_10Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R3_SAPCaption
            // 
            this.R3_SAPCaption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R3_SAPCaption.AutoSize = true;
            this.R3_SAPCaption.ForeColor = System.Drawing.SystemColors.ControlText;
            this.R3_SAPCaption.Location = new System.Drawing.Point(3, 376);
            this.R3_SAPCaption.Name = "R3_SAPCaption";
            this.R3_SAPCaption.Size = new System.Drawing.Size(214, 13);
            this.R3_SAPCaption.TabIndex = 72;
            this.R3_SAPCaption.Text = "Dwelling Achieves the Minimum SAP Rating";
            this.R3_SAPCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label23
            // 
            this.label23.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label23.AutoSize = true;
            this.label23.ForeColor = System.Drawing.SystemColors.ControlText;
            this.label23.Location = new System.Drawing.Point(3, 353);
            this.label23.Name = "label23";
            this.label23.Size = new System.Drawing.Size(161, 13);
            this.label23.TabIndex = 109;
            this.label23.Text = "RdSAP Energy Efficiency Rating";
            this.label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // RdSAP2005Rating
            // 
            this.RdSAP2005Rating.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.RdSAP2005Rating.BackColor = System.Drawing.SystemColors.Info;
            this.RdSAP2005Rating.ContextMenuStrip = this.contextMenuStripWHQS;
            this.RdSAP2005Rating.ForeColor = System.Drawing.Color.Green;
            this.RdSAP2005Rating.Location = new System.Drawing.Point(355, 350);
            this.RdSAP2005Rating.Name = "RdSAP2005Rating";
            this.RdSAP2005Rating.ReadOnly = true;
            this.RdSAP2005Rating.ShortcutsEnabled = false;
            this.RdSAP2005Rating.Size = new System.Drawing.Size(82, 20);
            this.RdSAP2005Rating.TabIndex = 110;
            this.RdSAP2005Rating.Tag = "";
            // 
            // R3_10aCaption
            // 
            this.R3_10aCaption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R3_10aCaption.AutoSize = true;
            this.R3_10aCaption.Location = new System.Drawing.Point(3, 327);
            this.R3_10aCaption.Name = "R3_10aCaption";
            this.R3_10aCaption.Size = new System.Drawing.Size(277, 13);
            this.R3_10aCaption.TabIndex = 111;
            this.R3_10aCaption.Text = "Adequate Mechanical Extract Ventilation to the Bathroom";
            this.R3_10aCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R3_10aCost
            // 
            this.R3_10aCost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R3_10aCost.BackColor = System.Drawing.Color.White;
            this.R3_10aCost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R3_10aCost.Location = new System.Drawing.Point(443, 324);
            this.R3_10aCost.Name = "R3_10aCost";
            this.R3_10aCost.ReadOnly = true;
            this.R3_10aCost.ShortcutsEnabled = false;
            this.R3_10aCost.Size = new System.Drawing.Size(82, 20);
            this.R3_10aCost.TabIndex = 112;
            this.R3_10aCost.Tag = "R1_1";
            this.R3_10aCost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R3_10aCost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
            this.R3_10aCost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            //
            // tabPageKitchen_Bathroom
            // 
            tabPageKitchen_Bathroom.BackColor = System.Drawing.SystemColors.ControlLight;
            tabPageKitchen_Bathroom.Controls.Add(this.label47);
            tabPageKitchen_Bathroom.Controls.Add(this.tableLayoutPanelKichen_Bathroom);
            tabPageKitchen_Bathroom.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64);
            tabPageKitchen_Bathroom.Location = new System.Drawing.Point(4, 22);
            tabPageKitchen_Bathroom.Margin = new System.Windows.Forms.Padding(0, 0, 0, 0);
            tabPageKitchen_Bathroom.Name = "tabPageKitchen_Bathroom";
            tabPageKitchen_Bathroom.Size = new System.Drawing.Size(603, 485);
            tabPageKitchen_Bathroom.TabIndex = 4;
            tabPageKitchen_Bathroom.Text = "Kitchen/Bathroom";
            // 
            // label47
            // 
            this.label47.AutoSize = true;
            this.label47.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192);
            this.label47.Location = new System.Drawing.Point(10, 17);
            this.label47.Margin = new System.Windows.Forms.Padding(2, 2, 2, 2);
            this.label47.Name = "label47";
            this.label47.Size = new System.Drawing.Size(341, 13);
            this.label47.TabIndex = 12;
            this.label47.Text = "Criteria 4 : The Dwelling Contains an Up-to-Date Kitchen and Bathroom";
            this.label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // tableLayoutPanelKichen_Bathroom
            // 
            this.tableLayoutPanelKichen_Bathroom.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.tableLayoutPanelKichen_Bathroom.ColumnCount = 4;
            this.tableLayoutPanelKichen_Bathroom.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60F));
            this.tableLayoutPanelKichen_Bathroom.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15F));
            this.tableLayoutPanelKichen_Bathroom.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15F));
            this.tableLayoutPanelKichen_Bathroom.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10F));

            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.label2, 2, 2);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.dottedLine12, 0, 1);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.dottedLine11, 0, 3);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.dottedLine10, 0, 18);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_9Cost, 2, 15);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_9Override, 3, 15);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_9Caption, 0, 15);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.DH4CompliantCaption, 0, 19);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4Compliant, 1, 19);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4Cost, 2, 19);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_10Caption, 0, 16);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.label37, 0, 13);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_8Caption, 0, 14);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.Measurement, 0, 17);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_7Caption, 0, 12);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_6Caption, 0, 11);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_10Cost, 2, 16);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_8Cost, 2, 14);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_11Cost, 2, 17);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_7Cost, 2, 12);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_6Cost, 2, 11);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_10Override, 3, 16);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_8Override, 3, 14);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_11Override, 3, 17);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_7Override, 3, 12);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_6Override, 3, 11);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_5Cost, 2, 10);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_5Override, 3, 10);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_5Caption, 0, 10);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_4Override, 3, 9);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_4Cost, 2, 9);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_4Caption, 0, 9);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.label44, 0, 8);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_3Override, 3, 7);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_3Cost, 2, 7);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_3Caption, 0, 7);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_2Override, 3, 6);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_2Cost, 2, 6);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_2Caption, 0, 6);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_1Override, 3, 5);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.label48, 0, 2);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.label49, 1, 2);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.label51, 3, 2);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.label52, 0, 4);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_1Caption, 0, 5);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_1Cost, 2, 5);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_1Class, 1, 5);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_2Class, 1, 6);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_3Class, 1, 7);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_4Class, 1, 9);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_5Class, 1, 10);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_6Class, 1, 11);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_7Class, 1, 12);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_8Class, 1, 14);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_9Class, 1, 15);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_10Class, 1, 16);
            this.tableLayoutPanelKichen_Bathroom.Controls.Add(this.R4_11Class, 1, 17);
            this.tableLayoutPanelKichen_Bathroom.Location = new System.Drawing.Point(10, 37);
            this.tableLayoutPanelKichen_Bathroom.Name = "tableLayoutPanelKichen_Bathroom";
            this.tableLayoutPanelKichen_Bathroom.RowCount = 21;
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16F));
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29F));
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16F));
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16F));
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanelKichen_Bathroom.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanelKichen_Bathroom.Size = new System.Drawing.Size(587, 445);
            this.tableLayoutPanelKichen_Bathroom.TabIndex = 11;
            this.tableLayoutPanelKichen_Bathroom.TabStop = true;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(443, 16);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(63, 26);
            this.label2.TabIndex = 87;
            this.label2.Text = "Expenditure Required";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // dottedLine12
            // 
            this.dottedLine12.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right));
            this.dottedLine12.BackColor = System.Drawing.Color.Transparent;
            this.tableLayoutPanelKichen_Bathroom.SetColumnSpan(this.dottedLine12, 4);
            this.dottedLine12.LineColour = System.Drawing.Color.Gray;
            this.dottedLine12.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
            this.dottedLine12.LineThickness = 1F;
            this.dottedLine12.Location = new System.Drawing.Point(3, 3);
            this.dottedLine12.Name = "dottedLine12";
            this.dottedLine12.Size = new System.Drawing.Size(581, 10);
            this.dottedLine12.TabIndex = 86;
            // 
            // dottedLine11
            // 
            this.dottedLine11.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right));
            this.dottedLine11.BackColor = System.Drawing.Color.Transparent;
            this.tableLayoutPanelKichen_Bathroom.SetColumnSpan(this.dottedLine11, 4);
            this.dottedLine11.LineColour = System.Drawing.Color.Gray;
            this.dottedLine11.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
            this.dottedLine11.LineThickness = 1F;
            this.dottedLine11.Location = new System.Drawing.Point(3, 48);
            this.dottedLine11.Name = "dottedLine11";
            this.dottedLine11.Size = new System.Drawing.Size(581, 10);
            this.dottedLine11.TabIndex = 85;
            // 
            // dottedLine10
            // 
            this.dottedLine10.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right));
            this.dottedLine10.BackColor = System.Drawing.Color.Transparent;
            this.tableLayoutPanelKichen_Bathroom.SetColumnSpan(this.dottedLine10, 4);
            this.dottedLine10.LineColour = System.Drawing.Color.Gray;
            this.dottedLine10.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
            this.dottedLine10.LineThickness = 1F;
            this.dottedLine10.Location = new System.Drawing.Point(3, 389);
            this.dottedLine10.Name = "dottedLine10";
            this.dottedLine10.Size = new System.Drawing.Size(581, 10);
            this.dottedLine10.TabIndex = 84;
            // 
            // R4_9Cost
            // 
            this.R4_9Cost.BackColor = System.Drawing.Color.White;
            this.R4_9Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_9Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_9Cost.Location = new System.Drawing.Point(443, 311);
            this.R4_9Cost.Name = "R4_9Cost";
            this.R4_9Cost.ReadOnly = true;
            this.R4_9Cost.ShortcutsEnabled = false;
            this.R4_9Cost.Size = new System.Drawing.Size(82, 20);
            this.R4_9Cost.TabIndex = 75;
            this.R4_9Cost.Tag = "R4_9";
            this.R4_9Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R4_9Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R4_9Override
            // 
            this.R4_9Override.AutoCheck = false;
            this.R4_9Override.AutoSize = true;
            this.R4_9Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R4_9Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_9Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_9Override.Location = new System.Drawing.Point(531, 317);
            this.R4_9Override.Name = "R4_9Override";
            this.R4_9Override.ReadOnly = true;
            this.R4_9Override.Size = new System.Drawing.Size(53, 14);
            this.R4_9Override.TabIndex = 74;
            this.R4_9Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R4_9Override.ThreeState = true;
            this.R4_9Override.UseVisualStyleBackColor = true;
            // 
            // R4_9Caption
            // 
            this.R4_9Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R4_9Caption.AutoSize = true;
            this.R4_9Caption.ForeColor = System.Drawing.Color.Red;
            this.R4_9Caption.Location = new System.Drawing.Point(3, 314);
            this.R4_9Caption.Name = "R4_9Caption";
            this.R4_9Caption.Size = new System.Drawing.Size(224, 13);
            this.R4_9Caption.TabIndex = 72;
            this.R4_9Caption.Text = "Bathroom and WC Facilities in Good Condition";
            this.R4_9Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // DH4CompliantCaption
            // 
            this.DH4CompliantCaption.AutoSize = true;
            this.DH4CompliantCaption.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.DH4CompliantCaption.ForeColor = System.Drawing.SystemColors.Desktop;
            this.DH4CompliantCaption.Location = new System.Drawing.Point(3, 415);
            this.DH4CompliantCaption.Name = "DH4CompliantCaption";
            this.DH4CompliantCaption.Size = new System.Drawing.Size(346, 13);
            this.DH4CompliantCaption.TabIndex = 71;
            this.DH4CompliantCaption.Text = "Criteria 4 (Summary)";
            this.DH4CompliantCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R4Compliant
            // 
            this.R4Compliant.AutoCheck = false;
            this.R4Compliant.AutoSize = true;
            this.R4Compliant.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R4Compliant.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4Compliant.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4Compliant.Location = new System.Drawing.Point(355, 411);
            this.R4Compliant.Name = "R4Compliant";
            this.R4Compliant.ReadOnly = false;
            this.R4Compliant.Size = new System.Drawing.Size(82, 14);
            this.R4Compliant.TabIndex = 70;
            this.R4Compliant.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R4Compliant.ThreeState = true;
            this.R4Compliant.UseVisualStyleBackColor = true;
            // 
            // R4Cost
            // 
            this.R4Cost.BackColor = System.Drawing.Color.White;
            this.R4Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4Cost.Location = new System.Drawing.Point(443, 405);
            this.R4Cost.Name = "R4Cost";
            this.R4Cost.ReadOnly = true;
            this.R4Cost.ShortcutsEnabled = false;
            this.R4Cost.Size = new System.Drawing.Size(82, 20);
            this.R4Cost.TabIndex = 69;
            this.R4Cost.Tag = "";
            // 
            // R4_10Caption
            // 
            this.R4_10Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R4_10Caption.AutoSize = true;
            this.R4_10Caption.ForeColor = System.Drawing.Color.Red;
            this.R4_10Caption.Location = new System.Drawing.Point(3, 340);
            this.R4_10Caption.Name = "R4_10Caption";
            this.R4_10Caption.Size = new System.Drawing.Size(153, 13);
            this.R4_10Caption.TabIndex = 66;
            this.R4_10Caption.Text = "Both Shower and Bath Present";
            this.R4_10Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label37
            // 
            this.label37.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label37.AutoSize = true;
            this.label37.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label37.ForeColor = System.Drawing.Color.DarkMagenta;
            this.label37.Location = new System.Drawing.Point(3, 269);
            this.label37.Name = "label37";
            this.label37.Size = new System.Drawing.Size(137, 13);
            this.label37.TabIndex = 65;
            this.label37.Text = "Bathroom and WC Facilities";
            this.label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R4_8Caption
            // 
            this.R4_8Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R4_8Caption.AutoSize = true;
            this.R4_8Caption.ForeColor = System.Drawing.Color.Red;
            this.R4_8Caption.Location = new System.Drawing.Point(3, 288);
            this.R4_8Caption.Name = "R4_8Caption";
            this.R4_8Caption.Size = new System.Drawing.Size(238, 13);
            this.R4_8Caption.TabIndex = 60;
            this.R4_8Caption.Text = "Bathroom and WC Facilities 25 Years Old or Less";
            this.R4_8Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Measurement
            // 
            this.Measurement.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.Measurement.AutoSize = true;
            this.Measurement.ForeColor = System.Drawing.Color.Silver;
            this.Measurement.Location = new System.Drawing.Point(3, 366);
            this.Measurement.Name = "Measurement";
            this.Measurement.Size = new System.Drawing.Size(311, 13);
            this.Measurement.TabIndex = 59;
            this.Measurement.Text = "Bathroom and WC Facilities Sufficient and Conveniently Located";
            this.Measurement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R4_7Caption
            // 
            this.R4_7Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R4_7Caption.AutoSize = true;
            this.R4_7Caption.ForeColor = System.Drawing.Color.Silver;
            this.R4_7Caption.Location = new System.Drawing.Point(3, 249);
            this.R4_7Caption.Name = "R4_7Caption";
            this.R4_7Caption.Size = new System.Drawing.Size(233, 13);
            this.R4_7Caption.TabIndex = 58;
            this.R4_7Caption.Text = "Heated Airing Cupboard with Sufficient Shelving";
            this.R4_7Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R4_6Caption
            // 
            this.R4_6Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R4_6Caption.AutoSize = true;
            this.R4_6Caption.ForeColor = System.Drawing.Color.Silver;
            this.R4_6Caption.Location = new System.Drawing.Point(3, 217);
            this.R4_6Caption.Name = "R4_6Caption";
            this.R4_6Caption.Size = new System.Drawing.Size(338, 26);
            this.R4_6Caption.TabIndex = 57;
            this.R4_6Caption.Text = "Space, Power and External Venting for a Tumble Dryer (in absence of External Clot" +
                "hes Line)";
            this.R4_6Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R4_10Cost
            // 
            this.R4_10Cost.BackColor = System.Drawing.Color.White;
            this.R4_10Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_10Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_10Cost.Location = new System.Drawing.Point(443, 337);
            this.R4_10Cost.Name = "R4_10Cost";
            this.R4_10Cost.ReadOnly = true;
            this.R4_10Cost.ShortcutsEnabled = false;
            this.R4_10Cost.Size = new System.Drawing.Size(82, 20);
            this.R4_10Cost.TabIndex = 55;
            this.R4_10Cost.Tag = "R4_10";
            this.R4_10Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R4_10Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R4_8Cost
            // 
            this.R4_8Cost.BackColor = System.Drawing.Color.White;
            this.R4_8Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_8Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_8Cost.Location = new System.Drawing.Point(443, 285);
            this.R4_8Cost.Name = "R4_8Cost";
            this.R4_8Cost.ReadOnly = true;
            this.R4_8Cost.ShortcutsEnabled = false;
            this.R4_8Cost.Size = new System.Drawing.Size(82, 20);
            this.R4_8Cost.TabIndex = 52;
            this.R4_8Cost.Tag = "R4_8";
            this.R4_8Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R4_8Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R4_11Cost
            // 
            this.R4_11Cost.BackColor = System.Drawing.Color.White;
            this.R4_11Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_11Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_11Cost.ForeColor = System.Drawing.Color.Silver;
            this.R4_11Cost.Location = new System.Drawing.Point(443, 363);
            this.R4_11Cost.Name = "R4_11Cost";
            this.R4_11Cost.ReadOnly = true;
            this.R4_11Cost.ShortcutsEnabled = false;
            this.R4_11Cost.Size = new System.Drawing.Size(82, 20);
            this.R4_11Cost.TabIndex = 51;
            this.R4_11Cost.Tag = "R4_11";
            this.R4_11Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R4_11Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R4_7Cost
            // 
            this.R4_7Cost.BackColor = System.Drawing.Color.White;
            this.R4_7Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_7Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_7Cost.ForeColor = System.Drawing.Color.Silver;
            this.R4_7Cost.Location = new System.Drawing.Point(443, 246);
            this.R4_7Cost.Name = "R4_7Cost";
            this.R4_7Cost.ReadOnly = true;
            this.R4_7Cost.ShortcutsEnabled = false;
            this.R4_7Cost.Size = new System.Drawing.Size(82, 20);
            this.R4_7Cost.TabIndex = 50;
            this.R4_7Cost.Tag = "R4_7";
            this.R4_7Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R4_7Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R4_6Cost
            // 
            this.R4_6Cost.BackColor = System.Drawing.Color.White;
            this.R4_6Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_6Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_6Cost.ForeColor = System.Drawing.Color.Silver;
            this.R4_6Cost.Location = new System.Drawing.Point(443, 220);
            this.R4_6Cost.Name = "R4_6Cost";
            this.R4_6Cost.ReadOnly = true;
            this.R4_6Cost.ShortcutsEnabled = false;
            this.R4_6Cost.Size = new System.Drawing.Size(82, 20);
            this.R4_6Cost.TabIndex = 49;
            this.R4_6Cost.Tag = "R4_6";
            this.R4_6Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R4_6Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R4_10Override
            // 
            this.R4_10Override.AutoCheck = false;
            this.R4_10Override.AutoSize = true;
            this.R4_10Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R4_10Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_10Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_10Override.Location = new System.Drawing.Point(531, 343);
            this.R4_10Override.Name = "R4_10Override";
            this.R4_10Override.ReadOnly = true;
            this.R4_10Override.Size = new System.Drawing.Size(53, 14);
            this.R4_10Override.TabIndex = 46;
            this.R4_10Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R4_10Override.ThreeState = true;
            this.R4_10Override.UseVisualStyleBackColor = true;
            // 
            // R4_8Override
            // 
            this.R4_8Override.AutoCheck = false;
            this.R4_8Override.AutoSize = true;
            this.R4_8Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R4_8Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_8Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_8Override.Location = new System.Drawing.Point(531, 291);
            this.R4_8Override.Name = "R4_8Override";
            this.R4_8Override.ReadOnly = true;
            this.R4_8Override.Size = new System.Drawing.Size(53, 14);
            this.R4_8Override.TabIndex = 40;
            this.R4_8Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R4_8Override.ThreeState = true;
            this.R4_8Override.UseVisualStyleBackColor = true;
            // 
            // R4_11Override
            // 
            this.R4_11Override.AutoCheck = false;
            this.R4_11Override.AutoSize = true;
            this.R4_11Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R4_11Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_11Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_11Override.Location = new System.Drawing.Point(531, 369);
            this.R4_11Override.Name = "R4_11Override";
            this.R4_11Override.ReadOnly = true;
            this.R4_11Override.Size = new System.Drawing.Size(53, 14);
            this.R4_11Override.TabIndex = 38;
            this.R4_11Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R4_11Override.ThreeState = true;
            this.R4_11Override.UseVisualStyleBackColor = true;
            // 
            // R4_7Override
            // 
            this.R4_7Override.AutoCheck = false;
            this.R4_7Override.AutoSize = true;
            this.R4_7Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R4_7Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_7Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_7Override.Location = new System.Drawing.Point(531, 252);
            this.R4_7Override.Name = "R4_7Override";
            this.R4_7Override.ReadOnly = true;
            this.R4_7Override.Size = new System.Drawing.Size(53, 14);
            this.R4_7Override.TabIndex = 36;
            this.R4_7Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R4_7Override.ThreeState = true;
            this.R4_7Override.UseVisualStyleBackColor = true;
            // 
            // R4_6Override
            // 
            this.R4_6Override.AutoCheck = false;
            this.R4_6Override.AutoSize = true;
            this.R4_6Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R4_6Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_6Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_6Override.Location = new System.Drawing.Point(531, 226);
            this.R4_6Override.Name = "R4_6Override";
            this.R4_6Override.ReadOnly = true;
            this.R4_6Override.Size = new System.Drawing.Size(53, 14);
            this.R4_6Override.TabIndex = 34;
            this.R4_6Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R4_6Override.ThreeState = true;
            this.R4_6Override.UseVisualStyleBackColor = true;
            // 
            // R4_5Cost
            // 
            this.R4_5Cost.BackColor = System.Drawing.Color.White;
            this.R4_5Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_5Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_5Cost.ForeColor = System.Drawing.Color.Silver;
            this.R4_5Cost.Location = new System.Drawing.Point(443, 194);
            this.R4_5Cost.Name = "R4_5Cost";
            this.R4_5Cost.ReadOnly = true;
            this.R4_5Cost.ShortcutsEnabled = false;
            this.R4_5Cost.Size = new System.Drawing.Size(82, 20);
            this.R4_5Cost.TabIndex = 32;
            this.R4_5Cost.Tag = "R4_5";
            this.R4_5Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R4_5Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R4_5Override
            // 
            this.R4_5Override.AutoCheck = false;
            this.R4_5Override.AutoSize = true;
            this.R4_5Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R4_5Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_5Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_5Override.Location = new System.Drawing.Point(531, 200);
            this.R4_5Override.Name = "R4_5Override";
            this.R4_5Override.ReadOnly = true;
            this.R4_5Override.Size = new System.Drawing.Size(53, 14);
            this.R4_5Override.TabIndex = 31;
            this.R4_5Override.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.R4_5Override.ThreeState = true;
            this.R4_5Override.UseVisualStyleBackColor = true;
            // 
            // R4_5Caption
            // 
            this.R4_5Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R4_5Caption.AutoSize = true;
            this.R4_5Caption.ForeColor = System.Drawing.Color.Silver;
            this.R4_5Caption.Location = new System.Drawing.Point(3, 197);
            this.R4_5Caption.Name = "R4_5Caption";
            this.R4_5Caption.Size = new System.Drawing.Size(254, 13);
            this.R4_5Caption.TabIndex = 29;
            this.R4_5Caption.Text = "Space, Plumbing and Power for a Washing Machine";
            this.R4_5Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R4_4Override
            // 
            this.R4_4Override.AutoCheck = false;
            this.R4_4Override.AutoSize = true;
            this.R4_4Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R4_4Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_4Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_4Override.Location = new System.Drawing.Point(531, 174);
            this.R4_4Override.Name = "R4_4Override";
            this.R4_4Override.ReadOnly = true;
            this.R4_4Override.Size = new System.Drawing.Size(53, 14);
            this.R4_4Override.TabIndex = 28;
            this.R4_4Override.UseVisualStyleBackColor = true;
            // 
            // R4_4Cost
            // 
            this.R4_4Cost.BackColor = System.Drawing.Color.White;
            this.R4_4Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_4Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_4Cost.Location = new System.Drawing.Point(443, 168);
            this.R4_4Cost.Name = "R4_4Cost";
            this.R4_4Cost.ReadOnly = true;
            this.R4_4Cost.ShortcutsEnabled = false;
            this.R4_4Cost.Size = new System.Drawing.Size(82, 20);
            this.R4_4Cost.TabIndex = 27;
            this.R4_4Cost.Tag = "R4_4";
            this.R4_4Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R4_4Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R4_4Caption
            // 
            this.R4_4Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R4_4Caption.AutoSize = true;
            this.R4_4Caption.Location = new System.Drawing.Point(3, 171);
            this.R4_4Caption.Name = "R4_4Caption";
            this.R4_4Caption.Size = new System.Drawing.Size(280, 13);
            this.R4_4Caption.TabIndex = 25;
            this.R4_4Caption.Text = "Adequate Facilities for Washing, Drying and Airing Clothes";
            this.R4_4Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label44
            // 
            this.label44.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label44.AutoSize = true;
            this.label44.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label44.ForeColor = System.Drawing.Color.DarkMagenta;
            this.label44.Location = new System.Drawing.Point(3, 152);
            this.label44.Name = "label44";
            this.label44.Size = new System.Drawing.Size(141, 13);
            this.label44.TabIndex = 24;
            this.label44.Text = "Washing and Drying Clothes";
            this.label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R4_3Override
            // 
            this.R4_3Override.AutoCheck = false;
            this.R4_3Override.AutoSize = true;
            this.R4_3Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R4_3Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R4_3Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R4_3Override.Location = new System.Drawing.Point(531, 135);
        }
        #endregion
    }
}
