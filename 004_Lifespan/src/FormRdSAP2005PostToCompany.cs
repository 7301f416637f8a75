/*
 * Lists the filtered properties that have an RdSAP 2005 survey. On Post, it sends each one's
 * survey and address, with the entered job and user IDs, to the service and writes Posted or
 * Failed into the Result column. LoadFormData must run first, and each list item carries its
 * property code in its Tag. One database connection serves the whole post loop and is disposed in
 * the finally.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// Posts the RdSAP 2005 surveys of the chosen properties to the company's web account for lodgement
	/// (SAP2005WS.RdSAP2005_PostToCompanyAccount), one row a property with its outcome.
	/// </summary>
	public class FormRdSAP2005PostToCompany : Form
	{
		private ListView listViewProperties;
		private Label labelJobID;
		private NumericUpDown JobID;
		private Label labelUserID;
		private NumericUpDown UserID;
		private Button buttonPost;
		private Button buttonClose;

		public FormRdSAP2005PostToCompany()
		{
			InitializeComponent();
		}

		/// <summary>Lists the properties of the selection that have an RdSAP 2005 survey.</summary>
		public void LoadFormData(Utilities.paApply ApplySetting)
		{
			listViewProperties.Items.Clear();
			if (Utilities.PropertyFilter.AddressItemArray == null)
				return;
			// The inner join keeps only properties that have a survey row. The list is ordered by
			// UPRN.
			DataTable table = Utilities.CreateSqlServer().GetDataTable("select [Surveys - Properties].[PropertyCode], [UPRN], [Address1], [Postcode] from [Surveys - Properties] inner join [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] on [Surveys - Properties].[PropertyCode] = [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[PropertyCode] where [Surveys - Properties].[PropertyCode] in "
				+ Utilities.GetPropertyCodeInCriteria(ApplySetting) + " order by [UPRN]");
			foreach (DataRow row in table.Rows)
			{
				ListViewItem item = new ListViewItem(new string[] { Convert.ToString(row["UPRN"]), Convert.ToString(row["Address1"]), Convert.ToString(row["Postcode"]), "" });
				// The property code is stored as a boxed int, which the post loop unboxes.
				item.Tag = Convert.ToInt32(row["PropertyCode"]);
				listViewProperties.Items.Add(item);
			}
			buttonPost.Enabled = listViewProperties.Items.Count > 0;
		}

		private void buttonPost_Click(object sender, EventArgs e)
		{
			// The button stays disabled after the loop and is enabled again only by another
			// LoadFormData call.
			buttonPost.Enabled = false;
			Cursor = Cursors.WaitCursor;
			SAP2005WS ws = new SAP2005WS();
			var sqlServer = Utilities.CreateSqlServer();
			try
			{
				foreach (ListViewItem item in listViewProperties.Items)
				{
					int intPropertyCode = (int)item.Tag;
					SAP2005.SAP2005DataReduced survey = FormRdSAP2005Calculate.SelectSurvey(intPropertyCode);
					Address address = new AddressDao().SelectAddress(intPropertyCode, sqlServer);
					// The && operators short-circuit. A missing survey or address marks the row
					// Failed without calling the service.
					bool fPosted = survey != null && address != null && ws.RdSAP2005_PostToCompanyAccount(survey, address, (int)JobID.Value, (int)UserID.Value);
					item.SubItems[3].Text = fPosted ? "Posted" : "Failed";
					Application.DoEvents();
				}
			}
			finally
			{
				sqlServer.Dispose();
				Cursor = Cursors.Default;
			}
		}

		private void InitializeComponent()
		{
			listViewProperties = new ListView();
			labelJobID = new Label();
			JobID = new NumericUpDown();
			labelUserID = new Label();
			UserID = new NumericUpDown();
			buttonPost = new Button();
			buttonClose = new Button();
			SuspendLayout();
			listViewProperties.View = View.Details;
			listViewProperties.FullRowSelect = true;
			listViewProperties.Columns.Add("UPRN", 90);
			listViewProperties.Columns.Add("Address", 200);
			listViewProperties.Columns.Add("Postcode", 80);
			listViewProperties.Columns.Add("Result", 80);
			listViewProperties.Location = new Point(12, 12);
			listViewProperties.Size = new Size(470, 260);
			listViewProperties.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			labelJobID.Text = "Job ID";
			labelJobID.Location = new Point(12, 284);
			labelJobID.Size = new Size(45, 20);
			JobID.Maximum = int.MaxValue;
			JobID.Location = new Point(60, 282);
			JobID.Size = new Size(80, 20);
			labelUserID.Text = "User ID";
			labelUserID.Location = new Point(150, 284);
			labelUserID.Size = new Size(50, 20);
			UserID.Maximum = int.MaxValue;
			UserID.Location = new Point(202, 282);
			UserID.Size = new Size(80, 20);
			buttonPost.Text = "Post";
			buttonPost.Location = new Point(326, 280);
			buttonPost.Click += new EventHandler(buttonPost_Click);
			buttonClose.Text = "Close";
			buttonClose.Location = new Point(407, 280);
			buttonClose.DialogResult = DialogResult.Cancel;
			foreach (Control c in new Control[] { labelJobID, JobID, labelUserID, UserID, buttonPost, buttonClose })
				c.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
			CancelButton = buttonClose;
			ClientSize = new Size(494, 314);
			Controls.AddRange(new Control[] { listViewProperties, labelJobID, JobID, labelUserID, UserID, buttonPost, buttonClose });
			StartPosition = FormStartPosition.CenterParent;
			Text = "Post Surveys to Company Account";
			ResumeLayout(false);
		}
	}
}
