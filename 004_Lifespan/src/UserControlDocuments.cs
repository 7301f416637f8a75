/*
 * Shows the documents attached to one property in a grid, with a thumbnail, description and file
 * type per row, and offers a context menu to add, edit, delete and open them. On Load the control
 * subscribes to the parent PropertyAssets form's UpdateModules and ClearModules events, and it
 * unsubscribes when its handle is destroyed. updateControl and clearControl move those calls onto
 * the UI thread. LoadFormData then refills the grid from DocumentDao, or Clear empties and
 * disables it. Each row's Tag holds its Document, which the menu handlers read back through
 * GridView_Document.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Core;
using Lifespan.Transfer_Objects;
using Lifespan.Data_Access_Objects;
using System.IO;
using System.Collections;

namespace Lifespan
{
    public class UserControlDocuments : UserControl
    {
        /// <summary>
        /// The property whose documents are listed. LoadFormData sets it, and the New and Edit
        /// handlers pass it to the document form.
        /// </summary>
        public int PropertyCode;

        /// <summary>
        /// LoadFormData adds cells by position, so the column order must stay in step with it. The
        /// order is the image column, then FileType (headed "Description"), then MainColumn (headed
        /// "FileType").
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.dataGridViewDocuments = new System.Windows.Forms.DataGridView();
            this.contextMenuStripDocuments = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.ToolStripMenuItemNew = new System.Windows.Forms.ToolStripMenuItem();
            this.ToolStripMenuItemEdit = new System.Windows.Forms.ToolStripMenuItem();
            this.ToolStripMenuItemDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.ToolStripMenuItemOpenDocuments = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.helpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.label1 = new System.Windows.Forms.Label();
            this.DescriptionColumn = new System.Windows.Forms.DataGridViewImageColumn();
            this.FileType = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.MainColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            ((System.ComponentModel.ISupportInitialize)(this.dataGridViewDocuments)).BeginInit();
            this.contextMenuStripDocuments.SuspendLayout();
            this.SuspendLayout();
            // 
            // dataGridViewDocuments
            // 
            this.dataGridViewDocuments.AllowUserToAddRows = false;
            this.dataGridViewDocuments.AllowUserToDeleteRows = false;
            this.dataGridViewDocuments.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.dataGridViewDocuments.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells;
            this.dataGridViewDocuments.BackgroundColor = System.Drawing.Color.White;
            this.dataGridViewDocuments.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.dataGridViewDocuments.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None;
            this.dataGridViewDocuments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dataGridViewDocuments.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.DescriptionColumn,
            this.FileType,
            this.MainColumn});
            this.dataGridViewDocuments.ContextMenuStrip = this.contextMenuStripDocuments;
            this.dataGridViewDocuments.GridColor = System.Drawing.SystemColors.Control;
            this.dataGridViewDocuments.Location = new System.Drawing.Point(12, 26);
            this.dataGridViewDocuments.MultiSelect = false;
            this.dataGridViewDocuments.Name = "dataGridViewDocuments";
            this.dataGridViewDocuments.ReadOnly = true;
            this.dataGridViewDocuments.RowHeadersVisible = false;
            this.dataGridViewDocuments.RowTemplate.Height = 100;
            this.dataGridViewDocuments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dataGridViewDocuments.Size = new System.Drawing.Size(591, 680);
            this.dataGridViewDocuments.TabIndex = 0;
            this.dataGridViewDocuments.DoubleClick += new System.EventHandler(this.dataGridViewDocuments_DoubleClick);
            // 
            // contextMenuStripDocuments
            // 
            this.contextMenuStripDocuments.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.ToolStripMenuItemNew,
            this.ToolStripMenuItemEdit,
            this.ToolStripMenuItemDelete,
            this.toolStripSeparator1,
            this.ToolStripMenuItemOpenDocuments,
            this.toolStripSeparator2,
            this.helpToolStripMenuItem});
            this.contextMenuStripDocuments.Name = "contextMenuStrip1";
            this.contextMenuStripDocuments.Size = new System.Drawing.Size(167, 126);
            this.contextMenuStripDocuments.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripDocuments_Opening);
            // 
            // ToolStripMenuItemNew
            // 
            this.ToolStripMenuItemNew.Image = global::Lifespan.Properties.Resources.New;
            this.ToolStripMenuItemNew.Name = "ToolStripMenuItemNew";
            this.ToolStripMenuItemNew.Size = new System.Drawing.Size(166, 22);
            this.ToolStripMenuItemNew.Text = "&New Document";
            this.ToolStripMenuItemNew.Click += new System.EventHandler(this.ToolStripMenuItemNew_Click);
            // 
            // ToolStripMenuItemEdit
            // 
            this.ToolStripMenuItemEdit.Image = global::Lifespan.Properties.Resources.Edit;
            this.ToolStripMenuItemEdit.Name = "ToolStripMenuItemEdit";
            this.ToolStripMenuItemEdit.Size = new System.Drawing.Size(166, 22);
            this.ToolStripMenuItemEdit.Text = "&Edit Document";
            this.ToolStripMenuItemEdit.Click += new System.EventHandler(this.ToolStripMenuItemEdit_Click);
            // 
            // ToolStripMenuItemDelete
            // 
            this.ToolStripMenuItemDelete.Image = global::Lifespan.Properties.Resources.Delete;
            this.ToolStripMenuItemDelete.Name = "ToolStripMenuItemDelete";
            this.ToolStripMenuItemDelete.Size = new System.Drawing.Size(166, 22);
            this.ToolStripMenuItemDelete.Text = "&Delete Document";
            this.ToolStripMenuItemDelete.Click += new System.EventHandler(this.ToolStripMenuItemDelete_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(163, 6);
            // 
            // ToolStripMenuItemOpenDocuments
            // 
            this.ToolStripMenuItemOpenDocuments.Name = "ToolStripMenuItemOpenDocuments";
            this.ToolStripMenuItemOpenDocuments.Size = new System.Drawing.Size(166, 22);
            this.ToolStripMenuItemOpenDocuments.Text = "Open Document";
            this.ToolStripMenuItemOpenDocuments.Click += new System.EventHandler(this.ToolStripMenuItemOpenDocuments_Click);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(163, 6);
            // 
            // helpToolStripMenuItem
            // 
            this.helpToolStripMenuItem.Image = global::Lifespan.Properties.Resources.Help2;
            this.helpToolStripMenuItem.Name = "helpToolStripMenuItem";
            this.helpToolStripMenuItem.Size = new System.Drawing.Size(166, 22);
            this.helpToolStripMenuItem.Text = "Help";
            this.helpToolStripMenuItem.Click += new System.EventHandler(this.helpToolStripMenuItem_Click);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.Location = new System.Drawing.Point(9, 5);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(125, 13);
            this.label1.TabIndex = 1;
            this.label1.Text = "Attached Documents";
            // 
            // DescriptionColumn
            // 
            this.DescriptionColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.DescriptionColumn.FillWeight = 50F;
            this.DescriptionColumn.HeaderText = " ";
            this.DescriptionColumn.Name = "DescriptionColumn";
            this.DescriptionColumn.ReadOnly = true;
            this.DescriptionColumn.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.DescriptionColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic;
            // 
            // FileType
            // 
            this.FileType.HeaderText = "Description";
            this.FileType.Name = "FileType";
            this.FileType.ReadOnly = true;
            this.FileType.Width = 250;
            // 
            // MainColumn
            // 
            this.MainColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.MainColumn.FillWeight = 50F;
            this.MainColumn.HeaderText = "FileType";
            this.MainColumn.Name = "MainColumn";
            this.MainColumn.ReadOnly = true;
            this.MainColumn.Width = 150;
            // 
            // UserControlDocuments
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.label1);
            this.Controls.Add(this.dataGridViewDocuments);
            this.Name = "UserControlDocuments";
            this.Size = new System.Drawing.Size(615, 720);
            this.Load += new System.EventHandler(this.UserControlDocuments_Load);
            ((System.ComponentModel.ISupportInitialize)(this.dataGridViewDocuments)).EndInit();
            this.contextMenuStripDocuments.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private DataGridView dataGridViewDocuments;
        private IContainer components;
        private ContextMenuStrip contextMenuStripDocuments;
        private ToolStripMenuItem ToolStripMenuItemNew;
        private ToolStripMenuItem ToolStripMenuItemEdit;
        private ToolStripMenuItem ToolStripMenuItemDelete;
        private ToolStripMenuItem ToolStripMenuItemOpenDocuments;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripSeparator toolStripSeparator2;
        private ToolStripMenuItem helpToolStripMenuItem;
        private Label label1;
        /// <summary>
        /// Delegates that let updateControl and clearControl call themselves again through Invoke.
        /// </summary>
        private delegate void updateCall(int PropertyCode);
        private delegate void clearCall();
        private DataGridViewImageColumn DescriptionColumn;
        private DataGridViewTextBoxColumn FileType;
        private DataGridViewTextBoxColumn MainColumn;

        /// <summary>
        /// The parent's event may fire on another thread. In that case this re-enters itself
        /// through Invoke, which blocks until the UI thread has run LoadFormData.
        /// </summary>
        public void updateControl(int PropertyCode)
        {
            if (this.InvokeRequired)
            {
                updateCall d = new updateCall(updateControl);
                this.Invoke(d, new object[] { PropertyCode });
            }
            else { LoadFormData(PropertyCode); }
        }

        public void clearControl()
        {
            if (this.InvokeRequired)
            {
                clearCall d = new clearCall(clearControl);
                this.Invoke(d, new object[] { });
            }
            else { Clear(); }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        public UserControlDocuments()
        {
            InitializeComponent();
        }

        private void LoadFormData(int PropertyCode)
        {
            // Rows are cleared before the query, so the grid is left empty if loading fails.
            dataGridViewDocuments.Rows.Clear();

            this.PropertyCode = PropertyCode;
            DocumentDao document_dao = new DocumentDao();

            ArrayList a = new ArrayList();
            // On a database error the control is still re-enabled and the message shown. The grid
            // stays empty and the New item keeps its previous state.
            try { a = document_dao.SelectMultipleDocument(PropertyCode); }
            catch (Exception e) 
            {
                this.Enabled = true;
                MessageBox.Show("Documents for Address with PropertyCode '" + PropertyCode + "' could not be retrieved from the database: " + Environment.NewLine + Environment.NewLine + e.Message);
                return;
            }

            // The ArrayList is untyped, so any element that is not a Document makes the foreach
            // cast throw.
            foreach (Document d in a)
            {   // setup a new datagridview row
                DataGridViewRow r = new DataGridViewRow();

                // setup the image cell
                DataGridViewImageCell image = new DataGridViewImageCell();

                // load the image
                if (Utilities.IsImageFile(d.Filename))
                {
                    // Image files get a scaled copy of the file stored under
                    // SystemSettings.DocumentPath, and other files get a stock icon. The 100
                    // passed here matches the row template height.
                    image.Value = Utilities.Image_resize(
                        new FileInfo(System.IO.Path.Combine(SystemSettings.DocumentPath, d.Filename)), 250, 100);
                }
                else
                {
                    image.Value = Lifespan.Properties.Resources.find;
                }

                image.Description = d.Description;
                image.ToolTipText = d.Filename;

                // add the image to the row
                r.Cells.Add(image);

                // setup the description text cell
                DataGridViewTextBoxCell description_text = new DataGridViewTextBoxCell();
                description_text.Value = d.Description;

                // add the text cell to the row
                r.Cells.Add(description_text);

                DataGridViewTextBoxCell type_text = new DataGridViewTextBoxCell();
                type_text.Value = d.FileType;

                // add the text cell to the row
                r.Cells.Add(type_text);

                // The Document is kept on the row so later handlers can get its codes from the
                // selection without another query.
                r.Tag = d;

                // add the row
                dataGridViewDocuments.Rows.Add(r);
            }
            this.Enabled = true;
            // New is enabled only when the user's ModulesAttachments is 1. The Opening handler
            // copies that state to Edit, Delete and Open, so this one check gates all four items.
            ToolStripMenuItemNew.Enabled = SystemSettings.CurrentUser.ModulesAttachments == 1;
        }

        private void Clear()
        {
            // The control stays disabled until the next updateControl re-enables it.
            this.Enabled = false;
            dataGridViewDocuments.Rows.Clear();
        }

        private void UserControlDocuments_Load(object sender, EventArgs e)
        {
            // The parent form is cast to PropertyAssets, so hosting this control on another form
            // throws here. The control starts disabled until the first update arrives.
            PropertyAssets parent = (PropertyAssets)this.ParentForm;
            parent.UpdateModules += new Lifespan.PropertyAssets.UpdateHandler(updateControl);
            parent.ClearModules += new Lifespan.PropertyAssets.ClearHandler(clearControl);

            this.Enabled = false;
        }

        private Document GridView_Document()
        {
            // With MultiSelect off this is the only selected row. With no selection the index
            // throws, so Edit and Delete rely on the Opening handler disabling them when nothing
            // is selected.
            return (Document)dataGridViewDocuments.SelectedRows[0].Tag;
        }

        private void helpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Utilities.ShowHelp("UserControlDocuments");
        }

        private void ToolStripMenuItemNew_Click(object sender, EventArgs e)
        {
            FormDocument_Modify f = new FormDocument_Modify();
            // Document code 0 together with Create mode. Whenever the form raises
            // UpdateParentControl, updateControl reloads this grid.
            f.LoadFormData(PropertyCode, 0, Utilities.EditMode.Create);
            f.UpdateParentControl += new FormDocument_Modify.UpdateHandler(updateControl);
            f.Location = this.PointToScreen(this.Location);
            f.ShowDialog();
        }

        private void ToolStripMenuItemEdit_Click(object sender, EventArgs e)
        {
            FormDocument_Modify f = new FormDocument_Modify();
            f.LoadFormData(PropertyCode, GridView_Document().DocumentCode, Utilities.EditMode.Update);
            f.UpdateParentControl += new FormDocument_Modify.UpdateHandler(updateControl);
            f.Location = this.PointToScreen(this.Location);
            f.ShowDialog();
        }

        private void ToolStripMenuItemDelete_Click(object sender, EventArgs e)
        {
            // The record is deleted only on Yes, and the grid then reloads for that document's own
            // PropertyCode.
            if (DialogResult.Yes == MessageBox.Show("The selected Document will be DELETED.\r\n\r\nDo you wish to continue?", "Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question))
            {
                Document d = GridView_Document();
                DocumentDao task_dao = new DocumentDao();
                task_dao.DeleteDocument(d.DocumentCode);
                updateControl(d.PropertyCode);
            }
        }

        private void ToolStripMenuItemOpenDocuments_Click(object sender, EventArgs e)
        {
            OpenDocument();
        }

        private void contextMenuStripDocuments_Opening(object sender, CancelEventArgs e)
        {
            // All three items are disabled first, then enabled only when a row is selected, and
            // only as far as New is enabled.
            ToolStripMenuItemEdit.Enabled = false;
            ToolStripMenuItemDelete.Enabled = false;
            ToolStripMenuItemOpenDocuments.Enabled = false;

            if (dataGridViewDocuments.SelectedRows.Count > 0)
            {
                ToolStripMenuItemEdit.Enabled = ToolStripMenuItemNew.Enabled;
                ToolStripMenuItemDelete.Enabled = ToolStripMenuItemNew.Enabled;
                ToolStripMenuItemOpenDocuments.Enabled = ToolStripMenuItemNew.Enabled;
            }
        }

        private void OpenDocument()
        {
            // A double-click can arrive with no row selected, so this returns early instead of
            // letting GridView_Document throw.
            if (dataGridViewDocuments.SelectedRows.Count == 0)
            {
                return;
            }

            Document d = GridView_Document();
            
            if (string.IsNullOrEmpty(d.Filename))
            {
                return;
            }

            string tmpFile;

            switch (d.FileType)
            {
                case "Existing File":
                case "Signature":
                case "Cyclical":
                case null:
                case "":
                    if (Path.IsPathRooted(d.Filename))
                    {
                        tmpFile = d.Filename;
                    }
                    else
                    {
                        tmpFile = Path.Combine(SystemSettings.DocumentPath, d.Filename);
                    }
                    break;
                default:
                    if (d.Filename.StartsWith("www"))
                        tmpFile = "http://" + d.Filename;
                    else
                        tmpFile = d.Filename;
                    break;
            }

            try
            {
                // Any failure to open is shown in an error box rather than passed up to the
                // caller.
                Utilities.OpenInProgram(tmpFile);
            }
            catch (Exception e)
            {
                MessageBox.Show(e.Message,
                                "Could not open document", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }


        private void dataGridViewDocuments_DoubleClick(object sender, EventArgs e)
        {
            OpenDocument();
        }

        protected override void OnHandleDestroyed(EventArgs e)
        {
            // Delegates compare equal by target and method, so these new instances remove the
            // handlers added in Load. After that the parent stops calling into a control whose
            // handle is gone.
            PropertyAssets parent = (PropertyAssets)this.ParentForm;
            parent.UpdateModules -= new PropertyAssets.UpdateHandler(updateControl);
            parent.ClearModules -= new PropertyAssets.ClearHandler(clearControl);
            base.OnHandleDestroyed(e);
        }
    }
}
