/*
 * A Windows Forms dialog that deletes property addresses from the current filter list inside one
 * database transaction. The caller passes the highlighted property code to LoadFormData and then
 * shows the form; on load, the Selected option is disabled when the selected count is 0. On Ok, it
 * works out how many items will go, asks for confirmation, then writes a history record and
 * deletes the address for each matching list item. It commits once at the end and raises
 * UpdateAddressList so the owner can reload its list; an exception in the loop rolls back every
 * deletion made so far.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;

namespace Lifespan
{
    public class FormAddress_Delete : Form
    {
        /// <summary>
        /// Delegate type for UpdateAddressList; it carries no arguments, so subscribers must
        /// re-read the list themselves.
        /// </summary>
        public delegate void ReloadAddressList();
        /// <summary>
        /// Raised once, after a successful commit and before the form closes.
        /// </summary>
        public event ReloadAddressList UpdateAddressList;

        private IContainer components;

        private GroupBox groupBoxApplyTo;
        private RadioButton ApplyToAll;
        private RadioButton ApplyToSelected;
        private RadioButton HighlightedOnly;
        private Button buttonCancel;
        private Button buttonSave;

        /// <summary>
        /// Code of the highlighted property, set by LoadFormData and compared with each list item's
        /// Tag in Highlighted mode; it stays 0 if LoadFormData is never called.
        /// </summary>
        private int PropertyCode;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(FormAddress_Delete));
            this.groupBoxApplyTo = new System.Windows.Forms.GroupBox();
            this.ApplyToAll = new System.Windows.Forms.RadioButton();
            this.ApplyToSelected = new System.Windows.Forms.RadioButton();
            this.HighlightedOnly = new System.Windows.Forms.RadioButton();
            this.buttonCancel = new System.Windows.Forms.Button();
            this.buttonSave = new System.Windows.Forms.Button();
            this.groupBoxApplyTo.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBoxApplyTo
            // 
            this.groupBoxApplyTo.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Left) 
            | AnchorStyles.Right)));
            this.groupBoxApplyTo.Controls.Add(this.ApplyToAll);
            this.groupBoxApplyTo.Controls.Add(this.ApplyToSelected);
            this.groupBoxApplyTo.Controls.Add(this.HighlightedOnly);
            this.groupBoxApplyTo.FlatStyle = FlatStyle.System;
            this.groupBoxApplyTo.Location = new Point(7, 9);
            this.groupBoxApplyTo.Name = "groupBoxApplyTo";
            this.groupBoxApplyTo.Size = new Size(278, 94);
            this.groupBoxApplyTo.TabIndex = 1;
            this.groupBoxApplyTo.TabStop = false;
            this.groupBoxApplyTo.Text = "Apply To";
            // 
            // ApplyToAll
            // 
            this.ApplyToAll.AutoSize = true;
            this.ApplyToAll.FlatStyle = FlatStyle.System;
            this.ApplyToAll.Location = new Point(6, 66);
            this.ApplyToAll.Name = "ApplyToAll";
            this.ApplyToAll.Size = new Size(210, 18);
            this.ApplyToAll.TabIndex = 2;
            this.ApplyToAll.Text = "ALL Properties within the Current Filter";
            this.ApplyToAll.UseVisualStyleBackColor = true;
            // 
            // ApplyToSelected
            // 
            this.ApplyToSelected.AutoSize = true;
            this.ApplyToSelected.FlatStyle = FlatStyle.System;
            this.ApplyToSelected.Location = new Point(6, 43);
            this.ApplyToSelected.Name = "ApplyToSelected";
            this.ApplyToSelected.Size = new Size(233, 18);
            this.ApplyToSelected.TabIndex = 1;
            this.ApplyToSelected.Text = "Selected Properties within the Current Filter";
            this.ApplyToSelected.UseVisualStyleBackColor = true;
            // 
            // HighlightedOnly
            // 
            this.HighlightedOnly.AutoSize = true;
            this.HighlightedOnly.Checked = true;
            this.HighlightedOnly.FlatStyle = FlatStyle.System;
            this.HighlightedOnly.Location = new Point(6, 19);
            this.HighlightedOnly.Name = "HighlightedOnly";
            this.HighlightedOnly.Size = new Size(180, 18);
            this.HighlightedOnly.TabIndex = 0;
            this.HighlightedOnly.TabStop = true;
            this.HighlightedOnly.Text = "The Highlighted Property ONLY";
            this.HighlightedOnly.UseVisualStyleBackColor = true;
            // 
            // buttonCancel
            // 
            this.buttonCancel.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
            this.buttonCancel.ForeColor = Color.Black;
            this.buttonCancel.Location = new Point(210, 112);
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.Size = new Size(75, 26);
            this.buttonCancel.TabIndex = 4;
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.UseVisualStyleBackColor = true;
            this.buttonCancel.Click += new System.EventHandler(this.buttonCancel_Click);
            // 
            // buttonSave
            // 
            this.buttonSave.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
            this.buttonSave.ForeColor = Color.Black;
            this.buttonSave.Location = new Point(129, 112);
            this.buttonSave.Name = "buttonSave";
            this.buttonSave.Size = new Size(75, 26);
            this.buttonSave.TabIndex = 3;
            this.buttonSave.Text = "Ok";
            this.buttonSave.UseVisualStyleBackColor = true;
            this.buttonSave.Click += new System.EventHandler(this.buttonSave_Click);
            // 
            // FormAddress_Delete
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(297, 151);
            this.Controls.Add(this.buttonCancel);
            this.Controls.Add(this.buttonSave);
            this.Controls.Add(this.groupBoxApplyTo);
            this.HelpButton = true;
            this.Icon = Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new Size(305, 180);
            this.Name = "FormAddress_Delete";
            this.StartPosition = FormStartPosition.Manual;
            this.Text = "Delete Properties";
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.FormAddress_Delete_HelpButtonClicked);
            this.HelpRequested += new HelpEventHandler(this.FormAddress_Delete_HelpRequested);
            this.Load += new System.EventHandler(this.FormAddress_Delete_Load);
            this.groupBoxApplyTo.ResumeLayout(false);
            this.groupBoxApplyTo.PerformLayout();
            this.ResumeLayout(false);

        }

        public FormAddress_Delete()
        {
            this.InitializeComponent();
        }

        public void LoadFormData(int PropertyCode)
        {
            this.PropertyCode = PropertyCode;
        }

        private void FormAddress_Delete_HelpButtonClicked(object sender, CancelEventArgs e)
        {
            Core.Utilities.ShowHelp("FormAddress_Delete");
        }

        private void FormAddress_Delete_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Core.Utilities.ShowHelp("FormAddress_Delete");
        }

        /// <summary>
        /// Disables the Selected option when the selected count is 0.
        /// </summary>
        private void FormAddress_Delete_Load(object sender, EventArgs e)
        {
            if (Core.Utilities.GetSelectedPropertiesCount() == 0)
            {
                this.ApplyToSelected.Enabled = false;
            }
        }

        private void buttonCancel_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void buttonSave_Click(object sender, EventArgs e)
        {
            // Starts at 1 for Highlighted mode and feeds only the confirmation text, not the loop.
            // With 40 items in the filter and All chosen, the message reads "40 Properties will be
            // DELETED."
            int DeleteCount = 1;

            if (this.ApplyToAll.Checked)
            {
                DeleteCount = Core.Utilities.PropertyFilter.AddressItemArray.Length;
            }
            else if (this.ApplyToSelected.Checked)
            {
                DeleteCount = Core.Utilities.GetSelectedPropertiesCount();
            }

            // Button2 (No) is the default button, so pressing Enter declines the delete.
            DialogResult result = MessageBox.Show(DeleteCount + " Properties will be DELETED." +
                "\r\n" + "ALL Attributes within the Properties will be DELETED." +
                "\r\n\r\n" +
                "Do you want to continue?", "Confirm Delete", MessageBoxButtons.YesNo,
                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);

            if (result == DialogResult.No)
            {
                return;
            }

            // One History object is reused for every matching item and passed with each property
            // code to HistoryFindAddress before CreateHistory.
            Transfer_Objects.History History = new Transfer_Objects.History();
            History.Action = "Delete";
            History.ProcedureName = "Property Assets\r\nDelete Property";
            History.TableName = "Surveys - Properties";

            Data_Access_Objects.HistoryDao HistoryDao = new Data_Access_Objects.HistoryDao();
            Data_Access_Objects.AddressDao AddressDao = new Data_Access_Objects.AddressDao();
            Common.SQLServer SqlServer = Core.Utilities.CreateSqlServer();

            try
            {
                Cursor.Current = Cursors.WaitCursor;
                // Every history write and delete below shares this transaction, so a failure on
                // any item also undoes the items processed before it.
                SqlServer.BeginTransaction();

                foreach (ListViewItem AddressItem in Core.Utilities.PropertyFilter.AddressItemArray)
                {
                    // An item matches if it is ticked in Selected mode, if All mode is chosen, or
                    // if its Tag equals PropertyCode in Highlighted mode.
                    if ((AddressItem.Checked && this.ApplyToSelected.Checked) ||
                        this.ApplyToAll.Checked ||
                        (this.HighlightedOnly.Checked && Convert.ToInt32(AddressItem.Tag) == this.PropertyCode))
                    {

                        // The history lookup runs before DeleteAddress for the same code, inside
                        // the same transaction.
                        HistoryDao.HistoryFindAddress(History, Convert.ToInt32(AddressItem.Tag), SqlServer);
                        HistoryDao.CreateHistory(History, SqlServer);
                        AddressDao.DeleteAddress(Convert.ToInt32(AddressItem.Tag), SqlServer);
                    }
                }

                // Reached only after every matching item has been processed without an exception.
                SqlServer.CommitTransaction();

                UpdateAddressList();

                this.Close();
            }
            catch (Exception Ex)
            {
                // Undoes all history rows and deletes made since BeginTransaction; the form stays
                // open, so the user can retry or cancel.
                SqlServer.RollbackTransaction();
                Core.Utilities.HandleException("Unable to Delete Property Address", Ex);
            }
            finally
            {
                // Runs on both the commit and the rollback path, disposing the SQLServer object
                // and restoring the cursor.
                SqlServer.Dispose();
                Cursor.Current = Cursors.Default;
            }
        }
    }
}
