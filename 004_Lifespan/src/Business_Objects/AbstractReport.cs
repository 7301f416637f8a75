using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using System.Xml.Serialization;
using Aspose.Cells;
using dotnetCHARTING.WinForms;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Base of the custom reports: the design (filters, groupings, exclusions, titles) is
    /// serialised with the report; the result (ReportTable) is rebuilt by RunReportQuery.
    /// </summary>
    [Serializable]
    public abstract class AbstractReport
    {
        public string ReportType;
        public string ReportName;
        public string PreparedBy;
        public string PreparedFor;
        public string Purpose;
        public DateTime DateCreated = DateTime.Now;
        public DateTime DateLastRevised = DateTime.Now;
        public SaveFormat SaveFormat = SaveFormat.Excel97To2003;
        public CustomFilterCollection ReportFilters = new CustomFilterCollection();
        public CustomGroupingCollection ReportGroupings = new CustomGroupingCollection();
        public FilterAssetTypes Exclusions = new FilterAssetTypes();
        public List<string> DrillDownColumnsShown = new List<string>();

        [XmlIgnore]
        public DataTable ReportTable = new DataTable(); // a report not yet run is cloned (ProjectManagementPackageReport.Clone copies the table)
        [XmlIgnore]
        public DataRow LastGroupingRow;
        [XmlIgnore]
        public List<string> ColumnNames = new List<string>();
        [XmlIgnore]
        public List<string> ColumnHeaders = new List<string>();

        public delegate void ResetProgressEventDelegate(int maximum, int step);
        public event ResetProgressEventDelegate ResetProgressEvent;
        public delegate void UpdateProgressEventDelegate(string ProgressText, bool PerformAStep);
        public event UpdateProgressEventDelegate UpdateProgressEvent;
        public delegate void CancelledEventDelegate();
        public event CancelledEventDelegate CancelledEvent;
        public delegate void ReportFinishedEventDelegate();
        public event ReportFinishedEventDelegate ReportFinishedEvent;

        public abstract string BuildReportQuery();
        public abstract void RunReportQuery();

        public abstract AbstractReport Clone();
        public abstract string SerialiseCustomReport(AbstractReport report);
        public abstract AbstractReport DeserialiseCustomReport(string xml);
        public abstract void GetDataGridColumns(DataGridView dgv);
        public abstract CustomGroupingCollection GetDefaultCustomGroupings();

        /// <summary>Query of the codes of the properties that pass the filters and exclusions.</summary>
        public virtual string BuildPropertyCountQuery()
        {
            ArrayList QueryJoins = new ArrayList();
            QueryJoins.Add("Surveys - Properties");
            return "select [Surveys - Properties].[PropertyCode] from [Surveys - Properties] " + ReportFilters.BuildDatabaseQueryJoins(QueryJoins, false)
                + " where " + FilterClause() + Exclusions.BuildDatabaseQuery() + " group by [Surveys - Properties].[PropertyCode]";
        }

        /// <summary>
        /// UPRNs of the properties that pass the filters and exclusions but that the groupings' inner joins leave out, as a
        /// location code they group by (district, estate, block, archetype or division) has no row, or as a count query that
        /// holds the groupings' joins (a property attribute, a works category) drops them; the report windows name them.
        /// </summary>
        public List<string> PropertiesLeftOutByGroupings(SQLServer server)
        {
            AbstractReport ungrouped = Clone();
            ungrouped.ReportGroupings = new CustomGroupingCollection();
            List<string> conditions = new List<string> { "[PropertyCode] not in (" + BuildPropertyCountQuery() + ")" };
            foreach (CustomGrouping grouping in ReportGroupings)
                if (grouping.GroupingField.IsForeignKey && grouping.GroupingDataset.DatabaseTableName == "Surveys - Properties")
                {
                    string table = grouping.GroupingField.ForeignRelationship.PrimaryTableName, field = grouping.GroupingField.DatabaseFieldName;
                    conditions.Add("not exists (select * from [" + table + "] where [" + table + "].[" + field + "] = [Surveys - Properties].[" + field + "])");
                }
            List<string> uprns = new List<string>();
            foreach (DataRow row in server.GetDataTable("select [UPRN] from [Surveys - Properties] where [PropertyCode] in (" + ungrouped.BuildPropertyCountQuery() + ") and (" +
                string.Join(" or ", conditions) + ") order by [UPRN]").Rows)
                uprns.Add(ConvertAdapter.ToString(row[0]));
            return uprns;
        }

        /// <summary>Names in a warning the properties PropertiesLeftOutByGroupings finds; the report windows call it once a run ends.</summary>
        public void WarnOfPropertiesLeftOut(string caption)
        {
            List<string> leftOut;
            using (SQLServer server = Utilities.CreateSqlServer())
                leftOut = PropertiesLeftOutByGroupings(server);
            if (leftOut.Count > 0)
                MessageBox.Show("These properties are left out of the report: its groupings need a district, estate, block, archetype, division, property attribute or works detail they lack. Give each its locations in the Address panel, its attributes or its works' details:" +
                    Environment.NewLine + Environment.NewLine + string.Join(Environment.NewLine, leftOut), caption, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        /// <summary>The filters in brackets followed by "and", or nothing when there are none.</summary>
        protected string FilterClause()
        {
            string FilterText = ReportFilters.BuildDatabaseQuery();
            return string.IsNullOrEmpty(FilterText) ? string.Empty : "(" + FilterText + ") and ";
        }
        /// <summary>Standard templates offered for this report: none by default.</summary>
        public virtual List<ToolStripItem> GetStandardReportOptions(EventHandler Item_Click) { return new List<ToolStripItem>(); }
        public virtual void ApplyStandardReportTemplate(string TemplateName)
        {
            throw new Exception("Standard Report Template '" + TemplateName + "' was not recognised.");
        }
        /// <summary>Charts are drawn only by reports that support them.</summary>
        public virtual void GenerateTotalsChart(Chart dotNetChart) { }
        public virtual void GenerateReportChart(Chart dotNetChart) { }
        /// <summary>Filters the property list needs to show only properties of this report: none by default.</summary>
        public virtual CustomFilterCollection ApplyCorrectivePropertyListFilters(CustomFilterCollection customFilters) { return customFilters; }

        #region Progress

        protected void ResetProgress(int maximum, int step)
        {
            if (ResetProgressEvent != null) ResetProgressEvent(maximum, step);
        }

        protected void UpdateProgress(string ProgressText, bool PerformAStep)
        {
            if (UpdateProgressEvent != null) UpdateProgressEvent(ProgressText, PerformAStep);
        }

        protected void Cancelled()
        {
            if (CancelledEvent != null) CancelledEvent();
        }

        protected void ReportFinished()
        {
            if (ReportFinishedEvent != null) ReportFinishedEvent();
        }

        #endregion

        #region Query and grouping helpers

        /// <summary>
        /// Joins for the grouping and filter fields; TablesJoined lists the tables the query
        /// already holds and receives those joined here.
        /// </summary>
        protected string BuildQueryJoins(ArrayList TablesJoined)
        {
            return ReportGroupings.BuildDatabaseQueryJoins(TablesJoined) + ReportFilters.BuildDatabaseQueryJoins(TablesJoined, false);
        }

        /// <summary>Adds a ReportTable column for each conventional grouping, in grouping order.</summary>
        public void InitialiseReportGroupings()
        {
            foreach (CustomGrouping cg in ReportGroupings)
            {
                if (cg is ConventionalGrouping && !ReportTable.Columns.Contains(cg.FullyQualifiedName))
                    ReportTable.Columns.Add(cg.FullyQualifiedName);
            }
        }

        /// <summary>Clears the grid and adds a column for each conventional grouping.</summary>
        public void InitialiseDataGridGroupings(DataGridView dgv)
        {
            dgv.Columns.Clear();
            foreach (CustomGrouping cg in ReportGroupings)
            {
                if (cg is ConventionalGrouping)
                    dgv.Columns.Add(cg.FullyQualifiedName, cg.GroupingField.HumanFieldName);
            }
        }

        /// <summary>True when row holds the same grouping values as the last grouping row.</summary>
        protected bool EqualsLastRow(DataRow row)
        {
            if (LastGroupingRow == null)
                return false;
            foreach (CustomGrouping cg in ReportGroupings)
            {
                if (cg is ConventionalGrouping && !Equals(row[cg.FullyQualifiedName], LastGroupingRow[cg.FullyQualifiedName]))
                    return false;
            }
            return true;
        }

        /// <summary>Adds a ReportTable row holding row's grouping values; row becomes the last grouping row.</summary>
        protected void GenerateGroupingRow(DataRow row)
        {
            DataRow dr = ReportTable.NewRow();
            foreach (CustomGrouping cg in ReportGroupings)
            {
                if (cg is ConventionalGrouping)
                    dr[cg.FullyQualifiedName] = row[cg.FullyQualifiedName];
            }
            ReportTable.Rows.Add(dr);
            LastGroupingRow = row;
        }

        /// <summary>After a drill-down, only the chosen data columns stay visible.</summary>
        protected void HideUnwantedColumns(DataGridView dgv)
        {
            if (DrillDownColumnsShown == null || DrillDownColumnsShown.Count == 0)
                return;
            foreach (DataGridViewColumn col in dgv.Columns)
            {
                if (!IsGroupingColumn(col.Name))
                    col.Visible = DrillDownColumnsShown.Contains(col.Name);
            }
        }

        /// <summary>
        /// After a drill-down, rows with nothing in the chosen columns are dropped; row 0 (the
        /// totals row) stays.
        /// </summary>
        public void HideUnwantedRows()
        {
            if (ReportTable == null || DrillDownColumnsShown == null || DrillDownColumnsShown.Count == 0)
                return;
            for (int i = ReportTable.Rows.Count - 1; i > 0; i--)
            {
                bool empty = true;
                foreach (string column in DrillDownColumnsShown)
                {
                    if (ReportTable.Columns.Contains(column) && ConvertAdapter.ToDouble(ReportTable.Rows[i][column]) != 0)
                        empty = false;
                }
                if (empty)
                    ReportTable.Rows.RemoveAt(i);
            }
        }

        private bool IsGroupingColumn(string name)
        {
            foreach (CustomGrouping cg in ReportGroupings)
            {
                if (cg.FullyQualifiedName == name)
                    return true;
            }
            return false;
        }

        /// <summary>Fills combo with the datasets this report type may group on.</summary>
        public void LoadGroupingDatasets(ToolStripComboBox combo)
        {
            combo.Items.Clear();
            foreach (DataDictionary.LifespanDataSets ds in Enum.GetValues(typeof(DataDictionary.LifespanDataSets)))
            {
                if (ds == DataDictionary.LifespanDataSets.PropertyAddress || ds == DataDictionary.LifespanDataSets.PropertyAttributes
                    || CustomReportFactory.GroupingDatasetMatchesReportType(ds, ReportType))
                {
                    combo.Items.Add(new DataDictionary.SurveyModuleItem(ds));
                }
            }
        }

        /// <summary>One checkable menu item per default grouping, ticked when the report uses it.</summary>
        public List<ToolStripItem> GetDefaultGroupingOptions(EventHandler Item_CheckedChanged)
        {
            List<ToolStripItem> items = new List<ToolStripItem>();
            foreach (CustomGrouping cg in GetDefaultCustomGroupings())
            {
                ToolStripMenuItem item = new ToolStripMenuItem(cg.GroupingField.HumanFieldName);
                item.Tag = cg;
                item.CheckOnClick = true;
                item.Checked = ReportGroupings.Contains(cg);
                item.CheckedChanged += Item_CheckedChanged;
                items.Add(item);
            }
            return items;
        }

        #endregion

        #region Export

        /// <summary>
        /// Writes the ColumnNames columns of ReportTable under ColumnHeaders to a workbook in
        /// SaveFormat in the user's documents folder and opens it.
        /// </summary>
        public void ExportTabularReport()
        {
            try
            {
                ResetProgress(ReportTable.Rows.Count + 2, 1);
                Workbook wb = new Workbook();
                Worksheet ws = wb.Worksheets[0];
                ws.Name = string.IsNullOrEmpty(ReportName) ? "Report" : ReportName;
                for (int c = 0; c < ColumnNames.Count; c++)
                    ws.Cells[0, c].PutValue(c < ColumnHeaders.Count ? ColumnHeaders[c] : ColumnNames[c]);
                for (int r = 0; r < ReportTable.Rows.Count; r++)
                {
                    UpdateProgress("Exporting Report...", true);
                    for (int c = 0; c < ColumnNames.Count; c++)
                    {
                        if (ReportTable.Columns.Contains(ColumnNames[c]))
                            ws.Cells[r + 1, c].PutValue(ReportTable.Rows[r][ColumnNames[c]]);
                    }
                }
                UpdateProgress("Formatting Columns, Please Wait...", true);
                ws.AutoFitColumns();
                string extension;
                switch (SaveFormat)
                {
                    case SaveFormat.Xlsx: extension = ".xlsx"; break;
                    case SaveFormat.Pdf: extension = ".pdf"; break;
                    case SaveFormat.CSV: extension = ".csv"; break;
                    case SaveFormat.TabDelimited: extension = ".txt"; break;
                    default: extension = ".xls"; break;
                }
                string filepath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), DateTime.Now.Ticks + extension);
                UpdateProgress("Exporting Report, Please Wait...", true);
                wb.Save(filepath, SaveFormat);
                Process.Start(filepath);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to export the requested report at this time.", ex);
            }
            finally
            {
                Cancelled();
            }
        }

        #endregion
    }
}
