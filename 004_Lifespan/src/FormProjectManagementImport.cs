using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// Lists the works the project-management service reports completed and imports the ticked
    /// ones. A planned work ("PM" group^item) completes its next outstanding replacement in the
    /// installation year at the actual cost, and its later replacements are rescheduled every
    /// life cycle from then; a cyclical visit ("CM" group^visit) is marked completed, and with
    /// ProjectManagementCyclicalFutureWorkUpdate its later visits move by the same delay.
    /// </summary>
    public class FormProjectManagementImport : Form
    {
        private ProjectManagementProgramme Programme;
        private ListView listWorks;
        private CheckBox checkStartup;
        private Button buttonImport;
        private Button buttonClose;
        private Label labelStatus;

        public FormProjectManagementImport(ProjectManagementProgramme programme)
        {
            InitializeComponent();
            Programme = programme;
            foreach (Programme work in programme.Programmes)
            {
                ListViewItem item = new ListViewItem(new string[] { work.UPRN, work.Address1, work.Work,
                    work.InstallationDate.HasValue ? work.InstallationDate.Value.ToShortDateString() : string.Empty,
                    work.ActualCost.HasValue ? work.ActualCost.Value.ToString("N2") : string.Empty });
                item.Tag = work;
                item.Checked = true;
                listWorks.Items.Add(item);
            }
            checkStartup.Checked = SystemSettings.ProjectManagementStartupImportCheck;
            checkStartup.CheckedChanged += new EventHandler(this.checkStartup_CheckedChanged);
        }

        /// <summary>Used where the import was asked for by hand rather than at startup.</summary>
        public void HideStartupCheckBox()
        {
            checkStartup.Visible = false;
        }

        private void checkStartup_CheckedChanged(object sender, EventArgs e)
        {
            SystemSettings.ProjectManagementStartupImportCheck = checkStartup.Checked;
        }

        private void buttonImport_Click(object sender, EventArgs e)
        {
            int imported = 0;
            List<string> skipped = new List<string>();
            SQLServer server = Utilities.CreateSqlServer();
            Cursor = Cursors.WaitCursor;
            try
            {
                server.BeginTransaction();
                foreach (ListViewItem item in listWorks.CheckedItems)
                {
                    Programme work = (Programme)item.Tag;
                    string problem = ImportWork(work, server);
                    if (problem == null)
                        imported++;
                    else
                        skipped.Add(work.UPRN + " " + work.Work + ": " + problem);
                }
                server.CommitTransaction();
            }
            catch (Exception ex)
            {
                server.RollbackTransaction();
                Utilities.HandleException("Unable to import the completed works.", ex);
                return;
            }
            finally
            {
                server.Dispose();
                Cursor = Cursors.Default;
            }
            labelStatus.Text = imported + " imported, " + skipped.Count + " not imported";
            if (skipped.Count > 0)
                MessageBox.Show("These works were not imported:" + Environment.NewLine + string.Join(Environment.NewLine, skipped.ToArray()), "Completed works import", MessageBoxButtons.OK, MessageBoxIcon.Information);
            buttonImport.Enabled = false;
        }

        /// <summary>Applies one completed work; returns why it could not be, or null.</summary>
        private string ImportWork(Programme work, SQLServer server)
        {
            if (!work.InstallationDate.HasValue)
                return "no completion date";
            string reference = work.ExternalReference ?? string.Empty;
            string[] codes = reference.Length > 2 ? reference.Substring(2).Split('^') : new string[0];
            int groupCode, code;
            if (codes.Length != 2 || !int.TryParse(codes[0], out groupCode) || !int.TryParse(codes[1], out code))
                return "reference '" + reference + "' not recognised";
            int propertyCode = new AddressDao().GetPropertyCode(work.UPRN, server);
            if (propertyCode == 0)
                return "no such property";

            if (reference.StartsWith(ProjectManagementPackageReport.CyclicalMaintenancePrefix))
                return ImportCyclicalVisit(work, code, server);
            if (reference.StartsWith(ProjectManagementPackageReport.PlannedMaintenancePrefix))
                return ImportPlannedWork(work, propertyCode, groupCode, code, server);
            return "reference '" + reference + "' not recognised";
        }

        private string ImportPlannedWork(Programme work, int propertyCode, int groupCode, int ratesItemCode, SQLServer server)
        {
            MaintenanceDao maintenanceDao = new MaintenanceDao();
            MaintenanceHeader header = maintenanceDao.SelectMaintenanceHeader(propertyCode, groupCode, ratesItemCode, server);
            if (header == null)
                return "no such component at the property";
            MaintenanceData next = new CyclicalBusObj().GetNextScheduledPlannedMaintenance(header.MaintenanceHeaderCode, server);
            if (next == null)
                return "no outstanding replacement";

            HistoryDao historyDao = new HistoryDao();
            History history = new History();
            history.TableName = "Surveys - Maintenance - Header";
            history.ProcedureName = "Project Management Import" + Environment.NewLine + "Edit Maintenance";
            history.Action = "Update";
            history = historyDao.HistoryFindAddress(history, propertyCode, server);

            MaintenanceHeader oldHeader = (MaintenanceHeader)header.Clone();
            header.InstallationDate = work.InstallationDate;
            maintenanceDao.UpdateMaintenanceHeader(header, server);
            history.GetChangesMaintenance(oldHeader, header);
            historyDao.CreateHistory(history, server);

            MaintenanceData oldData = (MaintenanceData)next.Clone();
            next.Completed = true;
            next.ActionYear = (short)work.InstallationDate.Value.Year;
            if (work.ActualCost.HasValue)
            {
                next.Cost = work.ActualCost.Value;
                next.CostOverride = true;
            }
            maintenanceDao.UpdateMaintenanceData(next, server);
            history.TableName = "Surveys - Maintenance - Data";
            history.GetChangesMaintenance(oldData, next);
            historyDao.CreateHistory(history, server);

            // The outstanding replacements follow on from the installation, one every life cycle,
            // up to 50 years ahead.
            maintenanceDao.DeleteFutureWorks(header.MaintenanceHeaderCode, server);
            int life = new RatesDao().SelectRatesData(next.RatesDataCode, server).Life;
            if (life > 0)
            {
                next.Completed = false;
                next.Cost = oldData.Cost;
                next.CostOverride = oldData.CostOverride;
                for (int year = work.InstallationDate.Value.Year + life; year <= DateTime.Now.Year + 50 - 1; year += life)
                {
                    next.ActionYear = (short)year;
                    maintenanceDao.CreateMaintenanceData(next, server);
                }
            }
            return null;
        }

        private string ImportCyclicalVisit(Programme work, int cyclicalDataCode, SQLServer server)
        {
            CyclicalDataDao cyclicalDao = new CyclicalDataDao();
            CyclicalData visit = cyclicalDao.SelectCyclicalData(cyclicalDataCode, server);
            if (visit == null)
                return "no such cyclical visit";
            if (visit.IsCompleted)
                return "already completed";
            DateTime? scheduled = visit.ScheduledDate;
            visit.IsCompleted = true;
            visit.CompletedDate = work.InstallationDate;
            if (work.ActualCost.HasValue)
            {
                visit.Cost = work.ActualCost.Value;
                visit.IsCostOverridden = true;
            }
            cyclicalDao.UpdateCyclicalData(visit, server);

            if (SystemSettings.ProjectManagementCyclicalFutureWorkUpdate && scheduled.HasValue)
            {
                TimeSpan delay = work.InstallationDate.Value.Date - scheduled.Value.Date;
                foreach (CyclicalData later in cyclicalDao.SelectMultipleCyclicalData(visit.MaintenanceHeaderCode, server))
                {
                    if (later.IsCompleted || !later.ScheduledDate.HasValue || later.ScheduledDate <= scheduled)
                        continue;
                    later.ScheduledDate = later.ScheduledDate.Value + delay;
                    cyclicalDao.UpdateCyclicalData(later, server);
                }
            }
            return null;
        }

        private void InitializeComponent()
        {
            this.listWorks = new ListView() { Dock = DockStyle.Fill, View = View.Details, CheckBoxes = true, FullRowSelect = true };
            this.checkStartup = new CheckBox() { Text = "Check for completed works at startup", AutoSize = true };
            this.buttonImport = new Button() { Text = "Import", AutoSize = true };
            this.buttonClose = new Button() { Text = "Close", DialogResult = DialogResult.Cancel };
            this.labelStatus = new Label() { AutoSize = true };
            this.listWorks.Columns.Add("UPRN", 100);
            this.listWorks.Columns.Add("Address", 200);
            this.listWorks.Columns.Add("Work", 240);
            this.listWorks.Columns.Add("Completed", 90);
            this.listWorks.Columns.Add("Actual cost", 90);
            this.buttonImport.Click += new EventHandler(this.buttonImport_Click);

            FlowLayoutPanel bottom = new FlowLayoutPanel() { Dock = DockStyle.Bottom, AutoSize = true };
            bottom.Controls.Add(this.checkStartup);
            bottom.Controls.Add(this.buttonImport);
            bottom.Controls.Add(this.buttonClose);
            bottom.Controls.Add(this.labelStatus);

            this.CancelButton = this.buttonClose;
            this.ClientSize = new Size(760, 400);
            this.Controls.Add(this.listWorks);
            this.Controls.Add(bottom);
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Import Completed Works";
        }
    }
}
