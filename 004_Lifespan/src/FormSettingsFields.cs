using System;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
    /// <summary>
    /// The dialog the organisation settings forms share: one labelled box a setting, OK and
    /// Cancel. Each settings form adds its boxes and writes them to SystemSettings in SaveFields.
    /// </summary>
    public partial class FormSettingsFields : Form
    {
        public FormSettingsFields()
        {
            InitializeComponent();
        }

        protected TextBox AddField(string caption, string value)
        {
            TextBox box = new TextBox();
            box.Text = value;
            AddField(caption, box);
            return box;
        }

        protected Control AddField(string caption, Control box)
        {
            Label label = new Label();
            label.Text = caption;
            label.AutoSize = true;
            // Top, not centred: the last row takes the table's spare height, which would put its caption below its box.
            label.Anchor = AnchorStyles.Left | AnchorStyles.Top;
            label.Margin = new Padding(3, 6, 3, 0);
            box.Dock = DockStyle.Fill;
            int row = tableFields.RowCount++;
            tableFields.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            tableFields.Controls.Add(label, 0, row);
            tableFields.Controls.Add(box, 1, row);
            Height = Math.Min(700, 110 + tableFields.RowCount * 28);
            return box;
        }

        /// <summary>Writes the boxes; false keeps the dialog open.</summary>
        protected virtual bool SaveFields() { return true; }

        /// <summary>Refuses an empty box, naming it.</summary>
        protected bool Required(TextBox box, string caption)
        {
            if (box.Text.Trim().Length > 0)
                return true;
            MessageBox.Show("Please enter the " + caption + ".", "Value required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            box.Focus();
            return false;
        }

        private void buttonOk_Click(object sender, EventArgs e)
        {
            try
            {
                if (!SaveFields())
                    return;
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to save the settings.", ex);
                return;
            }
            DialogResult = DialogResult.OK;
            Close();
        }

        private void buttonCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }
    }
}
