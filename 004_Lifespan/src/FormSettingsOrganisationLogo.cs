/*
 * Lets the user type or browse to a logo image and stores its path in SystemSettings.LogoName on
 * OK. The Browse button only fills the text box. SaveFields trims the text and refuses a path that
 * names no existing file, which keeps the dialog open.
 */
using System;
using System.IO;
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>
    /// Picks the organisation logo printed on the Word reports (SystemSettings.LogoName holds its
    /// full path; an empty path prints no logo).
    /// </summary>
    public class FormSettingsOrganisationLogo : FormSettingsFields
    {
        private TextBox textLogo;

        public FormSettingsOrganisationLogo()
        {
            Text = "Organisation Logo";
            textLogo = AddField("Logo file:", SystemSettings.LogoName);
            Button browse = new Button();
            browse.Text = "&Browse...";
            browse.Click += buttonBrowse_Click;
            // An empty caption puts the button alone in the second column, under the path box.
            AddField("", browse);
        }

        private void buttonBrowse_Click(object sender, EventArgs e)
        {
            OpenFileDialog dialog = new OpenFileDialog();
            dialog.Filter = "Images (*.bmp;*.gif;*.jpg;*.png)|*.bmp;*.gif;*.jpg;*.jpeg;*.png|All files (*.*)|*.*";
            dialog.FileName = textLogo.Text;
            // Cancelling the file dialog leaves the typed path unchanged.
            if (dialog.ShowDialog() == DialogResult.OK)
                textLogo.Text = dialog.FileName;
        }

        protected override bool SaveFields()
        {
            string logo = textLogo.Text.Trim();
            // A blank path skips the file check and is saved as is, clearing the logo.
            if (logo.Length > 0 && !File.Exists(logo))
            {
                MessageBox.Show("The logo file could not be found:\n" + logo, "Organisation logo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }
            SystemSettings.LogoName = logo;
            return true;
        }
    }
}
