/*
 * Shows a dialog that lists the stored cost models from the database and lets the user pick one to
 * load or delete one, reporting the outcome to the caller through DialogResult and ModelCode. The
 * caller passes the code of the model it has open through LoadFormData before showing the dialog.
 * When the form is shown, LoadList fills the list view with one row per model and tags each row
 * with its model code. The Load and Delete buttons and the matching context menu items share click
 * handlers, and they are enabled only while a row is selected. If the user deletes the model that
 * is currently open, the dialog closes with Abort; otherwise the list is reloaded.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Business_Objects;
using Lifespan.Data_Access_Objects;

namespace Lifespan
{
    // ------------------------------------------------
    // CostModelling_Manage
    // ------------------------------------------------
    /// <summary>
    //  Form for managing stored cost models.
    // ------------------------------------------------
    public class CostModelling_Manage : Form
    {
        // --------------------------------------------
        // CostModelling_Manage Class Member Variables
        // --------------------------------------------
        public int ModelCode;                                                   // stores the code of the model to load.
        /// <summary>
        /// DeleteModel_Click compares this against the deleted row's code, so it stays 0 unless
        /// LoadFormData is called first.
        /// </summary>
        public int CurrentModelCode;                                            // store the code of the currently loaded cost model.

        // -------------------------------------------------------------
        // CostModelling_Manage - protected member variables and methods
        // -------------------------------------------------------------
        protected override void Dispose(bool disposing)
        {
            // When disposing is false (finalizer path), only the base class is disposed; managed
            // components such as the context menu are released only on an explicit Dispose.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code
        /// <summary>
        /// Owns ListContextMenu because the menu is constructed with this container, so disposing
        /// the container also disposes the menu.
        /// </summary>
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Button DeleteModel;
        private System.Windows.Forms.Button LoadModel;
        private System.Windows.Forms.Button Cancel;
        private System.Windows.Forms.ListView ListViewModels;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private System.Windows.Forms.ColumnHeader columnHeader4;
        private System.Windows.Forms.ColumnHeader columnHeader3;
        private System.Windows.Forms.ContextMenuStrip ListContextMenu;
        private System.Windows.Forms.ToolStripMenuItem MenuItemLoad;
        private System.Windows.Forms.ToolStripMenuItem MenuItemDelete;

        /// <summary>
        /// Both buttons start disabled, and MultiSelect is off, so SelectedItems holds at most one
        /// row. The handlers rely on this when they read SelectedItems[0].
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CostModelling_Manage));
            this.DeleteModel = new System.Windows.Forms.Button();
            this.LoadModel = new System.Windows.Forms.Button();
            this.Cancel = new System.Windows.Forms.Button();
            this.ListViewModels = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader4 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.ListContextMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.MenuItemLoad = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.ListContextMenu.SuspendLayout();
            this.SuspendLayout();
            // 
            // DeleteModel
            // 
            this.DeleteModel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.DeleteModel.Enabled = false;
            this.DeleteModel.Location = new System.Drawing.Point(111, 386);
            this.DeleteModel.Name = "DeleteModel";
            this.DeleteModel.Size = new System.Drawing.Size(96, 36);
            this.DeleteModel.TabIndex = 15;
            this.DeleteModel.Text = "Delete";
            this.DeleteModel.UseVisualStyleBackColor = true;
            this.DeleteModel.Click += new System.EventHandler(this.DeleteModel_Click);
            // 
            // LoadModel
            // 
            this.LoadModel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.LoadModel.Enabled = false;
            this.LoadModel.Location = new System.Drawing.Point(12, 386);
            this.LoadModel.Name = "LoadModel";
            this.LoadModel.Size = new System.Drawing.Size(92, 36);
            this.LoadModel.TabIndex = 14;
            this.LoadModel.Text = "Load Model";
            this.LoadModel.UseVisualStyleBackColor = true;
            this.LoadModel.Click += new System.EventHandler(this.LoadModel_Click);
            // 
            // Cancel
            // 
            this.Cancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Cancel.Location = new System.Drawing.Point(404, 386);
            this.Cancel.Name = "Cancel";
            this.Cancel.Size = new System.Drawing.Size(75, 36);
            this.Cancel.TabIndex = 13;
            this.Cancel.Text = "Close";
            this.Cancel.UseVisualStyleBackColor = true;
            this.Cancel.Click += new System.EventHandler(this.Cancel_Click);
            // 
            // ListViewModels
            // 
            this.ListViewModels.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.ListViewModels.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1,
            this.columnHeader2,
            this.columnHeader4,
            this.columnHeader3});
            this.ListViewModels.ContextMenuStrip = this.ListContextMenu;
            this.ListViewModels.FullRowSelect = true;
            this.ListViewModels.GridLines = true;
            this.ListViewModels.Location = new System.Drawing.Point(12, 22);
            this.ListViewModels.MultiSelect = false;
            this.ListViewModels.Name = "ListViewModels";
            this.ListViewModels.Size = new System.Drawing.Size(467, 344);
            this.ListViewModels.TabIndex = 12;
            this.ListViewModels.UseCompatibleStateImageBehavior = false;
            this.ListViewModels.View = System.Windows.Forms.View.Details;
            this.ListViewModels.SelectedIndexChanged += new System.EventHandler(this.ListViewModels_SelectedIndexChanged);
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "Name";
            this.columnHeader1.Width = 152;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "Prepared By";
            this.columnHeader2.Width = 75;
            // 
            // columnHeader4
            // 
            this.columnHeader4.Text = "Purpose";
            this.columnHeader4.Width = 156;
            // 
            // columnHeader3
            // 
            this.columnHeader3.Text = "Last Revised";
            this.columnHeader3.Width = 75;
            // 
            // ListContextMenu
            // 
            this.ListContextMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.MenuItemLoad,
            this.MenuItemDelete});
            this.ListContextMenu.Name = "contextMenuStrip1";
            this.ListContextMenu.Size = new System.Drawing.Size(145, 48);
            this.ListContextMenu.Opening += new System.ComponentModel.CancelEventHandler(this.ListContextMenu_Opening);
            // 
            // MenuItemLoad
            // 
            this.MenuItemLoad.Image = global::Lifespan.Properties.Resources.Edit;
            this.MenuItemLoad.Name = "MenuItemLoad";
            this.MenuItemLoad.Size = new System.Drawing.Size(144, 22);
            this.MenuItemLoad.Text = "Load Model";
            this.MenuItemLoad.Click += new System.EventHandler(this.LoadModel_Click);
            // 
            // MenuItemDelete
            // 
            this.MenuItemDelete.Image = global::Lifespan.Properties.Resources.Delete;
            this.MenuItemDelete.Name = "MenuItemDelete";
            this.MenuItemDelete.Size = new System.Drawing.Size(144, 22);
            this.MenuItemDelete.Text = "Delete Model";
            this.MenuItemDelete.Click += new System.EventHandler(this.DeleteModel_Click);
            // 
            // CostModelling_Manage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(491, 431);
            this.Controls.Add(this.DeleteModel);
            this.Controls.Add(this.LoadModel);
            this.Controls.Add(this.Cancel);
            this.Controls.Add(this.ListViewModels);
            this.HelpButton = true;
            this.Icon = global::Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(400, 250);
            this.Name = "CostModelling_Manage";
            this.Text = "Manage Cost Models";
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.CostModelling_Manage_HelpButtonClicked);
            this.Shown += new System.EventHandler(this.CostModelling_Manage_Shown);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.CostModelling_Manage_HelpRequested);
            this.ListContextMenu.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        #endregion
        // ------------------------------------------
        // CostModelling_Manage - public methods
        // ------------------------------------------
        // ------------------------------------------
        // CostModelling_Manage - constructor
        // ------------------------------------------
        public CostModelling_Manage()
        {
            InitializeComponent();
        }

        // ------------------------------------------
        // CostModelling_Manage - LoadFormData
        // ------------------------------------------
        // <summary>
        //  Stores the code of the currently loaded cost model before the form is shown.
        // </summary>
        public void LoadFormData(int currentModelCode)
        {
            // Only records the code; the list itself is not loaded until the Shown event fires.
            this.CurrentModelCode = currentModelCode;
        }

        // -----------------------------------------------------
        // CostModelling_Manage - private members variables and methods
        // -----------------------------------------------------
        // -----------------------------------------------------
        // CostModelling_Manage - CostModelling_Manage_Shown
        // -----------------------------------------------------
        /// <summary>
        //  Loads the list of cost models once the form is shown.
        /// </summary>
        private void CostModelling_Manage_Shown(object sender, EventArgs e)
        {
            // The database is queried here, when the dialog is first displayed, not in the
            // constructor.
            this.LoadList();
        }
        // -----------------------------------------------------
        // CostModelling_Manage - CostModelling_Manage_HelpButtonClicked
        // -----------------------------------------------------
        /// <summary>
        //  Manual opening of help from a help button.
        /// </summary>
        private void CostModelling_Manage_HelpButtonClicked(object sender, CancelEventArgs e)
        {
            // Uses the same help topic key as the F1 handler below, so both routes open the same
            // page.
            Lifespan.Core.Utilities.ShowHelp("CostModelling_Manage");
        }
        // -----------------------------------------------------
        // CostModelling_Manage - CostModelling_Manage_HelpRequested
        // -----------------------------------------------------
        /// <summary>
        //  Manual opening of help from an F1 press.
        /// </summary>
        private void CostModelling_Manage_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Lifespan.Core.Utilities.ShowHelp("CostModelling_Manage");
        }
        // -----------------------------------------------------
        // CostModelling_Manage - LoadList
        // -----------------------------------------------------
        /// <summary>
        //  Load the cost models from the database into the list view.
        /// </summary>
        private void LoadList()
        {
            // Clearing first stops rows from being duplicated when DeleteModel_Click reloads the
            // list.
            this.ListViewModels.Items.Clear();
            // The connection object is created before the try block so the finally block can
            // always dispose it.
            SQLServer SQL = Lifespan.Core.Utilities.CreateSqlServer();
            CostModelDao dao = new Lifespan.Data_Access_Objects.CostModelDao();
            try
            {
                List<CostModel> costModels = dao.SelectMultipleCostModel(SQL);
                foreach (CostModel costModel in costModels)
                {
                    // A model with no revision date gets an empty Last Revised cell instead of
                    // throwing on .Value.
                    string dateRevised = string.Empty;
                    if (costModel.DateLastRevised != null)
                        dateRevised = costModel.DateLastRevised.Value.ToString("dd/MM/yyyy");
                    ListViewItem item = new ListViewItem(costModel.ModelName);
                    // The model code is kept in Tag, and the load and delete handlers read it back
                    // with Convert.ToInt32.
                    item.Tag = costModel.ModelCode;
                    // The sub-items must follow the column order Name, Prepared By, Purpose, Last
                    // Revised. PreparedFor fills the Purpose column, which is columnHeader4 placed
                    // third.
                    item.SubItems.Add(costModel.PreparedBy);
                    item.SubItems.Add(costModel.PreparedFor);
                    item.SubItems.Add(dateRevised);
                    this.ListViewModels.Items.Add(item);
                }
            }
            catch (Exception innerException)
            {
                // Any failure is wrapped and rethrown rather than handled here, so it propagates
                // out of the Shown handler.
                throw new Exception("Unable to Load Models List", innerException);
            }
            finally
            {
                // Runs on both success and failure, so the connection is released even when the
                // query throws.
                SQL.Dispose();
            }
        }
        // ---------------------------------
        // CostModelling_Manage - LoadModel_Click
        // ---------------------------------
        /// <summary>
        //  Loads a model definition
        /// </summary>
        private void LoadModel_Click(object sender, EventArgs e)
        {
            if (this.ListViewModels.SelectedItems.Count == 0) return;
            // The caller reads ModelCode after seeing DialogResult.OK.
            this.ModelCode = Convert.ToInt32(this.ListViewModels.SelectedItems[0].Tag);
            this.DialogResult = DialogResult.OK;
            this.Close();
        }
        // ---------------------------------
        // CostModelling_Manage - DeleteModel_Click
        // ---------------------------------
        /// <summary>
        //  Deletes a model definition
        /// </summary>
        private void DeleteModel_Click(object sender, EventArgs e)
        {
            // This guard covers the context-menu path as well as the button path, because both
            // share this handler.
            if (this.ListViewModels.SelectedItems.Count == 0) return;
            // Answering No cancels the deletion; only Yes goes on to the delete.
            if (DialogResult.No == MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question)) return;
            CostModelDao dao = new CostModelDao();
            try
            {
                dao.DeleteCostModel(Convert.ToInt32(this.ListViewModels.SelectedItems[0].Tag), Lifespan.Core.Utilities.CreateSqlServer());
                // If the deleted model is the open one, the caller must drop it. For example, with
                // CurrentModelCode 7 and the deleted row tagged 7, ModelCode becomes 7 and the
                // dialog closes with Abort.
                if (this.CurrentModelCode == Convert.ToInt32(this.ListViewModels.SelectedItems[0].Tag))
                {
                    this.ModelCode = Convert.ToInt32(this.ListViewModels.SelectedItems[0].Tag);
                    this.DialogResult = DialogResult.Abort;
                    this.Close();
                }
            }
            catch (Exception innerException)
            {
                // Errors are reported through HandleException instead of being thrown, so the
                // dialog stays open after a failed delete.
                Lifespan.Core.Utilities.HandleException("Unable to delete model design from database.", innerException);
            }
            // The list is reloaded after both a successful delete and a handled failure, so it
            // matches what remains in the database.
            this.LoadList();
        }
        // ---------------------------------
        // CostModelling_Manage - Cancel_Click
        // ---------------------------------
        /// <summary>
        //  Returns to the invoking form.
        /// </summary>
        private void Cancel_Click(object sender, EventArgs e)
        {
            // Leaves ModelCode unchanged, so the caller should not read it after a Cancel result.
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }
        // ---------------------------------
        // CostModelling_Manage - ListContextMenu_Opening
        // ---------------------------------
        /// <summary>
        //  Prepares the menu for the List View to load or delete a cost model.
        /// </summary>
        private void ListContextMenu_Opening(object sender, CancelEventArgs e)
        {
            // Runs each time the menu opens, so a right-click on empty space shows both items
            // disabled.
            bool enable = (this.ListViewModels.SelectedItems.Count == 0 ? false : true);
            this.MenuItemDelete.Enabled = enable;
            this.MenuItemLoad.Enabled = enable;
        }
        // ---------------------------------
        // CostModelling_Manage - ListViewModels_SelectedIndexChanged
        // ---------------------------------
        /// <summary>
        //  Enables and disables the buttons on a selection of a model.
        /// </summary>
        private void ListViewModels_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Keeps the buttons in step with the selection, the same way the context-menu handler
            // treats its items.
            bool enable = (this.ListViewModels.SelectedItems.Count == 0 ? false : true);
            this.LoadModel.Enabled = enable;
            this.DeleteModel.Enabled = enable;
        }
    } // end class
} // end namespace
