/*
 * A dialog for editing four folder paths, one each for property import, rates export, maintenance
 * export and maintenance import. On load it copies the four paths from SystemSettings into text
 * boxes, and each Select Folder button can overwrite one box with a path chosen in a folder
 * browser. Each Run button and the Save button first write all four boxes back to SystemSettings
 * through SaveFormData. Each Run button then creates an ArchouseLink and calls one operation, and
 * only the two imports ask for confirmation first. Close shuts the form without writing, so edits
 * made since the last Save or Run are dropped.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Lifespan.arcHouseInterface
{
    /// <summary>
    /// Summary description for Configuration.
    /// </summary>
    public class Configuration : System.Windows.Forms.Form
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        /// <summary>
        /// Each of the four group boxes holds one transfer's path text box, Select Folder button
        /// and Run button, and the three are named after that transfer.
        /// </summary>
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Button RunPropertyImport;
        private System.Windows.Forms.Button SelectPropertyImportFolder;
        private System.Windows.Forms.TextBox ArchousePropertyImportFolder;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.Button RunRatesExport;
        private System.Windows.Forms.Button SelectRatesExportFolder;
        private System.Windows.Forms.TextBox ArchouseRatesExportFolder;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.Button RunMaintenanceExport;
        private System.Windows.Forms.Button SelectMaintenanceExportFolder;
        private System.Windows.Forms.TextBox ArchouseMaintenanceExportFolder;
        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.Button RunMaintenanceImport;
        private System.Windows.Forms.Button SelectMaintenanceImportfolder;
        private System.Windows.Forms.TextBox ArchouseMaintenanceImportFolder;
        /// <summary>
        /// Save writes the paths and closes the form, while Cancel, which is labelled Close, only
        /// closes it.
        /// </summary>
        private System.Windows.Forms.Button Save;
        private System.Windows.Forms.Button Cancel;

        /// <summary>
        /// The controls are created in InitializeComponent, so the control fields are null until
        /// this call returns.
        /// </summary>
        public Configuration()
        {
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent();
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // This is true when called through Dispose() and false from the finalizer, where
            // managed objects must not be touched.
            if (disposing)
            {
                // InitializeComponent never assigns components, so it stays null here and this
                // check is what keeps Dispose from throwing.
                if (components != null)
                {
                    components.Dispose();
                }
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
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.RunPropertyImport = new System.Windows.Forms.Button();
            this.SelectPropertyImportFolder = new System.Windows.Forms.Button();
            this.ArchousePropertyImportFolder = new System.Windows.Forms.TextBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.RunRatesExport = new System.Windows.Forms.Button();
            this.SelectRatesExportFolder = new System.Windows.Forms.Button();
            this.ArchouseRatesExportFolder = new System.Windows.Forms.TextBox();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.RunMaintenanceExport = new System.Windows.Forms.Button();
            this.SelectMaintenanceExportFolder = new System.Windows.Forms.Button();
            this.ArchouseMaintenanceExportFolder = new System.Windows.Forms.TextBox();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.RunMaintenanceImport = new System.Windows.Forms.Button();
            this.SelectMaintenanceImportfolder = new System.Windows.Forms.Button();
            this.ArchouseMaintenanceImportFolder = new System.Windows.Forms.TextBox();
            this.Save = new System.Windows.Forms.Button();
            this.Cancel = new System.Windows.Forms.Button();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.groupBox4.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBox1
            // 
            this.groupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
							| System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox1.Controls.Add(this.RunPropertyImport);
            this.groupBox1.Controls.Add(this.SelectPropertyImportFolder);
            this.groupBox1.Controls.Add(this.ArchousePropertyImportFolder);
            this.groupBox1.Location = new System.Drawing.Point(12, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(463, 95);
            this.groupBox1.TabIndex = 2;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Property Import";
            // 
            // RunPropertyImport
            // 
            this.RunPropertyImport.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.RunPropertyImport.ForeColor = System.Drawing.Color.Red;
            this.RunPropertyImport.Location = new System.Drawing.Point(352, 58);
            this.RunPropertyImport.Name = "RunPropertyImport";
            this.RunPropertyImport.Size = new System.Drawing.Size(94, 24);
            this.RunPropertyImport.TabIndex = 3;
            this.RunPropertyImport.Text = "Run";
            this.RunPropertyImport.UseVisualStyleBackColor = true;
            this.RunPropertyImport.Click += new System.EventHandler(this.RunPropertyImport_Click);
            // 
            // SelectPropertyImportFolder
            // 
            this.SelectPropertyImportFolder.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.SelectPropertyImportFolder.Location = new System.Drawing.Point(352, 25);
            this.SelectPropertyImportFolder.Name = "SelectPropertyImportFolder";
            this.SelectPropertyImportFolder.Size = new System.Drawing.Size(94, 27);
            this.SelectPropertyImportFolder.TabIndex = 1;
            this.SelectPropertyImportFolder.Text = "Select Folder";
            this.SelectPropertyImportFolder.UseVisualStyleBackColor = true;
            this.SelectPropertyImportFolder.Click += new System.EventHandler(this.SelectPropertyImportFolder_Click);
            // 
            // ArchousePropertyImportFolder
            // 
            this.ArchousePropertyImportFolder.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
							| System.Windows.Forms.AnchorStyles.Right)));
            this.ArchousePropertyImportFolder.Location = new System.Drawing.Point(11, 29);
            this.ArchousePropertyImportFolder.Name = "ArchousePropertyImportFolder";
            this.ArchousePropertyImportFolder.Size = new System.Drawing.Size(335, 20);
            this.ArchousePropertyImportFolder.TabIndex = 0;
            // 
            // groupBox2
            // 
            this.groupBox2.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
							| System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox2.Controls.Add(this.RunRatesExport);
            this.groupBox2.Controls.Add(this.SelectRatesExportFolder);
            this.groupBox2.Controls.Add(this.ArchouseRatesExportFolder);
            this.groupBox2.Location = new System.Drawing.Point(12, 113);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(463, 95);
            this.groupBox2.TabIndex = 3;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Rates Export";
            // 
            // RunRatesExport
            // 
            this.RunRatesExport.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.RunRatesExport.ForeColor = System.Drawing.Color.Red;
            this.RunRatesExport.Location = new System.Drawing.Point(352, 58);
            this.RunRatesExport.Name = "RunRatesExport";
            this.RunRatesExport.Size = new System.Drawing.Size(94, 24);
            this.RunRatesExport.TabIndex = 3;
            this.RunRatesExport.Text = "Run";
            this.RunRatesExport.UseVisualStyleBackColor = true;
            this.RunRatesExport.Click += new System.EventHandler(this.RunRatesExport_Click);
            // 
            // SelectRatesExportFolder
            // 
            this.SelectRatesExportFolder.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.SelectRatesExportFolder.Location = new System.Drawing.Point(352, 25);
            this.SelectRatesExportFolder.Name = "SelectRatesExportFolder";
            this.SelectRatesExportFolder.Size = new System.Drawing.Size(94, 27);
            this.SelectRatesExportFolder.TabIndex = 1;
            this.SelectRatesExportFolder.Text = "Select Folder";
            this.SelectRatesExportFolder.UseVisualStyleBackColor = true;
            this.SelectRatesExportFolder.Click += new System.EventHandler(this.SelectRatesExportFolder_Click);
            // 
            // ArchouseRatesExportFolder
            // 
            this.ArchouseRatesExportFolder.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
							| System.Windows.Forms.AnchorStyles.Right)));
            this.ArchouseRatesExportFolder.Location = new System.Drawing.Point(11, 29);
            this.ArchouseRatesExportFolder.Name = "ArchouseRatesExportFolder";
            this.ArchouseRatesExportFolder.Size = new System.Drawing.Size(335, 20);
            this.ArchouseRatesExportFolder.TabIndex = 0;
            // 
            // groupBox3
            // 
            this.groupBox3.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
							| System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox3.Controls.Add(this.RunMaintenanceExport);
            this.groupBox3.Controls.Add(this.SelectMaintenanceExportFolder);
            this.groupBox3.Controls.Add(this.ArchouseMaintenanceExportFolder);
            this.groupBox3.Location = new System.Drawing.Point(12, 214);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(463, 95);
            this.groupBox3.TabIndex = 4;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Maintenance Export";
            // 
            // RunMaintenanceExport
            // 
            this.RunMaintenanceExport.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.RunMaintenanceExport.ForeColor = System.Drawing.Color.Red;
            this.RunMaintenanceExport.Location = new System.Drawing.Point(352, 58);
            this.RunMaintenanceExport.Name = "RunMaintenanceExport";
            this.RunMaintenanceExport.Size = new System.Drawing.Size(94, 24);
            this.RunMaintenanceExport.TabIndex = 3;
            this.RunMaintenanceExport.Text = "Run";
            this.RunMaintenanceExport.UseVisualStyleBackColor = true;
            this.RunMaintenanceExport.Click += new System.EventHandler(this.RunMaintenanceExport_Click);
            // 
            // SelectMaintenanceExportFolder
            // 
            this.SelectMaintenanceExportFolder.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.SelectMaintenanceExportFolder.Location = new System.Drawing.Point(352, 25);
            this.SelectMaintenanceExportFolder.Name = "SelectMaintenanceExportFolder";
            this.SelectMaintenanceExportFolder.Size = new System.Drawing.Size(94, 27);
            this.SelectMaintenanceExportFolder.TabIndex = 1;
            this.SelectMaintenanceExportFolder.Text = "Select Folder";
            this.SelectMaintenanceExportFolder.UseVisualStyleBackColor = true;
            this.SelectMaintenanceExportFolder.Click += new System.EventHandler(this.SelectMaintenanceExportFolder_Click);
            // 
            // ArchouseMaintenanceExportFolder
            // 
            this.ArchouseMaintenanceExportFolder.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
							| System.Windows.Forms.AnchorStyles.Right)));
            this.ArchouseMaintenanceExportFolder.Location = new System.Drawing.Point(11, 29);
            this.ArchouseMaintenanceExportFolder.Name = "ArchouseMaintenanceExportFolder";
            this.ArchouseMaintenanceExportFolder.Size = new System.Drawing.Size(335, 20);
            this.ArchouseMaintenanceExportFolder.TabIndex = 0;
            // 
            // groupBox4
            // 
            this.groupBox4.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
							| System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox4.Controls.Add(this.RunMaintenanceImport);
            this.groupBox4.Controls.Add(this.SelectMaintenanceImportfolder);
            this.groupBox4.Controls.Add(this.ArchouseMaintenanceImportFolder);
            this.groupBox4.Location = new System.Drawing.Point(12, 315);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(463, 95);
            this.groupBox4.TabIndex = 5;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "Maintenance Import";
            // 
            // RunMaintenanceImport
            // 
            this.RunMaintenanceImport.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.RunMaintenanceImport.ForeColor = System.Drawing.Color.Red;
            this.RunMaintenanceImport.Location = new System.Drawing.Point(352, 58);
            this.RunMaintenanceImport.Name = "RunMaintenanceImport";
            this.RunMaintenanceImport.Size = new System.Drawing.Size(94, 24);
            this.RunMaintenanceImport.TabIndex = 3;
            this.RunMaintenanceImport.Text = "Run";
            this.RunMaintenanceImport.UseVisualStyleBackColor = true;
            this.RunMaintenanceImport.Click += new System.EventHandler(this.RunMaintenanceImport_Click);
            // 
            // SelectMaintenanceImportfolder
            // 
            this.SelectMaintenanceImportfolder.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.SelectMaintenanceImportfolder.Location = new System.Drawing.Point(352, 25);
            this.SelectMaintenanceImportfolder.Name = "SelectMaintenanceImportfolder";
            this.SelectMaintenanceImportfolder.Size = new System.Drawing.Size(94, 27);
            this.SelectMaintenanceImportfolder.TabIndex = 1;
            this.SelectMaintenanceImportfolder.Text = "Select Folder";
            this.SelectMaintenanceImportfolder.UseVisualStyleBackColor = true;
            this.SelectMaintenanceImportfolder.Click += new System.EventHandler(this.SelectMaintenanceImportFolder_Click);
            // 
            // ArchouseMaintenanceImportFolder
            // 
            this.ArchouseMaintenanceImportFolder.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
							| System.Windows.Forms.AnchorStyles.Right)));
            this.ArchouseMaintenanceImportFolder.Location = new System.Drawing.Point(11, 29);
            this.ArchouseMaintenanceImportFolder.Name = "ArchouseMaintenanceImportFolder";
            this.ArchouseMaintenanceImportFolder.Size = new System.Drawing.Size(335, 20);
            this.ArchouseMaintenanceImportFolder.TabIndex = 0;
            // 
            // Save
            // 
            this.Save.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.Save.Location = new System.Drawing.Point(273, 439);
            this.Save.Name = "Save";
            this.Save.Size = new System.Drawing.Size(123, 37);
            this.Save.TabIndex = 6;
            this.Save.Text = "Save Configuration";
            this.Save.UseVisualStyleBackColor = true;
            this.Save.Click += new System.EventHandler(this.Save_Click);
            // 
            // Cancel
            // 
            this.Cancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.Cancel.Location = new System.Drawing.Point(402, 439);
            this.Cancel.Name = "Cancel";
            this.Cancel.Size = new System.Drawing.Size(73, 37);
            this.Cancel.TabIndex = 7;
            this.Cancel.Text = "Close";
            this.Cancel.UseVisualStyleBackColor = true;
            this.Cancel.Click += new System.EventHandler(this.Cancel_Click);
            // 
            // Configuration
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(494, 488);
            this.Controls.Add(this.Cancel);
            this.Controls.Add(this.Save);
            this.Controls.Add(this.groupBox4);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Icon = global::Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Configuration";
            this.Text = "arcHouse Interface Configuration";
            this.Load += new System.EventHandler(this.Configuration_Load);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            this.ResumeLayout(false);

        }
        #endregion

        /// <summary>
        /// Load fires once before the form is first shown, so the boxes start with the stored paths
        /// rather than blank.
        /// </summary>
        private void Configuration_Load(object sender, System.EventArgs e)
        {
            this.ArchousePropertyImportFolder.Text = SystemSettings.ArchousePropertyImportFolder;
            this.ArchouseRatesExportFolder.Text = SystemSettings.ArchouseRatesExportFolder;
            this.ArchouseMaintenanceExportFolder.Text = SystemSettings.ArchouseMaintenanceExportFolder;
            this.ArchouseMaintenanceImportFolder.Text = SystemSettings.ArchouseMaintenanceImportFolder;
        }

        private void SelectPropertyImportFolder_Click(object sender, System.EventArgs e)
        {
            // A new dialog is built on each click, so it does not remember the previously chosen
            // folder.
            FolderBrowserDialog folderDlg = new FolderBrowserDialog();
            folderDlg.Description = "Select the Property Import Folder";
            folderDlg.RootFolder = Environment.SpecialFolder.MyComputer;
            folderDlg.ShowNewFolderButton = true;
            
            // Show the FolderBrowserDialog.
            if(folderDlg.ShowDialog() == DialogResult.OK)
            {
                // On Cancel the box keeps its old text, and nothing reaches SystemSettings until
                // SaveFormData runs.
                this.ArchousePropertyImportFolder.Text = folderDlg.SelectedPath;
            }
        }

        private void SelectRatesExportFolder_Click(object sender, System.EventArgs e)
        {
            FolderBrowserDialog folderDlg = new FolderBrowserDialog();
            folderDlg.Description = "Select the Rates Export Folder";
            folderDlg.RootFolder = Environment.SpecialFolder.MyComputer;
            folderDlg.ShowNewFolderButton = true;
            
            // Show the FolderBrowserDialog.
            if(folderDlg.ShowDialog() == DialogResult.OK)
            {
                this.ArchouseRatesExportFolder.Text = folderDlg.SelectedPath;
            }
        }

        private void SelectMaintenanceExportFolder_Click(object sender, System.EventArgs e)
        {
            FolderBrowserDialog folderDlg = new FolderBrowserDialog();
            folderDlg.Description = "Select the Maintenance Export Folder";
            folderDlg.RootFolder = Environment.SpecialFolder.MyComputer;
            folderDlg.ShowNewFolderButton = true;
            
            // Show the FolderBrowserDialog.
            if(folderDlg.ShowDialog() == DialogResult.OK)
            {
                this.ArchouseMaintenanceExportFolder.Text = folderDlg.SelectedPath;
            }
        }

        private void SelectMaintenanceImportFolder_Click(object sender, System.EventArgs e)
        {
            FolderBrowserDialog folderDlg = new FolderBrowserDialog();
            folderDlg.Description = "Select the Maintenance Import Folder";
            folderDlg.RootFolder = Environment.SpecialFolder.MyComputer;
            folderDlg.ShowNewFolderButton = true;
            
            // Show the FolderBrowserDialog.
            if(folderDlg.ShowDialog() == DialogResult.OK)
            {
                this.ArchouseMaintenanceImportFolder.Text = folderDlg.SelectedPath;
            }
        }

        /// <summary>
        /// SaveFormData runs before the confirmation, so the typed paths are stored even if the
        /// user then answers No.
        /// </summary>
        private void RunPropertyImport_Click(object sender, System.EventArgs e)
        {
            SaveFormData();
            if (MessageBox.Show("Are you sure?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                ArchouseLink link = new ArchouseLink();
                link.ImportProperties();
                // This message appears only after ImportProperties returns, so it only means the
                // call finished.
                MessageBox.Show("Work Complete!");
            }
        }

        /// <summary>
        /// Unlike the two imports, this runs straight away with no confirmation prompt.
        /// </summary>
        private void RunRatesExport_Click(object sender, System.EventArgs e)
        {
            SaveFormData();
            ArchouseLink link = new ArchouseLink();
            link.ExportRates();
            MessageBox.Show("Work Complete!");
        }

        /// <summary>
        /// This follows the same save-then-run order as the rates export, also with no
        /// confirmation.
        /// </summary>
        private void RunMaintenanceExport_Click(object sender, System.EventArgs e)
        {
            SaveFormData();
            ArchouseLink link = new ArchouseLink();
            link.ExportPlannedMaintenance();
            MessageBox.Show("Work Complete!");
        }

        /// <summary>
        /// As with the property import, the paths are saved first and the import runs only on a
        /// Yes.
        /// </summary>
        private void RunMaintenanceImport_Click(object sender, System.EventArgs e)
        {
            SaveFormData();
            if (MessageBox.Show("Are you sure?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                ArchouseLink link = new ArchouseLink();
                link.ImportPlannedMaintenance();
                MessageBox.Show("Work Complete!");
            }
        }

        /// <summary>
        /// Text is copied as it stands, with no check that the folder exists, so an empty box
        /// stores an empty string.
        /// </summary>
        private void SaveFormData()
        {
            SystemSettings.ArchousePropertyImportFolder = this.ArchousePropertyImportFolder.Text;
            SystemSettings.ArchouseRatesExportFolder = this.ArchouseRatesExportFolder.Text;
            SystemSettings.ArchouseMaintenanceExportFolder = this.ArchouseMaintenanceExportFolder.Text;
            SystemSettings.ArchouseMaintenanceImportFolder = this.ArchouseMaintenanceImportFolder.Text;
        }
        
        /// <summary>
        /// Closing right after saving means Save both keeps the edits and dismisses the dialog.
        /// </summary>
        private void Save_Click(object sender, System.EventArgs e)
        {
            SaveFormData();
            this.Close();
        }

        /// <summary>
        /// Nothing is written here, so SystemSettings keeps the values from the last Save or Run
        /// click.
        /// </summary>
        private void Cancel_Click(object sender, System.EventArgs e)
        {
            this.Close();
        }
    }
}
