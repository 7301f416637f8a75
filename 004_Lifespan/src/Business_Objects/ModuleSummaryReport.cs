/*
 * Builds and runs one grouped SQL query over the property table joined to a survey module's table,
 * then puts a totals row at the top. Subclasses supply Module and may override Measures,
 * ModuleJoin and ModuleCondition. BuildReportQuery splices these into the select, from and where
 * clauses, and RunReportQuery runs the query and sums each data column. GetDataGridColumns lays
 * out grid columns in the same order as the select. ModuleJoin also drives the property-list
 * filter, and each subclass's Clone relies on CloneInto for the shared design.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// A report with one row per grouping holding counts and totals of one survey module's
    /// records (summed by the database); row 0 holds the totals of every column.
    /// </summary>
    [Serializable]
    public abstract class ModuleSummaryReport : AbstractReport
    {
        /// <summary>The module whose records are counted.</summary>
        protected abstract DataDictionary.LifespanDataSets Module { get; }

        /// <summary>Pairs of (SQL aggregate, column name) after the property and record counts.</summary>
        protected virtual string[,] Measures { get { return new string[0, 2]; } }

        /// <summary>Join of the module table onto [Surveys - Properties].</summary>
        protected virtual string ModuleJoin
        {
            get
            {
                // The table name comes from the data dictionary entry for Module. For a module
                // table T the result is "inner join [T] on [T].[PropertyCode] = [Surveys -
                // Properties].[PropertyCode] ".
                string table = new DataDictionary.SurveyModuleItem(Module).DatabaseTableName;
                return "inner join [" + table + "] on [" + table + "].[PropertyCode] = [Surveys - Properties].[PropertyCode] ";
            }
        }

        /// <summary>Extra conditions on the module records, ending in "and ".</summary>
        protected virtual string ModuleCondition { get { return string.Empty; } }

        public override string BuildReportQuery()
        {
            // Both the property table and the module table are passed to BuildQueryJoins, because
            // both already appear in the from clause.
            ArrayList QueryJoins = new ArrayList();
            QueryJoins.Add("Surveys - Properties");
            QueryJoins.Add(new DataDictionary.SurveyModuleItem(Module).DatabaseTableName);

            // The select lists the grouping fields first, then Properties (distinct property
            // codes), then Records (every joined row), then each measure aliased by its name.
            // GetDataGridColumns adds grid columns in this same order.
            string select = ReportGroupings.BuildSelectQueryFieldList()
                + " count(distinct [Surveys - Properties].[PropertyCode]) as [Properties], count(*) as [Records]";
            for (int i = 0; i < Measures.GetLength(0); i++)
                select += ", " + Measures[i, 0] + " as [" + Measures[i, 1] + "]";

            // The trailing comma is trimmed so the same list can serve as both group by and order
            // by. With no groupings the list is empty and the query returns one ungrouped row.
            string groupBy = ReportGroupings.BuildGroupByQueryFieldList().Trim().TrimEnd(',');
            // The where clause is plain concatenation of ModuleCondition, FilterClause() and the
            // exclusions, with no separators added here.
            return "select " + select + " from [Surveys - Properties] " + ModuleJoin + BuildQueryJoins(QueryJoins)
                + " where " + ModuleCondition + FilterClause() + Exclusions.BuildDatabaseQuery()
                + (groupBy.Length > 0 ? " group by " + groupBy + " order by " + groupBy : string.Empty);
        }

        public override void RunReportQuery()
        {
            SQLServer sqlServer = Utilities.CreateSqlServer();
            try
            {
                UpdateProgress("Loading Data...", false);
                // The table holds one row per grouping, and progress is reset to step through
                // those rows.
                ReportTable = sqlServer.GetDataTable(BuildReportQuery());
                ResetProgress(ReportTable.Rows.Count, 1);

                // The totals row is inserted only after all the sums are taken, so it never adds
                // into itself.
                DataRow totals = ReportTable.NewRow();
                bool labelled = false;
                foreach (DataColumn col in ReportTable.Columns)
                {
                    if (IsDataColumn(col.ColumnName))
                    {
                        double sum = 0;
                        foreach (DataRow dr in ReportTable.Rows)
                            sum += ConvertAdapter.ToDouble(dr[col]);
                        totals[col] = sum;
                    }
                    else if (!labelled && col.DataType == typeof(string))
                    {
                        // Only the first string column that is not a data column gets the "Totals"
                        // label. Other non-data cells in the totals row are left unset.
                        totals[col] = "Totals";
                        labelled = true;
                    }
                }
                // Progress advances once per grouping row, after the totals have been computed.
                foreach (DataRow dr in ReportTable.Rows)
                    UpdateProgress("Compiling Report...", true);
                // Row 0 holds the totals, so the grouping rows start at index 1.
                ReportTable.Rows.InsertAt(totals, 0);

                ReportFinished();
            }
            catch (Exception ex)
            {
                // An exception whose message contains "Cannot access a disposed object" ends the
                // run without error handling. The finally block still runs in that case.
                if (ex.Message.Contains("Cannot access a disposed object"))
                    return; // user cancelled
                Utilities.HandleException("Unable to Produce Report at this time.", ex);
            }
            finally
            {
                // This runs after success, failure and the quiet return alike, and the SQL server
                // object is disposed afterwards.
                Cancelled();
                sqlServer.Dispose();
            }
        }

        private bool IsDataColumn(string name)
        {
            // Data columns are recognised by name alone, so a grouping column that shares a
            // measure's name would also be summed.
            if (name == "Properties" || name == "Records")
                return true;
            for (int i = 0; i < Measures.GetLength(0); i++)
                if (Measures[i, 1] == name) return true;
            return false;
        }

        public override void GetDataGridColumns(DataGridView dgv)
        {
            // Grouping columns come first, then Properties, Records and the measures, which
            // mirrors the select list.
            InitialiseDataGridGroupings(dgv);
            dgv.Columns.Add("Properties", "Properties");
            dgv.Columns.Add("Records", "Records");
            for (int i = 0; i < Measures.GetLength(0); i++)
                dgv.Columns.Add(Measures[i, 1], Measures[i, 1]);
            HideUnwantedColumns(dgv);
        }

        /// <summary>Groupings by location, then the module's preferred fields.</summary>
        public override CustomGroupingCollection GetDefaultCustomGroupings()
        {
            // The same six property address fields are used in this order whatever the module is.
            CustomGroupingCollection groupings = new CustomGroupingCollection();
            DataDictionary.SurveyModuleItem smi = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            foreach (string field in new string[] { "DistrictCode", "EstateCode", "BlockCode", "ArchetypeCode", "UPRN", "Address1" })
                groupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem(field)));
            return groupings;
        }

        /// <summary>Limits the property list to properties holding records of the module.</summary>
        public override CustomFilterCollection ApplyCorrectivePropertyListFilters(CustomFilterCollection customFilters)
        {
            DataDictionary.SurveyModuleItem smi = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            // The module join is rewritten against the alias p and correlated on PropertyCode, so
            // a property passes only if it joins to a module row. For example, the base join
            // becomes "inner join [T] on [T].[PropertyCode] = p.[PropertyCode]". An empty
            // ModuleJoin lets every property through.
            customFilters.Add(new ConventionalFilter(smi, "exists (select 1 from [Surveys - Properties] p " + ModuleJoin.Replace("[Surveys - Properties]", "p")
                + " where p.[PropertyCode] = [Surveys - Properties].[PropertyCode]) ", CustomReportFactory.GetHumanReportType(CustomReportFactory.ParseReportType(ReportType))));
            return customFilters;
        }

        /// <summary>Copies the design into a new report of the same type.</summary>
        protected AbstractReport CloneInto(ModuleSummaryReport clonedReport)
        {
            // Filters and groupings are copied with their own Clone, and the drill-down list is
            // copied into a new list. Exclusions and ReportTable are assigned as they stand.
            clonedReport.DateCreated = this.DateCreated;
            clonedReport.DateLastRevised = this.DateLastRevised;
            clonedReport.Exclusions = this.Exclusions;
            clonedReport.PreparedBy = this.PreparedBy;
            clonedReport.PreparedFor = this.PreparedFor;
            clonedReport.Purpose = this.Purpose;
            clonedReport.ReportFilters = this.ReportFilters.Clone();
            clonedReport.ReportGroupings = this.ReportGroupings.Clone();
            clonedReport.ReportName = this.ReportName;
            clonedReport.ReportTable = this.ReportTable;
            clonedReport.ReportType = this.ReportType;
            clonedReport.SaveFormat = this.SaveFormat;
            clonedReport.DrillDownColumnsShown = new List<string>(this.DrillDownColumnsShown);
            return clonedReport;
        }
    }
}
