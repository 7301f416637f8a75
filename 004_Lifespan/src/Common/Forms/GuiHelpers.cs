/*
 * Refills a combo box from a list of ListItem values, inside BeginUpdate and EndUpdate so the box
 * repaints once. The text-only variant adds new ListItems built from each source item's Text
 * alone.
 */
using System.Collections.Generic;
using System.Windows.Forms;
namespace Lifespan.Common.Forms {
    public static class GuiHelpers {

        public static void PopulateTextOnlyComboBox(ComboBox comboBox, List<ListItem> items) {
            comboBox.BeginUpdate();
            comboBox.Items.Clear();
            foreach (ListItem li in items) {
                comboBox.Items.Add(new ListItem(li.Text, li.Text));
            }
            comboBox.EndUpdate();
        }

        public static void PopulateComboBox(ComboBox comboBox, List<ListItem> items) {
            comboBox.BeginUpdate();
            comboBox.Items.Clear();
            foreach (ListItem li in items) {
                comboBox.Items.Add(li);
            }
            comboBox.EndUpdate();
        }
    }
}
