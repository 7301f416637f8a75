/*
 * Asks whether to tick or untick every property in the filter's address list. If confirmed, it
 * writes that selected flag for each property through SelectedPropertiesDao. LoadFormData must run
 * first, because it sets the direction and builds the question. SaveFields then loops over the
 * list and raises UpdateAddressList so that a subscriber can reload.
 */
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;

namespace Lifespan
{
    /// <summary>
    /// Ticks (or unticks) every property of the address list as it stands, after asking; the main
    /// window reloads its list through UpdateAddressList.
    /// </summary>
    public class FormAddress_Selection : FormSettingsFields
    {
        public delegate void ReloadAddressList();
        public event ReloadAddressList UpdateAddressList;

        private bool select;

        public void LoadFormData(bool SelectIn)
        {
            select = SelectIn;
            // When there is no PropertyFilter, the question shows a count of 0.
            int count = Utilities.PropertyFilter == null ? 0 : Utilities.PropertyFilter.AddressItemArray.Length;
            Text = select ? "Select All Properties" : "Unselect All Properties";
            Label question = new Label();
            question.AutoSize = true;
            question.Text = (select ? "Tick" : "Untick") + " all " + count + " properties in the address list?";
            AddField("", question);
        }

        protected override bool SaveFields()
        {
            SQLServer server = Utilities.CreateSqlServer();
            SelectedPropertiesDao dao = new SelectedPropertiesDao();
            Cursor.Current = Cursors.WaitCursor;
            foreach (ListViewItem item in Utilities.PropertyFilter.AddressItemArray)
                dao.UpdateSelected(select, ConvertAdapter.ToInt32(item.Tag), server);
            Cursor.Current = Cursors.Default;
            // The event fires only when something has subscribed.
            if (UpdateAddressList != null)
                UpdateAddressList();
            return true;
        }
    }
}
