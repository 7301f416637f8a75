namespace Lifespan
{
    public partial class UserControlPlans
    {
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.ListView listViewPlans;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private System.Windows.Forms.ColumnHeader columnHeader3;
        private System.Windows.Forms.ContextMenuStrip contextMenuStripPlans;
        private System.Windows.Forms.ToolStripMenuItem ToolStripMenuItemNew;
        private System.Windows.Forms.ToolStripMenuItem ToolStripMenuItemEdit;
        private System.Windows.Forms.ToolStripMenuItem ToolStripMenuItemDelete;
        private System.Windows.Forms.ToolStripMenuItem viewPlanToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripMenuItem renameFileToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Windows.Forms.ToolStripMenuItem helpToolStripMenuItem;
        private int PropertyCode;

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

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.label1 = new System.Windows.Forms.Label();
            this.listViewPlans = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.contextMenuStripPlans = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.viewPlanToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ToolStripMenuItemNew = new System.Windows.Forms.ToolStripMenuItem();
            this.ToolStripMenuItemEdit = new System.Windows.Forms.ToolStripMenuItem();
            this.ToolStripMenuItemDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.renameFileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.helpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.contextMenuStripPlans.SuspendLayout();
            this.SuspendLayout();
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.Location = new System.Drawing.Point(4, 6);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(111, 13);
            this.label1.TabIndex = 0;
            this.label1.Text = "AutoCad Drawings";
            // 
            // listViewPlans
            // 
            this.listViewPlans.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.listViewPlans.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1,
            this.columnHeader2,
            this.columnHeader3});
            this.listViewPlans.ContextMenuStrip = this.contextMenuStripPlans;
            this.listViewPlans.FullRowSelect = true;
            this.listViewPlans.HideSelection = false;
            this.listViewPlans.Location = new System.Drawing.Point(5, 28);
            this.listViewPlans.MultiSelect = false;
            this.listViewPlans.Name = "listViewPlans";
            this.listViewPlans.Size = new System.Drawing.Size(606, 655);
            this.listViewPlans.TabIndex = 1;
            this.listViewPlans.UseCompatibleStateImageBehavior = false;
            this.listViewPlans.View = System.Windows.Forms.View.Details;
            this.listViewPlans.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.listViewPlans_MouseDoubleClick);
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "Description";
            this.columnHeader1.Width = 250;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "Filename";
            this.columnHeader2.Width = 120;
            // 
            // columnHeader3
            // 
            this.columnHeader3.Text = "Survey Type";
            this.columnHeader3.Width = 200;
            // 
            // contextMenuStripPlans
            // 
            this.contextMenuStripPlans.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.viewPlanToolStripMenuItem,
            this.ToolStripMenuItemNew,
            this.ToolStripMenuItemEdit,
            this.ToolStripMenuItemDelete,
            this.toolStripSeparator1,
            this.renameFileToolStripMenuItem,
            this.toolStripSeparator2,
            this.helpToolStripMenuItem});
            this.contextMenuStripPlans.Name = "contextMenuStrip1";
            this.contextMenuStripPlans.Size = new System.Drawing.Size(146, 148);
            this.contextMenuStripPlans.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripPlans_Opening);
            // 
            // viewPlanToolStripMenuItem
            // 
            this.viewPlanToolStripMenuItem.Name = "viewPlanToolStripMenuItem";
            this.viewPlanToolStripMenuItem.Size = new System.Drawing.Size(145, 22);
            this.viewPlanToolStripMenuItem.Text = "&View Plan";
            this.viewPlanToolStripMenuItem.Click += new System.EventHandler(this.viewPlanToolStripMenuItem_Click);
            // 
            // ToolStripMenuItemNew
            // 
            this.ToolStripMenuItemNew.Image = global::Lifespan.Properties.Resources.New;
            this.ToolStripMenuItemNew.Name = "ToolStripMenuItemNew";
            this.ToolStripMenuItemNew.Size = new System.Drawing.Size(145, 22);
            this.ToolStripMenuItemNew.Text = "&New Plan...";
            this.ToolStripMenuItemNew.Click += new System.EventHandler(this.ToolStripMenuItemNew_Click);
            // 
            // ToolStripMenuItemEdit
            // 
            this.ToolStripMenuItemEdit.Image = global::Lifespan.Properties.Resources.Edit;
            this.ToolStripMenuItemEdit.Name = "ToolStripMenuItemEdit";
            this.ToolStripMenuItemEdit.Size = new System.Drawing.Size(145, 22);
            this.ToolStripMenuItemEdit.Text = "&Edit Plan...";
            this.ToolStripMenuItemEdit.Click += new System.EventHandler(this.ToolStripMenuItemEdit_Click);
            // 
            // ToolStripMenuItemDelete
            // 
            this.ToolStripMenuItemDelete.Image = global::Lifespan.Properties.Resources.Delete;
            this.ToolStripMenuItemDelete.Name = "ToolStripMenuItemDelete";
            this.ToolStripMenuItemDelete.Size = new System.Drawing.Size(145, 22);
            this.ToolStripMenuItemDelete.Text = "&Delete Plan...";
            this.ToolStripMenuItemDelete.Click += new System.EventHandler(this.ToolStripMenuItemDelete_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(142, 6);
            // 
            // renameFileToolStripMenuItem
            // 
            this.renameFileToolStripMenuItem.Name = "renameFileToolStripMenuItem";
            this.renameFileToolStripMenuItem.Size = new System.Drawing.Size(145, 22);
            this.renameFileToolStripMenuItem.Text = "Rename Filename";
            this.renameFileToolStripMenuItem.Click += new System.EventHandler(this.renameFileToolStripMenuItem_Click);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(142, 6);
            // 
            // helpToolStripMenuItem
            // 
            this.helpToolStripMenuItem.Image = global::Lifespan.Properties.Resources.Help2;
            this.helpToolStripMenuItem.Name = "helpToolStripMenuItem";
            this.helpToolStripMenuItem.Size = new System.Drawing.Size(145, 22);
            this.helpToolStripMenuItem.Text = "Help";
            this.helpToolStripMenuItem.Click += new System.EventHandler(this.helpToolStripMenuItem_Click);
            // 
            // UserControlPlans
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.listViewPlans);
            this.Controls.Add(this.label1);
            this.Enabled = false;
            this.Name = "UserControlPlans";
            this.Size = new System.Drawing.Size(616, 689);
            this.Load += new System.EventHandler(this.UserControlPlans_Load);
            this.contextMenuStripPlans.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
