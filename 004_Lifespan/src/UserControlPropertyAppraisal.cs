/*
 * Shows the appraisal of one property as a two-column list of names and values, built by
 * reflection over the PropertyAppraisal result, next to the property's photo. The appraisal object
 * is static, so every instance of this control shares it and anything it keeps between calls;
 * Recalculate calls its ClearCache before it reloads. The parent PropertyAssets form drives the
 * control through its update and clear events, as it does the other modules.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// The appraisal of the selected property against the filtered stock (PropertyAppraisalBLL):
	/// its star rating, rankings and the capital investment, Decent Homes and RdSAP figures up to
	/// the end year of the appraisal settings, with its main photograph. The stock is read once and
	/// kept until Recalculate.
	/// </summary>
	public class UserControlPropertyAppraisal : UserControl
	{
		private delegate void updateCall(int PropertyCode);
		private delegate void clearCall();

		/// <summary>
		/// Being static, it keeps its state across property changes and across every instance of
		/// this control.
		/// </summary>
		private static readonly PropertyAppraisalBLL appraisal = new PropertyAppraisalBLL();

		private int propertyCode;

		private SplitContainer splitContainerAppraisal;
		private ListView listViewAppraisal;
		private PictureBox pictureBoxProperty;
		private ContextMenuStrip contextMenuStripAppraisal;
		private ToolStripMenuItem toolStripMenuItemRecalculate;

		public UserControlPropertyAppraisal()
		{
			InitializeComponent();
		}

		private void UserControlPropertyAppraisal_Load(object sender, EventArgs e)
		{
			PropertyAssets form = (PropertyAssets)ParentForm;
			form.UpdateModules += updateControl;
			form.ClearModules += clearControl;
		}

		public void updateControl(int PropertyCode)
		{
			if (InvokeRequired)
			{
				Invoke(new updateCall(updateControl), new object[] { PropertyCode });
				return;
			}
			LoadFormData(PropertyCode);
		}

		public void clearControl()
		{
			if (InvokeRequired)
			{
				Invoke(new clearCall(clearControl));
				return;
			}
			listViewAppraisal.Items.Clear();
			pictureBoxProperty.Image = null;
		}

		private void LoadFormData(int PropertyCode)
		{
			clearControl();
			propertyCode = PropertyCode;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				// The wait cursor is reset in finally, including when a null result returns early.
				Cursor = Cursors.WaitCursor;
				// The end year is the current year plus the configured number of years; for
				// example, if the current year is Y and the setting is 30, the appraisal runs to Y
				// + 30.
				PropertyAppraisal result = appraisal.GetPropertyAppraisal(server, PropertyCode, Utilities.PropertyFilter.QueryFilter,
					DateTime.Now.Year + SystemSettings.PropertyAppraisalEndYears, SystemSettings.PropertyAppraisalInvestmentRanking,
					SystemSettings.PropertyAppraisalStandardRanking, SystemSettings.PropertyAppraisalRdSAPRanking, SystemSettings.DecentHomesVersion);
				// A null result leaves the list empty; finally still restores the cursor and
				// disposes the server.
				if (result == null) return;
				appraisal.LoadPhoto(server, PropertyCode, result);
				pictureBoxProperty.Image = result.HouseImage;
				foreach (PropertyInfo property in typeof(PropertyAppraisal).GetProperties())
				{
					// Image properties such as the house picture are skipped, and so are indexers,
					// which cannot be read with a null index list.
					if (property.PropertyType == typeof(Image) || property.GetIndexParameters().Length > 0) continue;
					ListViewItem item = new ListViewItem(property.Name);
					// Convert.ToString turns a null value into an empty string, so an unset value
					// shows as a blank cell.
					item.SubItems.Add(Convert.ToString(property.GetValue(result, null)));
					listViewAppraisal.Items.Add(item);
				}
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Currently unable to appraise the property.", ex);
			}
			finally
			{
				Cursor = Cursors.Default;
				server.Dispose();
			}
		}

		private void toolStripMenuItemRecalculate_Click(object sender, EventArgs e)
		{
			// The cache is cleared first, so the reload reads the stock again instead of using the
			// stored copy.
			appraisal.ClearCache();
			LoadFormData(propertyCode);
		}

		private void InitializeComponent()
		{
			this.splitContainerAppraisal = new SplitContainer();
			this.listViewAppraisal = new ListView();
			this.pictureBoxProperty = new PictureBox();
			this.contextMenuStripAppraisal = new ContextMenuStrip();
			this.toolStripMenuItemRecalculate = new ToolStripMenuItem("Recalculate");
			this.SuspendLayout();
			this.contextMenuStripAppraisal.Items.Add(this.toolStripMenuItemRecalculate);
			this.toolStripMenuItemRecalculate.Click += new EventHandler(this.toolStripMenuItemRecalculate_Click);
			this.listViewAppraisal.Dock = DockStyle.Fill;
			this.listViewAppraisal.View = View.Details;
			this.listViewAppraisal.FullRowSelect = true;
			this.listViewAppraisal.Columns.Add("Item", 250);
			this.listViewAppraisal.Columns.Add("Value", 250);
			this.listViewAppraisal.ContextMenuStrip = this.contextMenuStripAppraisal;
			this.pictureBoxProperty.Dock = DockStyle.Fill;
			this.pictureBoxProperty.SizeMode = PictureBoxSizeMode.Zoom;
			this.splitContainerAppraisal.Size = new System.Drawing.Size(800, 600);
			this.splitContainerAppraisal.SplitterDistance = 520; // room for the Value column
			this.splitContainerAppraisal.Dock = DockStyle.Fill;
			this.splitContainerAppraisal.Panel1.Controls.Add(this.listViewAppraisal);
			this.splitContainerAppraisal.Panel2.Controls.Add(this.pictureBoxProperty);
			this.Controls.Add(this.splitContainerAppraisal);
			this.ContextMenuStrip = this.contextMenuStripAppraisal;
			this.Size = new System.Drawing.Size(800, 600);
			this.Load += new EventHandler(this.UserControlPropertyAppraisal_Load);
			this.ResumeLayout(false);
		}
	}
}
