/*
 * Lays out the criteria 6 and 7 grids, putting caption, compliance, cost and override controls
 * into table cells and hooking cost and override clicks to shared handlers.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>
    /// WHQSClass WHQS is a User Control which is used to display Housing Quality
    /// Standard Assessments on screen and allow the user to enter and edit data.
    /// </summary>
    public partial class UserControlWHQS : UserControl
    {
        #region Designer Layout

        /// <summary>
        /// Cost boxes are read-only with shortcuts turned off, and their clicks, key presses and
        /// mouse presses go to the attached handlers.
        /// </summary>
        private void InitializeComponentPart6()
        {
            tableLayoutPanelLocation.Controls.Add(R6_3Override, 3, 6);
            tableLayoutPanelLocation.Controls.Add(R6_3Cost, 2, 6);
            tableLayoutPanelLocation.Controls.Add(R6_3Caption, 0, 6);
            tableLayoutPanelLocation.Controls.Add(R6_2Override, 3, 5);
            tableLayoutPanelLocation.Controls.Add(label86, 0, 2);
            tableLayoutPanelLocation.Controls.Add(label87, 1, 2);
            tableLayoutPanelLocation.Controls.Add(label89, 3, 2);
            tableLayoutPanelLocation.Controls.Add(R6_2Caption, 0, 5);
            tableLayoutPanelLocation.Controls.Add(R6_2Cost, 2, 5);
            tableLayoutPanelLocation.Controls.Add(dottedLine6, 0, 12);
            tableLayoutPanelLocation.Controls.Add(R6_1Class, 1, 4);
            tableLayoutPanelLocation.Controls.Add(R6_2Class, 1, 5);
            tableLayoutPanelLocation.Controls.Add(R6_3Class, 1, 6);
            tableLayoutPanelLocation.Controls.Add(R6_4Class, 1, 7);
            tableLayoutPanelLocation.Controls.Add(R6_5Class, 1, 8);
            tableLayoutPanelLocation.Controls.Add(R6_6Class, 1, 9);
            tableLayoutPanelLocation.Controls.Add(R6_7Class, 1, 10);
            tableLayoutPanelLocation.Controls.Add(R6_8Class, 1, 11);
            tableLayoutPanelLocation.Location = new Point(10, 37);
            tableLayoutPanelLocation.Name = "tableLayoutPanelLocation";
            tableLayoutPanelLocation.RowCount = 15;
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle());
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle(SizeType.Absolute, 16F));
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle(SizeType.Absolute, 29F));
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle(SizeType.Absolute, 16F));
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle());
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle());
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle());
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle());
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle());
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle());
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle());
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle());
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle(SizeType.Absolute, 16F));
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle());
            tableLayoutPanelLocation.RowStyles.Add(new RowStyle(SizeType.Absolute, 20F));
            tableLayoutPanelLocation.Size = new Size(586, 353);
            tableLayoutPanelLocation.TabIndex = 11;
            tableLayoutPanelLocation.TabStop = true;
            //
            // label1
            //
            label1.AutoSize = true;
            label1.Location = new Point(441, 16);
            label1.Name = "label1";
            label1.Size = new Size(63, 26);
            label1.TabIndex = 84;
            label1.Text = "Expenditure Required";
            label1.TextAlign = ContentAlignment.MiddleCenter;
            //
            // dottedLine5
            //
            dottedLine5.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            dottedLine5.BackColor = Color.Transparent;
            tableLayoutPanelLocation.SetColumnSpan(dottedLine5, 4);
            dottedLine5.LineColour = Color.Gray;
            dottedLine5.LineStyle = DashStyle.Dash;
            dottedLine5.LineThickness = 1F;
            dottedLine5.Location = new Point(3, 48);
            dottedLine5.Name = "dottedLine5";
            dottedLine5.Size = new Size(580, 10);
            dottedLine5.TabIndex = 83;
            //
            // dottedLine4
            //
            dottedLine4.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            dottedLine4.BackColor = Color.Transparent;
            tableLayoutPanelLocation.SetColumnSpan(dottedLine4, 4);
            dottedLine4.LineColour = Color.Gray;
            dottedLine4.LineStyle = DashStyle.Dash;
            dottedLine4.LineThickness = 1F;
            dottedLine4.Location = new Point(3, 3);
            dottedLine4.Name = "dottedLine4";
            dottedLine4.Size = new Size(580, 10);
            dottedLine4.TabIndex = 82;
            //
            // label73
            //
            label73.AutoSize = true;
            label73.Dock = DockStyle.Bottom;
            label73.ForeColor = SystemColors.Desktop;
            label73.Location = new Point(3, 298);
            label73.Name = "label73";
            label73.Size = new Size(345, 13);
            label73.TabIndex = 71;
            label73.Text = "Criteria 6 (Summary)";
            label73.TextAlign = ContentAlignment.MiddleLeft;
            //
            // R6Compliant
            //
            R6Compliant.AutoCheck = false;
            R6Compliant.AutoSize = true;
            R6Compliant.CheckAlign = ContentAlignment.MiddleCenter;
            R6Compliant.ContextMenuStrip = contextMenuStripWHQS;
            R6Compliant.Dock = DockStyle.Bottom;
            R6Compliant.Location = new Point(354, 294);
            R6Compliant.Name = "R6Compliant";
            R6Compliant.ReadOnly = false;
            R6Compliant.Size = new Size(81, 14);
            R6Compliant.TabIndex = 70;
            R6Compliant.TextAlign = ContentAlignment.TopCenter;
            R6Compliant.ThreeState = true;
            R6Compliant.UseVisualStyleBackColor = true;
            //
            // R6Cost
            //
            R6Cost.BackColor = Color.White;
            R6Cost.ContextMenuStrip = contextMenuStripWHQS;
            R6Cost.Dock = DockStyle.Bottom;
            R6Cost.Location = new Point(441, 288);
            R6Cost.Name = "R6Cost";
            R6Cost.ReadOnly = true;
            R6Cost.ShortcutsEnabled = false;
            R6Cost.Size = new Size(81, 20);
            R6Cost.TabIndex = 69;
            R6Cost.Tag = "";
            //
            // R6_1Caption
            //
            R6_1Caption.Anchor = AnchorStyles.Left;
            R6_1Caption.AutoSize = true;
            R6_1Caption.Location = new Point(3, 61);
            R6_1Caption.Name = "R6_1Caption";
            R6_1Caption.Size = new Size(317, 26);
            R6_1Caption.TabIndex = 66;
            R6_1Caption.Text = "Roads and Footpaths Accessible, Providing Safety for Residents, Pedestrians and Children";
            R6_1Caption.TextAlign = ContentAlignment.MiddleLeft;
            //
            // R6_5Caption
            //
            R6_5Caption.Anchor = AnchorStyles.Left;
            R6_5Caption.AutoSize = true;
            R6_5Caption.Location = new Point(3, 171);
            R6_5Caption.Name = "R6_5Caption";
            R6_5Caption.Size = new Size(266, 13);
            R6_5Caption.TabIndex = 60;
            R6_5Caption.Text = "Adequate, Practical and Maintainable Communal Areas";
            R6_5Caption.TextAlign = ContentAlignment.MiddleLeft;
            //
            // R6_8Caption
            //
            R6_8Caption.Anchor = AnchorStyles.Left;
            R6_8Caption.AutoSize = true;
            R6_8Caption.Location = new Point(3, 243);
            R6_8Caption.Name = "R6_8Caption";
            R6_8Caption.Size = new Size(307, 26);
            R6_8Caption.TabIndex = 57;
            R6_8Caption.Text = "Adequate and Practically Located Car Parking Clearly Visible to Residents";
            R6_8Caption.TextAlign = ContentAlignment.MiddleLeft;
            //
            // R6_1Cost
            //
            R6_1Cost.BackColor = Color.White;
            R6_1Cost.ContextMenuStrip = contextMenuStripWHQS;
            R6_1Cost.Dock = DockStyle.Bottom;
            R6_1Cost.Location = new Point(441, 64);
            R6_1Cost.Name = "R6_1Cost";
            R6_1Cost.ReadOnly = true;
            R6_1Cost.ShortcutsEnabled = false;
            R6_1Cost.Size = new Size(81, 20);
            R6_1Cost.TabIndex = 55;
            R6_1Cost.Tag = "R6_1";
            R6_1Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R6_1Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R6_1Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // R6_5Cost
            //
            R6_5Cost.BackColor = Color.White;
            R6_5Cost.ContextMenuStrip = contextMenuStripWHQS;
            R6_5Cost.Dock = DockStyle.Bottom;
            R6_5Cost.Location = new Point(441, 168);
            R6_5Cost.Name = "R6_5Cost";
            R6_5Cost.ReadOnly = true;
            R6_5Cost.ShortcutsEnabled = false;
            R6_5Cost.Size = new Size(81, 20);
            R6_5Cost.TabIndex = 52;
            R6_5Cost.Tag = "R6_5";
            R6_5Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R6_5Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R6_5Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // R6_8Cost
            //
            R6_8Cost.BackColor = Color.White;
            R6_8Cost.ContextMenuStrip = contextMenuStripWHQS;
            R6_8Cost.Dock = DockStyle.Bottom;
            R6_8Cost.Location = new Point(441, 246);
            R6_8Cost.Name = "R6_8Cost";
            R6_8Cost.ReadOnly = true;
            R6_8Cost.ShortcutsEnabled = false;
            R6_8Cost.Size = new Size(81, 20);
            R6_8Cost.TabIndex = 49;
            R6_8Cost.Tag = "R6_8";
            R6_8Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R6_8Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R6_8Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // R6_1Override
            //
            R6_1Override.AutoCheck = false;
            R6_1Override.AutoSize = true;
            R6_1Override.CheckAlign = ContentAlignment.MiddleCenter;
            R6_1Override.ContextMenuStrip = contextMenuStripWHQS;
            R6_1Override.Dock = DockStyle.Bottom;
            R6_1Override.Location = new Point(528, 70);
            R6_1Override.Name = "R6_1Override";
            R6_1Override.ReadOnly = false;
            R6_1Override.Size = new Size(55, 14);
            R6_1Override.TabIndex = 46;
            R6_1Override.TextAlign = ContentAlignment.TopCenter;
            R6_1Override.ThreeState = true;
            R6_1Override.UseVisualStyleBackColor = true;
            R6_1Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R6_5Override
            //
            R6_5Override.AutoCheck = false;
            R6_5Override.AutoSize = true;
            R6_5Override.CheckAlign = ContentAlignment.MiddleCenter;
            R6_5Override.ContextMenuStrip = contextMenuStripWHQS;
            R6_5Override.Dock = DockStyle.Bottom;
            R6_5Override.Location = new Point(528, 174);
            R6_5Override.Name = "R6_5Override";
            R6_5Override.ReadOnly = false;
            R6_5Override.Size = new Size(55, 14);
            R6_5Override.TabIndex = 40;
            R6_5Override.TextAlign = ContentAlignment.TopCenter;
            R6_5Override.ThreeState = true;
            R6_5Override.UseVisualStyleBackColor = true;
            R6_5Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R6_8Override
            //
            R6_8Override.AutoCheck = false;
            R6_8Override.AutoSize = true;
            R6_8Override.CheckAlign = ContentAlignment.MiddleCenter;
            R6_8Override.ContextMenuStrip = contextMenuStripWHQS;
            R6_8Override.Dock = DockStyle.Bottom;
            R6_8Override.Location = new Point(528, 252);
            R6_8Override.Name = "R6_8Override";
            R6_8Override.ReadOnly = false;
            R6_8Override.Size = new Size(55, 14);
            R6_8Override.TabIndex = 34;
            R6_8Override.TextAlign = ContentAlignment.TopCenter;
            R6_8Override.ThreeState = true;
            R6_8Override.UseVisualStyleBackColor = true;
            R6_8Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R6_7Cost
            //
            R6_7Cost.BackColor = Color.White;
            R6_7Cost.ContextMenuStrip = contextMenuStripWHQS;
            R6_7Cost.Dock = DockStyle.Bottom;
            R6_7Cost.Location = new Point(441, 220);
            R6_7Cost.Name = "R6_7Cost";
            R6_7Cost.ReadOnly = true;
            R6_7Cost.ShortcutsEnabled = false;
            R6_7Cost.Size = new Size(81, 20);
            R6_7Cost.TabIndex = 32;
            R6_7Cost.Tag = "R6_7";
            R6_7Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R6_7Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R6_7Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // R6_7Override
            //
            R6_7Override.AutoCheck = false;
            R6_7Override.AutoSize = true;
            R6_7Override.CheckAlign = ContentAlignment.MiddleCenter;
            R6_7Override.ContextMenuStrip = contextMenuStripWHQS;
            R6_7Override.Dock = DockStyle.Bottom;
            R6_7Override.Location = new Point(528, 226);
            R6_7Override.Name = "R6_7Override";
            R6_7Override.ReadOnly = false;
            R6_7Override.Size = new Size(55, 14);
            R6_7Override.TabIndex = 31;
            R6_7Override.TextAlign = ContentAlignment.TopCenter;
            R6_7Override.ThreeState = true;
            R6_7Override.UseVisualStyleBackColor = true;
            R6_7Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R6_7Caption
            //
            R6_7Caption.Anchor = AnchorStyles.Left;
            R6_7Caption.AutoSize = true;
            R6_7Caption.Location = new Point(3, 223);
            R6_7Caption.Name = "R6_7Caption";
            R6_7Caption.Size = new Size(260, 13);
            R6_7Caption.TabIndex = 29;
            R6_7Caption.Text = "Utility Services Practically Located and Well Identified";
            R6_7Caption.TextAlign = ContentAlignment.MiddleLeft;
            //
            // R6_6Override
            //
            R6_6Override.AutoCheck = false;
            R6_6Override.AutoSize = true;
            R6_6Override.CheckAlign = ContentAlignment.MiddleCenter;
            R6_6Override.ContextMenuStrip = contextMenuStripWHQS;
            R6_6Override.Dock = DockStyle.Bottom;
            R6_6Override.Location = new Point(528, 200);
            R6_6Override.Name = "R6_6Override";
            R6_6Override.ReadOnly = false;
            R6_6Override.Size = new Size(55, 14);
            R6_6Override.TabIndex = 28;
            R6_6Override.UseVisualStyleBackColor = true;
            R6_6Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R6_6Cost
            //
            R6_6Cost.BackColor = Color.White;
            R6_6Cost.ContextMenuStrip = contextMenuStripWHQS;
            R6_6Cost.Dock = DockStyle.Bottom;
            R6_6Cost.Location = new Point(441, 194);
            R6_6Cost.Name = "R6_6Cost";
            R6_6Cost.ReadOnly = true;
            R6_6Cost.ShortcutsEnabled = false;
            R6_6Cost.Size = new Size(81, 20);
            R6_6Cost.TabIndex = 27;
            R6_6Cost.Tag = "R6_6";
            R6_6Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R6_6Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R6_6Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // R6_6Caption
            //
            R6_6Caption.Anchor = AnchorStyles.Left;
            R6_6Caption.AutoSize = true;
            R6_6Caption.Location = new Point(3, 197);
            R6_6Caption.Name = "R6_6Caption";
            R6_6Caption.Size = new Size(287, 13);
            R6_6Caption.TabIndex = 25;
            R6_6Caption.Text = "Dwellings Clearly Identifiable and with Definable Boundaries";
            R6_6Caption.TextAlign = ContentAlignment.MiddleLeft;
            //
            // R6_4Override
            //
            R6_4Override.AutoCheck = false;
            R6_4Override.AutoSize = true;
            R6_4Override.CheckAlign = ContentAlignment.MiddleCenter;
            R6_4Override.ContextMenuStrip = contextMenuStripWHQS;
            R6_4Override.Dock = DockStyle.Bottom;
            R6_4Override.Location = new Point(528, 148);
            R6_4Override.Name = "R6_4Override";
            R6_4Override.ReadOnly = false;
            R6_4Override.Size = new Size(55, 14);
            R6_4Override.TabIndex = 23;
            R6_4Override.UseVisualStyleBackColor = true;
            R6_4Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R6_4Cost
            //
            R6_4Cost.BackColor = Color.White;
            R6_4Cost.ContextMenuStrip = contextMenuStripWHQS;
            R6_4Cost.Dock = DockStyle.Bottom;
            R6_4Cost.Location = new Point(441, 142);
            R6_4Cost.Name = "R6_4Cost";
            R6_4Cost.ReadOnly = true;
            R6_4Cost.ShortcutsEnabled = false;
            R6_4Cost.Size = new Size(81, 20);
            R6_4Cost.TabIndex = 22;
            R6_4Cost.Tag = "R6_4";
            R6_4Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R6_4Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R6_4Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // R6_4Caption
            //
            R6_4Caption.Anchor = AnchorStyles.Left;
            R6_4Caption.AutoSize = true;
            R6_4Caption.Location = new Point(3, 145);
            R6_4Caption.Name = "R6_4Caption";
            R6_4Caption.Size = new Size(246, 13);
            R6_4Caption.TabIndex = 20;
            R6_4Caption.Text = "Adequate and Safe Play Space for Young Children";
            R6_4Caption.TextAlign = ContentAlignment.MiddleLeft;
            //
            // R6_3Override
            //
            R6_3Override.AutoCheck = false;
            R6_3Override.AutoSize = true;
            R6_3Override.CheckAlign = ContentAlignment.MiddleCenter;
            R6_3Override.ContextMenuStrip = contextMenuStripWHQS;
            R6_3Override.Dock = DockStyle.Bottom;
            R6_3Override.Location = new Point(528, 122);
            R6_3Override.Name = "R6_3Override";
            R6_3Override.ReadOnly = false;
            R6_3Override.Size = new Size(55, 14);
            R6_3Override.TabIndex = 19;
            R6_3Override.UseVisualStyleBackColor = true;
            R6_3Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R6_3Cost
            //
            R6_3Cost.BackColor = Color.White;
            R6_3Cost.ContextMenuStrip = contextMenuStripWHQS;
            R6_3Cost.Dock = DockStyle.Bottom;
            R6_3Cost.Location = new Point(441, 116);
            R6_3Cost.Name = "R6_3Cost";
            R6_3Cost.ReadOnly = true;
            R6_3Cost.ShortcutsEnabled = false;
            R6_3Cost.Size = new Size(81, 20);
            R6_3Cost.TabIndex = 18;
            R6_3Cost.Tag = "R6_3";
            R6_3Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R6_3Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R6_3Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // R6_3Caption
            //
            R6_3Caption.Anchor = AnchorStyles.Left;
            R6_3Caption.AutoSize = true;
            R6_3Caption.Location = new Point(3, 119);
            R6_3Caption.Name = "R6_3Caption";
            R6_3Caption.Size = new Size(124, 13);
            R6_3Caption.TabIndex = 16;
            R6_3Caption.Text = "Adequate Street Lighting";
            R6_3Caption.TextAlign = ContentAlignment.MiddleLeft;
            //
            // R6_2Override
            //
            R6_2Override.AutoCheck = false;
            R6_2Override.AutoSize = true;
            R6_2Override.CheckAlign = ContentAlignment.MiddleCenter;
            R6_2Override.ContextMenuStrip = contextMenuStripWHQS;
            R6_2Override.Dock = DockStyle.Bottom;
            R6_2Override.Location = new Point(528, 96);
            R6_2Override.Name = "R6_2Override";
            R6_2Override.ReadOnly = false;
            R6_2Override.Size = new Size(55, 14);
            R6_2Override.TabIndex = 12;
            R6_2Override.UseVisualStyleBackColor = true;
            R6_2Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // label86
            //
            label86.AutoSize = true;
            label86.Location = new Point(2, 18);
            label86.Margin = new Padding(2);
            label86.Name = "label86";
            label86.Size = new Size(67, 13);
            label86.TabIndex = 2;
            label86.Text = "Requirement";
            //
            // label87
            //
            label87.AccessibleDescription = "";
            label87.AccessibleName = "";
            label87.AutoSize = true;
            label87.ForeColor = Color.Green;
            label87.Location = new Point(354, 16);
            label87.Name = "label87";
            label87.Size = new Size(53, 13);
            label87.TabIndex = 5;
            label87.Text = "Compliant";
            label87.TextAlign = ContentAlignment.MiddleCenter;
            //
            // label89
            //
            label89.AutoSize = true;
            label89.Location = new Point(528, 16);
            label89.Name = "label89";
            label89.Size = new Size(47, 13);
            label89.TabIndex = 7;
            label89.Text = "Override";
            label89.TextAlign = ContentAlignment.MiddleCenter;
            //
            // R6_2Caption
            //
            R6_2Caption.Anchor = AnchorStyles.Left;
            R6_2Caption.AutoSize = true;
            R6_2Caption.Location = new Point(3, 93);
            R6_2Caption.Name = "R6_2Caption";
            R6_2Caption.Size = new Size(290, 13);
            R6_2Caption.TabIndex = 9;
            R6_2Caption.Text = "Soft and Hard Landscaping with Planting in Protected Areas";
            R6_2Caption.TextAlign = ContentAlignment.MiddleLeft;
            //
            // R6_2Cost
            //
            R6_2Cost.BackColor = Color.White;
            R6_2Cost.ContextMenuStrip = contextMenuStripWHQS;
            R6_2Cost.Dock = DockStyle.Bottom;
            R6_2Cost.Location = new Point(441, 90);
            R6_2Cost.Name = "R6_2Cost";
            R6_2Cost.ReadOnly = true;
            R6_2Cost.ShortcutsEnabled = false;
            R6_2Cost.Size = new Size(81, 20);
            R6_2Cost.TabIndex = 13;
            R6_2Cost.Tag = "R6_2";
            R6_2Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R6_2Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R6_2Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // dottedLine6
            //
            dottedLine6.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            dottedLine6.BackColor = Color.Transparent;
            tableLayoutPanelLocation.SetColumnSpan(dottedLine6, 4);
            dottedLine6.LineColour = Color.Gray;
            dottedLine6.LineStyle = DashStyle.Dash;
            dottedLine6.LineThickness = 1F;
            dottedLine6.Location = new Point(3, 272);
            dottedLine6.Name = "dottedLine6";
            dottedLine6.Size = new Size(580, 10);
            dottedLine6.TabIndex = 82;
            //
            // R6_1Class
            //
            R6_1Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            R6_1Class.BackColor = Color.White;
            R6_1Class.ContextMenuStrip = contextMenuStripWHQS;
            R6_1Class.Location = new Point(354, 64);
            R6_1Class.Name = "R6_1Class";
            R6_1Class.ReadOnly = true;
            R6_1Class.ShortcutsEnabled = false;
            R6_1Class.Size = new Size(81, 20);
            R6_1Class.TabIndex = 105;
            R6_1Class.Tag = "R1_1";
            R6_1Class.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            //
            // R6_2Class
            //
            R6_2Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            R6_2Class.BackColor = Color.White;
            R6_2Class.ContextMenuStrip = contextMenuStripWHQS;
            R6_2Class.Location = new Point(354, 90);
            R6_2Class.Name = "R6_2Class";
            R6_2Class.ReadOnly = true;
            R6_2Class.ShortcutsEnabled = false;
            R6_2Class.Size = new Size(81, 20);
            R6_2Class.TabIndex = 106;
            R6_2Class.Tag = "R1_1";
            R6_2Class.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            //
            // R6_3Class
            //
            R6_3Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            R6_3Class.BackColor = Color.White;
            R6_3Class.ContextMenuStrip = contextMenuStripWHQS;
            R6_3Class.Location = new Point(354, 116);
            R6_3Class.Name = "R6_3Class";
            R6_3Class.ReadOnly = true;
            R6_3Class.ShortcutsEnabled = false;
            R6_3Class.Size = new Size(81, 20);
            R6_3Class.TabIndex = 104;
            R6_3Class.Tag = "R1_1";
            R6_3Class.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            //
            // R6_4Class
            //
            R6_4Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            R6_4Class.BackColor = Color.White;
            R6_4Class.ContextMenuStrip = contextMenuStripWHQS;
            R6_4Class.Location = new Point(354, 142);
            R6_4Class.Name = "R6_4Class";
            R6_4Class.ReadOnly = true;
            R6_4Class.ShortcutsEnabled = false;
            R6_4Class.Size = new Size(81, 20);
            R6_4Class.TabIndex = 107;
            R6_4Class.Tag = "R1_1";
            R6_4Class.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            //
            // R6_5Class
            //
            R6_5Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            R6_5Class.BackColor = Color.White;
            R6_5Class.ContextMenuStrip = contextMenuStripWHQS;
            R6_5Class.Location = new Point(354, 168);
            R6_5Class.Name = "R6_5Class";
            R6_5Class.ReadOnly = true;
            R6_5Class.ShortcutsEnabled = false;
            R6_5Class.Size = new Size(81, 20);
            R6_5Class.TabIndex = 109;
            R6_5Class.Tag = "R1_1";
            R6_5Class.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            //
            // R6_6Class
            //
            R6_6Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            R6_6Class.BackColor = Color.White;
            R6_6Class.ContextMenuStrip = contextMenuStripWHQS;
            R6_6Class.Location = new Point(354, 194);
            R6_6Class.Name = "R6_6Class";
            R6_6Class.ReadOnly = true;
            R6_6Class.ShortcutsEnabled = false;
            R6_6Class.Size = new Size(81, 20);
            R6_6Class.TabIndex = 108;
            R6_6Class.Tag = "R1_1";
            R6_6Class.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            //
            // R6_7Class
            //
            R6_7Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            R6_7Class.BackColor = Color.White;
            R6_7Class.ContextMenuStrip = contextMenuStripWHQS;
            R6_7Class.Location = new Point(354, 220);
            R6_7Class.Name = "R6_7Class";
            R6_7Class.ReadOnly = true;
            R6_7Class.ShortcutsEnabled = false;
            R6_7Class.Size = new Size(81, 20);
            R6_7Class.TabIndex = 110;
            R6_7Class.Tag = "R1_1";
            R6_7Class.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            //
            // R6_8Class
            //
            R6_8Class.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            R6_8Class.BackColor = Color.White;
            R6_8Class.ContextMenuStrip = contextMenuStripWHQS;
            R6_8Class.Location = new Point(354, 246);
            R6_8Class.Name = "R6_8Class";
            R6_8Class.ReadOnly = true;
            R6_8Class.ShortcutsEnabled = false;
            R6_8Class.Size = new Size(81, 20);
            R6_8Class.TabIndex = 111;
            R6_8Class.Tag = "R1_1";
            R6_8Class.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            //
            // tabPageSuitability
            //
            tabPageSuitability.BackColor = SystemColors.ControlLight;
            tabPageSuitability.Controls.Add(labelSuitabilityTitle);
            tabPageSuitability.Controls.Add(tableLayoutPanelSuitability);
            tabPageSuitability.Location = new Point(4, 22);
            tabPageSuitability.Name = "tabPageSuitability";
            tabPageSuitability.Size = new Size(603, 485);
            tabPageSuitability.TabIndex = 7;
            tabPageSuitability.Text = "Suitability";
            //
            // labelSuitabilityTitle
            //
            labelSuitabilityTitle.AutoSize = true;
            labelSuitabilityTitle.ForeColor = Color.FromArgb(0, 0, 192);
            labelSuitabilityTitle.Location = new Point(10, 17);
            labelSuitabilityTitle.Margin = new Padding(2);
            labelSuitabilityTitle.Name = "labelSuitabilityTitle";
            labelSuitabilityTitle.Size = new Size(564, 13);
            labelSuitabilityTitle.TabIndex = 12;
            labelSuitabilityTitle.Text = "Criteria 7 : The Dwelling as Far as Possible Suits the Specific Requirements of the Household (eg Specified Disabilities)";
            labelSuitabilityTitle.TextAlign = ContentAlignment.MiddleLeft;
            //
            // tableLayoutPanelSuitability
            //
            tableLayoutPanelSuitability.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            tableLayoutPanelSuitability.BackColor = Color.Transparent;
            tableLayoutPanelSuitability.ColumnCount = 4;
            tableLayoutPanelSuitability.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 60F));
            tableLayoutPanelSuitability.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 15F));
            tableLayoutPanelSuitability.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 15F));
            tableLayoutPanelSuitability.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 10F));
            tableLayoutPanelSuitability.Controls.Add(dottedLine2, 0, 0);
            tableLayoutPanelSuitability.Controls.Add(dottedLine1, 0, 2);
            tableLayoutPanelSuitability.Controls.Add(R7_9Override, 3, 18);
            tableLayoutPanelSuitability.Controls.Add(R7_6Caption, 0, 12);
            tableLayoutPanelSuitability.Controls.Add(R7_9Cost, 2, 18);
            tableLayoutPanelSuitability.Controls.Add(labelSuitabilityOutside, 0, 16);
            tableLayoutPanelSuitability.Controls.Add(labelSuitabilitySpecificRequirements, 0, 10);
            tableLayoutPanelSuitability.Controls.Add(labelSuitabilityCriteria7Summary, 0, 21);
            tableLayoutPanelSuitability.Controls.Add(R7Compliant, 1, 21);
            tableLayoutPanelSuitability.Controls.Add(R7Cost, 2, 21);
            tableLayoutPanelSuitability.Controls.Add(R7_7Caption, 0, 15);
            tableLayoutPanelSuitability.Controls.Add(R7_8Caption, 0, 17);
            tableLayoutPanelSuitability.Controls.Add(R7_5Caption, 0, 11);
            tableLayoutPanelSuitability.Controls.Add(R7_7Cost, 2, 15);
            tableLayoutPanelSuitability.Controls.Add(R7_8Cost, 2, 17);
            tableLayoutPanelSuitability.Controls.Add(R7_6Cost, 2, 12);
            tableLayoutPanelSuitability.Controls.Add(R7_5Cost, 2, 11);
            tableLayoutPanelSuitability.Controls.Add(R7_7Override, 3, 15);
            tableLayoutPanelSuitability.Controls.Add(R7_8Override, 3, 17);
            tableLayoutPanelSuitability.Controls.Add(R7_6Override, 3, 12);
            tableLayoutPanelSuitability.Controls.Add(R7_5Override, 3, 11);
            tableLayoutPanelSuitability.Controls.Add(R7_4Cost, 2, 9);
            tableLayoutPanelSuitability.Controls.Add(R7_4Override, 3, 9);
            tableLayoutPanelSuitability.Controls.Add(R7_4Caption, 0, 9);
            tableLayoutPanelSuitability.Controls.Add(R7_3Override, 3, 7);
            tableLayoutPanelSuitability.Controls.Add(R7_3Cost, 2, 7);
            tableLayoutPanelSuitability.Controls.Add(R7_3Caption, 0, 7);
            tableLayoutPanelSuitability.Controls.Add(labelSuitabilityBedrooms, 0, 6);
            tableLayoutPanelSuitability.Controls.Add(R7_2Override, 3, 5);
            tableLayoutPanelSuitability.Controls.Add(R7_2Cost, 2, 5);
            tableLayoutPanelSuitability.Controls.Add(R7_2Caption, 0, 5);
            tableLayoutPanelSuitability.Controls.Add(R7_1Override, 3, 3);
            tableLayoutPanelSuitability.Controls.Add(labelSuitabilityRequriement, 0, 1);
            tableLayoutPanelSuitability.Controls.Add(labelSuitabilityCompliant, 1, 1);
            tableLayoutPanelSuitability.Controls.Add(labelSuitabilityExpenditureTequired, 2, 1);
            tableLayoutPanelSuitability.Controls.Add(labelSuitabilityOverride, 3, 1);
            tableLayoutPanelSuitability.Controls.Add(labelSuitabilityLivingRoomsandDiningAreas, 0, 4);
            tableLayoutPanelSuitability.Controls.Add(R7_1Caption, 0, 3);
            tableLayoutPanelSuitability.Controls.Add(R7_1Cost, 2, 3);
            tableLayoutPanelSuitability.Controls.Add(labelSuitabilityStorage, 0, 8);
            tableLayoutPanelSuitability.Controls.Add(R7_9Caption, 0, 18);
            tableLayoutPanelSuitability.Controls.Add(dottedLine3, 0, 20);
            tableLayoutPanelSuitability.Controls.Add(labelSuitabilityLifetimeHomesStandards, 0, 14);
            tableLayoutPanelSuitability.Controls.Add(R7_1Class, 1, 3);
            tableLayoutPanelSuitability.Controls.Add(R7_2Class, 1, 5);
            tableLayoutPanelSuitability.Controls.Add(R7_3Class, 1, 7);
            tableLayoutPanelSuitability.Controls.Add(R7_4Class, 1, 9);
            tableLayoutPanelSuitability.Controls.Add(R7_5Class, 1, 11);
            tableLayoutPanelSuitability.Controls.Add(R7_6Class, 1, 12);
            tableLayoutPanelSuitability.Controls.Add(R7_7Class, 1, 15);
            tableLayoutPanelSuitability.Controls.Add(R7_8Class, 1, 17);
            tableLayoutPanelSuitability.Controls.Add(R7_9Class, 1, 18);
            tableLayoutPanelSuitability.Location = new Point(10, 37);
            tableLayoutPanelSuitability.Name = "tableLayoutPanelSuitability";
            tableLayoutPanelSuitability.RowCount = 23;
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle(SizeType.Absolute, 16F));
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle(SizeType.Absolute, 29F));
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle(SizeType.Absolute, 16F));
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle(SizeType.Absolute, 16F));
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle());
            tableLayoutPanelSuitability.RowStyles.Add(new RowStyle(SizeType.Absolute, 20F));
            tableLayoutPanelSuitability.Size = new Size(587, 454);
            tableLayoutPanelSuitability.TabIndex = 11;
            tableLayoutPanelSuitability.TabStop = true;
            //
            // dottedLine2
            //
            dottedLine2.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            dottedLine2.BackColor = Color.Transparent;
            tableLayoutPanelSuitability.SetColumnSpan(dottedLine2, 4);
            dottedLine2.LineColour = Color.Gray;
            dottedLine2.LineStyle = DashStyle.Dash;
            dottedLine2.LineThickness = 1F;
            dottedLine2.Location = new Point(3, 3);
            dottedLine2.Name = "dottedLine2";
            dottedLine2.Size = new Size(581, 10);
            dottedLine2.TabIndex = 80;
            //
            // dottedLine1
            //
            dottedLine1.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            dottedLine1.BackColor = Color.Transparent;
            tableLayoutPanelSuitability.SetColumnSpan(dottedLine1, 4);
            dottedLine1.LineColour = Color.Gray;
            dottedLine1.LineStyle = DashStyle.Dash;
            dottedLine1.LineThickness = 1F;
            dottedLine1.Location = new Point(3, 48);
            dottedLine1.Name = "dottedLine1";
            dottedLine1.Size = new Size(581, 10);
            dottedLine1.TabIndex = 22;
            //
            // R7_9Override
            //
            R7_9Override.AutoCheck = false;
            R7_9Override.AutoSize = true;
            R7_9Override.CheckAlign = ContentAlignment.MiddleCenter;
            R7_9Override.ContextMenuStrip = contextMenuStripWHQS;
            R7_9Override.Dock = DockStyle.Bottom;
            R7_9Override.Location = new Point(531, 356);
            R7_9Override.Name = "R7_9Override";
            R7_9Override.ReadOnly = true;
            R7_9Override.Size = new Size(53, 14);
            R7_9Override.TabIndex = 79;
            R7_9Override.TextAlign = ContentAlignment.TopCenter;
            R7_9Override.ThreeState = true;
            R7_9Override.UseVisualStyleBackColor = true;
            R7_9Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R7_6Caption
            //
            R7_6Caption.Anchor = AnchorStyles.Left;
            R7_6Caption.AutoSize = true;
            R7_6Caption.Location = new Point(3, 243);
            R7_6Caption.Name = "R7_6Caption";
            R7_6Caption.Size = new Size(344, 26);
            R7_6Caption.TabIndex = 59;
            R7_6Caption.Text = "Dwelling have the Necessary Physical Aids to Suit the Requirements of the Residents";
            //
            // R7_9Cost
            //
            R7_9Cost.BackColor = Color.White;
            R7_9Cost.ContextMenuStrip = contextMenuStripWHQS;
            R7_9Cost.Dock = DockStyle.Bottom;
            R7_9Cost.Location = new Point(443, 350);
            R7_9Cost.Name = "R7_9Cost";
            R7_9Cost.ReadOnly = true;
            R7_9Cost.ShortcutsEnabled = false;
            R7_9Cost.Size = new Size(82, 20);
            R7_9Cost.TabIndex = 78;
            R7_9Cost.Tag = "R7_9";
            R7_9Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R7_9Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R7_9Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // labelSuitabilityOutside
            //
            labelSuitabilityOutside.Anchor = AnchorStyles.Left;
            labelSuitabilityOutside.AutoSize = true;
            labelSuitabilityOutside.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Underline, GraphicsUnit.Point, ((byte)(0)));
            labelSuitabilityOutside.ForeColor = Color.DarkMagenta;
            labelSuitabilityOutside.Location = new Point(3, 308);
            labelSuitabilityOutside.Name = "labelSuitabilityOutside";
            labelSuitabilityOutside.Size = new Size(43, 13);
            labelSuitabilityOutside.TabIndex = 75;
            labelSuitabilityOutside.Text = "Outside";
            labelSuitabilityOutside.TextAlign = ContentAlignment.MiddleLeft;
            //
            // labelSuitabilitySpecificRequirements
            //
            labelSuitabilitySpecificRequirements.Anchor = AnchorStyles.Left;
            labelSuitabilitySpecificRequirements.AutoSize = true;
            labelSuitabilitySpecificRequirements.BackColor = SystemColors.ControlLight;
            labelSuitabilitySpecificRequirements.FlatStyle = FlatStyle.System;
            labelSuitabilitySpecificRequirements.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Underline, GraphicsUnit.Point, ((byte)(0)));
            labelSuitabilitySpecificRequirements.ForeColor = Color.DarkMagenta;
            labelSuitabilitySpecificRequirements.Location = new Point(3, 204);
            labelSuitabilitySpecificRequirements.Name = "labelSuitabilitySpecificRequirements";
            labelSuitabilitySpecificRequirements.Size = new Size(113, 13);
            labelSuitabilitySpecificRequirements.TabIndex = 74;
            labelSuitabilitySpecificRequirements.Text = "Specific Requirements";
            labelSuitabilitySpecificRequirements.TextAlign = ContentAlignment.MiddleLeft;
            //
            // labelSuitabilityCriteria7Summary
            //
            labelSuitabilityCriteria7Summary.AutoSize = true;
            labelSuitabilityCriteria7Summary.Dock = DockStyle.Bottom;
            labelSuitabilityCriteria7Summary.ForeColor = SystemColors.Desktop;
            labelSuitabilityCriteria7Summary.Location = new Point(3, 402);
            labelSuitabilityCriteria7Summary.Name = "labelSuitabilityCriteria7Summary";
            labelSuitabilityCriteria7Summary.Size = new Size(346, 13);
            labelSuitabilityCriteria7Summary.TabIndex = 71;
            labelSuitabilityCriteria7Summary.Text = "Criteria 7 (Summary)";
            //
            // R7Compliant
            //
            R7Compliant.AutoCheck = false;
            R7Compliant.AutoSize = true;
            R7Compliant.CheckAlign = ContentAlignment.MiddleCenter;
            R7Compliant.ContextMenuStrip = contextMenuStripWHQS;
            R7Compliant.Dock = DockStyle.Bottom;
            R7Compliant.Location = new Point(355, 398);
            R7Compliant.Name = "R7Compliant";
            R7Compliant.ReadOnly = true;
            R7Compliant.Size = new Size(82, 14);
            R7Compliant.TabIndex = 70;
            R7Compliant.TextAlign = ContentAlignment.TopCenter;
            R7Compliant.ThreeState = true;
            R7Compliant.UseVisualStyleBackColor = true;
            //
            // R7Cost
            //
            R7Cost.BackColor = Color.White;
            R7Cost.ContextMenuStrip = contextMenuStripWHQS;
            R7Cost.Dock = DockStyle.Bottom;
            R7Cost.Location = new Point(443, 392);
            R7Cost.Name = "R7Cost";
            R7Cost.ReadOnly = true;
            R7Cost.ShortcutsEnabled = false;
            R7Cost.Size = new Size(82, 20);
            R7Cost.TabIndex = 69;
            R7Cost.Tag = "";
            //
            // R7_7Caption
            //
            R7_7Caption.Anchor = AnchorStyles.Left;
            R7_7Caption.AutoSize = true;
            R7_7Caption.ForeColor = Color.DarkGray;
            R7_7Caption.Location = new Point(3, 288);
            R7_7Caption.Name = "R7_7Caption";
            R7_7Caption.Size = new Size(205, 13);
            R7_7Caption.TabIndex = 66;
            R7_7Caption.Text = "Dwelling Meets Lifetime Homes Standards";
            R7_7Caption.TextAlign = ContentAlignment.MiddleLeft;
            //
            // R7_8Caption
            //
            R7_8Caption.Anchor = AnchorStyles.Left;
            R7_8Caption.AutoSize = true;
            R7_8Caption.ImageAlign = ContentAlignment.TopLeft;
            R7_8Caption.Location = new Point(3, 327);
            R7_8Caption.Name = "R7_8Caption";
            R7_8Caption.Size = new Size(332, 13);
            R7_8Caption.TabIndex = 60;
            R7_8Caption.Text = "Level Area No Smaller than 10m2 Directly Accessible from the House";
            R7_8Caption.TextAlign = ContentAlignment.MiddleLeft;
            //
            // R7_5Caption
            //
            R7_5Caption.Anchor = AnchorStyles.Left;
            R7_5Caption.AutoSize = true;
            R7_5Caption.Location = new Point(3, 223);
            R7_5Caption.Name = "R7_5Caption";
            R7_5Caption.Size = new Size(317, 13);
            R7_5Caption.TabIndex = 58;
            R7_5Caption.Text = "Dwelling Layout Meet the Special Cultural Needs of the Residents";
            //
            // R7_7Cost
            //
            R7_7Cost.BackColor = Color.White;
            R7_7Cost.ContextMenuStrip = contextMenuStripWHQS;
            R7_7Cost.Dock = DockStyle.Bottom;
            R7_7Cost.ForeColor = Color.DarkGray;
            R7_7Cost.Location = new Point(443, 285);
            R7_7Cost.Name = "R7_7Cost";
            R7_7Cost.ReadOnly = true;
            R7_7Cost.ShortcutsEnabled = false;
            R7_7Cost.Size = new Size(82, 20);
            R7_7Cost.TabIndex = 55;
            R7_7Cost.Tag = "R7_7";
            R7_7Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R7_7Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R7_7Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // R7_8Cost
            //
            R7_8Cost.BackColor = Color.White;
            R7_8Cost.ContextMenuStrip = contextMenuStripWHQS;
            R7_8Cost.Dock = DockStyle.Bottom;
            R7_8Cost.Location = new Point(443, 324);
            R7_8Cost.Name = "R7_8Cost";
            R7_8Cost.ReadOnly = true;
            R7_8Cost.ShortcutsEnabled = false;
            R7_8Cost.Size = new Size(82, 20);
            R7_8Cost.TabIndex = 52;
            R7_8Cost.Tag = "R7_8";
            R7_8Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R7_8Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R7_8Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // R7_6Cost
            //
            R7_6Cost.BackColor = Color.White;
            R7_6Cost.ContextMenuStrip = contextMenuStripWHQS;
            R7_6Cost.Dock = DockStyle.Bottom;
            R7_6Cost.Location = new Point(443, 246);
            R7_6Cost.Name = "R7_6Cost";
            R7_6Cost.ReadOnly = true;
            R7_6Cost.ShortcutsEnabled = false;
            R7_6Cost.Size = new Size(82, 20);
            R7_6Cost.TabIndex = 51;
            R7_6Cost.Tag = "R7_6";
            R7_6Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R7_6Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R7_6Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // R7_5Cost
            //
            R7_5Cost.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            R7_5Cost.BackColor = Color.White;
            R7_5Cost.ContextMenuStrip = contextMenuStripWHQS;
            R7_5Cost.Location = new Point(443, 220);
            R7_5Cost.Name = "R7_5Cost";
            R7_5Cost.ReadOnly = true;
            R7_5Cost.ShortcutsEnabled = false;
            R7_5Cost.Size = new Size(82, 20);
            R7_5Cost.TabIndex = 50;
            R7_5Cost.Tag = "R7_5";
            R7_5Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R7_5Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R7_5Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // R7_7Override
            //
            R7_7Override.AutoCheck = false;
            R7_7Override.AutoSize = true;
            R7_7Override.CheckAlign = ContentAlignment.MiddleCenter;
            R7_7Override.ContextMenuStrip = contextMenuStripWHQS;
            R7_7Override.Dock = DockStyle.Bottom;
            R7_7Override.Location = new Point(531, 291);
            R7_7Override.Name = "R7_7Override";
            R7_7Override.ReadOnly = true;
            R7_7Override.Size = new Size(53, 14);
            R7_7Override.TabIndex = 46;
            R7_7Override.TextAlign = ContentAlignment.TopCenter;
            R7_7Override.ThreeState = true;
            R7_7Override.UseVisualStyleBackColor = true;
            R7_7Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R7_8Override
            //
            R7_8Override.AutoCheck = false;
            R7_8Override.AutoSize = true;
            R7_8Override.CheckAlign = ContentAlignment.MiddleCenter;
            R7_8Override.ContextMenuStrip = contextMenuStripWHQS;
            R7_8Override.Dock = DockStyle.Bottom;
            R7_8Override.Location = new Point(531, 330);
            R7_8Override.Name = "R7_8Override";
            R7_8Override.ReadOnly = true;
            R7_8Override.Size = new Size(53, 14);
            R7_8Override.TabIndex = 40;
            R7_8Override.TextAlign = ContentAlignment.TopCenter;
            R7_8Override.ThreeState = true;
            R7_8Override.UseVisualStyleBackColor = true;
            R7_8Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R7_6Override
            //
            R7_6Override.AutoCheck = false;
            R7_6Override.AutoSize = true;
            R7_6Override.CheckAlign = ContentAlignment.MiddleCenter;
            R7_6Override.ContextMenuStrip = contextMenuStripWHQS;
            R7_6Override.Dock = DockStyle.Bottom;
            R7_6Override.Location = new Point(531, 252);
            R7_6Override.Name = "R7_6Override";
            R7_6Override.ReadOnly = true;
            R7_6Override.Size = new Size(53, 14);
            R7_6Override.TabIndex = 38;
            R7_6Override.TextAlign = ContentAlignment.TopCenter;
            R7_6Override.ThreeState = true;
            R7_6Override.UseVisualStyleBackColor = true;
            R7_6Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R7_5Override
            //
            R7_5Override.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            R7_5Override.AutoCheck = false;
            R7_5Override.AutoSize = true;
            R7_5Override.CheckAlign = ContentAlignment.MiddleCenter;
            R7_5Override.ContextMenuStrip = contextMenuStripWHQS;
            R7_5Override.Location = new Point(531, 220);
            R7_5Override.Name = "R7_5Override";
            R7_5Override.ReadOnly = true;
            R7_5Override.Size = new Size(53, 14);
            R7_5Override.TabIndex = 36;
            R7_5Override.TextAlign = ContentAlignment.TopCenter;
            R7_5Override.ThreeState = true;
            R7_5Override.UseVisualStyleBackColor = true;
            R7_5Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R7_4Cost
            //
            R7_4Cost.BackColor = Color.White;
            R7_4Cost.ContextMenuStrip = contextMenuStripWHQS;
            R7_4Cost.Dock = DockStyle.Bottom;
            R7_4Cost.Location = new Point(443, 181);
            R7_4Cost.Name = "R7_4Cost";
            R7_4Cost.ReadOnly = true;
            R7_4Cost.ShortcutsEnabled = false;
            R7_4Cost.Size = new Size(82, 20);
            R7_4Cost.TabIndex = 32;
            R7_4Cost.Tag = "R7_4";
            R7_4Cost.Click += new EventHandler(FormWHQS_Edit_Show_Click);
            R7_4Cost.KeyPress += new KeyPressEventHandler(FormWHQS_Edit_Show_KeyPress);
            R7_4Cost.MouseDown += new MouseEventHandler(FormWHQS_Edit_Show_MouseDown);
            //
            // R7_4Override
            //
            R7_4Override.AutoCheck = false;
            R7_4Override.AutoSize = true;
            R7_4Override.CheckAlign = ContentAlignment.MiddleCenter;
            R7_4Override.ContextMenuStrip = contextMenuStripWHQS;
            R7_4Override.Dock = DockStyle.Bottom;
            R7_4Override.Location = new Point(531, 187);
            R7_4Override.Name = "R7_4Override";
            R7_4Override.ReadOnly = true;
            R7_4Override.Size = new Size(53, 14);
            R7_4Override.TabIndex = 31;
            R7_4Override.TextAlign = ContentAlignment.TopCenter;
            R7_4Override.ThreeState = true;
            R7_4Override.UseVisualStyleBackColor = true;
            R7_4Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R7_4Caption
            //
            R7_4Caption.Anchor = AnchorStyles.Left;
            R7_4Caption.AutoSize = true;
            R7_4Caption.Location = new Point(3, 184);
            R7_4Caption.Name = "R7_4Caption";
            R7_4Caption.Size = new Size(267, 13);
            R7_4Caption.TabIndex = 29;
            R7_4Caption.Text = "Internal and External General Storage Space Adequate";
            R7_4Caption.TextAlign = ContentAlignment.MiddleLeft;
            //
            // R7_3Override
            //
            R7_3Override.AutoCheck = false;
            R7_3Override.AutoSize = true;
            R7_3Override.CheckAlign = ContentAlignment.MiddleCenter;
            R7_3Override.ContextMenuStrip = contextMenuStripWHQS;
            R7_3Override.Dock = DockStyle.Bottom;
            R7_3Override.Location = new Point(531, 148);
            R7_3Override.Name = "R7_3Override";
            R7_3Override.ReadOnly = true;
            R7_3Override.Size = new Size(53, 14);
            R7_3Override.TabIndex = 28;
            R7_3Override.UseVisualStyleBackColor = true;
            R7_3Override.Click += new EventHandler(MenuStrip_Click_Show);
            //
            // R7_3Cost
            //
            R7_3Cost.BackColor = Color.White;
            R7_3Cost.ContextMenuStrip = contextMenuStripWHQS;
            R7_3Cost.Dock = DockStyle.Bottom;
        }

        #endregion Designer Layout
    }
}
