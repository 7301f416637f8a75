using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;

namespace Lifespan
{
    /// <summary>
    /// Ticks the properties of the address list whose UPRN or address contains the given text;
    /// the main window reloads its list through UpdateAddressList.
    /// </summary>
    public class FormPropertiesContaining : FormSettingsFields
    {
        public delegate void ReloadAddressList();
        public event ReloadAddressList UpdateAddressList;

        private TextBox text;

        public FormPropertiesContaining()
        {
            Text = "Show Properties Containing";
            text = AddField("Containing:", "");
        }

        protected override bool SaveFields()
        {
            if (!Required(text, "text to look for"))
                return false;
            string find = text.Text.Trim().ToUpperInvariant();
            SQLServer server = Utilities.CreateSqlServer();
            SelectedPropertiesDao dao = new SelectedPropertiesDao();
            int found = 0;
            foreach (ListViewItem item in Utilities.PropertyFilter.AddressItemArray)
            {
                foreach (ListViewItem.ListViewSubItem sub in item.SubItems)
                {
                    if (sub.Text.ToUpperInvariant().Contains(find))
                    {
                        dao.UpdateSelected(true, ConvertAdapter.ToInt32(item.Tag), server);
                        found++;
                        break;
                    }
                }
            }
            MessageBox.Show(found + " properties ticked.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
            if (UpdateAddressList != null)
                UpdateAddressList();
            return true;
        }
    }
}
