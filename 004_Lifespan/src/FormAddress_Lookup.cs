/*
 * Lists the properties chosen by the property filter and matches each address against the address
 * gazetteer service, one at a time. LoadFormData fills the list from [Surveys - Properties] and
 * stores each row's PropertyCode in its Tag. On Match, buttonStart_Click splits Address1 with
 * SplitNumber, runs the search, and passes the user's choice to SaveGovernmentUPRN.
 * SaveGovernmentUPRN writes the choice to the table and to the list. Every SubItems index in this
 * file depends on the column order set in InitializeComponent.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
	/// <summary>
	/// Bulk address matching: each chosen property is looked up in the address gazetteer service
	/// (GovernmentUPRNLookup); the user picks the match in FormAddress_LookupSelect and its UPRN is stored as the
	/// property's GovernmentUPRN.
	/// </summary>
	public class FormAddress_Lookup : Form
	{
		private ListView listViewProperties;
		private Button buttonStart;
		private Button buttonClose;

		public FormAddress_Lookup()
		{
			InitializeComponent();
		}

		public void LoadFormData(Utilities.paApply ApplySetting)
		{
			listViewProperties.Items.Clear();
			// With no address array, the method returns with the list cleared and leaves the Match
			// button's Enabled state unchanged.
			if (Utilities.PropertyFilter.AddressItemArray == null)
				return;
			// Rows come back ordered by UPRN, so matching runs in UPRN order.
			DataTable table = Utilities.CreateSqlServer().GetDataTable("select [PropertyCode], [UPRN], [Address1], [Address2], [Town], [Postcode], [GovernmentUPRN] from [Surveys - Properties] where [PropertyCode] in "
				+ Utilities.GetPropertyCodeInCriteria(ApplySetting) + " order by [UPRN]");
			foreach (DataRow row in table.Rows)
			{
				ListViewItem item = new ListViewItem(new string[] { Convert.ToString(row["UPRN"]), Convert.ToString(row["Address1"]), Convert.ToString(row["Address2"]), Convert.ToString(row["Town"]), Convert.ToString(row["Postcode"]), Convert.ToString(row["GovernmentUPRN"]) });
				// SaveGovernmentUPRN unboxes this value with an (int) cast, so the Tag must stay
				// an int.
				item.Tag = Convert.ToInt32(row["PropertyCode"]);
				listViewProperties.Items.Add(item);
			}
			buttonStart.Enabled = listViewProperties.Items.Count > 0;
		}

		/// <summary>"12 High Street" gives "12" and "High Street"; an address without a leading number is all street.</summary>
		internal static string[] SplitNumber(string strAddress1)
		{
			strAddress1 = (strAddress1 ?? "").Trim();
			int i = strAddress1.IndexOf(' ');
			// After Trim, a space is found only inside the text. For example, "12 High Street"
			// splits into "12" and "High Street", "Flat 3" gives "" and "Flat 3", and "12" alone
			// (no space) gives "" and "12".
			if (i > 0 && char.IsDigit(strAddress1[0]))
				return new string[] { strAddress1.Substring(0, i), strAddress1.Substring(i + 1).Trim() };
			return new string[] { "", strAddress1 };
		}

		private void buttonStart_Click(object sender, EventArgs e)
		{
			GovernmentUPRNLookup.UPRNLookupService service = new GovernmentUPRNLookup.UPRNLookupService();
			service.Proxy = Utilities.SetupProxyAccessAsRequired(service.Url);
			foreach (ListViewItem item in listViewProperties.Items)
			{
				string[] aAddress = SplitNumber(item.SubItems[1].Text);
				GovernmentUPRNLookup.FormattedAddress[] aResults;
				try
				{
					Cursor = Cursors.WaitCursor;
					// The search takes the number, the street, Town (SubItems[3]) and Postcode
					// (SubItems[4]).
					aResults = service.Advancedsearch(aAddress[0], aAddress[1], item.SubItems[3].Text, item.SubItems[4].Text);
				}
				catch (Exception ex)
				{
					Cursor = Cursors.Default;
					Utilities.HandleException("The address lookup service could not be reached.", ex);
					// Any service failure ends the whole run. Matches already saved for earlier
					// rows are kept.
					return;
				}
				Cursor = Cursors.Default;
				// When there are no results, the row is skipped and its GovernmentUPRN stays as it
				// was.
				if (aResults == null || aResults.Length == 0)
					continue;
				FormAddress_LookupSelect frm = new FormAddress_LookupSelect();
				frm.LoadFormData(new ArrayList(aResults), item.SubItems[1].Text, item.SubItems[2].Text, "", item.SubItems[3].Text, item.SubItems[4].Text);
				DialogResult result = frm.ShowDialog();
				// Yes saves the chosen UPRN, Ignore clears it to "", and No moves on to the next
				// row. Any other result, such as closing the dialog, stops the run.
				if (result == DialogResult.Yes)
					SaveGovernmentUPRN(item, frm.GetAddressSelection());
				else if (result == DialogResult.Ignore)
					SaveGovernmentUPRN(item, "");
				else if (result != DialogResult.No)
					return;
			}
		}

		private void SaveGovernmentUPRN(ListViewItem item, string strUPRN)
		{
			Utilities.CreateSqlServer().Execute("update [Surveys - Properties] set [GovernmentUPRN] = @GovernmentUPRN where [PropertyCode] = @PropertyCode",
				new SqlParameter("@GovernmentUPRN", strUPRN), new SqlParameter("@PropertyCode", (int)item.Tag));
			// Keeps the Government UPRN column in step with the value just written.
			item.SubItems[5].Text = strUPRN;
		}

		private void InitializeComponent()
		{
			listViewProperties = new ListView();
			buttonStart = new Button();
			buttonClose = new Button();
			SuspendLayout();
			listViewProperties.View = View.Details;
			listViewProperties.FullRowSelect = true;
			foreach (string strColumn in new string[] { "UPRN", "Address 1", "Address 2", "Town", "Postcode", "Government UPRN" })
				listViewProperties.Columns.Add(strColumn, 95);
			listViewProperties.Location = new Point(12, 12);
			listViewProperties.Size = new Size(580, 300);
			listViewProperties.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			buttonStart.Text = "Match";
			buttonStart.Location = new Point(436, 322);
			buttonStart.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			buttonStart.Click += new EventHandler(buttonStart_Click);
			buttonClose.Text = "Close";
			buttonClose.Location = new Point(517, 322);
			buttonClose.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			buttonClose.DialogResult = DialogResult.Cancel;
			CancelButton = buttonClose;
			ClientSize = new Size(604, 356);
			Controls.AddRange(new Control[] { listViewProperties, buttonStart, buttonClose });
			StartPosition = FormStartPosition.CenterParent;
			Text = "Bulk Address Matching";
			ResumeLayout(false);
		}
	}
}
