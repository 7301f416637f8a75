/*
 * Dialog for creating or editing a custom report's settings; LoadFormData must be called before it
 * is shown. The year, overdue and component controls are switched on or off by reflection over the
 * public fields of the report type shown, and that Enabled state later decides which fields OK
 * writes back. OK either clones the original report, when the type is unchanged, or builds a new
 * one of the chosen type, applies the entered values, and fills CurrentDesign, serialised XML
 * included, for the caller to store.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Reflection;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// Sets up a custom report: its type, titles and, for reports over a span of years, the
    /// years; for the component reports, the components (rates items) they have a column for. Changing the type starts a report of that type with its default groupings and the
    /// filters and exclusions of the report passed in.
    /// </summary>
    public class CustomReports_Wizard : Form
    {
        /// <summary>
        /// Filled by OK for the caller to save; its code comes from LoadFormData.
        /// </summary>
        public CustomReportDesign CurrentDesign = new CustomReportDesign();
        public AbstractReport CurrentReport;

        /// <summary>
        /// The report handed to LoadFormData, possibly null; its type decides between cloning it
        /// and starting a new report.
        /// </summary>
        private AbstractReport OriginalReport;
        private ComboBox comboReportType;
        private TextBox textReportName;
        private TextBox textPreparedBy;
        private TextBox textPreparedFor;
        private TextBox textPurpose;
        private NumericUpDown numericStartYear;
        private NumericUpDown numericEndYear;
        private CheckBox checkOverdue;
        private CheckedListBox listComponents;
        private Button buttonOK;
        private Button buttonCancel;

        public CustomReports_Wizard()
        {
            InitializeComponent();
            // One entry per report type, in enum order, under its readable name; selections are
            // mapped back with GetComputerReportType.
            foreach (CustomReportFactory.ReportType type in Enum.GetValues(typeof(CustomReportFactory.ReportType)))
                comboReportType.Items.Add(CustomReportFactory.GetHumanReportType(type));
        }

        public void LoadFormData(int CustomReportCode, Utilities.EditMode Mode, AbstractReport Report)
        {
            // Set before the combo is selected below, so the SelectedIndexChanged that selection
            // raises sees the same type and leaves the controls to ShowYears and ShowComponents
            // for this report.
            OriginalReport = Report;
            CurrentDesign.CustomReportCode = CustomReportCode;
            Text = Mode == Utilities.EditMode.Create ? "New Report" : "Report Wizard";
            // With no report, selecting the first type raises SelectedIndexChanged, which sets up
            // the controls for a fresh report of that type.
            if (Report != null)
            {
                comboReportType.SelectedItem = CustomReportFactory.GetHumanReportType(CustomReportFactory.ParseReportType(Report.ReportType));
                textReportName.Text = Report.ReportName;
                textPreparedBy.Text = Report.PreparedBy;
                textPreparedFor.Text = Report.PreparedFor;
                textPurpose.Text = Report.Purpose;
                ShowYears(Report);
                ShowComponents(Report);
            }
            else
                comboReportType.SelectedIndex = 0;
        }

        private static FieldInfo Field(AbstractReport report, string name)
        {
            // Returns null when the report's class has no public instance field of that name;
            // callers treat that as the report lacking the setting.
            return report.GetType().GetField(name, BindingFlags.Public | BindingFlags.Instance);
        }

        /// <summary>Year controls are shown only for reports that have StartYear and EndYear.</summary>
        private void ShowYears(AbstractReport report)
        {
            FieldInfo start = Field(report, "StartYear"), end = Field(report, "EndYear"), overdue = Field(report, "BringOverdueWorksForward");
            // Both year fields must exist to enable the year controls; their Enabled state is what
            // buttonOK_Click checks before writing years back.
            numericStartYear.Enabled = numericEndYear.Enabled = start != null && end != null;
            if (numericStartYear.Enabled)
            {
                // Clamped to the controls' 1900 to 2200 range, since a Value outside it would
                // throw; a stored 0 shows as 1900 and 2500 as 2200.
                numericStartYear.Value = Math.Max(numericStartYear.Minimum, Math.Min(numericStartYear.Maximum, Convert.ToInt32(start.GetValue(report))));
                numericEndYear.Value = Math.Max(numericEndYear.Minimum, Math.Min(numericEndYear.Maximum, Convert.ToInt32(end.GetValue(report))));
            }
            checkOverdue.Enabled = overdue != null;
            checkOverdue.Checked = overdue != null && (bool)overdue.GetValue(report);
        }

        /// <summary>
        /// The component list is shown only for reports that have RatesItems: every rates item as
        /// its report column is headed ("Type - Group - Item"), those of the report ticked.
        /// </summary>
        private void ShowComponents(AbstractReport report)
        {
            FieldInfo items = Field(report, "RatesItems");
            listComponents.Items.Clear();
            listComponents.Enabled = items != null;
            if (items == null)
                return;
            List<RatesItem> chosen = (List<RatesItem>)items.GetValue(report) ?? new List<RatesItem>();
            // Lists every rates item joined to its group and type, sorted by type, group and item;
            // a null chosen list counts as none ticked.
            using (SQLServer server = Utilities.CreateSqlServer())
                foreach (DataRow row in server.GetDataTable("select [Type], [Group], [Item], [RatesItemCode] from [Lookup - Rates Types] "
                    + "inner join [Lookup - Rates Groups] on [Lookup - Rates Groups].[RatesTypeCode] = [Lookup - Rates Types].[RatesTypeCode] "
                    + "inner join [Lookup - Rates Items] on [Lookup - Rates Items].[RatesGroupCode] = [Lookup - Rates Groups].[RatesGroupCode] order by [Type], [Group], [Item]").Rows)
                {
                    int code = Convert.ToInt32(row["RatesItemCode"]);
                    // Each entry keeps its code as a string in Value and is ticked when the
                    // report's list holds an item with that code.
                    listComponents.Items.Add(new ListItem(row["Type"] + " - " + row["Group"] + " - " + row["Item"], code.ToString()), chosen.Exists(r => r.RatesItemCode == code));
                }
        }

        private void comboReportType_SelectedIndexChanged(object sender, EventArgs e)
        {
            // A throw-away report of the chosen type, built only to learn which fields it has.
            AbstractReport report = CustomReportFactory.CreateCustomReport(CustomReportFactory.GetComputerReportType((string)comboReportType.SelectedItem));
            // When the selection matches the original report's type, as when LoadFormData selects
            // it, the controls are left untouched.
            if (OriginalReport == null || report.ReportType != OriginalReport.ReportType)
            {
                ShowYears(report);
                ShowComponents(report);
            }
        }

        private void buttonOK_Click(object sender, EventArgs e)
        {
            // Checks run in order; the first failure shows a message and leaves the dialog open.
            if (textReportName.Text.Trim().Length == 0)
            {
                MessageBox.Show("Please give the report a name.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            // Checked only when years apply; equal start and end years pass.
            if (numericStartYear.Enabled && numericEndYear.Value < numericStartYear.Value)
            {
                MessageBox.Show("The end year must not be before the start year.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            if (listComponents.Enabled && listComponents.CheckedItems.Count == 0)
            {
                MessageBox.Show("Please tick the components to report on.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            CustomReportFactory.ReportType type = CustomReportFactory.GetComputerReportType((string)comboReportType.SelectedItem);
            // Same type as the report handed in: edit a clone of it, keeping its groupings,
            // filters and other settings.
            if (OriginalReport != null && OriginalReport.ReportType == type.ToString())
            {
                CurrentReport = OriginalReport.Clone();
                // A blank report handed in (the package window's new report) gets the default groupings.
                if (CurrentReport.ReportGroupings.Count == 0)
                    CurrentReport.ReportGroupings = CurrentReport.GetDefaultCustomGroupings();
            }
            else
            {
                // Another type, or no original: a fresh report with the type's default groupings,
                // taking over the original's filters and exclusions when there is one.
                CurrentReport = CustomReportFactory.CreateCustomReport(type);
                CurrentReport.ReportGroupings = CurrentReport.GetDefaultCustomGroupings();
                if (OriginalReport != null)
                {
                    CurrentReport.ReportFilters = OriginalReport.ReportFilters.Clone();
                    CurrentReport.Exclusions = OriginalReport.Exclusions;
                }
            }
            CurrentReport.ReportName = textReportName.Text.Trim();
            CurrentReport.PreparedBy = textPreparedBy.Text;
            CurrentReport.PreparedFor = textPreparedFor.Text;
            CurrentReport.Purpose = textPurpose.Text;
            CurrentReport.DateLastRevised = DateTime.Now;
            // Each setting is written back through reflection only when its control is enabled.
            if (numericStartYear.Enabled)
            {
                Field(CurrentReport, "StartYear").SetValue(CurrentReport, (int)numericStartYear.Value);
                Field(CurrentReport, "EndYear").SetValue(CurrentReport, (int)numericEndYear.Value);
            }
            if (checkOverdue.Enabled)
                Field(CurrentReport, "BringOverdueWorksForward").SetValue(CurrentReport, checkOverdue.Checked);
            if (listComponents.Enabled)
            {
                List<RatesItem> items = new List<RatesItem>();
                // Each ticked entry's code is read back from Value and its full rates item loaded
                // from the database, in list order.
                foreach (ListItem item in listComponents.CheckedItems)
                    items.Add(new RatesItemDao().SelectRatesItem(Convert.ToInt32(item.Value)));
                Field(CurrentReport, "RatesItems").SetValue(CurrentReport, items);
            }

            // The design carries the same header values plus the whole report serialised to XML;
            // its CustomReportCode was set in LoadFormData.
            CurrentDesign.ReportType = CurrentReport.ReportType;
            CurrentDesign.ReportName = CurrentReport.ReportName;
            CurrentDesign.PreparedBy = CurrentReport.PreparedBy;
            CurrentDesign.PreparedFor = CurrentReport.PreparedFor;
            CurrentDesign.Purpose = CurrentReport.Purpose;
            CurrentDesign.DateCreated = CurrentReport.DateCreated;
            CurrentDesign.DateLastRevised = CurrentReport.DateLastRevised;
            CurrentDesign.ReportDesignXml = CurrentReport.SerialiseCustomReport(CurrentReport);
            DialogResult = DialogResult.OK;
        }

        /// <summary>
        /// Lays the controls out in a two-column table, one row per label, with the buttons in the
        /// row after the last; the years default to this year and the nine after it, and the
        /// overdue row has an empty label.
        /// </summary>
        private void InitializeComponent()
        {
            this.comboReportType = new ComboBox() { DropDownStyle = ComboBoxStyle.DropDownList, Width = 250 };
            this.textReportName = new TextBox() { Width = 300 };
            this.textPreparedBy = new TextBox() { Width = 300 };
            this.textPreparedFor = new TextBox() { Width = 300 };
            this.textPurpose = new TextBox() { Width = 300, Multiline = true, Height = 50 };
            this.numericStartYear = new NumericUpDown() { Minimum = 1900, Maximum = 2200, Value = DateTime.Now.Year };
            this.numericEndYear = new NumericUpDown() { Minimum = 1900, Maximum = 2200, Value = DateTime.Now.Year + 9 };
            this.checkOverdue = new CheckBox() { Text = "Bring overdue works forward", AutoSize = true };
            this.listComponents = new CheckedListBox() { Width = 300, Height = 120, CheckOnClick = true };
            this.buttonOK = new Button() { Text = "OK" };
            this.buttonCancel = new Button() { Text = "Cancel", DialogResult = DialogResult.Cancel };
            this.comboReportType.SelectedIndexChanged += new EventHandler(this.comboReportType_SelectedIndexChanged);
            this.buttonOK.Click += new EventHandler(this.buttonOK_Click);

            TableLayoutPanel table = new TableLayoutPanel() { Dock = DockStyle.Fill, ColumnCount = 2 };
            string[] labels = { "Report type", "Report name", "Prepared by", "Prepared for", "Purpose", "Start year", "End year", "", "Components" };
            Control[] controls = { this.comboReportType, this.textReportName, this.textPreparedBy, this.textPreparedFor, this.textPurpose,
                this.numericStartYear, this.numericEndYear, this.checkOverdue, this.listComponents };
            for (int i = 0; i < labels.Length; i++)
            {
                table.Controls.Add(new Label() { Text = labels[i], AutoSize = true }, 0, i);
                table.Controls.Add(controls[i], 1, i);
            }
            FlowLayoutPanel buttons = new FlowLayoutPanel() { AutoSize = true };
            buttons.Controls.Add(this.buttonOK);
            buttons.Controls.Add(this.buttonCancel);
            table.Controls.Add(buttons, 1, labels.Length);

            this.AcceptButton = this.buttonOK;
            this.CancelButton = this.buttonCancel;
            this.ClientSize = new System.Drawing.Size(460, 490);
            this.Controls.Add(table);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Report Wizard";
        }
    }
}
