/*
 * Lets the user paste UPRNs and ticks the property that matches each one. It then reports how many
 * were ticked and which UPRNs have no property, and raises ReloadAddressList so the main list can
 * refresh.
 */
using System;
using System.Text;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;

namespace Lifespan
{
    /// <summary>
    /// Ticks the properties of a pasted list of UPRNs (one a line, or separated by commas or
    /// tabs) and names the UPRNs no property has; the main window then reloads its list.
    /// </summary>
    public class PropertyAssets_PasteUprns : FormSettingsFields
    {
        public delegate void ReloadAddressListDelegate();
        public event ReloadAddressListDelegate ReloadAddressList;

        private TextBox uprns;

        public PropertyAssets_PasteUprns()
        {
            Text = "Paste UPRNs";
            uprns = new TextBox();
            uprns.Multiline = true;
            uprns.AcceptsReturn = true;
            uprns.ScrollBars = ScrollBars.Vertical;
            uprns.Height = 240;
            AddField("UPRNs:", uprns);
            Height = 360;
        }

        protected override bool SaveFields()
        {
            // When Required rejects the box, nothing is saved. Otherwise the method returns true,
            // even if some UPRNs matched nothing.
            if (!Required(uprns, "UPRNs"))
                return false;
            SQLServer server = Utilities.CreateSqlServer();
            AddressDao addresses = new AddressDao();
            SelectedPropertiesDao selected = new SelectedPropertiesDao();
            StringBuilder missing = new StringBuilder();
            int ticked = 0;
            // Commas, tabs and line breaks all separate UPRNs, so pasted rows or spreadsheet
            // columns both work. Spaces are only trimmed from the ends.
            foreach (string line in uprns.Text.Split(new char[] { '\r', '\n', ',', '\t' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string uprn = line.Trim();
                if (uprn.Length == 0)
                    continue;
                int code;
                try
                {
                    // Any exception from the lookup counts the UPRN as missing, and the remaining
                    // UPRNs are still processed.
                    code = addresses.GetPropertyCode(uprn, server);
                }
                catch (Exception)
                {
                    missing.AppendLine(uprn);
                    continue;
                }
                // A UPRN pasted twice is ticked and counted twice.
                selected.UpdateSelected(true, code, server);
                ticked++;
            }
            MessageBox.Show(ticked + " properties ticked." + (missing.Length > 0 ? "\n\nNo property has these UPRNs:\n" + missing : ""), Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
            // The event is raised only when a handler is attached.
            if (ReloadAddressList != null)
                ReloadAddressList();
            return true;
        }
    }
}
