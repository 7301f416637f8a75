/*
 * Holds the settings of a maintenance cost model and drives two runs of it: a standard report
 * built from current data, and an enhanced report that previews rate-change and move-works
 * commands on a copy of the standard table. Each run starts a worker thread on a
 * MaintenanceModellingReport and shows a progress form fed by that report's events, and the
 * report's CancelledEvent is relayed as this model's completion event. The enhanced run copies
 * StandardReport.table, so the standard run has to have produced that table first. The chart,
 * grid-column and export methods then read the resulting tables. ApplyEnhancedModel writes the
 * same commands to the database in one transaction and logs every update, deletion and appended
 * record to history.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Windows.Forms;
using Lifespan.Common;
using System.Threading;
using dotnetCHARTING.WinForms;
using System.Drawing;
using Lifespan.Data_Access_Objects;
using Lifespan.Core;
using System.Xml.Serialization;
using Lifespan.Transfer_Objects;

namespace Lifespan.Business_Objects
{
    [Serializable]
    public class CostModel
    {
        /// <summary>
        /// Clone copies this code, so a clone keeps the same code rather than getting a new one.
        /// </summary>
        public int ModelCode;
        public string ModelName;

        /// <summary>
        /// XmlIgnore keeps both dates out of DesignXml, although Clone still copies them.
        /// </summary>
        [XmlIgnore]
        public DateTime? DateCreated = null;

        [XmlIgnore]
        public DateTime? DateLastRevised = null;

        public string PreparedBy;
        public string PreparedFor;
        public string Purpose;

        /// <summary>
        /// StartYear and EndYear are both inclusive. Every per-year loop runs from StartYear to
        /// EndYear + 1 exclusive, and the enhanced preview drops works after EndYear and stops
        /// appending there.
        /// </summary>
        public int StartYear;
        public int EndYear;
        /// <summary>
        /// Drawn as the Annual Budget marker line on both charts; the constructor sets it to
        /// 5000000.
        /// </summary>
        public int AnnualBudget;

        // ---------------------------------------------------------------------
        // Runtime attributes

        public FilterAssetTypes Exclusions = new FilterAssetTypes(); // Represents what property/asset types to exclude from modelling
        public CustomFilterCollection ReportFilters = new CustomFilterCollection(); // Collection of custom filters to use
        public CustomGroupingCollection ReportGroupings = new CustomGroupingCollection(); // Collection of custom groupings to use
        public ModellingCommandContainerCollection ModellingCommands = new ModellingCommandContainerCollection(); // Collection of modelling alteration commands

        /// <summary>
        /// Rebuilt by RunStandardCostModel and not serialized. Its ReportTable backs StandardTable,
        /// and its table is the source the enhanced run copies.
        /// </summary>
        [XmlIgnore]
        public MaintenanceModellingReport StandardReport = new MaintenanceModellingReport();

        /// <summary>
        /// Replaced by RunEnhancedCostModel with a clone of StandardReport, so until then it is an
        /// empty report separate from the standard one.
        /// </summary>
        [XmlIgnore]
        public MaintenanceModellingReport EnhancedReport = new MaintenanceModellingReport();
        //---------------------------------------------------------------------

        [XmlIgnore]
        public DataTable StandardTable
        {
            get
            {
                // GenerateStandardChart reads only row 0 of this table, for both the yearly bars
                // and the annualised sum.
                return StandardReport.ReportTable;
            }
        }

        [XmlIgnore]
        public DataTable EnhancedTable
        {
            get
            {
                // GenerateEnhancedChart reads its yearly values, changed and unchanged, from row 0
                // of this table.
                return EnhancedReport.ReportTable;
            }
        }

        public string DesignXml
        {
            get
            {
                // Serializes the whole model on every read, so the string reflects current field
                // values. Members marked XmlIgnore, including both reports, both tables and the
                // dates, are left out.
                return Utilities.SerializeObject<CostModel>(this);
            }
        }

        /// <summary>
        /// Sets a ten-year window by default: with current year Y, StartYear is Y and EndYear is Y
        /// + 9, giving ten inclusive years and ten sets of yearly grid columns.
        /// </summary>
        public CostModel()
        {
            StartYear = DateTime.Now.Year;
            EndYear = DateTime.Now.Year + 9;
            AnnualBudget = 5000000;
        }

        /// <summary>
        /// Builds a new model and copies ModelCode, both dates and every serialized setting.
        /// Exclusions, filters, groupings and commands are copied through their own Clone methods.
        /// StandardReport and EnhancedReport are not carried over, so the copy starts with fresh
        /// empty reports and must be run again.
        /// </summary>
        public CostModel Clone()
        {
            CostModel NewModel = new CostModel();
            NewModel.ModelCode = this.ModelCode;
            NewModel.DateCreated = this.DateCreated;
            NewModel.DateLastRevised = this.DateLastRevised;

            NewModel.Exclusions = (FilterAssetTypes)this.Exclusions.Clone();
            NewModel.PreparedBy = this.PreparedBy;
            NewModel.PreparedFor = this.PreparedFor;
            NewModel.Purpose = this.Purpose;
            NewModel.ReportFilters = this.ReportFilters.Clone();
            NewModel.ReportGroupings = this.ReportGroupings.Clone();
            NewModel.ModelName = this.ModelName;
            NewModel.StartYear = this.StartYear;
            NewModel.EndYear = this.EndYear;
            NewModel.AnnualBudget = this.AnnualBudget;
            NewModel.ModellingCommands = this.ModellingCommands.Clone();
           
            return NewModel;
        }

        // _________________________________________________________________________________________________________________________
        public void RunStandardCostModel()
        {
            // Shows a progress-only form, then builds a fresh StandardReport from the model's
            // years and cloned filters, groupings and exclusions, so later edits to the model do
            // not reach a running report. Returns as soon as the worker thread starts; completion
            // arrives later through StandardModelCompleteEvent.
            PropertyAssetsProgressBar _ProgressBar = new PropertyAssetsProgressBar();
            _ProgressBar.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
            _ProgressBar.IsTopMost = true;
            _ProgressBar.Text = "Compiling Standard Model";
            _ProgressBar.Show();

            // A new report object each run also leaves behind the handlers attached to the
            // previous report.
            StandardReport = new MaintenanceModellingReport();
            StandardReport.StartYear = StartYear;
            StandardReport.EndYear = EndYear;
            StandardReport.ReportFilters = ReportFilters.Clone();
            StandardReport.ReportGroupings = ReportGroupings.Clone();
            StandardReport.Exclusions = (FilterAssetTypes)Exclusions.Clone();
            // The report's progress events drive the form directly; the handlers run on whichever
            // thread raises them.
            StandardReport.ResetProgressEvent += _ProgressBar.ResetProgress;
            StandardReport.UpdateProgressEvent += _ProgressBar.UpdateProgress;
            StandardReport.CancelledEvent += _ProgressBar.Cancelled;
            // ReportComplete is attached to the report's CancelledEvent, so
            // StandardModelCompleteEvent fires whenever the report raises that event. If it is
            // raised from the worker thread, subscribers that touch controls have to marshal back
            // to the UI thread.
            StandardReport.CancelledEvent += ReportComplete;


            // RunReportQuery runs on a new foreground thread, so the UI thread stays free while
            // the query and table build proceed, and the process does not exit until the thread
            // ends.
            Thread _Thread = new Thread(new ThreadStart(StandardReport.RunReportQuery));
            _Thread.Start();
        }
        // _________________________________________________________________________________________________________________________
        public event StandardModelComplete StandardModelCompleteEvent;
        public delegate void StandardModelComplete();
        /// <summary>
        /// Relays report completion to this model's subscribers. The null check skips the call when
        /// nobody has subscribed.
        /// </summary>
        public void ReportComplete()
        {
            if (StandardModelCompleteEvent != null)
                StandardModelCompleteEvent();
        }
        // _________________________________________________________________________________________________________________________
        public void GetStandardDataGridColumns(DataGridView dgv)
        {
            // The report adds the grouping columns first. Four columns follow for each year, with
            // names matching the table columns the chart reads, so a window of Y to Y + 9 adds 40
            // yearly columns.
            StandardReport.InitialiseDataGridGroupings(dgv);
            for (int i = StartYear; i < (EndYear + 1); i++)
            {
                dgv.Columns.Add(i.ToString() + ":Investment", i.ToString() + ":Investment");
                dgv.Columns.Add(i.ToString() + ":Compliance", i.ToString() + ":Compliance");
                dgv.Columns.Add(i.ToString() + ":Future", i.ToString() + ":Future");
                dgv.Columns.Add(i.ToString() + ":Total", i.ToString() + ":Total");
            }
        }
        // _________________________________________________________________________________________________________________________
        public void GenerateStandardChart(dotnetCHARTING.WinForms.Chart dotNetChart)
        {
            // If no data, don't display anything.
            if (StandardTable.Rows.Count == 0)
            {
                // Clearing the series and refreshing removes the chart from an earlier run. The
                // early return also avoids reading row 0 of an empty table below.
                dotNetChart.SeriesCollection.Clear();
                dotNetChart.Refresh();
                return;
            }

            // Chart-wide settings: flat bars, a title at the top and a legend showing each series'
            // icon and name.
            dotNetChart.Title = "Standard";
            dotNetChart.TitleBox.Position = TitleBoxPosition.Top;
            dotNetChart.LegendBox.Template = "%icon %name";
            dotNetChart.Use3D = false;
            dotNetChart.YAxis.Scale = Scale.Normal;
            dotNetChart.DefaultSeries.DefaultElement.Transparency = 20;
            dotNetChart.DefaultSeries.Type = SeriesType.Bar;

            // One bar series per cost category, each filled from the same first table row.
            SeriesCollection sc = new SeriesCollection();
            Series InvestmentSeries = new Series("Investment");
            Series ComplianceSeries = new Series("Compliance");
            Series FutureSeries = new Series("Future");

            InvestmentSeries.DefaultElement.Color = Color.FromArgb(255, 99, 49);
            ComplianceSeries.DefaultElement.Color = Color.FromArgb(0, 156, 255);
            FutureSeries.DefaultElement.Color = Color.Beige;

            // Construct Anual Budege marker
            dotNetChart.YAxis.Markers.Clear();
            AxisMarker AnnualBudgetMarker = new AxisMarker();
            AnnualBudgetMarker.BringToFront = true;
            AnnualBudgetMarker.LegendEntry.Name = "Budget";
            AnnualBudgetMarker.Label.Text = "Annual Budget";
            AnnualBudgetMarker.Line.Color = Color.Black;
            AnnualBudgetMarker.Line.Width = 2;
            // The budget line is placed at the model's AnnualBudget value on the Y axis.
            AnnualBudgetMarker.Value = AnnualBudget;
            dotNetChart.YAxis.Markers.Add(AnnualBudgetMarker);

            // Construct Anual Sum marker
            AxisMarker AnnualSumMarker = new AxisMarker();
            AnnualSumMarker.BringToFront = true;
            AnnualSumMarker.LegendEntry.Name = "Ann Sum";
            AnnualSumMarker.Label.Text = "Annualised Sum";
            AnnualSumMarker.Line.Color = Color.Red;
            AnnualSumMarker.Line.Width = 2;
            // The annualised sum comes from the Ann Sum column of the first table row, the same
            // row the yearly bars use.
            AnnualSumMarker.Value = ConvertAdapter.ToDouble(StandardTable.Rows[0]["Ann Sum"]);
            dotNetChart.YAxis.Markers.Add(AnnualSumMarker);

            // Set marker ordering
            dotNetChart.YAxis.Markers[0].Label.Alignment = StringAlignment.Near;
            // Markers[0] and Markers[1] are the budget and sum markers only because the axis
            // markers were cleared before these two were added in that order. Near and Far place
            // their labels at opposite ends of the lines.
            dotNetChart.YAxis.Markers[1].Label.Alignment = StringAlignment.Far;

            // Builds one element per year and category, named by the year, from columns such as
            // Y:Investment. The DataRow indexer throws for a missing column, so the table must
            // have these columns for every year from StartYear to EndYear.
            for (int c = StartYear; c < (EndYear + 1); c++)
            {
                Element InvestmentElement = new Element();
                InvestmentElement.Name = c.ToString();
                InvestmentElement.YValue = ConvertAdapter.ToDouble(StandardTable.Rows[0][c.ToString() + ":Investment"]);
                InvestmentSeries.Elements.Add(InvestmentElement);

                Element ComplianceElement = new Element();
                ComplianceElement.Name = c.ToString();
                ComplianceElement.YValue = ConvertAdapter.ToDouble(StandardTable.Rows[0][c.ToString() + ":Compliance"]);
                ComplianceSeries.Elements.Add(ComplianceElement);

                Element FutureElement = new Element();
                FutureElement.Name = c.ToString();
                FutureElement.YValue = ConvertAdapter.ToDouble(StandardTable.Rows[0][c.ToString() + ":Future"]);
                FutureSeries.Elements.Add(FutureElement);
            }

            sc.Add(InvestmentSeries);
            sc.Add(ComplianceSeries);
            sc.Add(FutureSeries);

            // The old series are cleared only after the new collection is fully built.
            dotNetChart.SeriesCollection.Clear();
            dotNetChart.SeriesCollection.Add(sc);
            dotNetChart.Refresh();
        }
        // _________________________________________________________________________________________________________________________
        public void RunEnhancedCostModel()
        {
            // Starts from a clone of the standard report so the enhanced run keeps the same years,
            // filters, groupings and exclusions. The table is then replaced with a Copy, so edits
            // below change only the enhanced rows and never StandardReport.table.
            EnhancedReport = (MaintenanceModellingReport)StandardReport.Clone();
            EnhancedReport.table = StandardReport.table.Copy();
            // The Moved column must exist before ApplyModellingCommands runs, because that method
            // flags each altered row in it. Existing rows start with DBNull in this column.
            EnhancedReport.table.Columns.Add("Moved", typeof(bool));

            // Commands are applied synchronously on the calling thread, before the progress form
            // appears. Only the report query below runs on a worker thread.
            if(ModellingCommands.Count > 0)
                ApplyModellingCommands();

            PropertyAssetsProgressBar _ProgressBar = new PropertyAssetsProgressBar();
            _ProgressBar.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
            _ProgressBar.IsTopMost = true;
            _ProgressBar.Text = "Compiling Enhanced Model";
            _ProgressBar.Show();

            EnhancedReport.ResetProgressEvent += _ProgressBar.ResetProgress;
            EnhancedReport.UpdateProgressEvent += _ProgressBar.UpdateProgress;
            EnhancedReport.CancelledEvent += _ProgressBar.Cancelled;
            EnhancedReport.CancelledEvent += EnhancedReportComplete;

            // Uses the report's parameterized RunReportQuery and passes true as its argument.
            // EnhancedReportComplete is hooked to CancelledEvent the same way as in the standard
            // run.
            Thread _Thread = new Thread(new ParameterizedThreadStart(EnhancedReport.RunReportQuery));
            _Thread.Start(true);
        }
        // _________________________________________________________________________________________________________________________
        public void ApplyModellingCommands()
        {
            // Edits EnhancedReport.table in place, one section at a time. A section is a run of
            // adjacent rows sharing MaintenanceHeaderCode, and its first row selects the commands.
            // The connection is used only by the move-works lookup.
            SQLServer _dao = Utilities.CreateSqlServer();

            for (int row_index = 0; row_index < EnhancedReport.table.Rows.Count; row_index++)
            {
                // _currentRow is always the first row of a section, because the end of each pass
                // moves row_index to the section's last row.
                DataRow _currentRow = EnhancedReport.table.Rows[row_index];

                // Find the number of rows for the same maintenance header code (same section)
                int header_index = row_index + 1;
                // Scans forward while the header code matches, so only adjacent rows count and the
                // table has to be ordered by header code. With codes A, A, A, B and row_index 0,
                // header_index stops at 3 and rows 0 to 2 form the section.
                while (header_index < EnhancedReport.table.Rows.Count && EnhancedReport.table.Rows[header_index]["MaintenanceHeaderCode"].ToString() == _currentRow["MaintenanceHeaderCode"].ToString())
                {
                    header_index++;
                }

                // Both lookups use the section's first row: the rate command by its RatesDataCode,
                // the move command by property, rates code and action year. A null result means
                // there is no active command of that kind.
                ChangeRateCommand _ChangeRate = ModellingCommands.FindActiveChangeRateCommand(ConvertAdapter.ToInt32(_currentRow["RatesDataCode"]));
                MoveWorksCommand _MoveWorks = ModellingCommands.FindActiveMoveWorksCommand(_dao, ConvertAdapter.ToInt32(_currentRow["PropertyCode"]), ConvertAdapter.ToInt32(_currentRow["RatesDataCode"]), ConvertAdapter.ToInt32(_currentRow["ActionYear"]));

                if (_ChangeRate != null)
                {
                    // _year starts at the first row's action year and is advanced by NewLife for
                    // each later row, so the rows are respaced at the new life rather than
                    // shifted.
                    int _year = ConvertAdapter.ToInt32(_currentRow["ActionYear"]);
                    // The cost is computed once from the first row's quantity, cost and override
                    // flag, and that same value is written to every row of the section.
                    double _cost = CalculateNewCost(_ChangeRate, ConvertAdapter.ToDouble(_currentRow["Quantity"]), ConvertAdapter.ToDouble(_currentRow["Cost"]), ConvertAdapter.ToBoolean( _currentRow["CostOverride"]));

                    for (int change_index = row_index; change_index < header_index; change_index++)
                    {
                        DataRow _sectionRow = EnhancedReport.table.Rows[change_index];

                        // Cost is written only when the command changes the unit cost; otherwise
                        // Cost and Moved stay as they were.
                        if (_ChangeRate.OriginalCost != _ChangeRate.NewCost)
                        {
                            _sectionRow["Cost"] = _cost;
                            _sectionRow["Moved"] = true;
                        }

                        // Appended records
                        if (change_index > row_index && _ChangeRate.NewLife != _ChangeRate.OriginalLife)
                        {
                            // The first row keeps its year, and each later row goes to the
                            // previous scheduled year plus NewLife. With rows at Y, Y+5 and Y+10
                            // and a NewLife of 7, the second row moves to Y+7 and the third to
                            // Y+14.
                            _year = _year + _ChangeRate.NewLife;
                            if (_year > EndYear)
                            {
                                // A row pushed past EndYear is removed; in the example, an EndYear
                                // of Y+12 removes the third row. Stepping change_index and
                                // header_index back keeps the loop on the row that shifted into
                                // this slot. _year has still advanced, so later rows are placed
                                // after the removed one.
                                EnhancedReport.table.Rows.RemoveAt(change_index);
                                change_index--;
                                header_index--;
                            }
                            else
                            {
                                _sectionRow["ActionYear"] = _year;
                                _sectionRow["Moved"] = true;
                            }
                        }
                    }

                    // Append additional items to the end of the section
                    if (_ChangeRate.NewLife != _ChangeRate.OriginalLife)
                    {
                        // Appending continues from the last scheduled year until it passes
                        // EndYear. In the example with EndYear Y+30, rows are added at Y+21 and
                        // Y+28, and Y+35 ends the loop.
                        _year = _year + _ChangeRate.NewLife;

                        while (_year <= EndYear)
                        {
                            DataRow _newRow = EnhancedReport.table.NewRow();

                            for (int i = 0; i < _newRow.ItemArray.Length; i++)
                            {
                                // Each appended row starts as a copy of the section's current last
                                // row. Inserting at header_index makes the new row the last one,
                                // so the next copy is taken from it.
                                _newRow[i] = EnhancedReport.table.Rows[header_index - 1][i];
                            }

                            _newRow["Condition"] = 'X';
                            _newRow["Cost"] = _cost;
                            _newRow["ActionYear"] = _year;

                            EnhancedReport.table.Rows.InsertAt(_newRow, header_index);

                            // header_index grows with each insertion so it still points just past
                            // the section.
                            header_index++;
                            _year = _year + _ChangeRate.NewLife;
                        }
                    }
                }

                if (_MoveWorks != null)
                {
                    // Alter the attributes for each row in the section
                    int difference = _MoveWorks.NewYear - ConvertAdapter.ToInt32(_currentRow["ActionYear"]);

                    // Every row in the section shifts by the difference between the command's
                    // NewYear and the first row's year: rows at Y+2, Y+7 and Y+12 with a NewYear
                    // of Y+4 become Y+4, Y+9 and Y+14. If a rate command already ran on this
                    // section, the shift applies to the respaced years.
                    for (int change_index = row_index; change_index < header_index; change_index++)
                    {
                        int _year = ConvertAdapter.ToInt32(EnhancedReport.table.Rows[change_index]["ActionYear"]) + difference;
                        if (_year > EndYear)
                        {
                            // Rows that would land after EndYear are removed, with the same index
                            // step-back as in the rate branch. This preview branch appends no new
                            // rows.
                            EnhancedReport.table.Rows.RemoveAt(change_index);
                            change_index--;
                            header_index--;
                        }
                        else
                        {
                            EnhancedReport.table.Rows[change_index]["ActionYear"] = ConvertAdapter.ToInt32(EnhancedReport.table.Rows[change_index]["ActionYear"]) + difference;
                            EnhancedReport.table.Rows[change_index]["Moved"] = true;
                        }
                    }
                }

                // Jumps to the section's last row, using header_index as adjusted by insertions
                // and removals, so the loop increment lands on the first row of the next section.
                row_index = header_index - 1;
            }
        }
        // _________________________________________________________________________________________________________________________
        public double CalculateNewCost(ChangeRateCommand ratecommand, double Quantity, double CurrentCost, bool CostOverride)
        {
            // Returns CurrentCost unchanged unless the unit cost changed. Without an override the
            // cost is Quantity times NewCost. With an override, the row's own unit cost is scaled
            // by NewCost / OriginalCost: a cost of 600 for quantity 10, with OriginalCost 50 and
            // NewCost 80, gives a unit of 60, a factor of 1.2 and 960, against 800 without the
            // override.
            if (ratecommand.OriginalCost != ratecommand.NewCost)
            {
                if (CostOverride)
                {
                    // With a Quantity of 0, the double division makes UnitSize infinite or NaN,
                    // and that value carries into the result.
                    double UnitSize = CurrentCost / Quantity;
                    double SizeFactor = UnitSize / ratecommand.OriginalCost;
                    CurrentCost = Quantity * ratecommand.NewCost * SizeFactor;
                }
                else
                {
                    CurrentCost = Quantity * ratecommand.NewCost;
                }
            }
            return CurrentCost;
        }
        // _________________________________________________________________________________________________________________________
        public event EnhancedModelComplete EnhancedModelCompleteEvent;
        public delegate void EnhancedModelComplete();
        /// <summary>
        /// Relays the enhanced report's CancelledEvent to EnhancedModelCompleteEvent subscribers,
        /// if there are any.
        /// </summary>
        public void EnhancedReportComplete()
        {
            if (EnhancedModelCompleteEvent != null)
                EnhancedModelCompleteEvent();
        }
        // _________________________________________________________________________________________________________________________
        public void GetEnhancedDataGridColumns(ref DataGridView dgv)
        {
            // Adds the report's grouping columns, then seven columns per year: the three changed
            // categories, the three originals and the total, under the names GenerateEnhancedChart
            // reads.
            EnhancedReport.InitialiseDataGridGroupings(dgv);
            for (int i = StartYear; i < (EndYear + 1); i++)
            {
                dgv.Columns.Add(i.ToString() + ":Investment (Changed)", i.ToString() + ":Investment (Changed)");
                dgv.Columns.Add(i.ToString() + ":Compliance (Changed)", i.ToString() + ":Compliance (Changed)");
                dgv.Columns.Add(i.ToString() + ":Future (Changed)", i.ToString() + ":Future (Changed)");
                dgv.Columns.Add(i.ToString() + ":Investment", i.ToString() + ":Investment");
                dgv.Columns.Add(i.ToString() + ":Compliance", i.ToString() + ":Compliance");
                dgv.Columns.Add(i.ToString() + ":Future", i.ToString() + ":Future");
                dgv.Columns.Add(i.ToString() + ":Total", i.ToString() + ":Total");
            }
        }
        // _________________________________________________________________________________________________________________________
        public void GenerateEnhancedChart(dotnetCHARTING.WinForms.Chart dotNetChart)
        {
            // If no data, don't display anything.
            if (EnhancedTable.Rows.Count == 0)
            {
                // Clears and refreshes the chart so an empty enhanced table shows nothing, and
                // returns before row 0 is read.
                dotNetChart.SeriesCollection.Clear();
                dotNetChart.Refresh();
                return;
            }

            // Same layout as the standard chart, but with six series. The changed categories get
            // their own colours, and the originals keep the standard colours.
            dotNetChart.Title = "Enhanced";
            dotNetChart.TitleBox.Position = TitleBoxPosition.Top;
            dotNetChart.LegendBox.Template = "%icon %name";
            dotNetChart.Use3D = false;
            dotNetChart.YAxis.Scale = Scale.Normal;
            dotNetChart.DefaultSeries.DefaultElement.Transparency = 20;
            dotNetChart.DefaultSeries.Type = SeriesType.Bar;

            SeriesCollection sc = new SeriesCollection();
            Series InvestmentSeries1 = new Series("Investment");
            Series ComplianceSeries1 = new Series("Compliance");
            Series FutureSeries1 = new Series("Future");
            Series InvestmentSeries2 = new Series("Investment (Changed)");
            Series ComplianceSeries2 = new Series("Compliance (Changed)");
            Series FutureSeries2 = new Series("Future (Changed)");

            InvestmentSeries2.DefaultElement.Color = Color.FromArgb(49, 255, 49);
            ComplianceSeries2.DefaultElement.Color = Color.FromArgb(255, 255, 0);
            FutureSeries2.DefaultElement.Color = Color.DarkGray;

            InvestmentSeries1.DefaultElement.Color = Color.FromArgb(255, 99, 49);
            ComplianceSeries1.DefaultElement.Color = Color.FromArgb(0, 156, 255);
            FutureSeries1.DefaultElement.Color = Color.Beige;

            // Construct Anual Budege marker
            dotNetChart.YAxis.Markers.Clear();
            AxisMarker AnnualBudgetMarker = new AxisMarker();
            AnnualBudgetMarker.BringToFront = true;
            AnnualBudgetMarker.LegendEntry.Name = "Budget";
            AnnualBudgetMarker.Label.Text = "Annual Budget";
            AnnualBudgetMarker.Line.Color = Color.Black;
            AnnualBudgetMarker.Line.Width = 2;
            // The budget line uses the same AnnualBudget value as the standard chart.
            AnnualBudgetMarker.Value = AnnualBudget;
            dotNetChart.YAxis.Markers.Add(AnnualBudgetMarker);

            // Construct Anual Sum marker
            AxisMarker AnnualSumMarker = new AxisMarker();
            AnnualSumMarker.BringToFront = true;
            AnnualSumMarker.LegendEntry.Name = "Ann Sum";
            AnnualSumMarker.Label.Text = "Annualised Sum";
            AnnualSumMarker.Line.Color = Color.Red;
            AnnualSumMarker.Line.Width = 2;
            AnnualSumMarker.Value = ConvertAdapter.ToDouble(StandardTable.Rows[0]["Ann Sum"]);
            dotNetChart.YAxis.Markers.Add(AnnualSumMarker);

            // Set marker ordering
            dotNetChart.YAxis.Markers[0].Label.Alignment = StringAlignment.Near;
            // Relies on the markers being cleared and then added as budget followed by sum, as in
            // the standard chart.
            dotNetChart.YAxis.Markers[1].Label.Alignment = StringAlignment.Far;

            // Each year contributes six elements from row 0, so the table needs both the plain and
            // the (Changed) column for every category and year.
            for (int c = StartYear; c < (EndYear + 1); c++)
            {
                Element InvestmentElement = new Element();
                InvestmentElement.Name = c.ToString();
                InvestmentElement.YValue = ConvertAdapter.ToDouble(EnhancedTable.Rows[0][c.ToString() + ":Investment"]);
                InvestmentSeries1.Elements.Add(InvestmentElement);

                Element ComplianceElement = new Element();
                ComplianceElement.Name = c.ToString();
                ComplianceElement.YValue = ConvertAdapter.ToDouble(EnhancedTable.Rows[0][c.ToString() + ":Compliance"]);
                ComplianceSeries1.Elements.Add(ComplianceElement);

                Element FutureElement = new Element();
                FutureElement.Name = c.ToString();
                FutureElement.YValue = ConvertAdapter.ToDouble(EnhancedTable.Rows[0][c.ToString() + ":Future"]);
                FutureSeries1.Elements.Add(FutureElement);

                Element InvestmentElement_Changed = new Element();
                InvestmentElement_Changed.Name = c.ToString();
                InvestmentElement_Changed.YValue = ConvertAdapter.ToDouble(EnhancedTable.Rows[0][c.ToString() + ":Investment (Changed)"]);
                InvestmentSeries2.Elements.Add(InvestmentElement_Changed);

                Element ComplianceElement_Changed = new Element();
                ComplianceElement_Changed.Name = c.ToString();
                ComplianceElement_Changed.YValue = ConvertAdapter.ToDouble(EnhancedTable.Rows[0][c.ToString() + ":Compliance (Changed)"]);
                ComplianceSeries2.Elements.Add(ComplianceElement_Changed);

                Element FutureElement_Changed = new Element();
                FutureElement_Changed.Name = c.ToString();
                FutureElement_Changed.YValue = ConvertAdapter.ToDouble(EnhancedTable.Rows[0][c.ToString() + ":Future (Changed)"]);
                FutureSeries2.Elements.Add(FutureElement_Changed);
            }

            // The changed series are added before the originals, so they come first in the series
            // collection.
            sc.Add(InvestmentSeries2);
            sc.Add(ComplianceSeries2);
            sc.Add(FutureSeries2);

            sc.Add(InvestmentSeries1);
            sc.Add(ComplianceSeries1);
            sc.Add(FutureSeries1);

            dotNetChart.SeriesCollection.Clear();
            dotNetChart.SeriesCollection.Add(sc);
            dotNetChart.Refresh();
        }
        // ################################################################################################
        public void RunApplyEnhancedModel()
        {
            // Shows a progress form and runs ApplyEnhancedModel on a new thread. The method
            // returns at once, and ApplyModelCompleteEvent signals the end.
            PropertyAssetsProgressBar _ProgressBar = new PropertyAssetsProgressBar();
            _ProgressBar.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
            _ProgressBar.IsTopMost = true;
            _ProgressBar.Text = "Applying Enhanced Model";
            _ProgressBar.Show();

            // These are the model's own events, not a report's. They need handlers before the
            // worker starts, because ApplyEnhancedModel raises them without null checks.
            ResetProgressEvent += _ProgressBar.ResetProgress;
            UpdateProgressBarEvent += _ProgressBar.UpdateProgressBar;
            CancelledEvent += _ProgressBar.Cancelled;
            // ApplyEnhancedModelComplete is attached to CancelledEvent, which ApplyEnhancedModel
            // raises in its finally block on success and on failure.
            CancelledEvent += ApplyEnhancedModelComplete;

            Thread _Thread = new Thread(ApplyEnhancedModel);
            _Thread.Start();
        }
        // _________________________________________________________________________________________________________________________
        public delegate void ResetProgressEventDelegate(int maximum, int step);
        /// <summary>
        /// Raised with the row count and a step of 1 before each pass over the maintenance rows.
        /// </summary>
        public event ResetProgressEventDelegate ResetProgressEvent;

        public delegate void UpdateProgressBarEventDelegate(int ProgressValue, string ProgressText);
        /// <summary>
        /// Raised with the current row index and a status text at the start of each section.
        /// </summary>
        public event UpdateProgressBarEventDelegate UpdateProgressBarEvent;

        public delegate void CancelledEventDelegate();
        /// <summary>
        /// Raised once at the end of ApplyEnhancedModel, whatever the outcome, as its completion
        /// signal.
        /// </summary>
        public event CancelledEventDelegate CancelledEvent;

        /// <summary>
        /// Writes the enhanced model to the database in one transaction, in this order: the
        /// switched-on rate changes to the rates table, the same rate changes to the maintenance
        /// rows, then the move-works commands. The working DataTable dt mirrors each database
        /// change so section boundaries stay correct as rows are added and removed. Unlike the
        /// preview, the horizon here is fifty years from the current year, not EndYear.
        /// </summary>
        public void ApplyEnhancedModel()
        {
            SQLServer _dao = Utilities.CreateSqlServer();

            try
            {
                UpdateProgressBarEvent(0, "Loading Data...");
                // Property codes in the model's scope. Only the move-works pass is limited to
                // them; the rate pass touches every fetched row.
                List<int> ModellingPropertyCodeList = StandardReport.GetModellingPropertyCodeList();
                // Loads every maintenance row that is not a repair and not completed, ordered by
                // header code and then action year. The section scans below depend on this order,
                // which keeps each header's rows together and in year order.
                DataTable dt = _dao.GetDataTable("\r\nselect \r\n[Surveys - Maintenance - Data].*\r\n\r\nfrom [Surveys - Maintenance - Data]\r\n\r\nwhere\r\n[Surveys - Maintenance - Data].ActionType <> 'Repair' \r\nand ([Surveys - Maintenance - Data].[Completed] = 0 or [Surveys - Maintenance - Data].[Completed] is null)\r\n\r\norder by\r\n[MaintenanceHeaderCode],\r\n[ActionYear]\r\n");

                // Get default 'Works Required' code that would be used in the event a Lifecycle
                // requires that works are 'appended' to then end of the sequence
                int defaultConditionCode = new RatesDao().GetDefaultConditionCode(_dao);

                // Create object to append any works history records
                History WorkHistory = new History();
                // One History object is reused for every log entry. ProcedureName and Action are
                // set, HistoryFindAddress returns the object to use for the property,
                // GetChangesMaintenance fills in the before and after values, and CreateHistory
                // writes the entry.
                HistoryDao _HistoryDao = new HistoryDao();
                WorkHistory.TableName = "Surveys - Maintenance - Data";

                // The default condition code was read before this point. Every write from here
                // belongs to one transaction, so a failure anywhere rolls back the rates and
                // maintenance changes together.
                _dao.BeginTransaction();

                // -------------------------------------------________----------
                // Apply change rate commands - change costs/lifespans

                foreach (ModellingCommandContainer command in ModellingCommands)
                {
                    // Only switched-on rate-change commands update the rates record, and only the
                    // cost or life that differs from its original is written back.
                    if (command.CommandType == ModellingCommandContainer.CommandTypes.RateChange && command.IsSwitchedOn)
                    {
                        RatesData _RatesData = new RatesDao().SelectRatesData(command.RateCommand.RatesDataCode, _dao);

                        if (command.RateCommand.NewCost != command.RateCommand.OriginalCost)
                        {
                            _RatesData.Cost = command.RateCommand.NewCost;
                        }

                        if (command.RateCommand.NewLife != command.RateCommand.OriginalLife)
                        {
                            _RatesData.Life = command.RateCommand.NewLife;
                        }

                        new RatesDao().UpdateRatesData(_RatesData, _dao);
                    }
                }

                // -------------------------------________----------
                // Apply rate changes to the maintenance data - change costs and action years

                ResetProgressEvent(dt.Rows.Count, 1);

                // Rate pass over the maintenance rows. As in ApplyModellingCommands, the first row
                // of each section selects the command and the cost is computed once for the whole
                // section.
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    DataRow _row = dt.Rows[i];
                    UpdateProgressBarEvent(i, "Applying Rates Changes...");

                    // Find the number of rows for the same maintenance header code (same section)
                    int header_index = i + 1;
                    while (header_index < dt.Rows.Count && dt.Rows[header_index]["MaintenanceHeaderCode"].ToString() == _row["MaintenanceHeaderCode"].ToString())
                    {
                        header_index++;
                    }

                    ChangeRateCommand _ChangeRate = ModellingCommands.FindActiveChangeRateCommand(ConvertAdapter.ToInt32(_row["RatesDataCode"]));

                    if (_ChangeRate != null)
                    {
                        // _year is a short taken from the first row and advanced by NewLife for
                        // each later row, so later rows are respaced from the first.
                        short _year = ConvertAdapter.ToInt16(_row["ActionYear"]);
                        double _cost = CalculateNewCost(_ChangeRate, ConvertAdapter.ToDouble(_row["Quantity"]), ConvertAdapter.ToDouble(_row["Cost"]), ConvertAdapter.ToBoolean(_row["CostOverride"]));

                        for (int change_index = i; change_index < header_index; change_index++)
                        {
                            bool recordchanged = false;

                            DataRow _sectionRow = dt.Rows[change_index];
                            // Two separate MaintenanceData objects are built from the same row:
                            // one is edited, and the other is kept as the before-image for the
                            // history entry.
                            MaintenanceData _newMaintenanceData = new MaintenanceDao().DataRowToMaintenanceData(_sectionRow);
                            MaintenanceData _originalMaintenanceData = new MaintenanceDao().DataRowToMaintenanceData(_sectionRow);

                            if (_ChangeRate.OriginalCost != _ChangeRate.NewCost)
                            {
                                _sectionRow["Cost"] = _cost;
                                _newMaintenanceData.Cost = _cost;
                                recordchanged = true;
                            }
                            
                            // Appended records
                            if (change_index > i && _ChangeRate.NewLife != _ChangeRate.OriginalLife)
                            {
                                _year = (short)(_year + _ChangeRate.NewLife);
                                // Rows scheduled for the current year plus 50 or later are logged
                                // as deleted, removed from the database and dropped from dt.
                                // Clearing recordchanged stops the update below from touching the
                                // deleted record.
                                if (_year >= DateTime.Now.Year + 50)
                                {
                                    WorkHistory.ProcedureName = "Cost Modelling Rate Change";
                                    WorkHistory.Action = "Delete";
                                    WorkHistory = _HistoryDao.HistoryFindAddress(WorkHistory, _newMaintenanceData.PropertyCode, _dao);
                                    WorkHistory.GetChangesMaintenance(_originalMaintenanceData, new MaintenanceData());
                                    _HistoryDao.CreateHistory(WorkHistory, _dao);
                                    new MaintenanceDao().DeleteMaintenanceData(_newMaintenanceData.MaintenanceDataCode, _dao);

                                    // The index step-back keeps the loop on the row that moved
                                    // into this slot and keeps header_index at the end of the
                                    // section.
                                    dt.Rows.RemoveAt(change_index);
                                    change_index--;
                                    header_index--;
                                    recordchanged = false;
                                }
                                else
                                {
                                    _sectionRow["ActionYear"] = _year;
                                    _newMaintenanceData.ActionYear = _year;
                                    recordchanged = true;
                                }
                            }

                            // A row is written and logged once, even when both its cost and its
                            // year changed.
                            if (recordchanged)
                            {
                                new MaintenanceDao().UpdateMaintenanceData(_newMaintenanceData,_dao);

                                WorkHistory.ProcedureName = "Cost Modelling Rate Change";
                                WorkHistory.Action = "Update";
                                WorkHistory = _HistoryDao.HistoryFindAddress(WorkHistory, _newMaintenanceData.PropertyCode, _dao);
                                WorkHistory.GetChangesMaintenance(_originalMaintenanceData, _newMaintenanceData);
                                _HistoryDao.CreateHistory(WorkHistory, _dao);
                            }
                        }

                        // Append additional items to the end of the section
                        if (_ChangeRate.NewLife != _ChangeRate.OriginalLife)
                        {
                            // The record used for inserts is built from the section's first row
                            // and reused. Only condition code, cost and year are set before each
                            // CreateMaintenanceData call, while the dt row is copied from the
                            // section's last row.
                            MaintenanceData _newMaintenanceData = new MaintenanceDao().DataRowToMaintenanceData(_row);
                            _year = (short)(_year + _ChangeRate.NewLife);

                            // Appends from the last scheduled year plus NewLife, stopping before
                            // the current year plus 50. With current year C, a last year of C+35
                            // and a NewLife of 7, records are created at C+42 and C+49, and C+56
                            // ends the loop.
                            while (_year < DateTime.Now.Year + 50)
                            {
                                DataRow _newRow = dt.NewRow();

                                for (int j = 0; j < _newRow.ItemArray.Length; j++)
                                {
                                    _newRow[j] = dt.Rows[header_index - 1][j];
                                }

                                // Appended records take the default condition code fetched from
                                // RatesDao before the transaction began.
                                _newRow["ConditionCode"] = defaultConditionCode;
                                _newRow["Cost"] = _cost;
                                _newRow["ActionYear"] = _year;

                                dt.Rows.InsertAt(_newRow, header_index);

                                _newMaintenanceData.ConditionCode = defaultConditionCode;
                                _newMaintenanceData.Cost = _cost;
                                _newMaintenanceData.ActionYear = _year;

                                new MaintenanceDao().CreateMaintenanceData(_newMaintenanceData,_dao);

                                // Log appending works
                                WorkHistory.ProcedureName = "Cost Modelling Rate Change";
                                WorkHistory.Action = "Append";
                                WorkHistory = _HistoryDao.HistoryFindAddress(WorkHistory, _newMaintenanceData.PropertyCode, _dao);
                                WorkHistory.GetChangesMaintenance(null, _newMaintenanceData);
                                _HistoryDao.CreateHistory(WorkHistory, _dao);
        
                                // Counting the inserted row keeps header_index just past the
                                // section, so the next copy is taken from the newly appended row.
                                header_index++;
                                _year = (short)(_year + _ChangeRate.NewLife);
                            }
                        }
                    }

                    // Skips to the section's last row so that the loop increment moves to the next
                    // section.
                    i = header_index - 1;
                }

                // -------------------------______---------
                // Apply move works commands

                ResetProgressEvent(dt.Rows.Count, 1);

                // The move-works pass runs over the same dt, so it sees the years and rows left by
                // the rate pass, including appended rows.
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    DataRow _row = dt.Rows[i];
                    UpdateProgressBarEvent(i, "Moving Works...");

                    // Find the number of rows for the same maintenance header code (same section)
                    int header_index = i + 1;
                    while (header_index < dt.Rows.Count && dt.Rows[header_index]["MaintenanceHeaderCode"].ToString() == _row["MaintenanceHeaderCode"].ToString())
                    {
                        header_index++;
                    }

                    // Skip sections whose property is not part of the model
                    if (!ModellingPropertyCodeList.Contains(Convert.ToInt32(dt.Rows[header_index - 1]["PropertyCode"])))
                    {
                        i = header_index - 1; // Add onto end of the loop and move onto next MaintenanceHeaderCode

                        continue;
                    }

                    // The command is matched on the first row's property, rates code and action
                    // year.
                    MoveWorksCommand _MoveWorks = ModellingCommands.FindActiveMoveWorksCommand(_dao, ConvertAdapter.ToInt32(_row["PropertyCode"]), ConvertAdapter.ToInt32(_row["RatesDataCode"]), ConvertAdapter.ToInt32(_row["ActionYear"]));

                    if (_MoveWorks != null)
                    {
                        // Alter the attributes for each row in the section
                        int difference = _MoveWorks.NewYear - ConvertAdapter.ToInt32(_row["ActionYear"]);
                        // newyear ends up holding the shifted year of the last row the loop
                        // visits, and that value is the base for appending below.
                        short newyear = (short)(ConvertAdapter.ToInt32(dt.Rows[i]["ActionYear"]) + difference);

                        for (int change_index = i; change_index < header_index; change_index++)
                        {
                            newyear = (short)(ConvertAdapter.ToInt32(dt.Rows[change_index]["ActionYear"]) + difference);
                            MaintenanceData _originalMaintenanceData = new MaintenanceDao().DataRowToMaintenanceData(dt.Rows[change_index]);

                            // Shifted rows that reach the current year plus 50 are logged as
                            // deleted, removed from the database and dropped from dt, with the
                            // same index step-back. The other rows get the shifted year, are
                            // saved, and are logged as updates.
                            if (newyear >= DateTime.Now.Year + 50)
                            {
                                WorkHistory.ProcedureName = "Cost Modelling Move Works";
                                WorkHistory.Action = "Delete";
                                WorkHistory = _HistoryDao.HistoryFindAddress(WorkHistory, Convert.ToInt32(dt.Rows[change_index]["PropertyCode"]), _dao);
                                WorkHistory.GetChangesMaintenance(_originalMaintenanceData, new MaintenanceData());
                                _HistoryDao.CreateHistory(WorkHistory, _dao);
                                new MaintenanceDao().DeleteMaintenanceData(ConvertAdapter.ToInt32(dt.Rows[change_index]["MaintenanceDataCode"]), _dao);

                                dt.Rows.RemoveAt(change_index);
                                change_index--;
                                header_index--;
                            }
                            else
                            {
                                dt.Rows[change_index]["ActionYear"] = ConvertAdapter.ToInt32(dt.Rows[change_index]["ActionYear"]) + difference;
                                // The row is converted to MaintenanceData after its year changes,
                                // so both the update and the history after-image carry the new
                                // year.
                                new MaintenanceDao().UpdateMaintenanceData(new MaintenanceDao().DataRowToMaintenanceData(dt.Rows[change_index]), _dao);
                                
                                // Log change
                                WorkHistory.ProcedureName = "Cost Modelling Move Works";
                                WorkHistory.Action = "Update";
                                WorkHistory = _HistoryDao.HistoryFindAddress(WorkHistory, Convert.ToInt32(dt.Rows[change_index]["PropertyCode"]), _dao);
                                WorkHistory.GetChangesMaintenance(_originalMaintenanceData, new MaintenanceDao().DataRowToMaintenanceData(dt.Rows[change_index]));
                                _HistoryDao.CreateHistory(WorkHistory, _dao);
                            }
                        }

                        // Add new records if appropriate to extend lifecycle
                        RatesData _RatesData = new RatesDao().SelectRatesData(_MoveWorks.RatesDataCode, _dao);
                        // Appending reads the life from the rates record for the command's
                        // RatesDataCode, through the same connection that made the rate updates,
                        // and builds the inserted record from the section's last row.
                        MaintenanceData _newMaintenanceData = new MaintenanceDao().DataRowToMaintenanceData(dt.Rows[header_index - 1]);
                        short _year = (short)(newyear + _RatesData.Life);

                        // Each appended record copies the last row, gets the default condition
                        // code and the next year, and keeps the copied cost. Appending stops
                        // before the current year plus 50.
                        while (_year < DateTime.Now.Year + 50)
                        {
                            DataRow _newRow = dt.NewRow();

                            for (int j = 0; j < _newRow.ItemArray.Length; j++)
                            {
                                _newRow[j] = dt.Rows[header_index - 1][j];
                            }

                            _newRow["ConditionCode"] = defaultConditionCode;
                            _newRow["ActionYear"] = _year;

                            dt.Rows.InsertAt(_newRow, header_index);

                            _newMaintenanceData.ConditionCode = defaultConditionCode;
                            _newMaintenanceData.ActionYear = _year;
                            new MaintenanceDao().CreateMaintenanceData(_newMaintenanceData,_dao);

                            // Log appending works
                            WorkHistory.ProcedureName = "Cost Modelling Move Works";
                            WorkHistory.Action = "Append";
                            WorkHistory = _HistoryDao.HistoryFindAddress(WorkHistory, _newMaintenanceData.PropertyCode, _dao);
                            WorkHistory.GetChangesMaintenance(null, _newMaintenanceData);
                            _HistoryDao.CreateHistory(WorkHistory, _dao);

                            header_index++;
                            _year = (short)(_year + _RatesData.Life);
                        }
                    }

                    // Skips to the section's last row, using header_index as adjusted by inserts
                    // and removals.
                    i = header_index - 1;

                }

                // _____________________________________-----------_________
                _dao.CommitTransaction();

                // Switch off all commands so that they are not applied
                // again in the event that Apply is subsequently run
                // a second time
                foreach (ModellingCommandContainer command in ModellingCommands)
                {
                    // Commands are switched off only after the commit succeeds. After a rollback
                    // they stay on, so a later Apply attempts them again.
                    command.IsSwitchedOn = false;
                }

            }
            catch (Exception f)
            {
                // Rolls back every rates and maintenance change made in this run and leaves the
                // commands switched on.
                _dao.RollbackTransaction();
                // The failure is reported here, as the worker thread has nothing above it to
                // catch it.
                Utilities.HandleException("Unable to apply the enhanced model at this time.", f);
            }
            finally
            {
                // Runs on success and on failure. The connection is disposed, and CancelledEvent
                // tells the progress form and the ApplyModelCompleteEvent subscribers that the
                // work has ended.
                _dao.Dispose();
                CancelledEvent();
            }
        }

        // _________________________________________________________________________________________________________________________

        public delegate void ApplyModelComplete();
        public event ApplyModelComplete ApplyModelCompleteEvent;

        /// <summary>
        /// Relays the end of ApplyEnhancedModel to ApplyModelCompleteEvent subscribers. It runs on
        /// the worker thread that raised CancelledEvent.
        /// </summary>
        public void ApplyEnhancedModelComplete()
        {
            if (ApplyModelCompleteEvent != null)
                ApplyModelCompleteEvent();
        }
        // _________________________________________________________________________________________________________________________
        private void GenerateGroupingRow(DataRow CurrentRow, DataTable table)
        {
            // Adds a new row to table holding only CurrentRow's grouping values, as strings, under
            // each grouping's FullyQualifiedName. Both tables need a column of that name for every
            // grouping, and all other columns keep their defaults.
            DataRow GroupingRow = table.NewRow();

            foreach (CustomGrouping cg in ReportGroupings)
            {
                GroupingRow[cg.FullyQualifiedName] = CurrentRow[cg.FullyQualifiedName].ToString();
            }

            table.Rows.Add(GroupingRow);
        }
        // _________________________________________________________________________________________________________________________
        public void ExportStandardBreakdown(List<String> ColumnNames, List<String> ColumnHeaders)
        {
            // Asks for export options first. Cancel returns before anything changes; otherwise the
            // chosen format is stored on the report before the export thread starts.
            CustomReports_ExportTabular _options = new CustomReports_ExportTabular();
            if (_options.ShowDialog() == DialogResult.Cancel)
                return;

            StandardReport.SaveFormat = _options.SaveFormat;

            // The try covers only the form setup and the thread start. Exceptions thrown inside
            // ExportTabularReport on the worker thread are not caught here.
            try
            {
                // Open up progress bar
                PropertyAssetsProgressBar _dialog = new PropertyAssetsProgressBar();
                _dialog.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
                StandardReport.ResetProgressEvent += _dialog.ResetProgress;
                StandardReport.UpdateProgressEvent += _dialog.UpdateProgress;
                StandardReport.CancelledEvent += _dialog.Cancelled;
                _dialog.Show();

                // The report receives the caller's own list objects, not copies.
                StandardReport.ColumnNames = ColumnNames;
                StandardReport.ColumnHeaders = ColumnHeaders;

                Thread _Thread = new Thread(new ThreadStart(StandardReport.ExportTabularReport));
                _Thread.Name = "ExportTabularReport";
                _Thread.Start();
            }
            catch (Exception f)
            {
                Utilities.HandleException("Unable to export the requested report at this time.", f);
            }
        }
        // _________________________________________________________________________________________________________________________
        public void ExportEnhancedBreakdown(List<String> ColumnNames, List<String> ColumnHeaders)
        {
            // Follows the same flow as ExportStandardBreakdown but exports EnhancedReport instead.
            CustomReports_ExportTabular _options = new CustomReports_ExportTabular();
            if (_options.ShowDialog() == DialogResult.Cancel)
                return;

            EnhancedReport.SaveFormat = _options.SaveFormat;

            try
            {
                // Open up progress bar
                PropertyAssetsProgressBar _dialog = new PropertyAssetsProgressBar();
                _dialog.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
                EnhancedReport.ResetProgressEvent += _dialog.ResetProgress;
                EnhancedReport.UpdateProgressEvent += _dialog.UpdateProgress;
                EnhancedReport.CancelledEvent += _dialog.Cancelled;
                _dialog.Show();

                EnhancedReport.ColumnNames = ColumnNames;
                EnhancedReport.ColumnHeaders = ColumnHeaders;

                Thread _Thread = new Thread(new ThreadStart(EnhancedReport.ExportTabularReport));
                _Thread.Name = "ExportTabularReport";
                _Thread.Start();
            }
            catch (Exception f)
            {
                Utilities.HandleException("Unable to export the requested report at this time.", f);
            }
        }
        // _________________________________________________________________________________________________________________________


    }
}
