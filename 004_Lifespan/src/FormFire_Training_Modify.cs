/*
 * Edits or creates one fire training description and saves it through FireDAO, keeping the other
 * entries' list positions in step. The caller passes the entry and its position to LoadFormData
 * before the form is shown; Form_Shown then picks Create mode for a null entry or Update mode
 * otherwise, fills the controls and keeps InitialDescription as the baseline. SaveFormData copies
 * the controls into CurrentDescription, and both Ok_Click and Form_Closing call it first. Ok_Click
 * checks for duplicates, writes the entry, renumbers the others, notifies UpdateParentControl
 * subscribers and closes. The ForceClosing flag lets Ok and Cancel close without the
 * unsaved-changes prompt.
 */
using System;
using System.Windows.Forms;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Common;

namespace Lifespan
{
    
    public partial class FormFire_Training_Modify : Form
    {
        //Attributes.
        private int ListOrder;
        /// <summary>
        /// Working copy that SaveFormData fills from the controls; this is what gets written to the
        /// database.
        /// </summary>
        private FireDescription CurrentDescription = new FireDescription();
        /// <summary>
        /// Baseline for change detection and reordering; a null value passed through LoadFormData
        /// selects Create mode. The field starts non-null, so without a LoadFormData call the form
        /// opens in Update mode.
        /// </summary>
        private FireDescription InitialDescription = new FireDescription();
        /// <summary>
        /// Number of positions offered in the list order drop-down, from 1 to listCount.
        /// </summary>
        private int listCount;
        private Utilities.EditMode editmode;
        /// <summary>
        /// Backing delegate for the UpdateParentControl event, invoked by Ok_Click after a
        /// successful save.
        /// </summary>
        private FormFire_Training_Modify.UpdateHandler updateParentControl;
        /// <summary>
        /// Registered in the Load handler and checked by Ok_Click before anything is saved.
        /// </summary>
        private Validator validator = new Validator();
        /// <summary>
        /// Set by Ok and Cancel just before Close so Form_Closing returns without comparing or
        /// prompting.
        /// </summary>
        private bool ForceClosing = false;
        //Events.
        public event FormFire_Training_Modify.UpdateHandler UpdateParentControl
        {
            // Lock-free subscribe: the delegate is combined into a copy, and CompareExchange only
            // stores it if updateParentControl still holds the value that was read. Otherwise the loop retries, so
            // concurrent adds are not lost.
            add
            {
                FormFire_Training_Modify.UpdateHandler updateHandler = this.updateParentControl;
                UpdateHandler updateHandler2;
                do
                {
                    updateHandler2 = updateHandler;
                    UpdateHandler value2 = (FormFire_Training_Modify.UpdateHandler)Delegate.Combine(updateHandler2, value);
                    updateHandler = System.Threading.Interlocked.CompareExchange<FormFire_Training_Modify.UpdateHandler>(ref this.updateParentControl, value2, updateHandler2);
                }
                while (updateHandler != updateHandler2);
            }
            remove
            {
                FormFire_Training_Modify.UpdateHandler updateHandler = this.updateParentControl;
                UpdateHandler updateHandler2;
                do
                {
                    updateHandler2 = updateHandler;
                    UpdateHandler value2 = (FormFire_Training_Modify.UpdateHandler)Delegate.Remove(updateHandler2, value);
                    updateHandler = System.Threading.Interlocked.CompareExchange<FormFire_Training_Modify.UpdateHandler>(ref this.updateParentControl, value2, updateHandler2);
                }
                while (updateHandler != updateHandler2);
            }
        }
        /// <summary>
        ///  Constructor
        /// </summary>
        public FormFire_Training_Modify()
        {
            InitializeComponent();
        }

        /// <summary>
        ///  Form_Load Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void FormFire_Training_Modify_Load(object sender, System.EventArgs e)
        {
            // Registers the description box with the validator so ValidateControls in Ok_Click
            // covers it.
            validator.Add(txtDescription, Validator.InputType.FreeText, "Training Description", 500);            
        }

        /// <summary>
        /// Must run before the form is shown, since Form_Shown reads both values. The passed object
        /// is kept as the baseline and is not edited; edits go to a clone.
        /// </summary>
        public void LoadFormData(FireDescription descriptionIn, int listorderIn)
        {
            InitialDescription = descriptionIn;
            ListOrder = listorderIn;
        }

