/*
 * Windows Forms dialog that edits the Omniledger property-import folder, the planned-maintenance
 * export folder and three export flags, and can start an import or export run. Load copies the
 * stored values from SystemSettings into the controls, and SaveFormData copies them back. Each Run
 * button calls SaveFormData before it creates an OmniledgerLink and starts its job, so the
 * settings hold the on-screen values when the run starts. Save writes and closes; Close only
 * closes.
 */
#region Imported Namespaces

using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

#endregion

namespace Lifespan.OmniledgerInterface
{
    #region External Interface

    /// <summary>
    /// Configuration
    /// </summary>
    public class Configuration : System.Windows.Forms.Form
    {
        #region Control Instantiation

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// The Clean Up method
        /// </summary>
        /// <param name="disposing"></param>
        protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				// InitializeComponent never assigns components, so it stays null and this check is
				// what stops Dispose from throwing.
				if (components != null) 
				{
					components.Dispose();
				}
			}
			// Runs on both the explicit-dispose path and the finalizer path, so the base form
			// always releases its own resources.
			base.Dispose( disposing );
		}


        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Button SelectImportFolder;
        private System.Windows.Forms.TextBox OmniledgerImportFolder;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.Button SelectExportFolder;
        private System.Windows.Forms.TextBox OmniledgerExportFolder;
        private System.Windows.Forms.Button Save;
        private System.Windows.Forms.Button RunImport;
        private System.Windows.Forms.Button RunExport;
        private System.Windows.Forms.Button Cancel;
        /// <summary>
        /// The designer starts all three flags checked, but Configuration_Load overwrites them from
        /// the settings before the user sees them.
        /// </summary>
        private System.Windows.Forms.CheckBox chkExportSAPScore;
        private System.Windows.Forms.CheckBox chkExportAsbestos;
        private System.Windows.Forms.CheckBox chkExportDecentHomes;
        private System.Windows.Forms.Label label1;


        #endregion

        #region Initializations

        /// <summary>
        /// Designer Support
        /// </summary>
        private void InitializeComponent()
        {
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.RunImport = new System.Windows.Forms.Button();
            this.SelectImportFolder = new System.Windows.Forms.Button();
            this.OmniledgerImportFolder = new System.Windows.Forms.TextBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.chkExportSAPScore = new System.Windows.Forms.CheckBox();
            this.chkExportAsbestos = new System.Windows.Forms.CheckBox();
            this.chkExportDecentHomes = new System.Windows.Forms.CheckBox();
            this.label1 = new System.Windows.Forms.Label();
            this.RunExport = new System.Windows.Forms.Button();
            this.SelectExportFolder = new System.Windows.Forms.Button();
            this.OmniledgerExportFolder = new System.Windows.Forms.TextBox();
            this.Save = new System.Windows.Forms.Button();
            this.Cancel = new System.Windows.Forms.Button();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBox1
            // 
            this.groupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox1.Controls.Add(this.RunImport);
            this.groupBox1.Controls.Add(this.SelectImportFolder);
            this.groupBox1.Controls.Add(this.OmniledgerImportFolder);
            this.groupBox1.Location = new System.Drawing.Point(22, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(455, 88);
            this.groupBox1.TabIndex = 0;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Property Import";
            // 
            // RunImport
            // 
            this.RunImport.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.RunImport.ForeColor = System.Drawing.Color.Red;
            this.RunImport.Location = new System.Drawing.Point(345, 53);
            this.RunImport.Name = "RunImport";
            this.RunImport.Size = new System.Drawing.Size(93, 24);
            this.RunImport.TabIndex = 3;
            this.RunImport.Text = "Run";
            this.RunImport.UseVisualStyleBackColor = true;
            this.RunImport.Click += new System.EventHandler(this.RunImport_Click);
            // 
            // SelectImportFolder
            // 
            this.SelectImportFolder.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.SelectImportFolder.Location = new System.Drawing.Point(345, 19);
            this.SelectImportFolder.Name = "SelectImportFolder";
            this.SelectImportFolder.Size = new System.Drawing.Size(93, 28);
            this.SelectImportFolder.TabIndex = 1;
            this.SelectImportFolder.Text = "Select Folder";
            this.SelectImportFolder.UseVisualStyleBackColor = true;
            this.SelectImportFolder.Click += new System.EventHandler(this.SelectImportFolder_Click);
            // 
            // OmniledgerImportFolder
            // 
            this.OmniledgerImportFolder.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.OmniledgerImportFolder.Location = new System.Drawing.Point(11, 24);
            this.OmniledgerImportFolder.Name = "OmniledgerImportFolder";
            this.OmniledgerImportFolder.Size = new System.Drawing.Size(328, 20);
            this.OmniledgerImportFolder.TabIndex = 0;
            // 
            // groupBox2
            // 
            this.groupBox2.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox2.Controls.Add(this.chkExportSAPScore);
            this.groupBox2.Controls.Add(this.chkExportAsbestos);
            this.groupBox2.Controls.Add(this.chkExportDecentHomes);
            this.groupBox2.Controls.Add(this.label1);
            this.groupBox2.Controls.Add(this.RunExport);
            this.groupBox2.Controls.Add(this.SelectExportFolder);
            this.groupBox2.Controls.Add(this.OmniledgerExportFolder);
            this.groupBox2.Location = new System.Drawing.Point(22, 115);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(455, 181);
            this.groupBox2.TabIndex = 1;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Planned Maintenance Export";
            // 
            // chkExportSAPScore
            // 
            this.chkExportSAPScore.AutoSize = true;
            this.chkExportSAPScore.Checked = true;
            this.chkExportSAPScore.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkExportSAPScore.Location = new System.Drawing.Point(24, 147);
            this.chkExportSAPScore.Name = "chkExportSAPScore";
            this.chkExportSAPScore.Size = new System.Drawing.Size(92, 17);
            this.chkExportSAPScore.TabIndex = 8;
            this.chkExportSAPScore.Text = "RdSAP Score";
            this.chkExportSAPScore.UseVisualStyleBackColor = true;
            // 
            // chkExportAsbestos
            // 
            this.chkExportAsbestos.AutoSize = true;
            this.chkExportAsbestos.Checked = true;
            this.chkExportAsbestos.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkExportAsbestos.Location = new System.Drawing.Point(24, 124);
            this.chkExportAsbestos.Name = "chkExportAsbestos";
            this.chkExportAsbestos.Size = new System.Drawing.Size(91, 17);
            this.chkExportAsbestos.TabIndex = 7;
            this.chkExportAsbestos.Text = "Has Asbestos";
            this.chkExportAsbestos.UseVisualStyleBackColor = true;
            // 
            // chkExportDecentHomes
            // 
            this.chkExportDecentHomes.AutoSize = true;
            this.chkExportDecentHomes.Checked = true;
            this.chkExportDecentHomes.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkExportDecentHomes.Location = new System.Drawing.Point(24, 101);
            this.chkExportDecentHomes.Name = "chkExportDecentHomes";
            this.chkExportDecentHomes.Size = new System.Drawing.Size(155, 17);
            this.chkExportDecentHomes.TabIndex = 6;
            this.chkExportDecentHomes.Text = "Decent Homes Compliance";
            this.chkExportDecentHomes.UseVisualStyleBackColor = true;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(8, 81);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(142, 13);
            this.label1.TabIndex = 5;
            this.label1.Text = "Export additional information:";
            // 
            // RunExport
            // 
            this.RunExport.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.RunExport.ForeColor = System.Drawing.Color.Red;
            this.RunExport.Location = new System.Drawing.Point(345, 53);
            this.RunExport.Name = "RunExport";
            this.RunExport.Size = new System.Drawing.Size(93, 24);
            this.RunExport.TabIndex = 4;
            this.RunExport.Text = "Run";
            this.RunExport.UseVisualStyleBackColor = true;
            this.RunExport.Click += new System.EventHandler(this.RunExport_Click);
            // 
            // SelectExportFolder
            // 
            this.SelectExportFolder.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.SelectExportFolder.Location = new System.Drawing.Point(345, 19);
            this.SelectExportFolder.Name = "SelectExportFolder";
            this.SelectExportFolder.Size = new System.Drawing.Size(93, 28);
            this.SelectExportFolder.TabIndex = 1;
            this.SelectExportFolder.Text = "Select Folder";
            this.SelectExportFolder.UseVisualStyleBackColor = true;
            this.SelectExportFolder.Click += new System.EventHandler(this.SelectExportFolder_Click);
            // 
            // OmniledgerExportFolder
            // 
            this.OmniledgerExportFolder.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.OmniledgerExportFolder.Location = new System.Drawing.Point(11, 24);
            this.OmniledgerExportFolder.Name = "OmniledgerExportFolder";
            this.OmniledgerExportFolder.Size = new System.Drawing.Size(328, 20);
            this.OmniledgerExportFolder.TabIndex = 0;
            // 
            // Save
            // 
            this.Save.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Save.Location = new System.Drawing.Point(275, 323);
            this.Save.Name = "Save";
            this.Save.Size = new System.Drawing.Size(123, 37);
            this.Save.TabIndex = 2;
            this.Save.Text = "Save Configuration";
            this.Save.UseVisualStyleBackColor = true;
            this.Save.Click += new System.EventHandler(this.Save_Click);
            // 
            // Cancel
            // 
            this.Cancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Cancel.Location = new System.Drawing.Point(404, 323);
            this.Cancel.Name = "Cancel";
            this.Cancel.Size = new System.Drawing.Size(73, 37);
            this.Cancel.TabIndex = 3;
            this.Cancel.Text = "Close";
            this.Cancel.UseVisualStyleBackColor = true;
            this.Cancel.Click += new System.EventHandler(this.Cancel_Click);
            // 
            // Configuration
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(503, 372);
            this.Controls.Add(this.Cancel);
            this.Controls.Add(this.Save);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = global::Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(509, 320);
            this.Name = "Configuration";
            this.Text = "Omniledger Interface Configuration";
            this.Load += new System.EventHandler(this.Configuration_Load);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.ResumeLayout(false);

        }
        #endregion

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        public Configuration()
        {
            // Must run first: it creates every control and attaches the Load and Click handlers
            // that the rest of the class depends on.
            InitializeComponent();
        }

        #endregion

        #region Event Handlers

        private void Configuration_Load(object sender, EventArgs e)
        {
            // The folders and the three export checkboxes are restored from the stored settings
            // each time the dialog opens.
            OmniledgerImportFolder.Text = SystemSettings.OmniledgerImportFolder;
            OmniledgerExportFolder.Text = SystemSettings.OmniledgerExportFolder;
            chkExportDecentHomes.Checked = SystemSettings.OmniledgerExportDecentHomesCompliance;
            chkExportAsbestos.Checked = SystemSettings.OmniledgerExportAsbestosFlag;
            chkExportSAPScore.Checked = SystemSettings.OmniledgerExportSAPScore;
        }

        private void SelectImportFolder_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.FolderBrowserDialog folderBrowser = new System.Windows.Forms.FolderBrowserDialog();

            folderBrowser.Description = "Select the Property Import Folder";
            folderBrowser.RootFolder = System.Environment.SpecialFolder.MyComputer;
            folderBrowser.ShowNewFolderButton = true;

            // The text box changes only when the user confirms with OK. The new path is not stored
            // until SaveFormData runs.
            if (folderBrowser.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                OmniledgerImportFolder.Text = folderBrowser.SelectedPath;
            }
        }

        private void SelectExportFolder_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.FolderBrowserDialog folderBrowser = new System.Windows.Forms.FolderBrowserDialog();

            folderBrowser.Description = "Select the Planned Maintenance Export Folder";
            folderBrowser.RootFolder = System.Environment.SpecialFolder.MyComputer;
            folderBrowser.ShowNewFolderButton = true;

            if (folderBrowser.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                OmniledgerExportFolder.Text = folderBrowser.SelectedPath;
            }
        }

        private void RunImport_Click(object sender, EventArgs e)
        {
            // The settings are written before the confirmation prompt, so answering No still keeps
            // the edited folders and flags.
            SaveFormData();

            if (MessageBox.Show("Are you sure?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                // A new link object is created on each run. The call blocks the UI thread until it
                // returns, and only then is the completion message shown.
                OmniledgerLink ol = new OmniledgerLink();
                ol.ImportProperties();
                MessageBox.Show("Work Complete!");
            }
        }

        private void RunExport_Click(object sender, EventArgs e)
        {
            // Unlike the import, the export starts without a confirmation prompt.
            SaveFormData();

            OmniledgerLink oli = new OmniledgerLink();
            oli.ExportPlannedMaintenance();
            MessageBox.Show("Work Complete!");
        }

        /// <summary>
        /// Stores the form values in the system settings
        /// </summary>
        private void SaveFormData()
        {
            // Folder text is stored exactly as typed, so an empty box stores an empty path.
            SystemSettings.OmniledgerImportFolder = OmniledgerImportFolder.Text;
            SystemSettings.OmniledgerExportFolder = OmniledgerExportFolder.Text;
            SystemSettings.OmniledgerExportDecentHomesCompliance = chkExportDecentHomes.Checked;
            SystemSettings.OmniledgerExportAsbestosFlag = chkExportAsbestos.Checked;
            SystemSettings.OmniledgerExportSAPScore = chkExportSAPScore.Checked;
        }

        private void Save_Click(object sender, EventArgs e)
        {
            // Saving happens before closing. Close alone, as the Cancel handler does, would
            // discard any edits made since the dialog opened.
            SaveFormData();
            Close();
        }

        /// <summary>
        /// Cancel button event handler
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Cancel_Click(object sender, EventArgs e)
        {
            // Nothing is written here. Values already saved by a Run click stay saved.
            Close();
        }

        #endregion

    }

    #endregion
}
