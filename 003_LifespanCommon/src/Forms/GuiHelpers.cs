/*
 * Fills a ComboBox from a list of ListItem entries, clearing it first and wrapping the refill in
 * BeginUpdate/EndUpdate so the box repaints once.
 */
using System.Collections.Generic;
using System.Windows.Forms;

namespace Lifespan.Common.Forms
{
    public static class GuiHelpers
    {

        public static void PopulateTextOnlyComboBox(ComboBox comboBox, List<ListItem> items)
        {
            comboBox.BeginUpdate();
            comboBox.Items.Clear();
            // Each new entry passes the source item's Text as both constructor arguments.
            foreach (var item in items)
                comboBox.Items.Add(new ListItem(item.Text, item.Text));
            comboBox.EndUpdate();
        }

        public static void PopulateComboBox(ComboBox comboBox, List<ListItem> items)
        {
            comboBox.BeginUpdate();
            comboBox.Items.Clear();
            // The given ListItem objects themselves are added.
            foreach (var item in items)
                comboBox.Items.Add(item);
            comboBox.EndUpdate();
        }

    }
}