        /// <summary>
        ///  Form_Shown Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void Form_Shown(object sender, System.EventArgs e)
        {
            //What mode ?
            FireDAO FireDAO = new FireDAO();
            // Existing training entries set the range of positions offered.
            listCount = FireDAO.GetFireTrainingLookup().Count;
            if (InitialDescription == null)
            {
                // One extra slot lets a new entry go at the end, e.g. 5 existing entries give
                // choices 1 to 6.
                listCount++;
                this.Text = "New Training Description";
                editmode = Utilities.EditMode.Create;
                CurrentDescription.AssessmentTypeCode = 0;
                CurrentDescription.Type = "Training";
                // Runs while the controls are still empty, so the baseline matches what an
                // untouched form saves.
                SaveFormData();
                InitialDescription = (FireDescription)CurrentDescription.Clone();
                // The drop-down has no items yet when SaveFormData reads it, so the baseline
                // position is set from ListOrder directly.
                InitialDescription.OrderAppearsOnForm = ListOrder;
            }
            else
            {
                this.Text = "Edit Training Description";
                editmode = Utilities.EditMode.Update;
                this.txtDescription.Text = InitialDescription.Description;
                // Editing a clone keeps InitialDescription unchanged for the closing comparison
                // and the reorder check in Ok_Click.
                CurrentDescription = (FireDescription)InitialDescription.Clone();
            }
            for (int i = 1; i <= listCount; i++)
                this.ccboListOrder.Items.Add(i.ToString());
            // The drop-down is a DropDownList, so this selects the item whose text matches
            // ListOrder.
            this.ccboListOrder.Text = ListOrder.ToString() ;
        }

        /// <summary>
        ///  SaveFormData Method
        /// </summary>
        public void SaveFormData()
        {
            //Pass data back to module - data must be valid.
            CurrentDescription.Description = txtDescription.Text;
            // The selected item text is a position number, e.g. "3" gives 3.
            CurrentDescription.OrderAppearsOnForm = ConvertAdapter.ToInt16(ccboListOrder.Text);
        }

        /// <summary>
        ///  Form_HelpButtonClicked Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void Form_HelpButtonClicked(object sender, System.ComponentModel.CancelEventArgs e)
        {
            Utilities.ShowHelp("FormFire_TrainingDescriptions");
        }

        /// <summary>
        ///  Form_HelpRequested Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void Form_HelpRequested(object sender, System.Windows.Forms.HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("FormFire_TrainingDescriptions");
        }

