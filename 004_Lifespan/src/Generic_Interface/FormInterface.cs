/*
 * Lets the user pick one of eight file types, import or export, a file path, a separator and a
 * header option, then on Run builds the matching interface object and calls its Import or Export.
 * The combo's selected index picks the class in the switch, so the order of FileTypes and the case
 * numbers must stay in step. Exports pass criteria built from the selected properties, and imports
 * pass an empty string. Any exception goes to Utilities.HandleException, and the wait cursor is
 * restored whatever happens.
 */
using System;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan.Generic_Interface
{
    /// <summary>
    /// Chooses a file type, a direction (import into the database or export of the selected
    /// properties) and a delimited file, then runs that file type's interface.
    /// </summary>
    public partial class FormInterface : Form
    {
        /// <summary>
        /// Position is meaningful: index 0 to 7 here matches case 0 to 7 in buttonRun_Click, so
        /// inserting or reordering a name needs the switch changed too.
        /// </summary>
        private static readonly string[] FileTypes = { "Property Addresses", "Appliance Servicing", "Asbestos", "Decent Homes",
            "Planned Maintenance", "Property Attributes", "Schedule of Rates", "WHQS" };

        public FormInterface()
        {
            InitializeComponent();
            comboFileType.Items.AddRange(FileTypes);
            // Preselecting the first type and Import means Run always has a file type and a
            // direction, and the switch never sees index -1.
            comboFileType.SelectedIndex = 0;
            radioImport.Checked = true;
        }

        private void buttonBrowse_Click(object sender, EventArgs e)
        {
            // An open dialog for import, which picks an existing file to read, and a save dialog
            // for export, which names the file to write; the choice follows the radio state at the
            // moment Browse is pressed.
            FileDialog dialog = radioImport.Checked ? (FileDialog)new OpenFileDialog() : new SaveFileDialog();
            dialog.Filter = "Text files (*.csv;*.txt)|*.csv;*.txt|All files (*.*)|*.*";
            if (dialog.ShowDialog(this) == DialogResult.OK)
                textFilePath.Text = dialog.FileName;
        }

        private void buttonRun_Click(object sender, EventArgs e)
        {
            // Only emptiness is checked here; whether the path exists or can be written is left to
            // the interface classes, and their exceptions end up in the catch below.
            if (string.IsNullOrEmpty(textFilePath.Text) || string.IsNullOrEmpty(textSeparator.Text))
            {
                MessageBox.Show("Please choose a file and a field separator.", "Generic Interface", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            InterfaceFile.FileType direction = radioImport.Checked ? InterfaceFile.FileType.Import : InterfaceFile.FileType.Export;
            // Only exports are narrowed to the properties the user has selected; an import reads
            // every row in the file.
            string criteria = direction == InterfaceFile.FileType.Export ? Utilities.GetPropertyCodeInCriteria(Utilities.paApply.paApplySelected) : string.Empty;
            string path = textFilePath.Text, separator = textSeparator.Text;
            bool headers = checkHeaders.Checked;
            bool import = direction == InterfaceFile.FileType.Import;

            Cursor = Cursors.WaitCursor;
            try
            {
                switch (comboFileType.SelectedIndex)
                {
                    case 0: { AddressInterface f = new AddressInterface(path, separator, headers, direction, criteria); if (import) f.Import(); else f.Export(); break; }
                    case 1: { ApplianceInterface f = new ApplianceInterface(path, separator, headers, direction, criteria); if (import) f.Import(); else f.Export(); break; }
                    case 2: { AsbestosInterface f = new AsbestosInterface(path, separator, headers, direction, criteria); if (import) f.Import(); else f.Export(); break; }
                    case 3: { DecentHomesInterface f = new DecentHomesInterface(path, separator, headers, direction, criteria); if (import) f.Import(); else f.Export(); break; }
                    case 4: { PlannedMaintenanceInterface f = new PlannedMaintenanceInterface(path, separator, headers, direction, criteria); if (import) f.Import(); else f.Export(); break; }
                    case 5: { PropertyAttributeInterface f = new PropertyAttributeInterface(path, separator, headers, direction, criteria); if (import) f.Import(); else f.Export(); break; }
                    // The Schedule of Rates interface gets no criteria from this form, so its
                    // export is not narrowed by the selected properties here.
                    case 6: { RatesInterface f = new RatesInterface(path, separator, headers, direction); if (import) f.Import(); else f.Export(); break; }
                    case 7: { WhqsInterface f = new WhqsInterface(path, separator, headers, direction, criteria); if (import) f.Import(); else f.Export(); break; }
                }
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to run the Generic Interface.", ex);
            }
            finally
            {
                // Restored in finally, so the cursor returns to normal even after HandleException
                // has reported a failure.
                Cursor = Cursors.Default;
            }
        }

        private void buttonClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
