using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Lifespan
{
    public partial class UserControlWHQS : UserControl
    {
        private void InitializeComponentPart7()
        {
            this.R7_3Cost.ForeColor = System.Drawing.Color.DarkGray;
            this.R7_3Cost.Location = new System.Drawing.Point(443, 142);
            this.R7_3Cost.Name = "R7_3Cost";
            this.R7_3Cost.ReadOnly = true;
            this.R7_3Cost.ShortcutsEnabled = false;
            this.R7_3Cost.Size = new System.Drawing.Size(82, 20);
            this.R7_3Cost.TabIndex = 27;
            this.R7_3Cost.Tag = "R7_3";
            this.R7_3Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R7_3Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
            this.R7_3Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R7_3Caption
            // 
            this.R7_3Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R7_3Caption.AutoSize = true;
            this.R7_3Caption.ForeColor = System.Drawing.Color.DarkGray;
            this.R7_3Caption.Location = new System.Drawing.Point(3, 145);
            this.R7_3Caption.Name = "R7_3Caption";
            this.R7_3Caption.Size = new System.Drawing.Size(242, 13);
            this.R7_3Caption.TabIndex = 25;
            this.R7_3Caption.Text = "Rooms Large Enough for the Nominal Occupancy";
            this.R7_3Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // labelSuitabilityBedrooms
            // 
            this.labelSuitabilityBedrooms.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelSuitabilityBedrooms.AutoSize = true;
            this.labelSuitabilityBedrooms.BackColor = System.Drawing.SystemColors.ControlLight;
            this.labelSuitabilityBedrooms.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.labelSuitabilityBedrooms.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelSuitabilityBedrooms.ForeColor = System.Drawing.Color.DarkMagenta;
            this.labelSuitabilityBedrooms.Location = new System.Drawing.Point(3, 126);
            this.labelSuitabilityBedrooms.Name = "labelSuitabilityBedrooms";
            this.labelSuitabilityBedrooms.Size = new System.Drawing.Size(54, 13);
            this.labelSuitabilityBedrooms.TabIndex = 24;
            this.labelSuitabilityBedrooms.Text = "Bedrooms";
            this.labelSuitabilityBedrooms.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R7_2Override
            // 
            this.R7_2Override.AutoCheck = false;
            this.R7_2Override.AutoSize = true;
            this.R7_2Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R7_2Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_2Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R7_2Override.Location = new System.Drawing.Point(531, 109);
            this.R7_2Override.Name = "R7_2Override";
            this.R7_2Override.ReadOnly = true;
            this.R7_2Override.Size = new System.Drawing.Size(53, 14);
            this.R7_2Override.TabIndex = 19;
            this.R7_2Override.UseVisualStyleBackColor = true;
            this.R7_2Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
            // 
            // R7_2Cost
            // 
            this.R7_2Cost.BackColor = System.Drawing.Color.White;
            this.R7_2Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_2Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R7_2Cost.ForeColor = System.Drawing.Color.DarkGray;
            this.R7_2Cost.Location = new System.Drawing.Point(443, 103);
            this.R7_2Cost.Name = "R7_2Cost";
            this.R7_2Cost.ReadOnly = true;
            this.R7_2Cost.ShortcutsEnabled = false;
            this.R7_2Cost.Size = new System.Drawing.Size(82, 20);
            this.R7_2Cost.TabIndex = 18;
            this.R7_2Cost.Tag = "R7_2";
            this.R7_2Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R7_2Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
            this.R7_2Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // R7_2Caption
            // 
            this.R7_2Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R7_2Caption.AutoSize = true;
            this.R7_2Caption.ForeColor = System.Drawing.Color.DarkGray;
            this.R7_2Caption.Location = new System.Drawing.Point(3, 106);
            this.R7_2Caption.Name = "R7_2Caption";
            this.R7_2Caption.Size = new System.Drawing.Size(242, 13);
            this.R7_2Caption.TabIndex = 16;
            this.R7_2Caption.Text = "Rooms Large Enough for the Nominal Occupancy";
            this.R7_2Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R7_1Override
            // 
            this.R7_1Override.AutoCheck = false;
            this.R7_1Override.AutoSize = true;
            this.R7_1Override.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.R7_1Override.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_1Override.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R7_1Override.Location = new System.Drawing.Point(531, 70);
            this.R7_1Override.Name = "R7_1Override";
            this.R7_1Override.ReadOnly = true;
            this.R7_1Override.Size = new System.Drawing.Size(53, 14);
            this.R7_1Override.TabIndex = 12;
            this.R7_1Override.UseVisualStyleBackColor = true;
            this.R7_1Override.Click += new System.EventHandler(this.MenuStrip_Click_Show);
            // 
            // labelSuitabilityRequriement
            // 
            this.labelSuitabilityRequriement.AutoSize = true;
            this.labelSuitabilityRequriement.Dock = System.Windows.Forms.DockStyle.Left;
            this.labelSuitabilityRequriement.Location = new System.Drawing.Point(2, 18);
            this.labelSuitabilityRequriement.Margin = new System.Windows.Forms.Padding(2);
            this.labelSuitabilityRequriement.Name = "labelSuitabilityRequriement";
            this.labelSuitabilityRequriement.Size = new System.Drawing.Size(67, 25);
            this.labelSuitabilityRequriement.TabIndex = 2;
            this.labelSuitabilityRequriement.Text = "Requirement";
            // 
            // labelSuitabilityCompliant
            // 
            this.labelSuitabilityCompliant.AccessibleDescription = "";
            this.labelSuitabilityCompliant.AccessibleName = "";
            this.labelSuitabilityCompliant.AutoSize = true;
            this.labelSuitabilityCompliant.ForeColor = System.Drawing.Color.Green;
            this.labelSuitabilityCompliant.Location = new System.Drawing.Point(355, 16);
            this.labelSuitabilityCompliant.Name = "labelSuitabilityCompliant";
            this.labelSuitabilityCompliant.Size = new System.Drawing.Size(53, 13);
            this.labelSuitabilityCompliant.TabIndex = 5;
            this.labelSuitabilityCompliant.Text = "Compliant";
            this.labelSuitabilityCompliant.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelSuitabilityExpenditureTequired
            // 
            this.labelSuitabilityExpenditureTequired.AutoSize = true;
            this.labelSuitabilityExpenditureTequired.Location = new System.Drawing.Point(443, 16);
            this.labelSuitabilityExpenditureTequired.Name = "labelSuitabilityExpenditureTequired";
            this.labelSuitabilityExpenditureTequired.Size = new System.Drawing.Size(63, 26);
            this.labelSuitabilityExpenditureTequired.TabIndex = 6;
            this.labelSuitabilityExpenditureTequired.Text = "Expenditure Required";
            this.labelSuitabilityExpenditureTequired.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelSuitabilityOverride
            // 
            this.labelSuitabilityOverride.AutoSize = true;
            this.labelSuitabilityOverride.Location = new System.Drawing.Point(531, 16);
            this.labelSuitabilityOverride.Name = "labelSuitabilityOverride";
            this.labelSuitabilityOverride.Size = new System.Drawing.Size(47, 13);
            this.labelSuitabilityOverride.TabIndex = 7;
            this.labelSuitabilityOverride.Text = "Override";
            this.labelSuitabilityOverride.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelSuitabilityLivingRoomsandDiningAreas
            // 
            this.labelSuitabilityLivingRoomsandDiningAreas.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelSuitabilityLivingRoomsandDiningAreas.AutoSize = true;
            this.labelSuitabilityLivingRoomsandDiningAreas.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelSuitabilityLivingRoomsandDiningAreas.ForeColor = System.Drawing.Color.DarkMagenta;
            this.labelSuitabilityLivingRoomsandDiningAreas.Location = new System.Drawing.Point(3, 87);
            this.labelSuitabilityLivingRoomsandDiningAreas.Name = "labelSuitabilityLivingRoomsandDiningAreas";
            this.labelSuitabilityLivingRoomsandDiningAreas.Size = new System.Drawing.Size(155, 13);
            this.labelSuitabilityLivingRoomsandDiningAreas.TabIndex = 8;
            this.labelSuitabilityLivingRoomsandDiningAreas.Text = "Living Rooms and Dining Areas";
            this.labelSuitabilityLivingRoomsandDiningAreas.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R7_1Caption
            // 
            this.R7_1Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R7_1Caption.AutoSize = true;
            this.R7_1Caption.Location = new System.Drawing.Point(3, 67);
            this.R7_1Caption.Name = "R7_1Caption";
            this.R7_1Caption.Size = new System.Drawing.Size(265, 13);
            this.R7_1Caption.TabIndex = 9;
            this.R7_1Caption.Text = "Dwelling Provides Sufficient Space for Everyday Living";
            this.R7_1Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R7_1Cost
            // 
            this.R7_1Cost.BackColor = System.Drawing.Color.White;
            this.R7_1Cost.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_1Cost.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.R7_1Cost.Location = new System.Drawing.Point(443, 64);
            this.R7_1Cost.Name = "R7_1Cost";
            this.R7_1Cost.ReadOnly = true;
            this.R7_1Cost.ShortcutsEnabled = false;
            this.R7_1Cost.Size = new System.Drawing.Size(82, 20);
            this.R7_1Cost.TabIndex = 13;
            this.R7_1Cost.Tag = "R7_1";
            this.R7_1Cost.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            this.R7_1Cost.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormWHQS_Edit_Show_KeyPress);
            this.R7_1Cost.MouseDown += new System.Windows.Forms.MouseEventHandler(this.FormWHQS_Edit_Show_MouseDown);
            // 
            // labelSuitabilityStorage
            // 
            this.labelSuitabilityStorage.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelSuitabilityStorage.AutoSize = true;
            this.labelSuitabilityStorage.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, FontStyle.Underline);
            this.labelSuitabilityStorage.ForeColor = System.Drawing.Color.DarkMagenta;
            this.labelSuitabilityStorage.Location = new System.Drawing.Point(3, 165);
            this.labelSuitabilityStorage.Name = "labelSuitabilityStorage";
            this.labelSuitabilityStorage.Size = new System.Drawing.Size(44, 13);
            this.labelSuitabilityStorage.TabIndex = 72;
            this.labelSuitabilityStorage.Text = "Storage";
            this.labelSuitabilityStorage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R7_9Caption
            // 
            this.R7_9Caption.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.R7_9Caption.AutoSize = true;
            this.R7_9Caption.Location = new System.Drawing.Point(3, 353);
            this.R7_9Caption.Name = "R7_9Caption";
            this.R7_9Caption.Size = new System.Drawing.Size(268, 13);
            this.R7_9Caption.TabIndex = 76;
            this.R7_9Caption.Text = "Paved Access to the Drying Line and Any Garden Gate";
            this.R7_9Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // dottedLine3
            // 
            this.dottedLine3.Anchor = ((AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right));
            this.dottedLine3.BackColor = System.Drawing.Color.Transparent;
            this.tableLayoutPanelSuitability.SetColumnSpan(this.dottedLine3, 4);
            this.dottedLine3.LineColour = System.Drawing.Color.Gray;
            this.dottedLine3.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
            this.dottedLine3.LineThickness = ((float)(1f));
            this.dottedLine3.Location = new System.Drawing.Point(3, 376);
            this.dottedLine3.Name = "dottedLine3";
            this.dottedLine3.Size = new System.Drawing.Size(581, 10);
            this.dottedLine3.TabIndex = 81;
            // 
            // labelSuitabilityLifetimeHomesStandards
            // 
            this.labelSuitabilityLifetimeHomesStandards.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelSuitabilityLifetimeHomesStandards.AutoSize = true;
            this.labelSuitabilityLifetimeHomesStandards.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelSuitabilityLifetimeHomesStandards.ForeColor = System.Drawing.Color.DarkMagenta;
            this.labelSuitabilityLifetimeHomesStandards.Location = new System.Drawing.Point(3, 269);
            this.labelSuitabilityLifetimeHomesStandards.Name = "labelSuitabilityLifetimeHomesStandards";
            this.labelSuitabilityLifetimeHomesStandards.Size = new System.Drawing.Size(130, 13);
            this.labelSuitabilityLifetimeHomesStandards.TabIndex = 65;
            this.labelSuitabilityLifetimeHomesStandards.Text = "Lifetime Homes Standards";
            this.labelSuitabilityLifetimeHomesStandards.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // R7_1Class
            // 
            this.R7_1Class.Anchor = ((AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R7_1Class.BackColor = System.Drawing.Color.White;
            this.R7_1Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_1Class.Location = new System.Drawing.Point(355, 64);
            this.R7_1Class.Name = "R7_1Class";
            this.R7_1Class.ReadOnly = true;
            this.R7_1Class.ShortcutsEnabled = false;
            this.R7_1Class.Size = new System.Drawing.Size(82, 20);
            this.R7_1Class.TabIndex = 108;
            this.R7_1Class.Tag = "R1_1";
            this.R7_1Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R7_2Class
            // 
            this.R7_2Class.Anchor = ((AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R7_2Class.BackColor = System.Drawing.Color.White;
            this.R7_2Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_2Class.ForeColor = System.Drawing.Color.DarkGray;
            this.R7_2Class.Location = new System.Drawing.Point(355, 103);
            this.R7_2Class.Name = "R7_2Class";
            this.R7_2Class.ReadOnly = true;
            this.R7_2Class.ShortcutsEnabled = false;
            this.R7_2Class.Size = new System.Drawing.Size(82, 20);
            this.R7_2Class.TabIndex = 107;
            this.R7_2Class.Tag = "R1_1";
            this.R7_2Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R7_3Class
            // 
            this.R7_3Class.Anchor = ((AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R7_3Class.BackColor = System.Drawing.Color.White;
            this.R7_3Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_3Class.ForeColor = System.Drawing.Color.DarkGray;
            this.R7_3Class.Location = new System.Drawing.Point(355, 142);
            this.R7_3Class.Name = "R7_3Class";
            this.R7_3Class.ReadOnly = true;
            this.R7_3Class.ShortcutsEnabled = false;
            this.R7_3Class.Size = new System.Drawing.Size(82, 20);
            this.R7_3Class.TabIndex = 106;
            this.R7_3Class.Tag = "R1_1";
            this.R7_3Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R7_4Class
            // 
            this.R7_4Class.Anchor = ((AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R7_4Class.BackColor = System.Drawing.Color.White;
            this.R7_4Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_4Class.Location = new System.Drawing.Point(355, 181);
            this.R7_4Class.Name = "R7_4Class";
            this.R7_4Class.ReadOnly = true;
            this.R7_4Class.ShortcutsEnabled = false;
            this.R7_4Class.Size = new System.Drawing.Size(82, 20);
            this.R7_4Class.TabIndex = 109;
            this.R7_4Class.Tag = "R1_1";
            this.R7_4Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R7_5Class
            // 
            this.R7_5Class.Anchor = ((AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R7_5Class.BackColor = System.Drawing.Color.White;
            this.R7_5Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_5Class.Location = new System.Drawing.Point(355, 220);
            this.R7_5Class.Name = "R7_5Class";
            this.R7_5Class.ReadOnly = true;
            this.R7_5Class.ShortcutsEnabled = false;
            this.R7_5Class.Size = new System.Drawing.Size(82, 20);
            this.R7_5Class.TabIndex = 111;
            this.R7_5Class.Tag = "R1_1";
            this.R7_5Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R7_6Class
            // 
            this.R7_6Class.Anchor = ((AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R7_6Class.BackColor = System.Drawing.Color.White;
            this.R7_6Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_6Class.Location = new System.Drawing.Point(355, 246);
            this.R7_6Class.Name = "R7_6Class";
            this.R7_6Class.ReadOnly = true;
            this.R7_6Class.ShortcutsEnabled = false;
            this.R7_6Class.Size = new System.Drawing.Size(82, 20);
            this.R7_6Class.TabIndex = 110;
            this.R7_6Class.Tag = "R1_1";
            this.R7_6Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R7_7Class
            // 
            this.R7_7Class.Anchor = ((AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R7_7Class.BackColor = System.Drawing.Color.White;
            this.R7_7Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_7Class.ForeColor = System.Drawing.Color.DarkGray;
            this.R7_7Class.Location = new System.Drawing.Point(355, 285);
            this.R7_7Class.Name = "R7_7Class";
            this.R7_7Class.ReadOnly = true;
            this.R7_7Class.ShortcutsEnabled = false;
            this.R7_7Class.Size = new System.Drawing.Size(82, 20);
            this.R7_7Class.TabIndex = 112;
            this.R7_7Class.Tag = "R1_1";
            this.R7_7Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R7_8Class
            // 
            this.R7_8Class.Anchor = ((AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R7_8Class.BackColor = System.Drawing.Color.White;
            this.R7_8Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_8Class.Location = new System.Drawing.Point(355, 324);
            this.R7_8Class.Name = "R7_8Class";
            this.R7_8Class.ReadOnly = true;
            this.R7_8Class.ShortcutsEnabled = false;
            this.R7_8Class.Size = new System.Drawing.Size(82, 20);
            this.R7_8Class.TabIndex = 113;
            this.R7_8Class.Tag = "R1_1";
            this.R7_8Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // R7_9Class
            // 
            this.R7_9Class.Anchor = ((AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.R7_9Class.BackColor = System.Drawing.Color.White;
            this.R7_9Class.ContextMenuStrip = this.contextMenuStripWHQS;
            this.R7_9Class.Location = new System.Drawing.Point(355, 350);
            this.R7_9Class.Name = "R7_9Class";
            this.R7_9Class.ReadOnly = true;
            this.R7_9Class.ShortcutsEnabled = false;
            this.R7_9Class.Size = new System.Drawing.Size(82, 20);
            this.R7_9Class.TabIndex = 114;
            this.R7_9Class.Tag = "R1_1";
            this.R7_9Class.Click += new System.EventHandler(this.FormWHQS_Edit_Show_Click);
            // 
            // textBox3
            // 
            this.textBox3.Anchor = ((AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right));
            this.textBox3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.textBox3.Location = new System.Drawing.Point(516, 243);
            this.textBox3.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.textBox3.Name = "textBox3";
            this.textBox3.Size = new System.Drawing.Size(75, 20);
            this.textBox3.TabIndex = 123;
            // 
            // UserControlWHQS
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMinSize = new System.Drawing.Size(500, 680);
            this.ContextMenuStrip = this.contextMenuStripWHQS;
            this.Controls.Add(this.panelWHQS);
            this.Name = "UserControlWHQS";
            this.Size = new System.Drawing.Size(615, 696);
            this.Load += new System.EventHandler(this.UserControlWHQS_Load);
            this.tabPageHtg_Fuel_Ins.ResumeLayout(false);
            this.tabPageHtg_Fuel_Ins.PerformLayout();
            this.tableLayoutPanelHtg_Fuel_Ins.ResumeLayout(false);
            this.tableLayoutPanelHtg_Fuel_Ins.PerformLayout();
            this.contextMenuStripWHQS.ResumeLayout(false);
            this.tabPageKitchen_Bathroom.ResumeLayout(false);
            this.tabPageKitchen_Bathroom.PerformLayout();
            this.tableLayoutPanelKichen_Bathroom.ResumeLayout(false);
            this.tableLayoutPanelKichen_Bathroom.PerformLayout();
            this.tableLayoutPanelHeader.ResumeLayout(false);
            this.tableLayoutPanelHeader.PerformLayout();
            this.panelWHQS.ResumeLayout(false);
            this.panelWHQS.PerformLayout();
            this.panelWHQSButton.ResumeLayout(false);
            this.tableLayoutPanelWHQSButton.ResumeLayout(false);
            this.tableLayoutPanelWHQSButton.PerformLayout();
            this.tabControlWHQS.ResumeLayout(false);
            this.tabPageStateOfRepair.ResumeLayout(false);
            this.tabPageStateOfRepair.PerformLayout();
            this.tableLayoutPanelStateOfRepair.ResumeLayout(false);
            this.tableLayoutPanelStateOfRepair.PerformLayout();
            this.tabPageSafety_Security.ResumeLayout(false);
            this.tabPageSafety_Security.PerformLayout();
            this.tableLayoutPanelSafety_Security.ResumeLayout(false);
            this.tableLayoutPanelSafety_Security.PerformLayout();
            this.tabPageSafety_Security2.ResumeLayout(false);
            this.tabPageSafety_Security2.PerformLayout();
            this.tableLayoutPanelSafe_Security2.ResumeLayout(false);
            this.tableLayoutPanelSafe_Security2.PerformLayout();
            this.tabPageMgmt.ResumeLayout(false);
            this.tabPageMgmt.PerformLayout();
            this.tableLayoutPanelMgmt.ResumeLayout(false);
            this.tableLayoutPanelMgmt.PerformLayout();
            this.tabPageLocation.ResumeLayout(false);
            this.tabPageLocation.PerformLayout();
            this.tableLayoutPanelLocation.ResumeLayout(false);
            this.tableLayoutPanelLocation.PerformLayout();
            this.tabPageSuitability.ResumeLayout(false);
            this.tabPageSuitability.PerformLayout();
            this.tableLayoutPanelSuitability.ResumeLayout(false);
            this.tableLayoutPanelSuitability.PerformLayout();
            this.ResumeLayout(false);
        }
    }
}
