/*
 * Adds one text box per folder setting to the FormSettingsFields layout. Double-clicking a box
 * opens a folder browser. All five settings are written only after every box has passed
 * validation.
 */
using System;
using System.IO;
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>
    /// The folders the program keeps photographs, documents, signatures and drawings in, and its
    /// temporary folder. OK is returned only once every folder exists, which is what the callers
    /// that open this form before saving a file rely on.
    /// </summary>
    public class FormSettingsApplicationFolder : FormSettingsFields
    {
        private TextBox photo, document, signature, drawing, temp;

        public FormSettingsApplicationFolder()
        {
            Text = "Application Folders";
            photo = AddFolder("Photographs:", SystemSettings.PhotoPath);
            document = AddFolder("Documents:", SystemSettings.DocumentPath);
            signature = AddFolder("Signatures:", SystemSettings.SignaturePath);
            drawing = AddFolder("Drawings:", SystemSettings.DrawingPath);
            temp = AddFolder("Temporary files:", SystemSettings.TempPath);
        }

        private TextBox AddFolder(string caption, string value)
        {
            TextBox box = AddField(caption, value);
            // The browser opens at the box's current text and replaces that text only when the
            // user clicks OK.
            box.DoubleClick += delegate
            {
                FolderBrowserDialog dialog = new FolderBrowserDialog();
                dialog.SelectedPath = box.Text;
                if (dialog.ShowDialog() == DialogResult.OK)
                    box.Text = dialog.SelectedPath;
            };
            return box;
        }

        protected override bool SaveFields()
        {
            // Boxes are checked in screen order and the first failure stops the save. Nothing has
            // been written at that point, so the settings are never left half-updated.
            foreach (TextBox box in new TextBox[] { photo, document, signature, drawing, temp })
            {
                if (!Required(box, "folder"))
                    return false;
                // Existence is tested on the trimmed text, the same value stored below. A relative
                // path resolves against the process's current directory.
                if (!Directory.Exists(box.Text.Trim()))
                {
                    MessageBox.Show("The folder does not exist:\n" + box.Text, "Application folders", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    box.Focus();
                    return false;
                }
            }
            // Reached only when all five folders exist. Each setting gets the trimmed text that
            // was tested.
            SystemSettings.PhotoPath = photo.Text.Trim();
            SystemSettings.DocumentPath = document.Text.Trim();
            SystemSettings.SignaturePath = signature.Text.Trim();
            SystemSettings.DrawingPath = drawing.Text.Trim();
            SystemSettings.TempPath = temp.Text.Trim();
            return true;
        }
    }
}
