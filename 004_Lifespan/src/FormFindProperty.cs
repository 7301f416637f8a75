/*
 * A search dialog that remembers its last match in lastFound and starts each Find Next from the
 * row after it. TextChanged sets lastFound back to -1, so a new search text starts at row 0. The
 * rows come from Utilities.PropertyFilter.AddressItemArray when the button is clicked, and the
 * list is read fresh on every click.
 */
using System;
using System.Globalization;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
    /// <summary>
    /// Finds the next property of the loaded list whose UPRN, address, town or postcode contains
    /// the text (ignoring case), going round from the last one found, and hands its index to
    /// HightLightPropertyIndex for the main list to select.
    /// </summary>
    public class FormFindProperty : Form
    {
        public delegate void HightLightPropertyIndexEventHandler(int index);
        public event HightLightPropertyIndexEventHandler HightLightPropertyIndex;

        private TextBox textFind;
        private Button buttonFindNext, buttonClose;
        /// <summary>
        /// Index of the last matching row, or -1 for none. With -1 the first row tried is (-1 + 1)
        /// % Length = 0.
        /// </summary>
        private int lastFound = -1;

        public FormFindProperty()
        {
            textFind = new TextBox { Dock = DockStyle.Fill, Name = "textFind" };
            buttonFindNext = new Button { Text = "&Find Next", Name = "buttonFindNext" };
            buttonClose = new Button { Text = "&Close", Name = "buttonClose", DialogResult = DialogResult.Cancel };
            buttonFindNext.Click += buttonFindNext_Click;
            // Without this reset, a new search text would start after the old match and could skip
            // earlier rows.
            textFind.TextChanged += delegate { lastFound = -1; };
            TableLayoutPanel table = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 2, Padding = new Padding(6) };
            table.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            table.Controls.Add(new Label { Text = "Find what:", AutoSize = true, Anchor = AnchorStyles.Left }, 0, 0);
            table.Controls.Add(textFind, 1, 0);
            FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 34, FlowDirection = FlowDirection.RightToLeft };
            buttons.Controls.AddRange(new Control[] { buttonClose, buttonFindNext });
            Controls.Add(table);
            Controls.Add(buttons);
            AcceptButton = buttonFindNext;
            CancelButton = buttonClose;
            ClientSize = new System.Drawing.Size(380, 80);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MinimizeBox = MaximizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Text = "Find Property";
            Name = "FormFindProperty";
        }

        private void buttonFindNext_Click(object sender, EventArgs e)
        {
            string text = textFind.Text.Trim();
            // With no filter loaded there is no array, and the click does nothing.
            ListViewItem[] items = Utilities.PropertyFilter == null ? null : Utilities.PropertyFilter.AddressItemArray;
            if (text.Length == 0 || items == null) return;
            // n runs from 1 to Length, so each row is tried exactly once and the previous match
            // comes last. For example, with 5 rows and lastFound 3, i takes the values 4, 0, 1, 2,
            // 3.
            for (int n = 1; n <= items.Length; n++)
            {
                int i = (lastFound + n) % items.Length;
                if (items[i] == null) continue;
                foreach (ListViewItem.ListViewSubItem sub in items[i].SubItems)
                {
                    // Column 2 holds module tags ("Ad PA"), not property data.
                    if (items[i].SubItems.IndexOf(sub) == 2) continue;
                    // This is a culture-aware, case-insensitive substring test. A null sub-item
                    // text counts as empty and never matches.
                    if (CultureInfo.CurrentCulture.CompareInfo.IndexOf(sub.Text ?? string.Empty, text, CompareOptions.IgnoreCase) >= 0)
                    {
                        lastFound = i;
                        if (HightLightPropertyIndex != null) HightLightPropertyIndex(i);
                        return;
                    }
                }
            }
            // This is reached only when no row matched. lastFound is left as it was.
            MessageBox.Show("No property in the list matches \"" + text + "\".", "Find Property", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }
    }
}
