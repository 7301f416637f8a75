/*
 * Shows one property's address, location categories and survey details in a two-column table of
 * captioned boxes, and lets the user enter a new property or change the shown one. The eighteen
 * rows are built once: rows 6 to 13 are drop-down lists, and the other rows are text boxes that
 * are read-only outside editing. The parent form's UpdateModules and ClearModules events call
 * updateControl and clearControl, and both do nothing while editing is on. New, Edit, Save and
 * Cancel switch edit mode through SetEditing. Save writes through AddressDao and then asks the
 * parent form to reload its property list.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The address module: shows the address, area names and survey details of the property
    /// selected in the main list; New, Edit and Save enter or change a property. It follows the main window's UpdateModules and
    /// ClearModules events.
    /// </summary>
    public class UserControlAddress : UserControl
    {
        private TableLayoutPanel table;
        private GroupBox groupAddress;
        /// <summary>
        /// values holds one control per caption, indexed by row. lists holds the same eight combo
        /// boxes as values[6] to values[13], so lists[k] is values[k + 6].
        /// </summary>
        private Control[] values;
        private ComboBox[] lists;
        private string[] captions;
        private FlowLayoutPanel buttons;
        private Button buttonNew, buttonEdit, buttonSave, buttonCancel;
        /// <summary>
        /// propertyCode is 0 when no saved property is shown. In that case Edit stays disabled and
        /// Save creates a property instead of updating one.
        /// </summary>
        private int propertyCode;
        /// <summary>
        /// editing stays true from New or Edit until Save succeeds or Cancel is pressed, so
        /// selections in the main window cannot overwrite typed text.
        /// </summary>
        private bool editing;
        // The boxes the user may type in: UPRN, address lines, town, county, postcode, survey type, surveyor, survey date, comments.
        private static readonly int[] editable = { 0, 1, 2, 3, 4, 5, 14, 15, 16, 17 };
        // Rows 6 to 13 are chosen from the location lists the settings define.
        private static readonly Utilities.LocationDescription[] locations = {
            Utilities.LocationDescription.District, Utilities.LocationDescription.Estate, Utilities.LocationDescription.Block, Utilities.LocationDescription.Archetype,
            Utilities.LocationDescription.Analysis1, Utilities.LocationDescription.Analysis2, Utilities.LocationDescription.Analysis3, Utilities.LocationDescription.Analysis4 };

        public UserControlAddress()
        {
            // The order of captions fixes the row order, and every hard-coded index depends on it:
            // 0 is the UPRN, 16 the survey date and 17 the comments. The editable and locations
            // arrays depend on it too.
            captions = new string[] {
                SystemSettings.UPRNPrompt, "Address 1", "Address 2", "Town", "County", "Postcode",
                SystemSettings.DistrictPrompt, SystemSettings.EstatePrompt, SystemSettings.BlockPrompt, SystemSettings.ArchetypePrompt,
                SystemSettings.Analysis1Prompt, SystemSettings.Analysis2Prompt, SystemSettings.Analysis3Prompt, SystemSettings.Analysis4Prompt,
                "Survey type", "Surveyor", "Survey date", "Comments" };
            groupAddress = new GroupBox();
            table = new TableLayoutPanel();
            SuspendLayout();
            table.ColumnCount = 2;
            table.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 130F));
            table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            table.Dock = DockStyle.Fill;
            table.AutoScroll = true;
            values = new Control[captions.Length];
            lists = new ComboBox[locations.Length];
            for (int i = 0; i < captions.Length; i++)
            {
                Label caption = new Label();
                caption.Text = captions[i];
                caption.AutoSize = true;
                caption.Anchor = AnchorStyles.Left;
                // Rows 6 to 13 map to indexes 0 to 7 of lists and locations. For example, row 9
                // becomes lists[3], which is filled with Archetype categories.
                if (i >= 6 && i < 6 + locations.Length)
                {
                    lists[i - 6] = new ComboBox();
                    // DropDownList blocks free typing, so a list's selected item is either a
                    // LocationCategory added by LoadLists or nothing.
                    lists[i - 6].DropDownStyle = ComboBoxStyle.DropDownList;
                    lists[i - 6].DisplayMember = "Name";
                    values[i] = lists[i - 6];
                }
                else
                    values[i] = new TextBox { ReadOnly = true };
                values[i].Dock = DockStyle.Fill;
                table.Controls.Add(caption, 0, i);
                table.Controls.Add(values[i], 1, i);
            }
            ((TextBox)values[captions.Length - 1]).Multiline = true;
            values[captions.Length - 1].Height = 60;
            groupAddress.Text = "Address";
            groupAddress.Dock = DockStyle.Fill;
            groupAddress.Controls.Add(table);
            buttons = new FlowLayoutPanel();
            buttons.Dock = DockStyle.Bottom;
            buttons.Height = 32;
            buttonNew = AddButton("New", buttonNew_Click);
            buttonEdit = AddButton("Edit", buttonEdit_Click);
            buttonSave = AddButton("Save", buttonSave_Click);
            buttonCancel = AddButton("Cancel", buttonCancel_Click);
            Controls.Add(groupAddress);
            Controls.Add(buttons);
            Name = "UserControlAddress";
            Size = new Size(500, 520);
            // The events are attached in Load because ParentForm is only set once the control sits
            // on a form.
            Load += UserControlAddress_Load;
            ResumeLayout(false);
        }

        private void UserControlAddress_Load(object sender, EventArgs e)
        {
            // When the host form is not a PropertyAssets, no events are attached and the control
            // changes only through its own buttons.
            PropertyAssets parent = this.ParentForm as PropertyAssets;
            if (parent != null)
            {
                parent.UpdateModules += new PropertyAssets.UpdateHandler(updateControl);
                parent.ClearModules += new PropertyAssets.ClearHandler(clearControl);
            }
            SetEditing(false);
        }

        private Button AddButton(string text, EventHandler click)
        {
            Button button = new Button();
            button.Text = text;
            button.Click += click;
            buttons.Controls.Add(button);
            return button;
        }

        private void SetEditing(bool on)
        {
            editing = on;
            // These casts hold only because every index in editable is a text-box row; putting a
            // list row there would throw InvalidCastException.
            foreach (int i in editable) ((TextBox)values[i]).ReadOnly = !on;
            foreach (ComboBox list in lists) list.Enabled = on;
            buttonNew.Enabled = !on;
            // Edit is offered only when a saved property is shown and the control is not already
            // in edit mode.
            buttonEdit.Enabled = !on && propertyCode > 0;
            buttonSave.Enabled = buttonCancel.Enabled = on;
        }

        /// <summary>Fills each location list from its settings table and selects the given codes.</summary>
        private void LoadLists(int[] codes, SQLServer server)
        {
            AddressDao dao = new AddressDao();
            for (int k = 0; k < lists.Length; k++)
            {
                lists[k].Items.Clear();
                foreach (LocationCategory category in dao.SelectMultipleLocationCategory(locations[k], server))
                {
                    lists[k].Items.Add(category);
                    if (category.Code == codes[k]) lists[k].SelectedItem = category;
                }
            }
        }

        /// <summary>
        /// An unselected list yields code 0.
        /// </summary>
        private static int Code(ComboBox list)
        {
            return list.SelectedItem == null ? 0 : ((LocationCategory)list.SelectedItem).Code;
        }

        private void buttonNew_Click(object sender, EventArgs e)
        {
            foreach (Control box in values) box.Text = string.Empty;
            propertyCode = 0;
            try
            {
                // A new property starts in each list's default, as the imports give one.
                SQLServer server = Utilities.CreateSqlServer();
                AddressDao dao = new AddressDao();
                int[] codes = new int[locations.Length];
                for (int k = 0; k < locations.Length; k++)
                    if (dao.SelectMultipleLocationCategory(locations[k], server).Count > 0) codes[k] = dao.SelectDefaultLocationCategory(locations[k], server).Code;
                LoadLists(codes, server);
            }
            catch (Exception ex)
            {
                // If loading fails, the lists may be partly filled or empty, but the control still
                // enters edit mode.
                Utilities.HandleException("Unable to load the location lists.", ex, this);
            }
            SetEditing(true);
            values[0].Focus();
        }

        private void buttonEdit_Click(object sender, EventArgs e)
        {
            SetEditing(true);
            values[1].Focus();
        }

        private void buttonCancel_Click(object sender, EventArgs e)
        {
            SetEditing(false);
            // SetEditing(false) must run first, because updateControl and clearControl return at
            // once while editing is true. Reloading from the database discards the typed text.
            if (propertyCode > 0) updateControl(propertyCode); else clearControl();
        }

        private void buttonSave_Click(object sender, EventArgs e)
        {
            // A UPRN is required before anything is saved.
            if (values[0].Text.Trim().Length == 0)
            {
                MessageBox.Show("Enter the " + captions[0] + " of the property.", "Address", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            DateTime surveyDate = DateTime.MinValue;
            // An empty date is allowed. A non-empty date must parse under the current culture: in
            // a UK culture "31/12/2020" parses, while in a US culture it is rejected.
            if (values[16].Text.Trim().Length > 0 && !DateTime.TryParse(values[16].Text.Trim(), out surveyDate))
            {
                MessageBox.Show("Enter the " + captions[16] + " as a date.", "Address", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            try
            {
                SQLServer server = Utilities.CreateSqlServer();
                AddressDao dao = new AddressDao();
                // For an existing property the stored record is read first, and only the fields
                // set below are replaced on it.
                Address address = propertyCode > 0 ? dao.SelectAddress(propertyCode, server) : new Address();
                // Only the UPRN is trimmed; the other texts are stored as typed.
                address.UPRN = values[0].Text.Trim(); address.Address1 = values[1].Text; address.Address2 = values[2].Text;
                address.Town = values[3].Text; address.County = values[4].Text; address.Postcode = values[5].Text;
                address.SurveyType = values[14].Text; address.SurveyorName = values[15].Text; address.Comments = values[17].Text;
                // The list indexes follow the order of locations: 0 is District, 3 is Archetype
                // and 7 is Analysis4.
                address.DistrictCode = Code(lists[0]); address.EstateCode = Code(lists[1]); address.BlockCode = Code(lists[2]); address.ArchetypeCode = Code(lists[3]);
                address.Analysis1Code = Code(lists[4]); address.Analysis2Code = Code(lists[5]); address.Analysis3Code = Code(lists[6]); address.Analysis4Code = Code(lists[7]);
                // surveyDate is meaningful only when the box is not empty; otherwise null is
                // stored instead of DateTime.MinValue.
                address.SurveyDate = values[16].Text.Trim().Length > 0 ? surveyDate : (DateTime?)null;
                if (propertyCode > 0) dao.UpdateAddress(address, server); else dao.CreateAddress(address, server);
                SetEditing(false);
                PropertyAssets parent = this.ParentForm as PropertyAssets;
                // propertyCode is not changed here, so after a property is created it stays 0
                // until the main window sends an update.
                if (parent != null) parent.LoadPropertyAddressList();
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to save the address.", ex, this);
            }
        }

        private void updateControl(int PropertyCode)
        {
            // propertyCode is stored before the database read, so Cancel reloads this property
            // even if the read below fails.
            if (editing) return;
            propertyCode = PropertyCode;
            try
            {
                SQLServer server = Utilities.CreateSqlServer();
                Address address = new AddressDao().SelectAddress(PropertyCode, server);
                // A property the database does not return empties the control and sets
                // propertyCode back to 0.
                if (address == null) { clearControl(); return; }
                LoadLists(new int[] { address.DistrictCode, address.EstateCode, address.BlockCode, address.ArchetypeCode,
                    address.Analysis1Code, address.Analysis2Code, address.Analysis3Code, address.Analysis4Code }, server);
                // The entries follow the caption order. The location names at indexes 6 to 13 are
                // skipped below, because those rows are lists whose selection comes from
                // LoadLists.
                string[] text = {
                    address.UPRN, address.Address1, address.Address2, address.Town, address.County, address.Postcode,
                    address.DistrictName, address.EstateName, address.BlockName, address.ArchetypeName,
                    address.Analysis1Name, address.Analysis2Name, address.Analysis3Name, address.Analysis4Name,
                    address.SurveyType, address.SurveyorName,
                    address.SurveyDate.HasValue ? address.SurveyDate.Value.ToShortDateString() : string.Empty, address.Comments };
                for (int i = 0; i < values.Length; i++) if (!(values[i] is ComboBox)) values[i].Text = text[i];
                SetEditing(false);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to show the address of the selected property.", ex, this);
            }
        }

        private void clearControl()
        {
            if (editing) return;
            foreach (Control box in values) box.Text = string.Empty;
            // The list items are removed as well as the text boxes emptied, so no stale category
            // stays selectable.
            foreach (ComboBox list in lists) list.Items.Clear();
            // Setting propertyCode to 0 makes SetEditing disable Edit.
            propertyCode = 0;
            SetEditing(false);
        }
    }
}
