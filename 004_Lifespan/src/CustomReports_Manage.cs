/*
 * Lists every saved custom report with its readable type, author and last revision date, and lets
 * the user open or delete one. Each row's Tag holds the report's code: Open copies it into
 * CustomReportCode and closes the dialog with OK, while Delete removes that report from the
 * database and reloads the list.
 */
using System;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Business_Objects;

namespace Lifespan
{
    /// <summary>Lists the saved custom reports; OK hands back the chosen one's code.</summary>
    public class CustomReports_Manage : Form
    {
        /// <summary>
        /// Set only when Open runs with a row selected; read it after the dialog returns OK.
        /// </summary>
        public int CustomReportCode;

        private ListView listReports;
        private Button buttonOpen;
        private Button buttonDelete;
        private Button buttonCancel;

        public CustomReports_Manage()
        {
            InitializeComponent();
            LoadList();
        }

        private void LoadList()
        {
            listReports.Items.Clear();
            using (SQLServer server = Utilities.CreateSqlServer())
            {
                try
                {
                    foreach (CustomReportDesign design in new CustomReportDesignDao().SelectMultipleCustomReport(server))
                    {
                        string type = design.ReportType;
                        // Shows the readable type name; if the stored type cannot be parsed or
                        // named, the raw stored string is shown instead.
                        try { type = CustomReportFactory.GetHumanReportType(CustomReportFactory.ParseReportType(design.ReportType)); }
                        catch (Exception) { }
                        ListViewItem item = new ListViewItem(new string[] { design.ReportName, type, design.PreparedBy,
                            design.DateLastRevised.HasValue ? design.DateLastRevised.Value.ToShortDateString() : string.Empty });
                        // The code kept in Tag is what Open and Delete read back.
                        item.Tag = design.CustomReportCode;
                        listReports.Items.Add(item);
                    }
                }
                catch (Exception ex)
                {
                    // On failure the list keeps whatever rows were added before the error.
                    Utilities.HandleException("Unable to list the saved reports.", ex);
                }
            }
        }

        private void buttonOpen_Click(object sender, EventArgs e)
        {
            // Does nothing without a selection; the list's double-click is routed through this
            // handler too.
            if (listReports.SelectedItems.Count == 0)
                return;
            CustomReportCode = (int)listReports.SelectedItems[0].Tag;
            DialogResult = DialogResult.OK;
        }

        private void buttonDelete_Click(object sender, EventArgs e)
        {
            if (listReports.SelectedItems.Count == 0)
                return;
            if (MessageBox.Show("Delete the report '" + listReports.SelectedItems[0].Text + "'?", "Delete Report", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return;
            using (SQLServer server = Utilities.CreateSqlServer())
            {
                try
                {
                    new CustomReportDesignDao().DeleteCustomReport((int)listReports.SelectedItems[0].Tag, server);
                }
                catch (Exception ex)
                {
                    Utilities.HandleException("Unable to delete the report.", ex);
                }
            }
            // Reloads even when the delete failed, so the list matches what is stored.
            LoadList();
        }

        private void InitializeComponent()
        {
            this.listReports = new ListView() { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true, MultiSelect = false, HideSelection = false };
            this.buttonOpen = new Button() { Text = "Open" };
            this.buttonDelete = new Button() { Text = "Delete" };
            this.buttonCancel = new Button() { Text = "Cancel", DialogResult = DialogResult.Cancel };
            this.listReports.Columns.Add("Report", 220);
            this.listReports.Columns.Add("Type", 150);
            this.listReports.Columns.Add("Prepared by", 120);
            this.listReports.Columns.Add("Last revised", 90);
            this.listReports.DoubleClick += new EventHandler(this.buttonOpen_Click);
            this.buttonOpen.Click += new EventHandler(this.buttonOpen_Click);
            this.buttonDelete.Click += new EventHandler(this.buttonDelete_Click);

            FlowLayoutPanel buttons = new FlowLayoutPanel() { Dock = DockStyle.Bottom, AutoSize = true, FlowDirection = FlowDirection.RightToLeft };
            buttons.Controls.Add(this.buttonCancel);
            buttons.Controls.Add(this.buttonDelete);
            buttons.Controls.Add(this.buttonOpen);

            this.AcceptButton = this.buttonOpen;
            this.CancelButton = this.buttonCancel;
            this.ClientSize = new System.Drawing.Size(600, 360);
            this.Controls.Add(this.listReports);
            this.Controls.Add(buttons);
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Report Manager";
        }
    }
}