        /// <summary>
        /// Form_Closing Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void Form_Closing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            //Are we skipping here ?
            if (ForceClosing == true)
                return;
            // Refreshes CurrentDescription so the comparison reflects what is on screen now.
            SaveFormData();
            // Only closes started by the user are questioned; other close reasons pass straight
            // through.
            if (CurrentDescription.Equals(InitialDescription) == false && e.CloseReason == CloseReason.UserClosing)
            {
                // No is the default button, so pressing Enter keeps the form open.
                if (MessageBox.Show("Closing without saving means that you will lose any changes, continue?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) == DialogResult.No)
                {
                    e.Cancel = true;
                }
            }
        }

        /// <summary>
        ///  Ok_Click Event to save the data
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Ok_Click(object sender, System.EventArgs e)
        {
            // On failed validation the form stays open and nothing is written.
            if (validator.ValidateControls() == false)
                return;
            SaveFormData();
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                //Save data and terminate.
                FireDAO FireDAO = new FireDAO();
                int i;
                if (editmode == Utilities.EditMode.Create)
                {
                    // A non-zero code means a description with this text and assessment type
                    // already exists.
                    int tempCode = FireDAO.SelectFireDescriptionCode(CurrentDescription.Description, CurrentDescription.AssessmentTypeCode, Utilities.CreateSqlServer());
                    if (tempCode != 0)
                    {
                        MessageBox.Show("Fire Training Description already exists, please try another.", "Duplicate Type", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                        // Returning inside the try still runs the finally block, so the wait
                        // cursor is reset.
                        return;
                    }
                    // Code O.K. write to DB                                        
                    FireDAO.CreateFireDescription(CurrentDescription);
                    // Now change all the other order Numbers
                    int listOrder = -1;
                    // The lookup is read again after the insert, so the new entry is included. The
                    // loop remembers the position of the entry visited just before, starting at
                    // -1.
                    foreach (FireDescription descr in FireDAO.GetFireTrainingLookup())
                    {
                        // Only other entries at or after the new position are considered.
                        if ((descr.OrderAppearsOnForm >= CurrentDescription.OrderAppearsOnForm) && (string.Equals(descr.Description, CurrentDescription.Description) == false))
                        {
                            // But will this lead to a conflict ?
                            if (descr.OrderAppearsOnForm == listOrder)
                            {
                                // A clash with the previous entry's position pushes this entry one
                                // further, e.g. visited positions 1, 2 (new), 2, 3 become 1, 2, 3,
                                // 4 as each bump feeds the next check.
                                descr.OrderAppearsOnForm = ConvertAdapter.ToInt16(listOrder + 1);
                                FireDAO.UpdateFireDescription(descr);
                            }
                        }
                        // Records the possibly bumped position, so the next entry is compared with
                        // it.
                        listOrder = descr.OrderAppearsOnForm;
                    }
                }
                else //editmode == Utilities.EditMode.Update
                {
                    //Does the combination already exist, start the checks.
                    if (string.Equals(InitialDescription.Description, CurrentDescription.Description) == false)
                    {
                        // Checked only when the text changed, so saving an entry under its own
                        // unchanged text is not rejected as a duplicate.
                        int tempCode = FireDAO.SelectFireDescriptionCode(CurrentDescription.Description, CurrentDescription.AssessmentTypeCode, Utilities.CreateSqlServer());
                        if (tempCode != 0)
                        {
                            MessageBox.Show("Fire Training Description already exists, please try another.", "Duplicate Training Description", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                            return;
                        }
                    }
                    // Code O.K. write to DB                    
                    FireDAO.UpdateFireDescription(CurrentDescription);
                    // Now change all the other order Numbers
                    if (InitialDescription.OrderAppearsOnForm != CurrentDescription.OrderAppearsOnForm)
                    {
                        // When moving earlier, every other entry at or after the new position is renumbered
                        // consecutively from i+1. For example, moving to 2 with others at 2, 3, 5
                        // gives 3, 4, 5.
                        i = CurrentDescription.OrderAppearsOnForm;
                        // When moving later, entries between the old and new positions move up one.
                        if (i > InitialDescription.OrderAppearsOnForm)
                        {
                            foreach (FireDescription descr in FireDAO.GetFireTrainingLookup())
                            {
                                // Example: moving from 2 to 4 shifts the others at 3 and 4 down to
                                // 2 and 3.
                                if ((descr.OrderAppearsOnForm > InitialDescription.OrderAppearsOnForm) && (descr.OrderAppearsOnForm <= i) && (string.Equals(descr.Description, CurrentDescription.Description) == false))
                                {
                                    descr.OrderAppearsOnForm = ConvertAdapter.ToInt16(descr.OrderAppearsOnForm - 1);
                                    FireDAO.UpdateFireDescription(descr);
                                }
                            }
                        }
                        else
                        foreach (FireDescription descr in FireDAO.GetFireTrainingLookup())
                        {
                            if ((descr.OrderAppearsOnForm >= i) && (string.Equals(descr.Description, CurrentDescription.Description) == false))
                            {
                                descr.OrderAppearsOnForm = ConvertAdapter.ToInt16(i + 1);
                                FireDAO.UpdateFireDescription(descr);
                                // The next matching entry is then numbered one after this one.
                                i = descr.OrderAppearsOnForm;
                            }
                        }
                    }
                }
                //Call onto the parent form.
                updateParentControl();
                //We've saved, then allow programmatic closure without prompting user to save changes.
                ForceClosing = true;
                // ForceClosing is already set, so Form_Closing skips the prompt.
                Close();
            }
            catch (System.Exception ex)
            {
                // The message names the mode, e.g. "Unable to Create Fire Hazard description."
                Utilities.HandleException("Unable to " + editmode.ToString() + " Fire Hazard description.", ex);
            }
            finally
            {
                // Runs on success, on failure and on the early duplicate returns.
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        ///  Cancel_Click Event to close without saving.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Cancel_Click(object sender, System.EventArgs e)
        {
            //Simply close the form.
            ForceClosing = true;
            // Any unsaved edits are dropped without a prompt, because ForceClosing is set.
            Close();
        }
        /// <summary>
        /// Releases the designer's component container, then lets the base form dispose its
        /// controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }


        /// <summary>
        /// Takes no arguments; subscribers get no details of the saved entry and must reload on
        /// their own.
        /// </summary>
        public delegate void UpdateHandler();
    }
}
