/*
 * Lets the user change one location or address field for the highlighted property, the checked
 * properties in the current filter, or every property in that filter. The caller passes the
 * property and field through LoadFormData before the form is shown, because Form_Load and
 * Form_Shown both read them. Form_Load sets the captions, and Form_Shown reads the property's
 * current value to fill the combo box. The District to Analysis4 code fields become fixed pick
 * lists, while the other fields accept typed text with suggestions and a length cap. On Ok, the
 * user confirms the row count, each update and its history record are written in one transaction,
 * UpdateParentControl is raised and the form closes.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Properties;
using LocationDescription = Lifespan.Core.Utilities.LocationDescription;

namespace Lifespan
{
    public partial class FormChangeLocationName : Form
    {
        /// <summary>
        /// The highlighted property. Form_Shown reads its address, the highlighted-only update
        /// writes to it, and UpdateParentControl receives it after a save.
        /// </summary>
        private int PropertyCode;
        /// <summary>
        /// Chooses the caption, the current value, the list source and the database column. Both
        /// switches throw for a value they do not list.
        /// </summary>
        private LocationDescription UpdateField;

        public FormChangeLocationName()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Must run before Show. If it is skipped, both fields keep their defaults when Form_Load
        /// and Form_Shown read them.
        /// </summary>
        public void LoadFormData(int PropertyCode, LocationDescription UpdateField)
        {
            this.PropertyCode = PropertyCode;
            this.UpdateField = UpdateField;
        }

        public void Form_Load(object sender, EventArgs e)
        {
            // When no property is checked, this option is disabled so it cannot be chosen.
            ApplyToSelected.Enabled = Utilities.GetSelectedPropertiesCount() > 0;
            UpdateFieldName.Text    = GetUpdateFieldCustomizedName(UpdateField);
            this.Text               = "Change " + UpdateFieldName.Text;
        }

        public void Form_Shown(object sender, EventArgs e)
        {
            AddressDao dao    = new AddressDao();
            // The returned object's IsReadOnly flag picks which of the two combo box setups below
            // is used.
            DropDownLocationName currentValue  = GetUpdateFieldCustomizedValue(dao, UpdateField, PropertyCode);
            if (currentValue.IsReadOnly)
            {
                //Read Only Field but don't populate listItem with an empty value.
                Utilities.PopulateComboboxFromArrayList(LocationNameField, dao.SelectMultipleLocationCategory(UpdateField), "Name", "Code");
                // For code fields, Text holds the stored code as a string. It is converted to int
                // so it matches the "Code" value member of the list items.
                LocationNameField.SelectedValue = ConvertAdapter.ToInt32(currentValue.Text);
                // DropDownList blocks free typing, so only a listed code can be saved.
                LocationNameField.DropDownStyle = ComboBoxStyle.DropDownList;
            }
            else
            {
                Utilities.PopulateComboboxFromArrayList(LocationNameField, dao.SelectPredictedAddressFields(UpdateField));
                // The cap comes from GetUpdateFieldCustomizedValue: 10 for Postcode and 30 for the
                // other text fields.
                LocationNameField.MaxLength = currentValue.MaxLength;
                LocationNameField.DropDownStyle = ComboBoxStyle.DropDown;
                LocationNameField.Text = currentValue.Text;
                // Places the caret after the existing text rather than at its start.
                LocationNameField.SelectionStart = currentValue.Text.Length;
            }
        }

        public void Form_HelpButtonClicked(object sender, CancelEventArgs e)
        {
            Utilities.ShowHelp("ChangeLocationName");
        }
             
        public void Form_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("ChangeLocationName");
        }

        /// <summary>
        /// SurveyType shows the fixed caption "Asset Type" and CloneType shows "Survey Type". Every
        /// other case uses a configurable prompt from SystemSettings.
        /// </summary>
        private string GetUpdateFieldCustomizedName(LocationDescription LocationDescription)
        {
            switch (LocationDescription)
            {
                case LocationDescription.District:
                    return SystemSettings.DistrictPrompt;
                case LocationDescription.Estate:
                    return SystemSettings.EstatePrompt;
                case LocationDescription.Block:
                    return SystemSettings.BlockPrompt;  
                case LocationDescription.Archetype:
                    return SystemSettings.ArchetypePrompt;
                case LocationDescription.Analysis1:
                    return SystemSettings.Analysis1Prompt;
                case LocationDescription.Analysis2:
                    return SystemSettings.Analysis2Prompt;
                case LocationDescription.Analysis3:
                    return SystemSettings.Analysis3Prompt;
                case LocationDescription.Analysis4:
                    return SystemSettings.Analysis4Prompt;
                case LocationDescription.Address2:
                    return SystemSettings.Address2Prompt;
                case LocationDescription.Town:
                    return SystemSettings.TownPrompt;
                case LocationDescription.County:
                    return SystemSettings.CountyPrompt;
                case LocationDescription.Postcode:
                    return SystemSettings.PostcodePrompt;
                case LocationDescription.SurveyType:
                    return "Asset Type";
                case LocationDescription.CloneType:
                    return "Survey Type";
                default:
                    throw new Exception("Invalid LocationDescription type specified \"" + UpdateField + "\"");
            }
        }

        /// <summary>
        /// Reads the address once. Code fields use the one-argument constructor, so MaxLength stays
        /// 0 and IsReadOnly is true. Text fields pass a positive cap and stay editable. For
        /// example, Postcode gives Text = the postcode with MaxLength 10, so IsReadOnly is false.
        /// </summary>
        private DropDownLocationName GetUpdateFieldCustomizedValue(AddressDao dao, LocationDescription LocationDescription, int PropertyCode)
        {
            Transfer_Objects.Address address = dao.SelectAddress(PropertyCode);
            switch (LocationDescription)
            {
                case LocationDescription.District:
                    return new DropDownLocationName(address.DistrictCode.ToString());
                case LocationDescription.Estate:
                    return new DropDownLocationName(address.EstateCode.ToString());
                case LocationDescription.Block:
                    return new DropDownLocationName(address.BlockCode.ToString());
                case LocationDescription.Archetype:
                    return new DropDownLocationName(address.ArchetypeCode.ToString());
                case LocationDescription.Analysis1:
                    return new DropDownLocationName(address.Analysis1Code.ToString());
                case LocationDescription.Analysis2:
                    return new DropDownLocationName(address.Analysis2Code.ToString());
                case LocationDescription.Analysis3:
                    return new DropDownLocationName(address.Analysis3Code.ToString());
                case LocationDescription.Analysis4:
                    return new DropDownLocationName(address.Analysis4Code.ToString());
                case LocationDescription.Address2:
                    return new DropDownLocationName(address.Address2, 30);
                case LocationDescription.Town:
                    return new DropDownLocationName(address.Town, 30);
                case LocationDescription.County:
                    return new DropDownLocationName(address.County, 30);
                case LocationDescription.Postcode:
                    return new DropDownLocationName(address.Postcode, 10);
                case LocationDescription.SurveyType:
                    return new DropDownLocationName(address.SurveyType, 30);
                case LocationDescription.CloneType:
                    return new DropDownLocationName(address.CloneType, 30);
                default:
                    throw new Exception("Invalid LocationDescription type specified \"" + UpdateField + "\"");
            }
        }

        /// <summary>
        /// Raised after a successful commit with the highlighted property's code, even when several
        /// properties were updated.
        /// </summary>
        public delegate void UpdateHandler(int PropertyCode);
        public event UpdateHandler UpdateParentControl;
        /// <summary>
        /// Carries a field's current value and its input limit to Form_Shown.
        /// </summary>
        public class DropDownLocationName
        {
            public string Text;
            public int MaxLength;          
            internal DropDownLocationName(string Text, int MaxLength)
            {
                this.Text = Text;
                this.MaxLength = MaxLength;
            }
            internal DropDownLocationName(string Text)
            {
                this.Text = Text;
            }
            /// <summary>
            /// A MaxLength of zero or less marks the field as a pick list, not free text.
            /// </summary>
            public bool IsReadOnly
            {
                get
                {
                    return MaxLength <= 0;
                }
            }
        }
        private void buttonCancel_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void buttonSave_Click(object sender, EventArgs e)
        {
            // Determine the number of rows to be updated.
            int RecordsSelected;
            // The count is only for the prompt. For example, with a filter of 40 rows and 3
            // checked, All reports 40, Selected reports 3 and Highlighted reports 1.
            if (ApplyToAll.Checked)
            {
                RecordsSelected = Utilities.PropertyFilter.AddressItemArray.Length;
            }
            else if (ApplyToSelected.Checked)
            {
                RecordsSelected = Utilities.GetSelectedPropertiesCount();
            }
            else
            {
                RecordsSelected = 1;
            }            
            // Button2 makes "No" the default, so pressing Enter cancels the update.
            if (MessageBox.Show(RecordsSelected + " Properties will be updated, continue?",
                                                  "Confirm Update",
                                                  MessageBoxButtons.YesNo,
                                                  MessageBoxIcon.Question,
                                                  MessageBoxDefaultButton.Button2) == DialogResult.No) { return; }
            // Determine the database field to update.
            string FieldName;
            string Value;
            switch (UpdateField)
            {
                case LocationDescription.District:
                case LocationDescription.Estate:
                case LocationDescription.Block:
                case LocationDescription.Archetype:
                case LocationDescription.Analysis1:
                case LocationDescription.Analysis2:
                case LocationDescription.Analysis3:
                case LocationDescription.Analysis4:
                    // Code fields map to the enum name plus "Code", so Estate becomes the column
                    // "EstateCode". The value saved is the selected item's code, not the displayed
                    // name.
                    FieldName = UpdateField.ToString() + "Code";
                    // SelectedValue is null when nothing in the list is chosen. The method then
                    // returns before any database work starts.
                    if (LocationNameField.SelectedValue == null)
                    {
                        MessageBox.Show("Select a " + UpdateFieldName.Text + " from the list.", this.Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                        return;
                    }
                    Value = LocationNameField.SelectedValue.ToString();
                    break;
                default:
                    // Text fields use the enum name as the column and save whatever is typed,
                    // including an empty string.
                    FieldName = UpdateField.ToString();
                    Value = LocationNameField.Text;
                    break;
            }
            // Prepare batabase connection, transaction and related objects.
            AddressDao dao = new AddressDao();
            // A single connection carries every read, update and history write, so all of them
            // share the transaction below.
            SQLServer sqlServer = Utilities.CreateSqlServer();
            // One history object is reused for every property, and its per-property fields are
            // overwritten before each CreateHistory call.
            Transfer_Objects.History history = new Transfer_Objects.History();
            history.Action = "Update";
            history.ProcedureName = "Property Assets " + Environment.NewLine + "Update Address";
            HistoryDao historyDao = new HistoryDao();
            // Update Database
            try
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                sqlServer.BeginTransaction();
                // Apply to highlighted property
                if (ApplyToHighlighted.Checked)
                {
                    // The address is read before and after the update on the same transaction, so
                    // GetChangesAddress can compare the old and new values, including the
                    // uncommitted change.
                    Transfer_Objects.Address originalValue = dao.SelectAddress(PropertyCode, sqlServer);
                    dao.UpdateSurveyPropertiesTable(sqlServer, FieldName, Value, PropertyCode);
                    Transfer_Objects.Address newValue = dao.SelectAddress(PropertyCode, sqlServer);
                    history.TableName = "Surveys - Properties";
                    history.UPRN = newValue.UPRN;
                    history.Address = newValue.FormattedAddress;
                    history.RecordDescription = string.Empty;
                    history.GetChangesAddress(originalValue, newValue);
                    historyDao.CreateHistory(history, sqlServer);
                }
                else
                {
                    // Each list item's Tag holds the property code used for the select, the update
                    // and the re-select.
                    foreach (ListViewItem Item in Utilities.PropertyFilter.AddressItemArray)
                    {
                        // With All, every row in the filter is updated whether or not it is
                        // checked. Otherwise only checked rows are updated.
                        if (Item.Checked || (ApplyToAll.Checked))
                        {
                            // Apply to selected or all selected properties
                            Transfer_Objects.Address originalValue = dao.SelectAddress(ConvertAdapter.ToInt32(Item.Tag), sqlServer);
                            dao.UpdateSurveyPropertiesTable(sqlServer, FieldName, Value, ConvertAdapter.ToInt32(Item.Tag));
                            Transfer_Objects.Address newValue = dao.SelectAddress(ConvertAdapter.ToInt32(Item.Tag), sqlServer);
                            history.TableName = "Surveys - Properties";
                            history.UPRN = newValue.UPRN;
                            history.Address = newValue.FormattedAddress;
                            history.RecordDescription = string.Empty;
                            history.GetChangesAddress(originalValue, newValue);
                            historyDao.CreateHistory(history, sqlServer);
                        }
                    }
                }
                // The commit runs only after every property and its history row are written. Any
                // exception before this point sends control to the rollback, so no partial batch
                // is kept.
                sqlServer.CommitTransaction();
                // The parent is notified before Close so it can refresh while this form still
                // exists.
                if (UpdateParentControl != null) { UpdateParentControl(this.PropertyCode); }
                Close();
            }
            catch (Exception ex)
            {
                // Rolls back all updates and history rows. The form stays open so the user can
                // retry or cancel.
                sqlServer.RollbackTransaction();
                Utilities.HandleException("Unable to update " + UpdateFieldName.Text + " to Selected Properties.", ex);
            }
            finally
            {
                // Runs on success and on failure, releasing the connection and restoring the
                // cursor set before the transaction began.
                sqlServer.Dispose();
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;            
            }
        }
    }
}
