/*
 * Creates a new property from an existing one under a new UPRN, then optionally copies its survey
 * modules. LoadFormData stores the source code and builds the UPRN box and a surveys checkbox that
 * starts ticked. SaveFields rejects a UPRN already in use, then writes a copy of the address under
 * the next free property code. When surveys are ticked, it passes every module to
 * FormCopyComponents.CopyModules.
 */
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// Copies a property under a new UPRN: its address row, and, when asked, every survey module
    /// it has.
    /// </summary>
    public class FormCopyProperty : FormSettingsFields
    {
        private int PropertyCode;
        private TextBox uprn;
        private CheckBox surveys;

        public void LoadFormData(int PropertyCodeIn)
        {
            PropertyCode = PropertyCodeIn;
            Text = "Copy a Property";
            uprn = AddField("New UPRN:", "");
            surveys = new CheckBox();
            surveys.Checked = true;
            surveys.AutoSize = true;
            AddField("Copy the surveys:", surveys);
        }

        protected override bool SaveFields()
        {
            if (!Required(uprn, "new UPRN"))
                return false;
            SQLServer server = Utilities.CreateSqlServer();
            AddressDao dao = new AddressDao();
            // A UPRN already held by any property is refused before anything is written.
            if (dao.SelectAddress(uprn.Text.Trim(), server) != null)
            {
                MessageBox.Show("A property with this UPRN already exists.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }
            Address address = dao.SelectAddress(PropertyCode, server);
            // The loaded source address is reused as the new row: only its UPRN and PropertyCode
            // are replaced before CreateAddressCopy runs.
            address.UPRN = uprn.Text.Trim();
            address.PropertyCode = dao.SelectNextAvaliablePropertyCode(server);
            dao.CreateAddressCopy(address, server);
            if (surveys.Checked)
            {
                CopyPropertyDetails copy = new CopyPropertyDetails(server);
                // The surveys are loaded from the source code and written under the new property's
                // code, which was set just above.
                copy.LoadAllSurveyInformation(PropertyCode);
                // The chooser always returns true, so every module the source has is copied.
                FormCopyComponents.CopyModules(copy, address.PropertyCode, option => true);
            }
            return true;
        }
    }
}
