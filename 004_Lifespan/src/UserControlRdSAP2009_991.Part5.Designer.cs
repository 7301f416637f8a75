using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Aspose.Cells;
using Aspose.Words;
using dotnetCHARTING.WinForms;
using RdSAP2009;
using RdSAP2009;
using RdSAP983Calculation;

namespace Lifespan
{
	/// <summary>
	/// Summary description for UserControlRdSAP2009_991.
	/// </summary>
	public partial class UserControlRdSAP2009_991 : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// Sets up the rating boxes and context menu, attaches the Load handler, then resumes
		/// layout on the panels.
		/// </summary>
		private void InitializeComponentPart5()
		{
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(UserControlRdSAP2009_991));
            this.lblCO2emissionsCurrent.Text = "CO₂ Emissions\n(tonnes/year)";
            this.label12.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label12.AutoSize = true;
            this.label12.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label12.ForeColor = System.Drawing.Color.Crimson;
            this.label12.Location = new System.Drawing.Point(83, 3);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(41, 13);
            this.label12.TabIndex = 8;
            this.label12.Text = "Current";
            // 
            // EIRatingPotential
            // 
            this.EIRatingPotential.BackColor = System.Drawing.Color.Ivory;
            this.EIRatingPotential.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EIRatingPotential.Location = new System.Drawing.Point(134, 49);
            this.EIRatingPotential.Name = "EIRatingPotential";
            this.EIRatingPotential.ReadOnly = true;
            this.EIRatingPotential.Size = new System.Drawing.Size(48, 20);
            this.EIRatingPotential.TabIndex = 5;
            // 
            // label13
            // 
            this.label13.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label13.AutoSize = true;
            this.label13.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label13.ForeColor = System.Drawing.Color.DarkOrange;
            this.label13.Location = new System.Drawing.Point(134, 3);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(48, 13);
            this.label13.TabIndex = 9;
            this.label13.Text = "Potential";
            // 
            // EIRatingCurrent
            // 
            this.EIRatingCurrent.BackColor = System.Drawing.Color.Ivory;
            this.EIRatingCurrent.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EIRatingCurrent.Location = new System.Drawing.Point(83, 49);
            this.EIRatingCurrent.Name = "EIRatingCurrent";
            this.EIRatingCurrent.ReadOnly = true;
            this.EIRatingCurrent.Size = new System.Drawing.Size(45, 20);
            this.EIRatingCurrent.TabIndex = 2;
            // 
            // label23
            // 
            this.label23.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label23.AutoSize = true;
            this.label23.Location = new System.Drawing.Point(3, 52);
            this.label23.Name = "label23";
            this.label23.Size = new System.Drawing.Size(51, 13);
            this.label23.TabIndex = 12;
            this.label23.Text = "EI Rating";
            // 
            // SAPRatingPotential
            // 
            this.SAPRatingPotential.BackColor = System.Drawing.Color.Ivory;
            this.SAPRatingPotential.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SAPRatingPotential.Location = new System.Drawing.Point(134, 23);
            this.SAPRatingPotential.Name = "SAPRatingPotential";
            this.SAPRatingPotential.ReadOnly = true;
            this.SAPRatingPotential.Size = new System.Drawing.Size(48, 20);
            this.SAPRatingPotential.TabIndex = 4;
            // 
            // label4
            // 
            this.label4.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(3, 26);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(62, 13);
            this.label4.TabIndex = 5;
            this.label4.Text = "SAP Rating";
            // 
            // SAPRatingCurrent
            // 
            this.SAPRatingCurrent.BackColor = System.Drawing.Color.Ivory;
            this.SAPRatingCurrent.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SAPRatingCurrent.Location = new System.Drawing.Point(83, 23);
            this.SAPRatingCurrent.Name = "SAPRatingCurrent";
            this.SAPRatingCurrent.ReadOnly = true;
            this.SAPRatingCurrent.Size = new System.Drawing.Size(45, 20);
            this.SAPRatingCurrent.TabIndex = 1;
            // 
            // SAPRatingEnhanced
            // 
            this.SAPRatingEnhanced.BackColor = System.Drawing.Color.Ivory;
            this.SAPRatingEnhanced.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SAPRatingEnhanced.Location = new System.Drawing.Point(188, 23);
            this.SAPRatingEnhanced.Name = "SAPRatingEnhanced";
            this.SAPRatingEnhanced.ReadOnly = true;
            this.SAPRatingEnhanced.Size = new System.Drawing.Size(471, 20);
            this.SAPRatingEnhanced.TabIndex = 13;
            // 
            // EIRatingEnhanced
            // 
            this.EIRatingEnhanced.BackColor = System.Drawing.Color.Ivory;
            this.EIRatingEnhanced.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EIRatingEnhanced.Location = new System.Drawing.Point(188, 49);
            this.EIRatingEnhanced.Name = "EIRatingEnhanced";
            this.EIRatingEnhanced.ReadOnly = true;
            this.EIRatingEnhanced.Size = new System.Drawing.Size(471, 20);
            this.EIRatingEnhanced.TabIndex = 14;
            // 
            // label217
            // 
            this.label217.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label217.AutoSize = true;
            this.label217.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label217.ForeColor = System.Drawing.Color.DarkGreen;
            this.label217.Location = new System.Drawing.Point(188, 3);
            this.label217.Name = "label217";
            this.label217.Size = new System.Drawing.Size(56, 13);
            this.label217.TabIndex = 15;
            this.label217.Text = "Enhanced";
            // 
            // CO2emissionsCurrent
            // 
            this.CO2emissionsCurrent.BackColor = System.Drawing.Color.Ivory;
            this.CO2emissionsCurrent.Dock = System.Windows.Forms.DockStyle.Fill;
            this.CO2emissionsCurrent.Location = new System.Drawing.Point(83, 75);
            this.CO2emissionsCurrent.Name = "CO2emissionsCurrent";
            this.CO2emissionsCurrent.ReadOnly = true;
            this.CO2emissionsCurrent.Size = new System.Drawing.Size(45, 20);
            this.CO2emissionsCurrent.TabIndex = 17;
            // 
            // menuRdSAP2009_991
            // 
            this.menuRdSAP2009_991.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.ToolStripMenuItemNew,
            this.ToolStripMenuItemEdit,
            this.ToolStripMenuItemCopy,
            this.ToolStripMenuItemDelete,
            this.manuallyAssignRRNToolStripMenuItem,
            this.toolStripSeparator4,
            this.postAssessmentToCompanyAccountToolStripMenuItem,
            this.toolStripSeparator1,
            this.viewLastLodgedEPCToolStripMenuItem,
            this.synchroniseToolStripMenuItem,
            this.calculateOutstandingsurveysToolStripMenuItem,
            this.bulkAddressMatchingToolStripMenuItem,
            this.toolStripMenuItem1,
            this.ToolStripMenuItemFilterBySelection,
            this.miOutputs,
            this.miMaintenanceLink,
            this.toolStripSeparator7,
            this.visitLifespansapcomToolStripMenuItem,
            this.helpToolStripMenuItem});
            this.menuRdSAP2009_991.Name = "contextMenuStrip1";
            this.menuRdSAP2009_991.Size = new System.Drawing.Size(453, 380);
            this.menuRdSAP2009_991.Opening += new System.ComponentModel.CancelEventHandler(this.menuRdSAP2009_991_Opening);
            // 
            // ToolStripMenuItemNew
            // 
            this.ToolStripMenuItemNew.Image = global::Lifespan.Properties.Resources.New;
            this.ToolStripMenuItemNew.Name = "ToolStripMenuItemNew";
            this.ToolStripMenuItemNew.Size = new System.Drawing.Size(452, 22);
            this.ToolStripMenuItemNew.Text = "&New";
            this.ToolStripMenuItemNew.Click += new System.EventHandler(this.ToolStripMenuItemNew_Click);
            // 
            // ToolStripMenuItemEdit
            // 
            this.ToolStripMenuItemEdit.Image = global::Lifespan.Properties.Resources.Edit;
            this.ToolStripMenuItemEdit.Name = "ToolStripMenuItemEdit";
            this.ToolStripMenuItemEdit.Size = new System.Drawing.Size(452, 22);
            this.ToolStripMenuItemEdit.Text = "&Edit";
            this.ToolStripMenuItemEdit.Click += new System.EventHandler(this.ToolStripMenuItemEdit_Click);
            // 
            // ToolStripMenuItemCopy
            // 
            this.ToolStripMenuItemCopy.Image = global::Lifespan.Properties.Resources.Copy;
            this.ToolStripMenuItemCopy.Name = "ToolStripMenuItemCopy";
            this.ToolStripMenuItemCopy.Size = new System.Drawing.Size(452, 22);
            this.ToolStripMenuItemCopy.Text = "Copy";
            this.ToolStripMenuItemCopy.Click += new System.EventHandler(this.ToolStripMenuItemCopy_Click);
            // 
            // ToolStripMenuItemDelete
            // 
            this.ToolStripMenuItemDelete.Image = global::Lifespan.Properties.Resources.Delete;
            this.ToolStripMenuItemDelete.Name = "ToolStripMenuItemDelete";
            this.ToolStripMenuItemDelete.Size = new System.Drawing.Size(452, 22);
            this.ToolStripMenuItemDelete.Text = "&Delete";
            this.ToolStripMenuItemDelete.Click += new System.EventHandler(this.ToolStripMenuItemDelete_Click);
            // 
            // manuallyAssignRRNToolStripMenuItem
            // 
            this.manuallyAssignRRNToolStripMenuItem.Name = "manuallyAssignRRNToolStripMenuItem";
            this.manuallyAssignRRNToolStripMenuItem.Size = new System.Drawing.Size(452, 22);
            this.manuallyAssignRRNToolStripMenuItem.Text = "Manually Assign Lodgement Details";
            this.manuallyAssignRRNToolStripMenuItem.Click += new System.EventHandler(this.manuallyAssignRRNToolStripMenuItem_Click);
            // 
            // toolStripSeparator4
            // 
            this.toolStripSeparator4.Name = "toolStripSeparator4";
            this.toolStripSeparator4.Size = new System.Drawing.Size(449, 6);
            // 
            // postAssessmentToCompanyAccountToolStripMenuItem
            // 
            this.postAssessmentToCompanyAccountToolStripMenuItem.Image = ((System.Drawing.Image)(Lifespan.Properties.Resources.GetObject("postAssessmentToCompanyAccountToolStripMenuItem.Image")));
            this.postAssessmentToCompanyAccountToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White;
            this.postAssessmentToCompanyAccountToolStripMenuItem.Name = "postAssessmentToCompanyAccountToolStripMenuItem";
            this.postAssessmentToCompanyAccountToolStripMenuItem.Size = new System.Drawing.Size(452, 22);
            this.postAssessmentToCompanyAccountToolStripMenuItem.Text = "Post Assessment to Company Account";
            this.postAssessmentToCompanyAccountToolStripMenuItem.Click += new System.EventHandler(this.postAssessmentToCompanyAccountToolStripMenuItem_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(449, 6);
            // 
            // viewLastLodgedEPCToolStripMenuItem
            // 
            this.viewLastLodgedEPCToolStripMenuItem.Image = ((System.Drawing.Image)(Lifespan.Properties.Resources.GetObject("viewLastLodgedEPCToolStripMenuItem.Image")));
            this.viewLastLodgedEPCToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black;
            this.viewLastLodgedEPCToolStripMenuItem.Name = "viewLastLodgedEPCToolStripMenuItem";
            this.viewLastLodgedEPCToolStripMenuItem.Size = new System.Drawing.Size(452, 22);
            this.viewLastLodgedEPCToolStripMenuItem.Text = "View Last Lodged EPC";
            this.viewLastLodgedEPCToolStripMenuItem.Click += new System.EventHandler(this.viewLastLodgedEPCToolStripMenuItem_Click);
            // 
            // synchroniseToolStripMenuItem
            // 
            this.synchroniseToolStripMenuItem.Image = ((System.Drawing.Image)(Lifespan.Properties.Resources.GetObject("synchroniseToolStripMenuItem.Image")));
            this.synchroniseToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black;
            this.synchroniseToolStripMenuItem.Name = "synchroniseToolStripMenuItem";
            this.synchroniseToolStripMenuItem.Size = new System.Drawing.Size(452, 22);
            this.synchroniseToolStripMenuItem.Text = "Synchronise";
            this.synchroniseToolStripMenuItem.Click += new System.EventHandler(this.synchroniseToolStripMenuItem_Click);
            // 
            // calculateOutstandingsurveysToolStripMenuItem
            // 
            this.calculateOutstandingsurveysToolStripMenuItem.Image = global::Lifespan.Properties.Resources.Error1;
            this.calculateOutstandingsurveysToolStripMenuItem.Name = "calculateOutstandingsurveysToolStripMenuItem";
            this.calculateOutstandingsurveysToolStripMenuItem.Size = new System.Drawing.Size(452, 22);
            this.calculateOutstandingsurveysToolStripMenuItem.Text = "Recalculate Energy Efficiency Ratings";
            this.calculateOutstandingsurveysToolStripMenuItem.Click += new System.EventHandler(this.calculateOutstandingsurveysToolStripMenuItem_Click);
            // 
            // bulkAddressMatchingToolStripMenuItem
            // 
            this.bulkAddressMatchingToolStripMenuItem.Name = "bulkAddressMatchingToolStripMenuItem";
            this.bulkAddressMatchingToolStripMenuItem.Size = new System.Drawing.Size(452, 22);
            this.bulkAddressMatchingToolStripMenuItem.Text = "Government address matching";
            this.bulkAddressMatchingToolStripMenuItem.Click += new System.EventHandler(this.bulkAddressMatchingToolStripMenuItem_Click);
            // 
            // toolStripMenuItem1
            // 
            this.toolStripMenuItem1.Name = "toolStripMenuItem1";
            this.toolStripMenuItem1.Size = new System.Drawing.Size(449, 6);
            // 
            // ToolStripMenuItemFilterBySelection
            // 
            this.ToolStripMenuItemFilterBySelection.Image = global::Lifespan.Properties.Resources.Filter;
            this.ToolStripMenuItemFilterBySelection.Name = "ToolStripMenuItemFilterBySelection";
            this.ToolStripMenuItemFilterBySelection.Size = new System.Drawing.Size(452, 22);
            this.ToolStripMenuItemFilterBySelection.Text = "&Filter By Selection";
            this.ToolStripMenuItemFilterBySelection.Click += new System.EventHandler(this.ToolStripMenuItemFilterBySelection_Click);
            // 
            // miOutputs
            // 
            this.miOutputs.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miRdInputData,
            this.toolStripSeparator6,
            this.miEPCData});
            this.miOutputs.Image = global::Lifespan.Properties.Resources.report;
            this.miOutputs.ImageTransparentColor = System.Drawing.Color.White;
            this.miOutputs.Name = "miOutputs";
            this.miOutputs.Size = new System.Drawing.Size(452, 22);
            this.miOutputs.Text = "RdSAP 2009 (9.91) Output Documents";
            // 
            // miRdInputData
            // 
            this.miRdInputData.Name = "miRdInputData";
            this.miRdInputData.Size = new System.Drawing.Size(178, 22);
            this.miRdInputData.Text = "Reduced Input Data";
            this.miRdInputData.Click += new System.EventHandler(this.miRdInputData_Click);
            // 
            // toolStripSeparator6
            // 
            this.toolStripSeparator6.Name = "toolStripSeparator6";
            this.toolStripSeparator6.Size = new System.Drawing.Size(175, 6);
            // 
            // miEPCData
            // 
            this.miEPCData.Name = "miEPCData";
            this.miEPCData.Size = new System.Drawing.Size(178, 22);
            this.miEPCData.Text = "EPC Data";
            this.miEPCData.Click += new System.EventHandler(this.miEPCData_Click);
            // 
            // miMaintenanceLink
            // 
            this.miMaintenanceLink.Enabled = false;
            this.miMaintenanceLink.Name = "miMaintenanceLink";
            this.miMaintenanceLink.Size = new System.Drawing.Size(452, 22);
            this.miMaintenanceLink.Text = "View List of Energy Assessments Updated via Planned Maintenance Link";
            // 
            // toolStripSeparator7
            // 
            this.toolStripSeparator7.Name = "toolStripSeparator7";
            this.toolStripSeparator7.Size = new System.Drawing.Size(449, 6);
            // 
            // visitLifespansapcomToolStripMenuItem
            // 
            this.visitLifespansapcomToolStripMenuItem.Name = "visitLifespansapcomToolStripMenuItem";
            this.visitLifespansapcomToolStripMenuItem.Size = new System.Drawing.Size(452, 22);
            this.visitLifespansapcomToolStripMenuItem.Text = "Visit energysurveys.example";
            this.visitLifespansapcomToolStripMenuItem.Click += new System.EventHandler(this.visitLifespansapcomToolStripMenuItem_Click);
            // 
            // helpToolStripMenuItem
            // 
            this.helpToolStripMenuItem.Image = global::Lifespan.Properties.Resources.Help2;
            this.helpToolStripMenuItem.Name = "helpToolStripMenuItem";
            this.helpToolStripMenuItem.Size = new System.Drawing.Size(452, 22);
            this.helpToolStripMenuItem.Text = "Help";
            this.helpToolStripMenuItem.Click += new System.EventHandler(this.helpToolStripMenuItem_Click);
            // 
            // UserControlRdSAP2009_991
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ContextMenuStrip = this.menuRdSAP2009_991;
            this.Controls.Add(this.tableLayoutPanel1);
            this.Name = "UserControlRdSAP2009_991";
            this.Size = new System.Drawing.Size(1254, 749);
            this.Load += new System.EventHandler(this.UserControlRdSAP2009_991_Load);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tlpImprovementMeasures.ResumeLayout(false);
            this.tlpImprovementMeasures.PerformLayout();
            this.gbLodgement.ResumeLayout(false);
            this.tlpLodgement.ResumeLayout(false);
            this.tlpLodgement.PerformLayout();
            this.gbRatings.ResumeLayout(false);
            this.tlpRatings.ResumeLayout(false);
            this.tlpRatings.PerformLayout();
            this.menuRdSAP2009_991.ResumeLayout(false);
            this.ResumeLayout(false);
		}
	}
}
