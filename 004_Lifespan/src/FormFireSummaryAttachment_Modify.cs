/*
 * Dialog that creates or edits a fire-summary document record made of a description and a file
 * path, saved through DocumentDao. The caller must pass the property, fire summary, document code
 * and edit mode to LoadFormData before showing the form, because Form_Shown reads them to decide
 * whether to load an existing record. Form_Shown keeps a cloned snapshot so that closing can
 * detect unsaved edits. Ok_Click validates, checks any filename change through FormRenameFile,
 * writes the record, notifies UpdateParentControl subscribers and closes. Every close issued by
 * the code sets ForceClosing first, which bypasses the unsaved-changes prompt.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Data.SqlServerCe;
using Lifespan.Core;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using Lifespan.Properties;
using Lifespan.Business_Objects;
using Lifespan.Data_Access_Objects;

namespace Lifespan
{
    public partial class FormFireSummaryAttachment_Modify : Form
    {
        #region Private Members

        /// <summary>
        /// Holds the input rules registered in Form_Load; ValidateFormData runs them.
        /// </summary>
        private Validator validator = new Validator();

        /// <summary>
        /// Set just before each Close issued by the code so that Form_FormClosing skips the
        /// unsaved-changes check; closes started by the user leave it false.
        /// </summary>
        private bool ForceClosing = false;

        private int PropertyCode;
        private Utilities.EditMode editmode;
        private int DocumentCode;
        private int FireSummaryCode = 0;

        /// <summary>
        /// Snapshot taken in Form_Shown and compared with CurrentDocument when the form closes.
        /// </summary>
        private FireDocument InitialDocument = new FireDocument();
        private FireDocument CurrentDocument = new FireDocument();

        #endregion

        #region Instantiation

        public FormFireSummaryAttachment_Modify()
        {
            InitializeComponent();
        }

        private void Form_Load(object sender, EventArgs e)
        {
            try
            {
                // Check that document directory exists. If it does not inform the user and close window

                if (false == Directory.Exists(SystemSettings.DocumentPath))
                {
                    // If the user declines, or cancels the settings dialog, the form closes at
                    // once; after an OK from the settings dialog the path is not checked again.
                    if (DialogResult.Yes == MessageBox.Show("This feature requires the document path to point to a valid location.\nWould you like to setup the application path now?", "Invalid temporary directory", MessageBoxButtons.YesNo, MessageBoxIcon.Error))
                    {
                        FormSettingsApplicationFolder form = new FormSettingsApplicationFolder();

                        if (DialogResult.OK != form.ShowDialog())
                        {
                            this.ForceClosing = true;
                            this.Close();
                            return;
                        }
                    }
                    else
                    {
                        this.ForceClosing = true;
                        this.Close();
                        return;
                    }
                }

                // Add Constraints
                validator.Add(this.Description, Validator.InputType.FreeText, "Description", 255);
                // No length limit is passed for the file path, unlike the 255 given for the
                // description.
                validator.Add(this.Filename, Validator.InputType.FreeText, "File");
            }
            catch (Exception ex)
            {
                // Any failure during setup closes the form without the unsaved-changes prompt.
                Utilities.HandleException("Unable to initialise Document.", ex);

                this.ForceClosing = true;
                this.Close();
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Only stores the values; Form_Shown and Ok_Click read them later, so this must run before
        /// the form is shown.
        /// </summary>
        public void LoadFormData(int PropertyCode, int FireSummaryCode, int DocumentCodeIn, Utilities.EditMode editmodeIn)
        {
            this.PropertyCode = PropertyCode;
            this.FireSummaryCode = FireSummaryCode;
            this.DocumentCode = DocumentCodeIn;
            this.editmode = editmodeIn;
        }

        private void Form_Shown(object sender, EventArgs e)
        {
            DocumentDao daoDocument = new DocumentDao();

            try
            {
                Cursor.Current = Cursors.WaitCursor;

                // Retrieve control data
                if (this.editmode == Utilities.EditMode.Create)
                {
                    // Create starts from a blank document, so any text typed afterwards counts as
                    // a change when closing.
                    this.CurrentDocument = new FireDocument();
                }
                else
                {
                    // Every mode other than Create loads the existing record by DocumentCode and
                    // copies its fields into the text boxes.
                    this.CurrentDocument.InnerDocument = daoDocument.SelectDocument(this.DocumentCode);

                    this.Description.Text = this.CurrentDocument.Description;
                    this.Filename.Text = this.CurrentDocument.Filename;
                }

                // The snapshot is checked against CurrentDocument with FireDocument.Equals in
                // Form_FormClosing.
                this.InitialDocument = (FireDocument)this.CurrentDocument.Clone();
            }
            catch (Exception ex)
            {
                // If loading fails, the form stays open with whatever the text boxes already hold.
                Utilities.HandleException("Unable to retrieve Document '" + this.DocumentCode + "'", ex);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Copies the text boxes into CurrentDocument; both Ok_Click and Form_FormClosing call it
        /// before using the document.
        /// </summary>
        public void SaveFormData()
        {
            this.CurrentDocument.Filename = this.Filename.Text;
            this.CurrentDocument.Description = this.Description.Text;
        }

        public bool ValidateFormData()
        {
            return this.validator.ValidateControls();
        }

        #endregion

        #region Event Handlers

        private void Form_HelpButtonClicked(object sender, System.ComponentModel.CancelEventArgs e)
        {
            Lifespan.Core.Utilities.ShowHelp("FormFireSummaryAttachment_Modify");
        }
        void Form_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Lifespan.Core.Utilities.ShowHelp("FormFireSummaryAttachment_Modify");
        }

        private void Form_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (this.ForceClosing)
            {
                return;
            }

            // Pulls the latest text into CurrentDocument so that recent edits are included in the
            // comparison.
            this.SaveFormData();

            if (!this.CurrentDocument.Equals(this.InitialDocument))
            {
                if (DialogResult.No == MessageBox.Show("Closing without saving means that you will lose your changes, continue?", "Unsaved changes detected", MessageBoxButtons.YesNo, MessageBoxIcon.Warning))
                {
                    // Answering No keeps the form open; Yes closes it and discards the edits.
                    e.Cancel = true;
                }
            }
        }

        private void Browse_Click(object sender, EventArgs e)
        {
            OpenFileDialog dialog = new OpenFileDialog();

            dialog.Filter = "All Files|*.*";
            dialog.CheckFileExists = true;
            dialog.CheckPathExists = true;
            dialog.Multiselect = false;

            if (DialogResult.OK == dialog.ShowDialog())
            {
                // Stores the full path of the single existing file that was chosen.
                this.Filename.Text = dialog.FileName;
            }
        }

        private void Ok_Click(object sender, EventArgs e)
        {
            // A validation failure leaves the form open with nothing saved.
            if (false == this.ValidateFormData())
            {
                return;
            }

            this.SaveFormData();

            DocumentDao daoDocument = new DocumentDao();

            try
            {
                this.Cursor = Cursors.WaitCursor;

                // One database object serves both the rename check and the save.
                SQLServer sqlserverDatabase = Utilities.CreateSqlServer();

                // Confirm rename
                if (this.InitialDocument.Filename != this.CurrentDocument.Filename)
                {
                    FormRenameFile formRenameFile = new FormRenameFile();

                    formRenameFile.LoadFormData(sqlserverDatabase, FormRenameFile.ProgramSection.Documents, this.CurrentDocument.Filename, false);

                    // Returning here keeps the form open; the finally block still restores the
                    // cursor.
                    FormRenameFile.RenameFiles renameFiles = formRenameFile.ValidateFilename();
                    if (false == renameFiles.Successful)
                    {
                        return;
                    }

                    // The record keeps whatever name the rename check returned, which may differ
                    // from the name the user entered.
                    this.CurrentDocument.Filename = renameFiles.RenamedTo;
                }

                // Save document details
                this.CurrentDocument.PropertyCode = this.PropertyCode;
                this.CurrentDocument.FireSummaryCode = this.FireSummaryCode;
                // Tags the record as a fire document.
                this.CurrentDocument.FileType = "Fire";

                // Only Update modifies the existing record; any other mode inserts a new one.
                if (Utilities.EditMode.Update == this.editmode)
                {
                    daoDocument.UpdateDocument(this.CurrentDocument.InnerDocument, sqlserverDatabase);
                }
                else
                {
                    daoDocument.CreateDocument(this.CurrentDocument.InnerDocument, sqlserverDatabase);
                }

                // Notifies UpdateParentControl subscribers once the record is written; with none
                // attached, dg is null and this call throws into the catch below, after the save
                // and with the form left open.
                this.dg();

                this.ForceClosing = true;
                this.Close();

            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to " + this.editmode.ToString() + " Attachment.", ex);
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
        }

        private void Cancel_Click(object sender, EventArgs e)
        {
            // Closes without the unsaved-changes prompt, discarding any edits.
            this.ForceClosing = true;
            this.Close();
        }

        #endregion

        #region Supporting members

        public delegate void UpdateHandler();
        /// <summary>
        /// Custom accessors keep the handlers in the private dg delegate, so that Ok_Click can
        /// invoke them directly.
        /// </summary>
        public event UpdateHandler UpdateParentControl
        {
            add { this.dg += value; }
            remove { this.dg -= value; }
        }
        UpdateHandler dg;

        #endregion
    }
}
