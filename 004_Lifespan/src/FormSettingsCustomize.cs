/*
 * Shows 26 prompt settings, each in its own text box. On save, each box's text is written back to
 * its setting as typed: untrimmed and unchecked, so an empty box stores an empty prompt. Only
 * after all 26 writes does it raise UpdateParentControl, if a handler is attached. SaveFields then
 * returns true, so this form never rejects a save.
 */
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>
    /// The organisation's names for the address and category fields (the prompts the main window
    /// and the survey screens show). The main window re-applies them through UpdateParentControl.
    /// </summary>
    public class FormSettingsCustomize : FormSettingsFields
    {
        public delegate void UpdateHandler();
        /// <summary>
        /// Raised with no arguments, so a handler reads the new values from SystemSettings.
        /// </summary>
        public event UpdateHandler UpdateParentControl;

        /// <summary>
        /// One box per setting. The declaration order differs from the on-screen order, which the
        /// constructor's AddField calls set.
        /// </summary>
        private TextBox district, estate, block, archetype, areaDetails, propertyAddress, uprn, address1, address2, town, county, postcode,
            category1, category2, category3, category4, analysis1, analysis2, analysis3, analysis4, reportType1, expired1, expired2,
            floorNumber, roomLocation, lifesurvey;

        /// <summary>
        /// The AddField order sets the screen order, so the analysis boxes come straight after
        /// archetype, before area details.
        /// </summary>
        public FormSettingsCustomize()
        {
            Text = "Customise";
            // Each box starts with the setting's current value, so an unchanged box writes the
            // same text back.
            district = AddField("District:", SystemSettings.DistrictPrompt);
            estate = AddField("Estate:", SystemSettings.EstatePrompt);
            block = AddField("Block:", SystemSettings.BlockPrompt);
            archetype = AddField("Archetype:", SystemSettings.ArchetypePrompt);
            analysis1 = AddField("Analysis 1:", SystemSettings.Analysis1Prompt);
            analysis2 = AddField("Analysis 2:", SystemSettings.Analysis2Prompt);
            analysis3 = AddField("Analysis 3:", SystemSettings.Analysis3Prompt);
            analysis4 = AddField("Analysis 4:", SystemSettings.Analysis4Prompt);
            areaDetails = AddField("Area details:", SystemSettings.AreaDetailsPrompt);
            propertyAddress = AddField("Property address:", SystemSettings.PropertyAddressPrompt);
            uprn = AddField("UPRN:", SystemSettings.UPRNPrompt);
            address1 = AddField("Address 1:", SystemSettings.Address1Prompt);
            address2 = AddField("Address 2:", SystemSettings.Address2Prompt);
            town = AddField("Town:", SystemSettings.TownPrompt);
            county = AddField("County:", SystemSettings.CountyPrompt);
            postcode = AddField("Postcode:", SystemSettings.PostcodePrompt);
            category1 = AddField("Category 1:", SystemSettings.Category1Prompt);
            category2 = AddField("Category 2:", SystemSettings.Category2Prompt);
            category3 = AddField("Category 3:", SystemSettings.Category3Prompt);
            category4 = AddField("Category 4:", SystemSettings.Category4Prompt);
            reportType1 = AddField("Report type 1:", SystemSettings.ReportType1Prompt);
            expired1 = AddField("Expired property 1:", SystemSettings.ExpiredProperty1Prompt);
            expired2 = AddField("Expired property 2:", SystemSettings.ExpiredProperty2Prompt);
            floorNumber = AddField("Floor number:", SystemSettings.FloorNumberPrompt);
            roomLocation = AddField("Room location:", SystemSettings.RoomLocationPrompt);
            lifesurvey = AddField("Lifesurvey custom:", SystemSettings.LifesurveyCustomPrompt);
        }

        /// <summary>
        /// Unlike the folder form, nothing here is trimmed or validated before it is stored.
        /// </summary>
        protected override bool SaveFields()
        {
            // Each assignment pairs a box with the setting it was loaded from. A new prompt needs
            // a field, an AddField call and a line here.
            SystemSettings.DistrictPrompt = district.Text;
            SystemSettings.EstatePrompt = estate.Text;
            SystemSettings.BlockPrompt = block.Text;
            SystemSettings.ArchetypePrompt = archetype.Text;
            SystemSettings.Analysis1Prompt = analysis1.Text;
            SystemSettings.Analysis2Prompt = analysis2.Text;
            SystemSettings.Analysis3Prompt = analysis3.Text;
            SystemSettings.Analysis4Prompt = analysis4.Text;
            SystemSettings.AreaDetailsPrompt = areaDetails.Text;
            SystemSettings.PropertyAddressPrompt = propertyAddress.Text;
            SystemSettings.UPRNPrompt = uprn.Text;
            SystemSettings.Address1Prompt = address1.Text;
            SystemSettings.Address2Prompt = address2.Text;
            SystemSettings.TownPrompt = town.Text;
            SystemSettings.CountyPrompt = county.Text;
            SystemSettings.PostcodePrompt = postcode.Text;
            SystemSettings.Category1Prompt = category1.Text;
            SystemSettings.Category2Prompt = category2.Text;
            SystemSettings.Category3Prompt = category3.Text;
            SystemSettings.Category4Prompt = category4.Text;
            SystemSettings.ReportType1Prompt = reportType1.Text;
            SystemSettings.ExpiredProperty1Prompt = expired1.Text;
            SystemSettings.ExpiredProperty2Prompt = expired2.Text;
            SystemSettings.FloorNumberPrompt = floorNumber.Text;
            SystemSettings.RoomLocationPrompt = roomLocation.Text;
            SystemSettings.LifesurveyCustomPrompt = lifesurvey.Text;
            // Raised only after all 26 settings are written, so a handler sees the complete set.
            if (UpdateParentControl != null)
                UpdateParentControl();
            // Returns true in every case; no input can make the save fail.
            return true;
        }
    }
}
