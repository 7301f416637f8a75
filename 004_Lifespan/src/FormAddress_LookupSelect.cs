/*
 * Lists candidate addresses for the user to choose one, showing the previous address above them
 * and colouring green those whose postcode matches it. The caller runs LoadFormData before showing
 * the form, because the Load handler fills the list from the stored results and postcode. After
 * the dialog closes, DialogResult is Yes for a chosen row, No for cancel or an empty result list,
 * or Ignore for Clear Selection. On Yes, GetAddressSelection gives the chosen row's UPRN.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Collections;

namespace Lifespan
{
    public partial class FormAddress_LookupSelect : Form
    {

        public FormAddress_LookupSelect()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Stays null until LoadFormData runs, and then the list stays empty.
        /// </summary>
        ArrayList PropertyResults = null;
        string postcode;
        public void LoadFormData(ArrayList PropertyResults, string address1, string address2, string address3, string town, string postcode)
        {
            this.PropertyResults = PropertyResults;
            labelOriginalAddress.Text = "Previous address:\n" + address1 + "\n" + address2 + "\n" + address3 + "\n" + town + "\n" + postcode;
            this.postcode = postcode;
        }

        public string GetAddressSelection()
        {

            if (listViewResultsChoice.SelectedItems.Count > 0)
            {
                // Each row's Tag holds its UPRN; with nothing selected an empty string is
                // returned.
                return listViewResultsChoice.SelectedItems[0].Tag.ToString();
            }
            else
            {
                return "";
            }
        }

        private void FormAddress_LookupSelect_Load(object sender, EventArgs e)
        {
            if (PropertyResults == null)
                return;
            if (PropertyResults.Count == 0)
            {
                MessageBox.Show("Error not results loaded");
                this.DialogResult = System.Windows.Forms.DialogResult.No;
                this.Close();
            }

           
            for (int i = 0; i < PropertyResults.Count; i++)
            {
                // Every element must be a FormattedAddress, or the cast throws.
                GovernmentUPRNLookup.FormattedAddress Result = (GovernmentUPRNLookup.FormattedAddress)PropertyResults[i];
                listViewResultsChoice.Items.Add(new ListViewItem(new string[] { Result.addressLine1, Result.addressLine2, Result.addressLine3, Result.postCode }, listViewResultsChoice.Items.Count));
                listViewResultsChoice.Items[listViewResultsChoice.Items.Count - 1].Tag = Result.UPRN;
                // Lowercases and strips spaces on both sides, so postcodes differing only in case
                // or spacing match; a null stored postcode would throw here.
                if (Result.postCode.ToLower().Replace(" ", "") == postcode.ToLower().Replace(" ", ""))
                {

                    listViewResultsChoice.Items[listViewResultsChoice.Items.Count - 1].ForeColor = Color.Green;

                }
            }
        }

        private void buttonOk_Click(object sender, EventArgs e)
        {
            // Save with no row selected keeps the dialog open.
            if (listViewResultsChoice.SelectedItems.Count > 0)
            {
                this.DialogResult = System.Windows.Forms.DialogResult.Yes;
                this.Close();
            }
            else
            {
                MessageBox.Show("Invalid selection");
            }
        }

        private void buttonCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = System.Windows.Forms.DialogResult.No;
            this.Close();
        }

        private void buttonClear_Click(object sender, EventArgs e)
        {
            this.DialogResult = System.Windows.Forms.DialogResult.Ignore;
            this.Close();
        }


    }
}
