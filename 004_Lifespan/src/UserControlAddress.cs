using System;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The address module: shows the address, area names and survey details of the property
    /// selected in the main list (read only). It follows the main window's UpdateModules and
    /// ClearModules events.
    /// </summary>
    public class UserControlAddress : UserControl
    {
        private TableLayoutPanel table;
        private GroupBox groupAddress;
        private TextBox[] values;
        private string[] captions;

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
            Controls.Add(groupAddress);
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
            this.Enabled = false;
        }

        private void updateControl(int PropertyCode)
        {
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
                this.Enabled = true;
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to show the address of the selected property.", ex, this);
            }
        }

        private void clearControl()
        {
            foreach (TextBox box in values) box.Text = string.Empty;
            this.Enabled = false;
        }
    }
}
