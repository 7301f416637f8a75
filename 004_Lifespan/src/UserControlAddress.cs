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
        private TextBox[] values;
        private string[] captions;
        private FlowLayoutPanel buttons;
        private Button buttonNew, buttonEdit, buttonSave, buttonCancel;
        private int propertyCode;
        private bool editing;
        // The boxes the user may type in: UPRN, address lines, town, county, postcode, survey type, surveyor, comments.
        private static readonly int[] editable = { 0, 1, 2, 3, 4, 5, 14, 15, 17 };

        public UserControlAddress()
        {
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
            values = new TextBox[captions.Length];
            for (int i = 0; i < captions.Length; i++)
            {
                Label caption = new Label();
                caption.Text = captions[i];
                caption.AutoSize = true;
                caption.Anchor = AnchorStyles.Left;
                values[i] = new TextBox();
                values[i].ReadOnly = true;
                values[i].Dock = DockStyle.Fill;
                table.Controls.Add(caption, 0, i);
                table.Controls.Add(values[i], 1, i);
            }
            values[captions.Length - 1].Multiline = true;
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
            Load += UserControlAddress_Load;
            ResumeLayout(false);
        }

        private void UserControlAddress_Load(object sender, EventArgs e)
        {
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
            foreach (int i in editable) values[i].ReadOnly = !on;
            buttonNew.Enabled = !on;
            buttonEdit.Enabled = !on && propertyCode > 0;
            buttonSave.Enabled = buttonCancel.Enabled = on;
        }

        private void buttonNew_Click(object sender, EventArgs e)
        {
            foreach (TextBox box in values) box.Text = string.Empty;
            propertyCode = 0;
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
            if (propertyCode > 0) updateControl(propertyCode); else clearControl();
        }

        private void buttonSave_Click(object sender, EventArgs e)
        {
            if (values[0].Text.Trim().Length == 0)
            {
                MessageBox.Show("Enter the " + captions[0] + " of the property.", "Address", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            try
            {
                SQLServer server = Utilities.CreateSqlServer();
                AddressDao dao = new AddressDao();
                Address address = propertyCode > 0 ? dao.SelectAddress(propertyCode, server) : new Address();
                address.UPRN = values[0].Text.Trim(); address.Address1 = values[1].Text; address.Address2 = values[2].Text;
                address.Town = values[3].Text; address.County = values[4].Text; address.Postcode = values[5].Text;
                address.SurveyType = values[14].Text; address.SurveyorName = values[15].Text; address.Comments = values[17].Text;
                if (propertyCode > 0) dao.UpdateAddress(address, server); else dao.CreateAddress(address, server);
                SetEditing(false);
                PropertyAssets parent = this.ParentForm as PropertyAssets;
                if (parent != null) parent.LoadPropertyAddressList();
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to save the address.", ex, this);
            }
        }

        private void updateControl(int PropertyCode)
        {
            if (editing) return;
            propertyCode = PropertyCode;
            try
            {
                Address address = new AddressDao().SelectAddress(PropertyCode, Utilities.CreateSqlServer());
                if (address == null) { clearControl(); return; }
                string[] text = {
                    address.UPRN, address.Address1, address.Address2, address.Town, address.County, address.Postcode,
                    address.DistrictName, address.EstateName, address.BlockName, address.ArchetypeName,
                    address.Analysis1Name, address.Analysis2Name, address.Analysis3Name, address.Analysis4Name,
                    address.SurveyType, address.SurveyorName,
                    address.SurveyDate.HasValue ? address.SurveyDate.Value.ToShortDateString() : string.Empty, address.Comments };
                for (int i = 0; i < values.Length; i++) values[i].Text = text[i];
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
            foreach (TextBox box in values) box.Text = string.Empty;
            propertyCode = 0;
            SetEditing(false);
        }
    }
}
