/*
 * Edits one custom filter, either a conventional condition (And/Or, dataset, field, operator,
 * values) or a free-form SQL query with a description. The caller must call LoadFormData before
 * the form is shown, because the Shown handler reads the edit mode and CurrentCustomFilter to
 * restore the controls. Control changes cascade: a dataset change rebuilds the field list, a field
 * selection rebuilds the operators and the pick-from-list state, and that rebuilds the value list.
 * Both list views run in virtual mode and read their items from the Fields and Values arrays. OK
 * validates, then writes the controls back into CurrentCustomFilter, while InitialCustomFilter
 * keeps its own clone of the loaded filter.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Lifespan.Core;
using Lifespan.Business_Objects;
using Lifespan.Custom_Controls;
using Lifespan.Properties;
using System.Linq;

namespace Lifespan
{
    public partial class CustomFilter_Modify : Form
    {
        /// <summary>
        /// Items for the field list view; FilterFieldListView_RetrieveVirtualItem indexes this
        /// array directly, so VirtualListSize is always set from its length right after it is
        /// rebuilt.
        /// </summary>
        private ListViewItem[] Fields = new ListViewItem[0];
        /// <summary>
        /// Items for the value list view; the ticked state lives on these items, and SaveFormData
        /// reads Checked from here rather than from the control.
        /// </summary>
        private ListViewItem[] Values = new ListViewItem[0];

        private Utilities.EditMode editmode;
        /// <summary>
        /// While true, PickFromList_CheckedChanged returns at once, so Shown can restore the field
        /// and checkbox without rebuilding the value list or showing its validation message midway.
        /// </summary>
        private bool StopEventFromPopulatingFilterValues;
        /// <summary>
        /// Both filters are replaced by LoadFormData; only CurrentCustomFilter is written by
        /// SaveFormData.
        /// </summary>
        public CustomFilter InitialCustomFilter = new ConventionalFilter();
        public CustomFilter CurrentCustomFilter = new ConventionalFilter();

        public CustomFilter_Modify()
        {
            InitializeComponent();
        }

        #region Page and Data Load Events (2)
        /// <summary>
        /// Runs before Shown, so the combos are filled by the time Shown restores a saved selection
        /// into them.
        /// </summary>
        private void CustomFilter_Modify_Load(object sender, EventArgs e)
        {
            // populate the static combo boxes
            FilterCondition.Items.Add(DataDictionary.And);
            FilterCondition.Items.Add(DataDictionary.Or);
            // FilterCondition is Sorted, so index 0 is whichever of And/Or sorts first by its
            // display text, not necessarily And.
            FilterCondition.SelectedIndex = 0;

            FilterDataSet.Items.Clear();
            foreach (string ds in Enum.GetNames(typeof(DataDictionary.LifespanDataSets)))
            {
                // a custom Filter of type schedule of rates or any artificial grouping dataset is not supported
                DataDictionary.LifespanDataSets lFilterDataSet = (DataDictionary.LifespanDataSets)Enum.Parse(typeof(DataDictionary.LifespanDataSets), ds);
                // ScheduleOfRates and any dataset that DataDictionary reports as an artificial
                // grouping are left out of the dataset combo.
                if (lFilterDataSet != DataDictionary.LifespanDataSets.ScheduleOfRates && !new DataDictionary().IsArtificialGroupingDataSet(lFilterDataSet))
                {
                    FilterDataSet.Items.Add(new DataDictionary.SurveyModuleItem(lFilterDataSet));
				}
            }
        }

        /// <summary>
        /// Edits go to a clone rather than to CustomFilterIn itself, and InitialCustomFilter comes
        /// from a second Clone call so it is a separate object from the one being edited.
        /// </summary>
        public void LoadFormData(Utilities.EditMode editmode, CustomFilter CustomFilterIn)
        {
            this.editmode = editmode;

            CurrentCustomFilter = CustomFilterIn.Clone();
            InitialCustomFilter = CustomFilterIn.Clone();
        }

        private void CustomFilter_Modify_Shown(object sender, EventArgs e)
        {
            // A new filter only needs the conventional tab; selecting index 0 raises
            // FilterType_SelectedIndexChanged, which shows that tab.
            if (editmode == Utilities.EditMode.Create)
            {                
                FilterType.SelectedIndex = 0;
                return;
            }

            // Index 1 shows the raw SQL tab; its text boxes stay disabled unless the key
            // combination in FilterValueTextBox_KeyDown enables them.
            if (CurrentCustomFilter.IsRawSql)
            {
                FilterType.SelectedIndex = 1;
                RawHumanQuery.Text = CurrentCustomFilter.RawHumanQuery;
                RawSqlQuery.Text = CurrentCustomFilter.RawSqlQuery;
                return;
            }
            FilterType.SelectedIndex = 0;

            // load form data for an edit
            FilterCondition.SelectedItem = CurrentCustomFilter.FilterCondition;
            FilterDataSet.SelectedItem = CurrentCustomFilter.FilterDataset;
            // Called directly so the field list is rebuilt for this dataset even if the assignment
            // above raised no SelectedIndexChanged; PopulateFilterFields also marks the saved
            // field as selected.
            FilterDataSet_SelectedIndexChanged(new Object(), new EventArgs());

            // The flag must be set before the field is selected and the checkbox is set, because
            // both can trigger a value-list rebuild before the field handler has set up the
            // operators and the checkbox.
            StopEventFromPopulatingFilterValues = true;
            SelectCurrentFilterField(CurrentCustomFilter.FilterField.HumanFieldName);
            PickFromList.Checked = !CurrentCustomFilter.IsFreeTextValue;
            StopEventFromPopulatingFilterValues = false;

            // Called once the flag is cleared, so operators, PickFromList constraints and the
            // value list are built in a single pass for the restored field.
            FilterFieldListView_SelectedIndexChanged(new Object(), new EventArgs());
            // Must come after the field handler, because PopulateFilterOperators resets the
            // operator to index 0.
            FilterOperator.SelectedItem = CurrentCustomFilter.FilterOperator;
            // In list mode PopulateFilterValues has already ticked the saved values by HumanValue,
            // so this only selects and scrolls to the first one; in free-text mode the first saved
            // value holds the typed text.
            if (PickFromList.Checked)
                SelectFirstCheckedFilterValue();
            else
                FilterValueTextBox.Text = CurrentCustomFilter.FilterValues[0].HumanValue;
        }
        #endregion

        #region button events (2) validateform save form
        /// <summary>
        /// Checks run in screen order; the first failure shows a message, focuses the offending
        /// control and returns false. The branch depends on the combo text matching the designer
        /// item "Conventional" exactly; any other text is treated as raw SQL.
        /// </summary>
        private bool ValidateFormData()
        {
            if (FilterType.Text == "Conventional") 
            {
                if (FilterCondition.SelectedItem == null)
                {
                    MessageBox.Show("Select And/Or for the condition placed on this filter.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    FilterCondition.Focus();
                    return false;
                }

                if (FilterDataSet.SelectedItem == null)
                {
                    MessageBox.Show("Select a dataset.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    FilterDataSet.Focus();
                    return false;
                }

                if (FilterFieldListView.VirtualModeSelectedItems.Count == 0)
                {
                    MessageBox.Show("Select a field to filter on.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    FilterFieldListView.Focus();
                    return false;
                }

                if (FilterOperator.SelectedItem == null)
                {
                    MessageBox.Show("Select an operator to apply to this field and the selected values.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    FilterOperator.Focus();
                    return false;
                }

                // In list mode at least one value must be ticked; in text mode the text box must
                // be non-empty. Only one of the two is checked, depending on PickFromList.
                if (PickFromList.Checked && FilterValueListView.VirtualModeCheckedItems.Count == 0)
                {
                    MessageBox.Show("Tick some values to filter by for the selected field.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    FilterValueListView.Focus();
                    return false;
                }

                if (!PickFromList.Checked && (string.IsNullOrEmpty(FilterValueTextBox.Text)))
                {
                    MessageBox.Show("Enter a value to filter by for the selected field.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    FilterValueTextBox.Focus();
                    return false;
                }

                // check that dates are enterd correctly
                DateTime dateTemp;
                // Only free-text values on a field whose DatabaseType is "datetime" are parsed;
                // DateTime.TryParse uses the current culture's rules, not the fixed pattern in the
                // message.
                if (!PickFromList.Checked && ((DataDictionary.FieldItem)FilterFieldListView.VirtualModeSelectedItems[0].Tag).DatabaseType == "datetime")
                    if (!DateTime.TryParse(FilterValueTextBox.Text, out dateTemp))
                    {
                        MessageBox.Show("Dates must be entered in the format DD/MM/YYYY.","Invalid", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        FilterValueTextBox.Focus();
                        return false;
                    }
            }
            else
            {
				if (string.IsNullOrEmpty(RawHumanQuery.Text))
				{
					MessageBox.Show("A human description of this query must be given.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
					RawHumanQuery.Focus();
					return false;
				}
				if (string.IsNullOrEmpty(RawSqlQuery.Text))
				{
					MessageBox.Show("An SQL query must be given.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
					RawSqlQuery.Focus();
					return false;
				}
            }

            return true;
        }

        /// <summary>
        /// Relies on ValidateFormData having passed, since it casts the selected items directly and
        /// indexes the first selected field without checks.
        /// </summary>
        private void SaveFormData()
        {
            if (FilterType.Text == "Conventional") 
            {
                List <DataDictionary.FieldValue> FilterValues = new List<DataDictionary.FieldValue>();
                if (PickFromList.Checked)
                {
                    CurrentCustomFilter.IsFreeTextValue = false;
                    // Values follow the order of the value list, so saved FilterValues keep that
                    // order rather than the order they were ticked.
                    for (int i = 0; i < Values.Length; i++)
                    {
                        if (Values[i].Checked)
                        {
                            FilterValues.Add((DataDictionary.FieldValue)Values[i].Tag);
                        }
                    }
                }
                else
                {
                    CurrentCustomFilter.IsFreeTextValue = true;
                    // Free text becomes one FieldValue whose two constructor arguments are both
                    // the typed text.
                    FilterValues.Add(new DataDictionary.FieldValue(FilterValueTextBox.Text, FilterValueTextBox.Text));  
                }

                CurrentCustomFilter.IsRawSql = false;
                CurrentCustomFilter.FilterCondition = (DataDictionary.ComparisonOperator)FilterCondition.SelectedItem;
                CurrentCustomFilter.FilterDataset = (DataDictionary.SurveyModuleItem)FilterDataSet.SelectedItem;
                CurrentCustomFilter.FilterField = (DataDictionary.FieldItem)FilterFieldListView.VirtualModeSelectedItems[0].Tag;
                CurrentCustomFilter.FilterOperator = (DataDictionary.ComparisonOperator)FilterOperator.SelectedItem;
                CurrentCustomFilter.FilterValues = FilterValues;
            }
            else
            {
                // Raw SQL filters get a fixed And condition, the PropertyAddress dataset and a
                // field item with empty names; FilterOperator and FilterValues are not assigned in
                // this branch.
                CurrentCustomFilter.IsRawSql = true;
                CurrentCustomFilter.FilterCondition = DataDictionary.And;
                CurrentCustomFilter.FilterDataset = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
                CurrentCustomFilter.RawHumanQuery = RawHumanQuery.Text;
                CurrentCustomFilter.RawSqlQuery = RawSqlQuery.Text;
                CurrentCustomFilter.FilterField = new DataDictionary.FieldItem(CurrentCustomFilter.FilterDataset, string.Empty, string.Empty);
                CurrentCustomFilter.IsFreeTextValue = false;
            }
        }
        #endregion

        #region help events (2)
        /// <summary>
        /// Both the title-bar help button and F1 open the same help topic.
        /// </summary>
        private void CustomFilter_Modify_HelpButtonClicked(object sender, System.ComponentModel.CancelEventArgs e)
        {
            Utilities.ShowHelp("CustomFilters_SetUpFilter");
        }

        private void CustomFilter_Modify_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("CustomFilters_SetUpFilter");
        }
        #endregion

        #region control events (9)
        /// <summary>
        /// Exactly one of the two tab pages is shown at a time, switched through
        /// DynamicTabControl.ShowOrHide.
        /// </summary>
        private void FilterType_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (FilterType.Text == "Conventional")
            {
                dynamicTabControl1.ShowOrHide(tabPageConventional, true);
                dynamicTabControl1.ShowOrHide(tabPageRawSql, false);
            }
            else
            {
                dynamicTabControl1.ShowOrHide(tabPageConventional, false);
                dynamicTabControl1.ShowOrHide(tabPageRawSql, true);
            }
        }

        /// <summary>
        /// Both lists are emptied first, so neither virtual list asks for an item from an array
        /// built for the previous dataset.
        /// </summary>
        private void FilterDataSet_SelectedIndexChanged(object sender, EventArgs e)
        {
            // always clear the field and value list, and reset the search criteria
            FilterFieldListView.VirtualListSize = 0;
            FilterFieldListView.Refresh();
            FilterValueListView.VirtualListSize = 0;
            FilterValueListView.Refresh();
            if (FilterDataSet.SelectedItem == null)
            {
                return;
            }
            PopulateFilterFields();
        }

        /// <summary>
        /// Also raised when the selection is cleared, which is why an empty selection returns early
        /// after focusing the dataset combo.
        /// </summary>
        private void FilterFieldListView_SelectedIndexChanged(object sender, EventArgs e)
       {
            if (FilterDataSet.SelectedItem == null 
                || FilterFieldListView.VirtualModeSelectedItems.Count == 0)
            {
                FilterDataSet.Focus();
                return;
            }
            // filter operators for the selected field
            DataDictionary.FieldItem filterField = (DataDictionary.FieldItem)FilterFieldListView.VirtualModeSelectedItems[0].Tag;
            PopulateFilterOperators(filterField.ComparisonOptions);

            // Boolean fields are forced to list mode and text fields to free-text mode, with the
            // checkbox locked; other fields let the user choose.
            if (filterField.IsBooleanField)
            {
                PickFromList.Checked = true;
                PickFromList.Enabled = false;
            }
            else if (filterField.IsTextField)
            {
                PickFromList.Checked = false;
                PickFromList.Enabled = false;
            }
            else
            {
                PickFromList.Enabled = true;
            }
            // populate filter values for the selected field
            PickFromList_CheckedChanged(new Object(), new EventArgs());
        }

        private void PickFromList_CheckedChanged(object sender, EventArgs e)
        {
            if (StopEventFromPopulatingFilterValues)
                return;

            #region Validation
            if (FilterDataSet.SelectedItem == null
                || FilterFieldListView.VirtualModeSelectedItems.Count == 0)
            {
                MessageBox.Show("Please select a Dataset and field", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }
            #endregion
            // always clear the value list
            FilterValueListView.VirtualListSize = 0;
            FilterValueListView.Refresh();     

            // Only one input is enabled at a time: the tick list in list mode, the text box
            // otherwise.
            FilterValueListView.Enabled = PickFromList.Checked;
            FilterValueTextBox.Enabled = !PickFromList.Checked;

            if (PickFromList.Checked)
            {
                // Switching to list mode discards typed text; switching to text mode keeps
                // whatever text is there and only empties the list.
                FilterValueTextBox.Text = string.Empty;
                PopulateFilterValues();
            }
        }

        private void FilterValueListView_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            // Virtual mode asks for items by index; the indexes stay in range because
            // VirtualListSize always equals Values.Length.
            e.Item = Values[e.ItemIndex];
        }

        private void FilterFieldListView_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            e.Item = Fields[e.ItemIndex];
        }
        #endregion

        #region data loading and management (6)
        public void PopulateFilterFields()
        {
            this.Cursor = Cursors.WaitCursor;

            DataDictionary.SurveyModuleItem filterDataset = (DataDictionary.SurveyModuleItem)FilterDataSet.SelectedItem;
            // The dataset's own list is sorted in place by DataDictionaryFieldItemStringComparer,
            // so the sort also changes the order seen by other users of that list.
            List<DataDictionary.FieldItem> fieldsForSelectedDataset = filterDataset.list;

            Fields = new ListViewItem[fieldsForSelectedDataset.Count];

			fieldsForSelectedDataset.Sort(new DataDictionaryFieldItemStringComparer());

			for (int i = 0; i < fieldsForSelectedDataset.Count; i++)
            {
                Fields[i] = new ListViewItem(fieldsForSelectedDataset[i].HumanFieldName);
                Fields[i].Tag = fieldsForSelectedDataset[i];

                // Marks the field of the filter being edited as selected, matched by its display
                // name.
                if (CurrentCustomFilter.FilterField != null && CurrentCustomFilter.FilterField.HumanFieldName == fieldsForSelectedDataset[i].HumanFieldName)
                    Fields[i].Selected = true;
            }
            // VirtualMode is set before VirtualListSize so the list reads from the new Fields
            // array.
            FilterFieldListView.VirtualMode = true;
            FilterFieldListView.VirtualListSize = Fields.Length;
            this.Cursor = Cursors.Default;
        }

        public void PopulateFilterValues()
        {
            this.Cursor = Cursors.WaitCursor;
            // Requires a selected field; callers reach this only after checking that one exists.
            DataDictionary.FieldItem filterField = (DataDictionary.FieldItem)FilterFieldListView.VirtualModeSelectedItems[0].Tag;
            List<DataDictionary.FieldValue> valuesForSelectedField = filterField.PossibleFilterValues;
            Values = new ListViewItem[valuesForSelectedField.Count];
            for (int i = 0; i < valuesForSelectedField.Count; i++)
            {
                DataDictionary.FieldValue fv = valuesForSelectedField[i];
                Values[i] = new ListViewItem(fv.HumanValue);
                Values[i].Tag = fv;

                // Pre-ticks every value whose HumanValue matches a value already in the filter
                // being edited, comparing each value against the whole saved list.
                if (CurrentCustomFilter != null)
                    for (int k = 0; k < CurrentCustomFilter.FilterValues.Count; k++)
                        if (CurrentCustomFilter.FilterValues[k].HumanValue == fv.HumanValue)
                            Values[i].Checked = true;
            }
            FilterValueListView.VirtualMode = true;
            FilterValueListView.VirtualListSize = Values.Length;
            this.Cursor = Cursors.Default;
        }

        private void PopulateFilterOperators(List<DataDictionary.ComparisonOperator> ComparisonOptions)
        {
            FilterOperator.Items.Clear();
            // Items are cleared and then refilled inside BeginUpdate/EndUpdate, and index 0 is
            // selected so a field change always leaves an operator chosen.
            FilterOperator.BeginUpdate();
            foreach (DataDictionary.ComparisonOperator s in ComparisonOptions)
            {
                FilterOperator.Items.Add(s);
            }
            FilterOperator.EndUpdate();
            FilterOperator.SelectedIndex = 0;
        }

        /// <summary>
        /// Linear search by display text; the first match is selected, focused and scrolled into
        /// view, and the loop stops there.
        /// </summary>
        private void SelectCurrentFilterField(string FieldName)
        {
            for (int i = 0; i < FilterFieldListView.Items.Count; i++)
            {
                if (FilterFieldListView.Items[i].Text == FieldName)
                {
                    FilterFieldListView.Items[i].Selected = true;
                    FilterFieldListView.Select();
                    FilterFieldListView.EnsureVisible(i);
                    break;
                }
            }
        }

        /// <summary>
        /// Same pattern as SelectCurrentFilterField, applied to the first ticked value.
        /// </summary>
        private void SelectFirstCheckedFilterValue()
        {
            for (int i = 0; i < FilterValueListView.Items.Count; i++)
            {
                if (FilterValueListView.Items[i].Checked)
                {
                    FilterValueListView.Items[i].Selected = true;
                    FilterValueListView.Select();
                    FilterValueListView.EnsureVisible(i);
                    break;
                }
            }
        }
        #endregion

        private void Ok_Click(object sender, EventArgs e)
        {
            #region Validation
            // On a failed check the form stays open with the focus already moved to the control
            // that needs attention.
            if (!ValidateFormData()) 
			{
				return;
			}
            #endregion
            // DialogResult is set only after saving, so a caller that sees OK can read the saved
            // CurrentCustomFilter.
            SaveFormData();
            DialogResult = DialogResult.OK;
            Close();
        }

        private void Cancel_Click(object sender, EventArgs e)
        {
            // CurrentCustomFilter is left as LoadFormData set it; no control values are written
            // back.
            DialogResult = DialogResult.Cancel;
            Close();
        }

        private void FilterValueTextBox_KeyDown(object sender, KeyEventArgs e)
        {
			// Ctrl+Shift+Alt+F12 in the value text box reveals the filter-type combo and enables
			// the raw SQL boxes; nothing in this form hides or disables them again.
			if (e.Shift && e.Alt && e.Control && e.KeyCode == Keys.F12)
            {
                lblFilterType.Visible = true;
                FilterType.Visible = true;

                RawHumanQuery.Enabled = true;
                RawSqlQuery.Enabled = true;
            }
        }
    }

}
