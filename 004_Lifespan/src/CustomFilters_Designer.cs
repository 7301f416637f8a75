/*
 * Builds the dialog's two tabs: the filter list with its New, Edit and Delete context menu, and
 * three checkbox groups (asset types, survey types, exclusions), each headed by an "All" box.
 * Every checkbox starts checked here, and the Shown handler then overwrites them from the cloned
 * model. Each member box is wired to its group's toggle handler and each "All" box to its own
 * handler, which is why those handlers rely on SkipEvents and on unhooking while they set values.
 */
using Lifespan.Common;
using System;
using System.Collections.Generic;

namespace Lifespan
{
    partial class CustomFilters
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
            // Only the container needs explicit disposal here; it owns the context menu strip,
            // which was created with it.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.FilterList = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.MenuItemNew = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemEdit = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.Find = new System.Windows.Forms.Button();
            this.Cancel = new System.Windows.Forms.Button();
            this.SaveForEveryone = new System.Windows.Forms.Button();
            this.label1 = new System.Windows.Forms.Label();
            this.FilterName = new System.Windows.Forms.TextBox();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.tabPage1 = new System.Windows.Forms.TabPage();
            this.tabPage2 = new System.Windows.Forms.TabPage();
            this.groupBox6 = new System.Windows.Forms.GroupBox();
            this.ExcludeOther = new System.Windows.Forms.CheckBox();
            this.ExcludeDemolished = new System.Windows.Forms.CheckBox();
            this.ExcludeExpiredProperty2 = new System.Windows.Forms.CheckBox();
            this.ExcludeLeaseExpired = new System.Windows.Forms.CheckBox();
            this.ExcludeSold = new System.Windows.Forms.CheckBox();
            this.ExcludeExpiredProperty1 = new System.Windows.Forms.CheckBox();
            this.ExcludeTransferred = new System.Windows.Forms.CheckBox();
            this.ExcludeAll = new System.Windows.Forms.CheckBox();
            this.groupBox5 = new System.Windows.Forms.GroupBox();
            this.IncludeEditedCopy = new System.Windows.Forms.CheckBox();
            this.IncludeSurveyed = new System.Windows.Forms.CheckBox();
            this.IncludeCloned = new System.Windows.Forms.CheckBox();
            this.IncludeAddressOnly = new System.Windows.Forms.CheckBox();
            this.IncludePartialCloned = new System.Windows.Forms.CheckBox();
            this.IncludeAllSurveyTypes = new System.Windows.Forms.CheckBox();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.IncludeEstate = new System.Windows.Forms.CheckBox();
            this.IncludeBlock = new System.Windows.Forms.CheckBox();
            this.IncludeNonDwelling = new System.Windows.Forms.CheckBox();
            this.IncludeDwelling = new System.Windows.Forms.CheckBox();
            this.IncludeAllAssetTypes = new System.Windows.Forms.CheckBox();
            this.SaveForJustMe = new System.Windows.Forms.Button();
            this.contextMenuStrip1.SuspendLayout();
            this.tabControl1.SuspendLayout();
            this.tabPage1.SuspendLayout();
            this.tabPage2.SuspendLayout();
            this.groupBox6.SuspendLayout();
            this.groupBox5.SuspendLayout();
            this.groupBox4.SuspendLayout();
            this.SuspendLayout();
            // 
            // FilterList
            // 
            this.FilterList.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.FilterList.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1,
            this.columnHeader2});
            this.FilterList.ContextMenuStrip = this.contextMenuStrip1;
            this.FilterList.FullRowSelect = true;
            this.FilterList.GridLines = true;
            this.FilterList.Location = new System.Drawing.Point(16, 15);
            this.FilterList.MultiSelect = false;
            this.FilterList.Name = "FilterList";
            this.FilterList.Size = new System.Drawing.Size(458, 315);
            this.FilterList.TabIndex = 2;
            this.FilterList.UseCompatibleStateImageBehavior = false;
            this.FilterList.View = System.Windows.Forms.View.Details;
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "Condition";
            this.columnHeader1.Width = 57;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "Description";
            this.columnHeader2.Width = 396;
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.MenuItemNew,
            this.MenuItemEdit,
            this.MenuItemDelete});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(146, 70);
            this.contextMenuStrip1.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStrip1_Opening);
            // 
            // MenuItemNew
            // 
            this.MenuItemNew.Image = Lifespan.Properties.Resources.New;
            this.MenuItemNew.ImageTransparentColor = System.Drawing.Color.White;
            this.MenuItemNew.Name = "MenuItemNew";
            this.MenuItemNew.Size = new System.Drawing.Size(145, 22);
            this.MenuItemNew.Text = "New Filter";
            this.MenuItemNew.Click += new System.EventHandler(this.MenuItemNew_Click);
            // 
            // MenuItemEdit
            // 
            this.MenuItemEdit.Image = Lifespan.Properties.Resources.Edit;
            this.MenuItemEdit.ImageTransparentColor = System.Drawing.Color.White;
            this.MenuItemEdit.Name = "MenuItemEdit";
            this.MenuItemEdit.Size = new System.Drawing.Size(145, 22);
            this.MenuItemEdit.Text = "Edit Filter";
            this.MenuItemEdit.Click += new System.EventHandler(this.MenuItemEdit_Click);
            // 
            // MenuItemDelete
            // 
            this.MenuItemDelete.Image = Lifespan.Properties.Resources.Delete;
            this.MenuItemDelete.ImageTransparentColor = System.Drawing.Color.White;
            this.MenuItemDelete.Name = "MenuItemDelete";
            this.MenuItemDelete.Size = new System.Drawing.Size(145, 22);
            this.MenuItemDelete.Text = "Delete FIlter";
            this.MenuItemDelete.Click += new System.EventHandler(this.MenuItemDelete_Click);
            // 
            // Find
            // 
            this.Find.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.Find.Location = new System.Drawing.Point(23, 452);
            this.Find.Name = "Find";
            this.Find.Size = new System.Drawing.Size(84, 51);
            this.Find.TabIndex = 3;
            this.Find.Text = "Apply";
            this.Find.UseVisualStyleBackColor = true;
            this.Find.Click += new System.EventHandler(this.Find_Click);
            // 
            // Cancel
            // 
            this.Cancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Cancel.Location = new System.Drawing.Point(436, 452);
            this.Cancel.Name = "Cancel";
            this.Cancel.Size = new System.Drawing.Size(89, 51);
            this.Cancel.TabIndex = 4;
            this.Cancel.Text = "Close";
            this.Cancel.UseVisualStyleBackColor = true;
            this.Cancel.Click += new System.EventHandler(this.Cancel_Click);
            // 
            // SaveForEveryone
            // 
            this.SaveForEveryone.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.SaveForEveryone.Location = new System.Drawing.Point(331, 452);
            this.SaveForEveryone.Name = "SaveForEveryone";
            this.SaveForEveryone.Size = new System.Drawing.Size(99, 51);
            this.SaveForEveryone.TabIndex = 6;
            this.SaveForEveryone.Text = "Save\r\n(Everyone)";
            this.SaveForEveryone.UseVisualStyleBackColor = true;
            this.SaveForEveryone.Click += new System.EventHandler(this.SaveForEveryone_Click);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(23, 24);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(60, 13);
            this.label1.TabIndex = 7;
            this.label1.Text = "Filter Name";
            // 
            // FilterName
            // 
            this.FilterName.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.FilterName.Location = new System.Drawing.Point(89, 20);
            this.FilterName.MaxLength = 150;
            this.FilterName.Name = "FilterName";
            this.FilterName.Size = new System.Drawing.Size(436, 20);
            this.FilterName.TabIndex = 8;
            // 
            // tabControl1
            // 
            this.tabControl1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.tabControl1.Controls.Add(this.tabPage1);
            this.tabControl1.Controls.Add(this.tabPage2);
            this.tabControl1.Location = new System.Drawing.Point(23, 55);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(502, 375);
            this.tabControl1.TabIndex = 9;
            // 
            // tabPage1
            // 
            this.tabPage1.Controls.Add(this.FilterList);
            this.tabPage1.Location = new System.Drawing.Point(4, 22);
            this.tabPage1.Name = "tabPage1";
            this.tabPage1.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage1.Size = new System.Drawing.Size(494, 349);
            this.tabPage1.TabIndex = 0;
            this.tabPage1.Text = "Filtering";
            this.tabPage1.UseVisualStyleBackColor = true;
            // 
            // tabPage2
            // 
            this.tabPage2.Controls.Add(this.groupBox6);
            this.tabPage2.Controls.Add(this.groupBox5);
            this.tabPage2.Controls.Add(this.groupBox4);
            this.tabPage2.Location = new System.Drawing.Point(4, 22);
            this.tabPage2.Name = "tabPage2";
            this.tabPage2.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage2.Size = new System.Drawing.Size(494, 349);
            this.tabPage2.TabIndex = 1;
            this.tabPage2.Text = "Exclusions";
            this.tabPage2.UseVisualStyleBackColor = true;
            // 
            // groupBox6
            // 
            this.groupBox6.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox6.Controls.Add(this.ExcludeOther);
            this.groupBox6.Controls.Add(this.ExcludeDemolished);
            this.groupBox6.Controls.Add(this.ExcludeExpiredProperty2);
            this.groupBox6.Controls.Add(this.ExcludeLeaseExpired);
            this.groupBox6.Controls.Add(this.ExcludeSold);
            this.groupBox6.Controls.Add(this.ExcludeExpiredProperty1);
            this.groupBox6.Controls.Add(this.ExcludeTransferred);
            this.groupBox6.Controls.Add(this.ExcludeAll);
            this.groupBox6.Location = new System.Drawing.Point(24, 215);
            this.groupBox6.Name = "groupBox6";
            this.groupBox6.Size = new System.Drawing.Size(428, 120);
            this.groupBox6.TabIndex = 5;
            this.groupBox6.TabStop = false;
            this.groupBox6.Text = "Properties to be Excluded";
            // 
            // ExcludeOther
            // 
            this.ExcludeOther.AutoSize = true;
            this.ExcludeOther.Checked = true;
            this.ExcludeOther.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ExcludeOther.Location = new System.Drawing.Point(258, 45);
            this.ExcludeOther.Name = "ExcludeOther";
            this.ExcludeOther.Size = new System.Drawing.Size(91, 17);
            this.ExcludeOther.TabIndex = 7;
            this.ExcludeOther.Text = "Current Stock";
            this.ExcludeOther.UseVisualStyleBackColor = true;
            // 
            // ExcludeDemolished
            // 
            this.ExcludeDemolished.AutoSize = true;
            this.ExcludeDemolished.Checked = true;
            this.ExcludeDemolished.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ExcludeDemolished.Location = new System.Drawing.Point(27, 91);
            this.ExcludeDemolished.Name = "ExcludeDemolished";
            this.ExcludeDemolished.Size = new System.Drawing.Size(81, 17);
            this.ExcludeDemolished.TabIndex = 3;
            this.ExcludeDemolished.Text = "Demolished";
            this.ExcludeDemolished.UseVisualStyleBackColor = true;
            this.ExcludeDemolished.CheckedChanged += new System.EventHandler(this.ToggleExcludeAll);
            // 
            // ExcludeExpiredProperty2
            // 
            this.ExcludeExpiredProperty2.AutoSize = true;
            this.ExcludeExpiredProperty2.Checked = true;
            this.ExcludeExpiredProperty2.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ExcludeExpiredProperty2.Location = new System.Drawing.Point(139, 91);
            this.ExcludeExpiredProperty2.Name = "ExcludeExpiredProperty2";
            this.ExcludeExpiredProperty2.Size = new System.Drawing.Size(106, 17);
            this.ExcludeExpiredProperty2.TabIndex = 6;
            this.ExcludeExpiredProperty2.Text = "ExpiredProperty2";
            this.ExcludeExpiredProperty2.UseVisualStyleBackColor = true;
            this.ExcludeExpiredProperty2.CheckedChanged += new System.EventHandler(this.ToggleExcludeAll);
            // 
            // ExcludeLeaseExpired
            // 
            this.ExcludeLeaseExpired.AutoSize = true;
            this.ExcludeLeaseExpired.Checked = true;
            this.ExcludeLeaseExpired.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ExcludeLeaseExpired.Location = new System.Drawing.Point(27, 45);
            this.ExcludeLeaseExpired.Name = "ExcludeLeaseExpired";
            this.ExcludeLeaseExpired.Size = new System.Drawing.Size(93, 17);
            this.ExcludeLeaseExpired.TabIndex = 1;
            this.ExcludeLeaseExpired.Text = "Lease Expired";
            this.ExcludeLeaseExpired.UseVisualStyleBackColor = true;
            this.ExcludeLeaseExpired.CheckedChanged += new System.EventHandler(this.ToggleExcludeAll);
            // 
            // ExcludeSold
            // 
            this.ExcludeSold.AutoSize = true;
            this.ExcludeSold.Checked = true;
            this.ExcludeSold.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ExcludeSold.Location = new System.Drawing.Point(27, 68);
            this.ExcludeSold.Name = "ExcludeSold";
            this.ExcludeSold.Size = new System.Drawing.Size(47, 17);
            this.ExcludeSold.TabIndex = 2;
            this.ExcludeSold.Text = "Sold";
            this.ExcludeSold.UseVisualStyleBackColor = true;
            this.ExcludeSold.CheckedChanged += new System.EventHandler(this.ToggleExcludeAll);
            // 
            // ExcludeExpiredProperty1
            // 
            this.ExcludeExpiredProperty1.AutoSize = true;
            this.ExcludeExpiredProperty1.Checked = true;
            this.ExcludeExpiredProperty1.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ExcludeExpiredProperty1.Location = new System.Drawing.Point(139, 68);
            this.ExcludeExpiredProperty1.Name = "ExcludeExpiredProperty1";
            this.ExcludeExpiredProperty1.Size = new System.Drawing.Size(106, 17);
            this.ExcludeExpiredProperty1.TabIndex = 5;
            this.ExcludeExpiredProperty1.Text = "ExpiredProperty1";
            this.ExcludeExpiredProperty1.UseVisualStyleBackColor = true;
            this.ExcludeExpiredProperty1.CheckedChanged += new System.EventHandler(this.ToggleExcludeAll);
            // 
            // ExcludeTransferred
            // 
            this.ExcludeTransferred.AutoSize = true;
            this.ExcludeTransferred.Checked = true;
            this.ExcludeTransferred.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ExcludeTransferred.Location = new System.Drawing.Point(139, 45);
            this.ExcludeTransferred.Name = "ExcludeTransferred";
            this.ExcludeTransferred.Size = new System.Drawing.Size(80, 17);
            this.ExcludeTransferred.TabIndex = 4;
            this.ExcludeTransferred.Text = "Transferred";
            this.ExcludeTransferred.UseVisualStyleBackColor = true;
            this.ExcludeTransferred.CheckedChanged += new System.EventHandler(this.ToggleExcludeAll);
            // 
            // ExcludeAll
            // 
            this.ExcludeAll.AutoSize = true;
            this.ExcludeAll.Checked = true;
            this.ExcludeAll.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ExcludeAll.Location = new System.Drawing.Point(27, 22);
            this.ExcludeAll.Name = "ExcludeAll";
            this.ExcludeAll.Size = new System.Drawing.Size(37, 17);
            this.ExcludeAll.TabIndex = 0;
            this.ExcludeAll.Text = "All";
            this.ExcludeAll.UseVisualStyleBackColor = true;
            this.ExcludeAll.CheckedChanged += new System.EventHandler(this.ExcludeAll_CheckedChanged);
            // 
            // groupBox5
            // 
            this.groupBox5.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox5.Controls.Add(this.IncludeEditedCopy);
            this.groupBox5.Controls.Add(this.IncludeSurveyed);
            this.groupBox5.Controls.Add(this.IncludeCloned);
            this.groupBox5.Controls.Add(this.IncludeAddressOnly);
            this.groupBox5.Controls.Add(this.IncludePartialCloned);
            this.groupBox5.Controls.Add(this.IncludeAllSurveyTypes);
            this.groupBox5.Location = new System.Drawing.Point(24, 115);
            this.groupBox5.Name = "groupBox5";
            this.groupBox5.Size = new System.Drawing.Size(428, 94);
            this.groupBox5.TabIndex = 4;
            this.groupBox5.TabStop = false;
            this.groupBox5.Text = "Survey Types to be Included";
            // 
            // IncludeEditedCopy
            // 
            this.IncludeEditedCopy.AutoSize = true;
            this.IncludeEditedCopy.Checked = true;
            this.IncludeEditedCopy.CheckState = System.Windows.Forms.CheckState.Checked;
            this.IncludeEditedCopy.Location = new System.Drawing.Point(255, 42);
            this.IncludeEditedCopy.Name = "IncludeEditedCopy";
            this.IncludeEditedCopy.Size = new System.Drawing.Size(83, 17);
            this.IncludeEditedCopy.TabIndex = 5;
            this.IncludeEditedCopy.Text = "Edited Copy";
            this.IncludeEditedCopy.UseVisualStyleBackColor = true;
            this.IncludeEditedCopy.CheckedChanged += new System.EventHandler(this.ToggleIncludeAllSurveyTypes);
            // 
            // IncludeSurveyed
            // 
            this.IncludeSurveyed.AutoSize = true;
            this.IncludeSurveyed.Checked = true;
            this.IncludeSurveyed.CheckState = System.Windows.Forms.CheckState.Checked;
            this.IncludeSurveyed.Location = new System.Drawing.Point(27, 42);
            this.IncludeSurveyed.Name = "IncludeSurveyed";
            this.IncludeSurveyed.Size = new System.Drawing.Size(71, 17);
            this.IncludeSurveyed.TabIndex = 1;
            this.IncludeSurveyed.Text = "Surveyed";
            this.IncludeSurveyed.UseVisualStyleBackColor = true;
            this.IncludeSurveyed.CheckedChanged += new System.EventHandler(this.ToggleIncludeAllSurveyTypes);
            // 
            // IncludeCloned
            // 
            this.IncludeCloned.AutoSize = true;
            this.IncludeCloned.Checked = true;
            this.IncludeCloned.CheckState = System.Windows.Forms.CheckState.Checked;
            this.IncludeCloned.Location = new System.Drawing.Point(27, 65);
            this.IncludeCloned.Name = "IncludeCloned";
            this.IncludeCloned.Size = new System.Drawing.Size(59, 17);
            this.IncludeCloned.TabIndex = 2;
            this.IncludeCloned.Text = "Cloned";
            this.IncludeCloned.UseVisualStyleBackColor = true;
            this.IncludeCloned.CheckedChanged += new System.EventHandler(this.ToggleIncludeAllSurveyTypes);
            // 
            // IncludeAddressOnly
            // 
            this.IncludeAddressOnly.AutoSize = true;
            this.IncludeAddressOnly.Checked = true;
            this.IncludeAddressOnly.CheckState = System.Windows.Forms.CheckState.Checked;
            this.IncludeAddressOnly.Location = new System.Drawing.Point(139, 65);
            this.IncludeAddressOnly.Name = "IncludeAddressOnly";
            this.IncludeAddressOnly.Size = new System.Drawing.Size(88, 17);
            this.IncludeAddressOnly.TabIndex = 4;
            this.IncludeAddressOnly.Text = "Address Only";
            this.IncludeAddressOnly.UseVisualStyleBackColor = true;
            this.IncludeAddressOnly.CheckedChanged += new System.EventHandler(this.ToggleIncludeAllSurveyTypes);
            // 
            // IncludePartialCloned
            // 
            this.IncludePartialCloned.AutoSize = true;
            this.IncludePartialCloned.Checked = true;
            this.IncludePartialCloned.CheckState = System.Windows.Forms.CheckState.Checked;
            this.IncludePartialCloned.Location = new System.Drawing.Point(139, 42);
            this.IncludePartialCloned.Name = "IncludePartialCloned";
            this.IncludePartialCloned.Size = new System.Drawing.Size(91, 17);
            this.IncludePartialCloned.TabIndex = 3;
            this.IncludePartialCloned.Text = "Partial Cloned";
            this.IncludePartialCloned.UseVisualStyleBackColor = true;
            this.IncludePartialCloned.CheckedChanged += new System.EventHandler(this.ToggleIncludeAllSurveyTypes);
            // 
            // IncludeAllSurveyTypes
            // 
            this.IncludeAllSurveyTypes.AutoSize = true;
            this.IncludeAllSurveyTypes.Checked = true;
            this.IncludeAllSurveyTypes.CheckState = System.Windows.Forms.CheckState.Checked;
            this.IncludeAllSurveyTypes.Location = new System.Drawing.Point(27, 19);
            this.IncludeAllSurveyTypes.Name = "IncludeAllSurveyTypes";
            this.IncludeAllSurveyTypes.Size = new System.Drawing.Size(37, 17);
            this.IncludeAllSurveyTypes.TabIndex = 0;
            this.IncludeAllSurveyTypes.Text = "All";
            this.IncludeAllSurveyTypes.UseVisualStyleBackColor = true;
            this.IncludeAllSurveyTypes.CheckedChanged += new System.EventHandler(this.IncludeAllSurveyTypes_CheckedChanged);
            // 
            // groupBox4
            // 
            this.groupBox4.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox4.Controls.Add(this.IncludeEstate);
            this.groupBox4.Controls.Add(this.IncludeBlock);
            this.groupBox4.Controls.Add(this.IncludeNonDwelling);
            this.groupBox4.Controls.Add(this.IncludeDwelling);
            this.groupBox4.Controls.Add(this.IncludeAllAssetTypes);
            this.groupBox4.Location = new System.Drawing.Point(24, 15);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(428, 94);
            this.groupBox4.TabIndex = 3;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "Asset Types to be Included";
            // 
            // IncludeEstate
            // 
            this.IncludeEstate.AutoSize = true;
            this.IncludeEstate.Checked = true;
            this.IncludeEstate.CheckState = System.Windows.Forms.CheckState.Checked;
            this.IncludeEstate.Location = new System.Drawing.Point(27, 44);
            this.IncludeEstate.Name = "IncludeEstate";
            this.IncludeEstate.Size = new System.Drawing.Size(56, 17);
            this.IncludeEstate.TabIndex = 1;
            this.IncludeEstate.Text = "Estate";
            this.IncludeEstate.UseVisualStyleBackColor = true;
            this.IncludeEstate.CheckedChanged += new System.EventHandler(this.ToggleIncludeAllAssetTypes);
            // 
            // IncludeBlock
            // 
            this.IncludeBlock.AutoSize = true;
            this.IncludeBlock.Checked = true;
            this.IncludeBlock.CheckState = System.Windows.Forms.CheckState.Checked;
            this.IncludeBlock.Location = new System.Drawing.Point(27, 67);
            this.IncludeBlock.Name = "IncludeBlock";
            this.IncludeBlock.Size = new System.Drawing.Size(53, 17);
            this.IncludeBlock.TabIndex = 2;
            this.IncludeBlock.Text = "Block";
            this.IncludeBlock.UseVisualStyleBackColor = true;
            this.IncludeBlock.CheckedChanged += new System.EventHandler(this.ToggleIncludeAllAssetTypes);
            // 
            // IncludeNonDwelling
            // 
            this.IncludeNonDwelling.AutoSize = true;
            this.IncludeNonDwelling.Checked = true;
            this.IncludeNonDwelling.CheckState = System.Windows.Forms.CheckState.Checked;
            this.IncludeNonDwelling.Location = new System.Drawing.Point(139, 67);
            this.IncludeNonDwelling.Name = "IncludeNonDwelling";
            this.IncludeNonDwelling.Size = new System.Drawing.Size(89, 17);
            this.IncludeNonDwelling.TabIndex = 4;
            this.IncludeNonDwelling.Text = "Non Dwelling";
            this.IncludeNonDwelling.UseVisualStyleBackColor = true;
            this.IncludeNonDwelling.CheckedChanged += new System.EventHandler(this.ToggleIncludeAllAssetTypes);
            // 
            // IncludeDwelling
            // 
            this.IncludeDwelling.AutoSize = true;
            this.IncludeDwelling.Checked = true;
            this.IncludeDwelling.CheckState = System.Windows.Forms.CheckState.Checked;
            this.IncludeDwelling.Location = new System.Drawing.Point(139, 44);
            this.IncludeDwelling.Name = "IncludeDwelling";
            this.IncludeDwelling.Size = new System.Drawing.Size(66, 17);
            this.IncludeDwelling.TabIndex = 3;
            this.IncludeDwelling.Text = "Dwelling";
            this.IncludeDwelling.UseVisualStyleBackColor = true;
            this.IncludeDwelling.CheckedChanged += new System.EventHandler(this.ToggleIncludeAllAssetTypes);
            // 
            // IncludeAllAssetTypes
            // 
            this.IncludeAllAssetTypes.AutoSize = true;
            this.IncludeAllAssetTypes.Checked = true;
            this.IncludeAllAssetTypes.CheckState = System.Windows.Forms.CheckState.Checked;
            this.IncludeAllAssetTypes.Location = new System.Drawing.Point(27, 21);
            this.IncludeAllAssetTypes.Name = "IncludeAllAssetTypes";
            this.IncludeAllAssetTypes.Size = new System.Drawing.Size(37, 17);
            this.IncludeAllAssetTypes.TabIndex = 0;
            this.IncludeAllAssetTypes.Text = "All";
            this.IncludeAllAssetTypes.UseVisualStyleBackColor = true;
            this.IncludeAllAssetTypes.CheckedChanged += new System.EventHandler(this.IncludeAllAssetTypes_CheckedChanged);
            // 
            // SaveForJustMe
            // 
            this.SaveForJustMe.ForeColor = System.Drawing.Color.Blue;
            this.SaveForJustMe.Location = new System.Drawing.Point(232, 452);
            this.SaveForJustMe.Name = "SaveForJustMe";
            this.SaveForJustMe.Size = new System.Drawing.Size(93, 51);
            this.SaveForJustMe.TabIndex = 10;
            this.SaveForJustMe.Tag = "";
            this.SaveForJustMe.Text = "Save\r\n(Just me)";
            this.SaveForJustMe.UseVisualStyleBackColor = true;
            this.SaveForJustMe.Click += new System.EventHandler(this.SaveForJustMe_Click);
            // 
            // CustomFilters
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(554, 513);
            this.Controls.Add(this.SaveForJustMe);
            this.Controls.Add(this.tabControl1);
            this.Controls.Add(this.FilterName);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.Cancel);
            this.Controls.Add(this.SaveForEveryone);
            this.Controls.Add(this.Find);
            this.HelpButton = true;
            this.Icon = Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(562, 547);
            this.Name = "CustomFilters";
            this.Text = "Custom Filter";
            this.Load += new System.EventHandler(this.CustomFilters_Load);
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.CustomFilters_HelpButtonClicked);
            this.Shown += new System.EventHandler(this.CustomFilters_Shown);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.CustomFilters_HelpRequested);
            this.contextMenuStrip1.ResumeLayout(false);
            this.tabControl1.ResumeLayout(false);
            this.tabPage1.ResumeLayout(false);
            this.tabPage2.ResumeLayout(false);
            this.groupBox6.ResumeLayout(false);
            this.groupBox6.PerformLayout();
            this.groupBox5.ResumeLayout(false);
            this.groupBox5.PerformLayout();
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        /// <summary>
        /// Each item's Tag holds its filter object; MultiSelect is off, so SelectedItems[0] is the
        /// only selection the edit and delete handlers read.
        /// </summary>
        private System.Windows.Forms.ListView FilterList;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private System.Windows.Forms.Button Find;
        private System.Windows.Forms.Button Cancel;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem MenuItemNew;
        private System.Windows.Forms.ToolStripMenuItem MenuItemEdit;
        private System.Windows.Forms.ToolStripMenuItem MenuItemDelete;
        private System.Windows.Forms.Button SaveForEveryone;
        private System.Windows.Forms.Label label1;
        /// <summary>
        /// MaxLength caps the name at 150 characters before the duplicate-name query runs.
        /// </summary>
        private System.Windows.Forms.TextBox FilterName;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage tabPage1;
        private System.Windows.Forms.TabPage tabPage2;
        private System.Windows.Forms.GroupBox groupBox6;
        /// <summary>
        /// No CheckedChanged handler is attached, so toggling this box leaves ExcludeAll unchanged;
        /// ExcludeAll_CheckedChanged sets it to the opposite of ExcludeAll.
        /// </summary>
        private System.Windows.Forms.CheckBox ExcludeOther;
        private System.Windows.Forms.CheckBox ExcludeDemolished;
        private System.Windows.Forms.CheckBox ExcludeExpiredProperty2;
        private System.Windows.Forms.CheckBox ExcludeLeaseExpired;
        private System.Windows.Forms.CheckBox ExcludeSold;
        private System.Windows.Forms.CheckBox ExcludeExpiredProperty1;
        private System.Windows.Forms.CheckBox ExcludeTransferred;
        private System.Windows.Forms.CheckBox ExcludeAll;
        private System.Windows.Forms.GroupBox groupBox5;
        private System.Windows.Forms.CheckBox IncludeEditedCopy;
        private System.Windows.Forms.CheckBox IncludeSurveyed;
        private System.Windows.Forms.CheckBox IncludeCloned;
        private System.Windows.Forms.CheckBox IncludeAddressOnly;
        private System.Windows.Forms.CheckBox IncludePartialCloned;
        private System.Windows.Forms.CheckBox IncludeAllSurveyTypes;
        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.CheckBox IncludeEstate;
        private System.Windows.Forms.CheckBox IncludeBlock;
        private System.Windows.Forms.CheckBox IncludeNonDwelling;
        private System.Windows.Forms.CheckBox IncludeDwelling;
        private System.Windows.Forms.CheckBox IncludeAllAssetTypes;
        private System.Windows.Forms.Button SaveForJustMe;
    }
}
