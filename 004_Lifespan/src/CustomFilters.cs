using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

using Lifespan.Core;
using Lifespan.Business_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>Allows the user to combine personal filters and personalise their Asset Types</summary>
    public partial class CustomFilters : Form
    {
        /// <summary>An editable collection containing the filters being worked on in this form</summary>
        CustomFilterCollection CurrentFilters;

        /// <summary>The model object that we are editing on this form</summary>
        FilterAssetTypes CurrentFilterAssetTypes;

        /// <summary>The model object that we are editing on this form</summary>
        CustomFilterDesign CurrentCustomFilterDesign;

        /// <summary>The model object that we are editing on this form</summary>
        CustomFilterDesign InitialCustomFilterDesign;

        /// <summary>Tells us if we are creating or updating a Custom Filter</summary>
        Utilities.EditMode editmode;

        /// <summary>Set True to ignore values changing whilst setting them simultaneously</summary>
        bool SkipEvents = false;

        #region Events

        /// <summary>
        /// Defines a Delegate to be Implimented when Searching
        /// </summary>
        public delegate void ReloadSearchResults();

        /// <summary>
        /// When the user Saves (Inserts or Updates) a Filter Condition, we need to handle this event on the Main From
        /// </summary>
        public event ReloadSearchResults SearchNow;

        #endregion

        #region Constructor, Load and initialize

        /// <summary>Constructor</summary>
        public CustomFilters()
        {
            InitializeComponent();
        }

        /// <summary>Form Load event</summary>
        private void CustomFilters_Load(object sender, EventArgs e)
        {
        }

        /// <summary>Form Shown event</summary>
        private void CustomFilters_Shown(object sender, EventArgs e)
        {
            // Clone our incoming object, as we don't want to muddle the currently saved one until we save our changes
            this.CurrentCustomFilterDesign = (CustomFilterDesign)Utilities.PropertyFilter.CurrentCustomFilterDesign.Clone();
            // Clone this again so we can compare the Name to see if the user has renamed it when he saves
            this.InitialCustomFilterDesign = (CustomFilterDesign)CurrentCustomFilterDesign.Clone();

            // Clone our Custom Filters so we can abort if we need to
            this.CurrentFilters = Utilities.PropertyFilter.CustomFilters.Clone();

            // Get our current Asset Type setting
            this.CurrentFilterAssetTypes = (FilterAssetTypes)Utilities.PropertyFilter.CurrentAssetFilter.Clone();

            // Tell us if we are creating or updating
            if (this.CurrentCustomFilterDesign.CustomFilterCode > 0)
            {
                // A positive CustomFilterCode means the design already has a database record, so
                // saving updates it. Zero or less means it has none and saving inserts.
                this.editmode = Utilities.EditMode.Update;
            }
            else
            {
                this.editmode = Utilities.EditMode.Create;
            }

            // In Create mode the name box is left blank, so the first save asks for a name.
            if (this.editmode == Utilities.EditMode.Update) this.FilterName.Text = CurrentCustomFilterDesign.Name;

            // Load our Filters, which will be in a list in the first tab
            LoadFilterList();

            // Show our Selected Asset Types
            IncludeEstate.Checked = CurrentFilterAssetTypes.IncludeEstate;
            IncludeBlock.Checked = CurrentFilterAssetTypes.IncludeBlock;
            IncludeDwelling.Checked = CurrentFilterAssetTypes.IncludeDwelling;
            IncludeNonDwelling.Checked = CurrentFilterAssetTypes.IncludeNonDwelling;
            // Each Checked assignment above raises CheckedChanged only if the value actually
            // changed. This runs the sync once more so All matches the loaded values. The handler
            // ignores its sender, so a throwaway CheckBox is enough.
            ToggleIncludeAllAssetTypes(new CheckBox(), new EventArgs());

            // Show our Selected Survey Types
            IncludeSurveyed.Checked = CurrentFilterAssetTypes.IncludeSurveyed;
            IncludeCloned.Checked = CurrentFilterAssetTypes.IncludeCloned;
            IncludePartialCloned.Checked = CurrentFilterAssetTypes.IncludePartialCloned;
            IncludeAddressOnly.Checked = CurrentFilterAssetTypes.IncludeAddressOnly;
            IncludeEditedCopy.Checked = CurrentFilterAssetTypes.IncludeEditedCopy;
            ToggleIncludeAllSurveyTypes(new CheckBox(), new EventArgs());

            // Show our Selected Exclusions
            ExcludeLeaseExpired.Checked = CurrentFilterAssetTypes.ExcludeLeased;
            ExcludeSold.Checked = CurrentFilterAssetTypes.ExcludeSold;
            ExcludeDemolished.Checked = CurrentFilterAssetTypes.ExcludeDemolished;
            ExcludeTransferred.Checked = CurrentFilterAssetTypes.ExcludeTransfered;
            ExcludeExpiredProperty1.Checked = CurrentFilterAssetTypes.ExcludeExpired1;
            ExcludeExpiredProperty2.Checked = CurrentFilterAssetTypes.ExcludeExpired2;
            ExcludeOther.Checked = CurrentFilterAssetTypes.ExcludeOther;
            // ExcludeOther is not part of the All test, so it is restored only from its own saved
            // value.
            ToggleExcludeAll(new CheckBox(), new EventArgs());
        }

        /// <summary>Show our Personalised Filters, this will be contained in a List on the First Tab</summary>
        private void LoadFilterList()
        {
            // The list is rebuilt from CurrentFilters after every add, edit and delete, so the old
            // rows are cleared first.
            FilterList.Items.Clear();

            ListViewItem item;

            // foreach casts each item to ConventionalFilter, so any other item type in the
            // collection throws InvalidCastException here.
            foreach (ConventionalFilter filter in CurrentFilters)
            {
                // Show the operator as text only in the left hand columns
                item = new ListViewItem(filter.FilterCondition.HumanOperator);

                // Show the Clause as text only in the right hand side column
                item.SubItems.Add(filter.BuildHumanQuery());

                // Then pop the actual filter object in the Tag, so we don't need to concatenate it again before re-using it
                item.Tag = filter;

                // Rows follow the order of CurrentFilters.
                FilterList.Items.Add(item);
            }
        }
      

        #region Help


        /// <summary>
        /// The title-bar help button and F1 open the same help topic.
        /// </summary>
        private void CustomFilters_HelpButtonClicked(object sender, CancelEventArgs e) { Lifespan.Core.Utilities.ShowHelp("CustomFilters"); }


        private void CustomFilters_HelpRequested(object sender, HelpEventArgs hlpevent) { Lifespan.Core.Utilities.ShowHelp("CustomFilters"); }


        #endregion

        #endregion

        #region Saving and Closing the Form

        /// <summary>Save the Asset Types and Exclusions, because we don't have the same save button on each tab</summary>
        private void SaveFormData()
        {
            // Save our Asset Types
            CurrentFilterAssetTypes.IncludeEstate = IncludeEstate.Checked;
            CurrentFilterAssetTypes.IncludeBlock = IncludeBlock.Checked;
            CurrentFilterAssetTypes.IncludeDwelling = IncludeDwelling.Checked;
            CurrentFilterAssetTypes.IncludeNonDwelling = IncludeNonDwelling.Checked;
            CurrentFilterAssetTypes.IncludeSurveyed = IncludeSurveyed.Checked;
            CurrentFilterAssetTypes.IncludeCloned = IncludeCloned.Checked;
            CurrentFilterAssetTypes.IncludePartialCloned = IncludePartialCloned.Checked;
            CurrentFilterAssetTypes.IncludeEditedCopy = IncludeEditedCopy.Checked;
            CurrentFilterAssetTypes.IncludeAddressOnly = IncludeAddressOnly.Checked;

            // Save our Exclusions
            CurrentFilterAssetTypes.ExcludeLeased = ExcludeLeaseExpired.Checked;
            CurrentFilterAssetTypes.ExcludeSold = ExcludeSold.Checked;
            CurrentFilterAssetTypes.ExcludeDemolished = ExcludeDemolished.Checked;
            CurrentFilterAssetTypes.ExcludeTransfered = ExcludeTransferred.Checked;
            CurrentFilterAssetTypes.ExcludeExpired1 = ExcludeExpiredProperty1.Checked;
            CurrentFilterAssetTypes.ExcludeExpired2 = ExcludeExpiredProperty2.Checked;
            CurrentFilterAssetTypes.ExcludeOther = ExcludeOther.Checked;
        }

        /// <summary>Disgard any Changes, Close the Form</summary>
        private void Cancel_Click(object sender, EventArgs e)
        {
            // Edits live only in the clones taken in Shown, so closing drops them. A save already
            // made to the database, and the PropertyFilter design it replaced, stay as they are.
            this.Close();
        }

        /// <summary>Save any changes to the Asset Type and Survey Type lists back to the model Object, then return to the parent form</summary>
        private void Find_Click(object sender, EventArgs e)
        {
            // Save our Asset Types and Exclusions
            this.SaveFormData();
            
            // Save our Custom Filters
            Utilities.PropertyFilter.CustomFilters = CurrentFilters.Clone();

            // Save our Asset Type Selections
            Utilities.PropertyFilter.CurrentAssetFilter = (FilterAssetTypes)CurrentFilterAssetTypes.Clone();

            // Save back to the Parent Form, This will be the presentation layer, and so the flap should show you results
            this.SearchNow();
        }

        /// <summary>
        /// Save the Custom Filter to the Database
        /// </summary>
        private void SaveForEveryone_Click(object sender, EventArgs e)
        {
            // Shared save, which stores an empty UserName on the design.
            this.SaveCustomFilter(ButtonType.SaveForEveryone, sender, e);
        }

        /// <summary>
        /// Save the Custom Filter to the Database
        /// </summary>
        private void SaveForJustMe_Click(object sender, EventArgs e)
        {
            // Private save, which stores the current user's UserName on the design.
            this.SaveCustomFilter(ButtonType.SaveForJustMe, sender, e);
        }

        /// <summary>
        /// Chooses the owner written to CurrentCustomFilterDesign.UserName in SaveCustomFilter.
        /// </summary>
        public enum ButtonType
        {
            SaveForJustMe,
            SaveForEveryone
        }
        /// <summary>
        /// Save the Custom Filter to the Database
        /// </summary>
        private void SaveCustomFilter(ButtonType buttonType, object sender, EventArgs e)
        {
            // if no name is supplied, pop a warning and focus to the Tests Tab to enter a name.
            if (string.IsNullOrEmpty(this.FilterName.Text))
            {
                MessageBox.Show("Please enter a unique name to describe this filter.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Information);
                // Tab 0 is the "Filtering" page.
                tabControl1.SelectedIndex = 0;  // Select the Condition Panel
                FilterName.Focus();
                return;
            }

            // Get a Handle to our Database
            Lifespan.Common.SQLServer sqlServer = Utilities.CreateSqlServer();

            // The finally block disposes sqlServer on every path, including the early return for a
            // duplicate name.
            try
            {
                // If we need to check for Duplicate name when Updating, AND differentiate between an update to the current or another Filter
                bool DuplicateNameCheck = true;
                // Only becomes true in Update mode, after a rename that the user confirms as a new
                // filter.
                bool saveAsNew = false;
                if (this.editmode == Utilities.EditMode.Create)
                {
                    // This will force a check for duplicate name
                    DuplicateNameCheck = true;
                }
                else // We are in Update mode
                {
                    // Determine whether to do a check just because we have changed the filter Name when updating
                    DuplicateNameCheck = (this.InitialCustomFilterDesign.Name != this.FilterName.Text);
                    // Yes inserts a new record and leaves the original untouched. No renames the
                    // existing record. The duplicate check runs in both cases.
                    if (DuplicateNameCheck)
                    {
                        // pop the warning and see if wewant to modify the existing or create a new one
                        saveAsNew = (MessageBox.Show("You have changed the original Filter Name, would you like to create this as a new filter?",
                            "Save as New", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes);
                    }
                }

                // Check for an existing record with the same name, and warn that it will not be saved until the name is made unique
                if (DuplicateNameCheck)
                {
                    try
                    {
                        // The name is matched against every record whatever its UserName, so
                        // private and shared filters share one set of names. An update that keeps
                        // its name skips this check, so the record is not flagged against itself.
                        if(sqlServer.GetDataTable("select * from [Custom Filters] where [Name] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(this.FilterName.Text) + "'").Rows.Count  > 0)
                        {
                            MessageBox.Show("Filter Name '" + FilterName.Text + "' is already taken, please try another.", "Duplicate Name", MessageBoxButtons.OK, MessageBoxIcon.Information);                        
                            // This returns before SaveFormData, so nothing is written to the
                            // design or the database.
                            return;
                        }
                    }
                    catch (Exception ex)
                    {
                        // The outer catch reports this through HandleException, with the query
                        // failure kept as the inner exception.
                        throw new Exception("Unable to check for existing Filter.", ex);
                    }
                }

                // Now we can check, get the rest of the Form data
                this.SaveFormData();

                // Join the Transfer Objects, and serialise the result
                CustomFilterContainer getCustomFilterContainer = new CustomFilterContainer(this.CurrentFilters, this.CurrentFilterAssetTypes);

                // Save the Name we have entered
                CurrentCustomFilterDesign.Name = this.FilterName.Text;

                // Serialise to XML
                CurrentCustomFilterDesign.FilterDesignXml = CurrentCustomFilterDesign.SerialiseCustomFilterContainer(getCustomFilterContainer);

                // If the user pressed the Save for everyone button rather than the solo button, blank the UserName
                if (buttonType == ButtonType.SaveForJustMe ) CurrentCustomFilterDesign.UserName = SystemSettings.CurrentUser.UserName;
                else if (buttonType == ButtonType.SaveForEveryone) CurrentCustomFilterDesign.UserName = "";            

                // Save to DataBase
                if (this.editmode == Utilities.EditMode.Create || saveAsNew == true)
                {
                    // The new key is kept on the design, so the copy passed to PropertyFilter
                    // below carries it.
                    CurrentCustomFilterDesign.CustomFilterCode = new Lifespan.Data_Access_Objects.CustomFilterDesignDao().CreateCustomFilterDesign(CurrentCustomFilterDesign, sqlServer);
                    // The design now has a database record, so later saves from this form update it.
                    this.editmode = Utilities.EditMode.Update;
                }
                else
                {
                    // The update is keyed on the existing CustomFilterCode.
                    new Lifespan.Data_Access_Objects.CustomFilterDesignDao().UpdateCustomFilterDesign(CurrentCustomFilterDesign, sqlServer);
                }

                // The values saved in the Database are now the current values as far as we are concerned
                Utilities.PropertyFilter.CurrentCustomFilterDesign = (CustomFilterDesign)this.CurrentCustomFilterDesign.Clone();
                // The next rename comparison is made against the name just saved.
                this.InitialCustomFilterDesign = (CustomFilterDesign)CurrentCustomFilterDesign.Clone();
                MessageBox.Show("Filter Saved Successfully.", "Done", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            catch (Exception ex)
            {
                // PropertyFilter is only updated after the DAO call succeeds, so a failure here
                // leaves the shared design unchanged.
                Utilities.HandleException("Unable to save filter to database.", ex);
            }
            finally
            {
                sqlServer.Dispose();
            }
        }

        #endregion

        #region Context Menu

        /// <summary> Show the user options for altering the selected Filter Condition Clause contents by disabling unsuitable options</summary>
        private void contextMenuStrip1_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // Only Enable Editing when a row is selected in the FilterList
            bool id = (this.FilterList.SelectedItems.Count > 0);
            // Edit and Delete need a selected row. New is always available.
            this.MenuItemEdit.Enabled = id;
            this.MenuItemDelete.Enabled = id;
        }

        /// <summary>New Filter Condition</summary>
        private void MenuItemNew_Click(object sender, EventArgs e)
        {
            // Launch the designer
            CustomFilter_Modify modifyform = new CustomFilter_Modify();
            // The designer starts from an empty ConventionalFilter.
            modifyform.LoadFormData(Utilities.EditMode.Create, new ConventionalFilter());
            modifyform.ShowDialog();

            // Only OK adds the filter. Any other result discards it.
            if (modifyform.DialogResult == DialogResult.OK)
            {
                // Add this item
                this.CurrentFilters.Add(modifyform.CurrentCustomFilter);

                // Refresh grid, to show its in its right place
                LoadFilterList();
            }
        }

        /// <summary>Edit Filter Condition</summary>
        private void MenuItemEdit_Click(object sender, EventArgs e)
        {
            if (this.FilterList.SelectedItems.Count == 0) return;

            CustomFilter_Modify modifyform = new CustomFilter_Modify();
            // The Tag holds the filter object set in LoadFilterList. MultiSelect is off, so [0] is
            // the only selection.
            modifyform.LoadFormData(Utilities.EditMode.Update, (CustomFilter)this.FilterList.SelectedItems[0].Tag);
            modifyform.ShowDialog();

            // The original item is found by IndexOf with the designer's InitialCustomFilter, so
            // that must match the entry held in CurrentFilters.
            if (modifyform.DialogResult == DialogResult.OK)
            {
                // Replace the original item with the modified one
                this.CurrentFilters[this.CurrentFilters.IndexOf(modifyform.InitialCustomFilter)] = modifyform.CurrentCustomFilter;

                // Refresh grid, to show its in its right place
                LoadFilterList();
            }
        }

        /// <summary>Delete Filter Condition</summary>
        private void MenuItemDelete_Click(object sender, EventArgs e)
        {
            // SelectedItems[0] needs a row to be selected. The Opening handler disables this item
            // when none is.
            this.CurrentFilters.Remove((CustomFilter)this.FilterList.SelectedItems[0].Tag);
            LoadFilterList();
        }

        #endregion

        #region Setting All checkboxes

        /// <summary>
        /// Set the IncludeAllAssetTypes Checked property to match the others on the group
        /// </summary>
        private void IncludeAllAssetTypes_CheckedChanged(object sender, EventArgs e)
        {
            // Don't call ourselves when we need to change all the others BEFORE refreshing the list
            this.SkipEvents = true;
            // Without SkipEvents, checking All would first turn on Estate, whose handler
            // recomputes All as false because Block, Dwelling and NonDwelling are still off. The
            // next three lines would then copy that false.
            IncludeEstate.Checked = IncludeAllAssetTypes.Checked;
            IncludeBlock.Checked = IncludeAllAssetTypes.Checked;
            IncludeDwelling.Checked = IncludeAllAssetTypes.Checked;
            IncludeNonDwelling.Checked = IncludeAllAssetTypes.Checked;
            // Cleared so that later single-box clicks resync All again.
            this.SkipEvents = false;

            // And update the list of PrintObjects
            ToggleApplyButton();
        }

        /// <summary>If one of the checkboxes changed, set the IncludeAllAssetTypes box to REFLECT it correctly</summary>
        private void ToggleIncludeAllAssetTypes(object sender, EventArgs e)
        {
            // Set while All is pushing its value onto every box, so each box change does not
            // recompute All halfway through.
            if (SkipEvents) return;

            // Detached so that setting All here does not run IncludeAllAssetTypes_CheckedChanged.
            // For example, unchecking Block sets All to false, and that handler would then uncheck
            // Estate, Dwelling and NonDwelling as well.
            IncludeAllAssetTypes.CheckedChanged -= IncludeAllAssetTypes_CheckedChanged;
            IncludeAllAssetTypes.Checked = (IncludeEstate.Checked && IncludeBlock.Checked && IncludeDwelling.Checked && IncludeNonDwelling.Checked);
            // Re-added once for each removal, otherwise the handler would run twice per change.
            IncludeAllAssetTypes.CheckedChanged += new EventHandler(IncludeAllAssetTypes_CheckedChanged);

            // And update the list of PrintObjects
            ToggleApplyButton();
        }


        /// <summary>Set the IncludeAllSurveyTypes Checked property to match the others on the group</summary>
        private void IncludeAllSurveyTypes_CheckedChanged(object sender, EventArgs e)
        {
            // Don't call ourselves when we need to change all the others BEFORE refreshing the list
            this.SkipEvents = true;
            // Same ordering rule as the asset types: the survey boxes are set with SkipEvents on,
            // so All is not recomputed between lines.
            IncludeSurveyed.Checked = IncludeAllSurveyTypes.Checked;
            IncludeCloned.Checked = IncludeAllSurveyTypes.Checked;
            IncludePartialCloned.Checked = IncludeAllSurveyTypes.Checked;
            IncludeAddressOnly.Checked = IncludeAllSurveyTypes.Checked;
            IncludeEditedCopy.Checked = IncludeAllSurveyTypes.Checked;
            this.SkipEvents = false;

            // And update the list of PrintObjects
            ToggleApplyButton();
        }

        /// <summary>Set the IncludeAllSurveyTypes Checked property to match the others on the group</summary>
        private void ToggleIncludeAllSurveyTypes(object sender, EventArgs e)
        {
            if (SkipEvents) return;

            // Detached for the same reason as the asset-type All box.
            IncludeAllSurveyTypes.CheckedChanged -= IncludeAllSurveyTypes_CheckedChanged;
            IncludeAllSurveyTypes.Checked= (IncludeCloned.Checked && IncludeSurveyed.Checked && IncludePartialCloned.Checked && IncludeAddressOnly.Checked && IncludeEditedCopy.Checked);
            IncludeAllSurveyTypes.CheckedChanged += new EventHandler(IncludeAllSurveyTypes_CheckedChanged);

            // And update the list of PrintObjects
            ToggleApplyButton();
        }


        /// <summary>Set the ExcludeAll Checked property to match the others on the group</summary>
        private void ExcludeAll_CheckedChanged(object sender, EventArgs e)
        {
            // Don't call ourselves when we need to change all the others BEFORE refreshing the list
            this.SkipEvents = true;
            // Same ordering rule: the exclusion boxes are set with SkipEvents on.
            ExcludeLeaseExpired.Checked = ExcludeAll.Checked;
            ExcludeSold.Checked = ExcludeAll.Checked;
            ExcludeDemolished.Checked = ExcludeAll.Checked;
            ExcludeTransferred.Checked = ExcludeAll.Checked;
            ExcludeExpiredProperty1.Checked = ExcludeAll.Checked;
            ExcludeExpiredProperty2.Checked = ExcludeAll.Checked;
            // This one is NOT ExcludeAll checkbox
            ExcludeOther.Checked = !ExcludeAll.Checked;
            this.SkipEvents = false;

            // And update the list of PrintObjects
            ToggleApplyButton();
        }

        /// <summary>Set the ExcludeAll Checked property to match the others on the group</summary>
        private void ToggleExcludeAll(object sender, EventArgs e)
        {
            if (SkipEvents) return;

            // Detached so that setting ExcludeAll does not push its value back onto every
            // exclusion box.
            ExcludeAll.CheckedChanged -= ExcludeAll_CheckedChanged;
            // ExcludeOther is left out of this test. ExcludeAll_CheckedChanged sets it to the
            // opposite of All instead.
            ExcludeAll.Checked = (ExcludeLeaseExpired.Checked && ExcludeSold.Checked
                && ExcludeDemolished.Checked && ExcludeTransferred.Checked
                && ExcludeExpiredProperty1.Checked && ExcludeExpiredProperty2.Checked);
            ExcludeAll.CheckedChanged += new EventHandler(ExcludeAll_CheckedChanged);

            // And update the list of PrintObjects
            ToggleApplyButton();
        }
        #endregion

        #region Toggle Apply Button

        /// <summary>Is fired when the Form is shown and every time the user changes something so that they can always apply it</summary>
        private void ToggleApplyButton()
        {
        }
        #endregion
    }
}
