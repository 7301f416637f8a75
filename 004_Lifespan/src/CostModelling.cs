/*
 * Runs a cost model twice, once as a standard run and once as an enhanced run with its modelling
 * commands applied, and shows each result in a virtual-mode grid beside a chart. Every user action
 * (wizard, model manager, grouping and filter menus, grid context menu, command menu, undo/redo)
 * replaces or changes CurrentModel and then calls RunStandardModel or RunEnhancedModel. The model
 * reports back through completion events; StandardModelComplete starts the enhanced run and loads
 * the standard grid and chart, and EnhancedModelComplete loads the enhanced grid and chart and
 * aligns the two Y axes. InitialModel holds the last saved or loaded state and is compared with
 * CurrentModel to warn about unsaved changes. UndoRedo keeps clones taken after each change, and
 * the Ignore flags stop event handlers from firing while grids and menus are rebuilt.
 */
using System;
using System.IO;
using System.Data;
using System.Linq;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;
using System.Collections;
using System.ComponentModel;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Serialization;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Business_Objects;
using static Lifespan.Business_Objects.DataDictionary;
using dotnetCHARTING.WinForms;

namespace Lifespan
{
    public partial class CostModelling : Form
    {
        #region Events

        #region SearchNow
        /// <summary>
        /// Raised by MenuItemSendFilterToPropertyAssets_Click after the shared property filter has
        /// been replaced, so a subscriber can reload its own results with the new filter.
        /// </summary>
        public event ReloadSearchResults SearchNow;
        public delegate void ReloadSearchResults();

        #endregion

        #endregion

        #region Declarations

        /// <summary>
        /// These three combos form the "More..." submenu of the Grouping Levels menu. A choice in
        /// ModuleItem refills the two field lists, and a choice in either field list adds a
        /// grouping and reruns the model.
        /// </summary>
        private ToolStripComboBox ModuleItem;
        private ToolStripComboBox GroupFieldItem;
        private ToolStripComboBox CondensedGroupFieldItem;

        /// <summary>
        /// This second set plays the same part inside the grid context menu. Choosing a field here
        /// drills down from the selected cells instead of only adding a grouping.
        /// </summary>
        private ToolStripComboBox ModuleItem2;
        private ToolStripComboBox GroupFieldItem2;
        private ToolStripComboBox CondensedGroupFieldItem2;
        /// <summary>
        /// Decides where a drill-down opens: index 0 changes this window's model, and index 1 opens
        /// a new CostModelling window.
        /// </summary>
        private ToolStripComboBox DrillDownItem;
        
        /// <summary>
        /// Set while grid rows and columns are cleared, so a CellValueNeeded request during the
        /// clear does not index into a table whose columns no longer match the grid.
        /// </summary>
        private bool IgnoreCellValueNeededEvents = false;
        /// <summary>
        /// Set while the Grouping Levels menu is rebuilt, so setting Checked on new items does not
        /// add or remove groupings and rerun the model.
        /// </summary>
        private bool IgnoreGroupingCheckedEvents = false;
        /// <summary>
        /// Set while the Commands menu is rebuilt, so setting Checked from each command's
        /// IsSwitchedOn does not toggle the command and rerun the enhanced model.
        /// </summary>
        private bool IgnoreCommandCheckedEvents = false;

        /// <summary>
        /// Snapshot of the model as last created, loaded, imported or saved. ConfirmLoseChanges
        /// compares its DesignXml with CurrentModel's to decide whether to prompt.
        /// </summary>
        private CostModel InitialModel = new CostModel();
        private CostModel CurrentModel = new CostModel();
        /// <summary>
        /// Set only by LoadFormData. When it is true, the Shown handler runs the model at once
        /// instead of waiting for the user to open the wizard.
        /// </summary>
        private bool IsDrillDownWindow = false;
        /// <summary>
        /// History of CurrentModel clones. Each user change adds one entry, and Undo and Redo move
        /// a cursor along the list.
        /// </summary>
        private ReportUndoRedo UndoRedo = new ReportUndoRedo();

        #endregion

        #region Construction

        public CostModelling()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Builds the runtime menu combos here rather than in InitializeComponent. Their
        /// SelectedIndexChanged handlers are attached before any items are added, so the first real
        /// selection is the first call.
        /// </summary>
        private void CostModelling_Load(object sender, EventArgs e)
        {
            ModuleItem = new ToolStripComboBox("ModuleItem");
            // AutoSize is turned off so the fixed Width takes effect and long field names do not
            // stretch the submenu.
            ModuleItem.AutoSize = false;
            ModuleItem.Width = 150;
            ModuleItem.DropDownStyle = ComboBoxStyle.DropDownList;
            ModuleItem.SelectedIndexChanged += new EventHandler(ModuleItem_SelectedIndexChanged);

            GroupFieldItem = new ToolStripComboBox("GroupFieldItem");
            GroupFieldItem.AutoSize = false;
            GroupFieldItem.Width = 250;
            GroupFieldItem.DropDownStyle = ComboBoxStyle.DropDownList;
            GroupFieldItem.SelectedIndexChanged += new EventHandler(GroupFieldItem_SelectedIndexChanged);

            CondensedGroupFieldItem = new ToolStripComboBox("CondensedGroupFieldItem");
            CondensedGroupFieldItem.AutoSize = false;
            CondensedGroupFieldItem.Width = 250;
            CondensedGroupFieldItem.SelectedIndexChanged += new EventHandler(CondensedGroupFieldItem_SelectedIndexChanged);
            CondensedGroupFieldItem.DropDownStyle = ComboBoxStyle.DropDownList;



            ModuleItem2 = new ToolStripComboBox("ModuleItem2");
            ModuleItem2.AutoSize = false;
            ModuleItem2.Width = 150;
            ModuleItem2.DropDownStyle = ComboBoxStyle.DropDownList;
            ModuleItem2.SelectedIndexChanged += new EventHandler(ModuleItem2_SelectedIndexChanged);

            GroupFieldItem2 = new ToolStripComboBox("GroupFieldItem2");
            GroupFieldItem2.AutoSize = false;
            GroupFieldItem2.Width = 250;
            GroupFieldItem2.DropDownStyle = ComboBoxStyle.DropDownList;
            GroupFieldItem2.SelectedIndexChanged += new EventHandler(GroupFieldItem2_SelectedIndexChanged);

            CondensedGroupFieldItem2 = new ToolStripComboBox("CondensedGroupFieldItem2");
            CondensedGroupFieldItem2.AutoSize = false;
            CondensedGroupFieldItem2.Width = 250;
            CondensedGroupFieldItem2.SelectedIndexChanged += new EventHandler(CondensedGroupFieldItem2_SelectedIndexChanged);
            CondensedGroupFieldItem2.DropDownStyle = ComboBoxStyle.DropDownList;


            // DrillDownItem gets no SelectedIndexChanged handler; its SelectedIndex is only read
            // when a drill-down item is clicked.
            DrillDownItem = new ToolStripComboBox("DrillDownItem");
            DrillDownItem.DropDownStyle = ComboBoxStyle.DropDownList;
            DrillDownItem.Items.Add("Current Window"); //index 0
            DrillDownItem.Items.Add("New Window"); //index 1
            // New Window (index 1) is the default, so a drill-down leaves this window's model
            // untouched unless the user picks Current Window.
            DrillDownItem.SelectedIndex = 1;

            // Inserts the New Model item at index 0, above the items created in
            // InitializeComponent, so it heads the File menu.
            this.fileToolStripMenuItem.DropDownItems.Insert(0, new ToolStripMenuItem("New Model", Lifespan.Properties.Resources.New, MenuItemNew_Click));
        }

        /// <summary>
        /// Prepares a drill-down window and must be called before Show, because the Shown handler
        /// reads IsDrillDownWindow. The passed model becomes this window's model and is changed in
        /// place, so callers pass a Clone. The new grouping is appended after the existing ones,
        /// and the filters from the parent's selection replace the model's filters. ModelName is
        /// cleared, so saving from this window first sends the user to the wizard for a new name.
        /// InitialModel stays the empty default model.
        /// </summary>
        public void LoadFormData(CostModel OriginalModel, CustomGrouping DrillDownGrouping, CustomFilterCollection DrillDownFilters)
        {
            this.IsDrillDownWindow = true;
            this.CurrentModel = OriginalModel;
            CurrentModel.ReportGroupings.Add(DrillDownGrouping);
            CurrentModel.ReportFilters = DrillDownFilters;
            this.Text = "DrillDown";
            CurrentModel.ModelName = String.Empty;
        }

        /// <summary>
        /// For a drill-down window, starts the standard run right away and skips the wizard.
        /// </summary>
        private void CostModelling_Shown(object sender, EventArgs e)
        {
            if (this.IsDrillDownWindow) //this is a drilldown window, run immediately without showing wizard
            {
                RunStandardModel();
            }
            // Called with a throwaway CancelEventArgs. Because the handler returns at once when
            // the menu has no SourceControl, this call only rebuilds the menu when a grid is
            // already its source.
            GridContextMenu_Opening(new object(), new System.ComponentModel.CancelEventArgs());
            // With an empty history, both undo and redo start disabled.
            this.ToggleUndoRedoButtons();
        }

        private void CostModelling_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Lifespan.Core.Utilities.ShowHelp("CostModelling");
        }

        /// <summary>
        /// Keeps the form open when the user answers No to the unsaved-changes prompt.
        /// </summary>
        private void CostModelling_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (!ConfirmLoseChanges())
            {
                e.Cancel = true;
            }
        }

        #endregion

        #region Form Methods

        /// <summary>
        /// Returns true when the caller may discard the current model. A model with ModelCode below
        /// 1 is treated as having nothing to lose, so it never prompts. Otherwise the prompt shows
        /// only when the DesignXml strings differ. For example, a model loaded with code 5 and then
        /// given a new command no longer matches InitialModel, so the user is asked. The default
        /// button is No, so pressing Enter keeps the changes.
        /// </summary>
        private bool ConfirmLoseChanges()
        {
            if (this.CurrentModel.ModelCode < 1)
            {
                return true;
            }
            if (this.InitialModel.DesignXml != CurrentModel.DesignXml)
            {
                if (System.Windows.Forms.MessageBox.Show("Continue without saving changes?", "Are you sure", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) == DialogResult.No)
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Starts an asynchronous standard run. The grid is emptied with VirtualMode off and
        /// CellValueNeeded ignored, so the grid asks for no values while its columns are being
        /// removed. The menu strip is disabled until a completion handler turns it back on. The
        /// handler is subscribed before the run starts, so a run that completes straight away is
        /// still seen. Each call adds one subscription, and StandardModelComplete removes it again.
        /// </summary>
        private void RunStandardModel()
        {
            this.IgnoreCellValueNeededEvents = true;
            this.StandardGridView.Rows.Clear();
            this.StandardGridView.Columns.Clear();
            this.StandardGridView.VirtualMode = false;
            this.IgnoreCellValueNeededEvents = false;

            this.ToggleForm(false);

            this.CurrentModel.StandardModelCompleteEvent += new CostModel.StandardModelComplete(StandardModelComplete);
            this.CurrentModel.RunStandardCostModel();
        }

        /// <summary>
        /// Completion callback for the standard run, which may be raised on a non-UI thread. In
        /// that case it re-enters itself through Invoke so that all grid and chart work happens on
        /// the UI thread.
        /// </summary>
        public void StandardModelComplete()
        {
            if (this.InvokeRequired)
            {
                StandardModelCompleteCall del = StandardModelComplete;
                this.Invoke(del);
            }
            else
            {
                // A new delegate instance still unsubscribes the handler, because delegates
                // compare equal by target and method. Without this step every later run would call
                // this handler once more for each earlier run.
                this.CurrentModel.StandardModelCompleteEvent -= new CostModel.StandardModelComplete(StandardModelComplete);

                // The enhanced run starts before the standard grid and chart are loaded.
                // RunEnhancedModel clears only the enhanced grid, so the standard results stay
                // available to the loads below.
                RunEnhancedModel();
                LoadStandardGridView();
                LoadStandardGraph();

                ToggleForm(true);
                this.StandardGridView.Focus();
            }
        }

        /// <summary>
        /// Builds the grid columns from the model and then gives the grid a row count equal to
        /// StandardTable's rows. Cell values are fetched on demand through CellValueNeeded. An
        /// empty table returns before any row styling is done.
        /// </summary>
        private void LoadStandardGridView()
        {
            this.CurrentModel.GetStandardDataGridColumns(StandardGridView); //adds the columns from dataset to dataGrid

            this.StandardGridView.VirtualMode = true;
            this.StandardGridView.RowCount = this.CurrentModel.StandardTable.Rows.Count; //tell the grid how many rows to expect from the underlying dataStore
            if (this.StandardGridView.Rows.Count == 0)
            {
                return;
            }
            // Row 0 is styled and frozen so that it stays visible while scrolling. Elsewhere in
            // this class row index 0 is treated as the header row and is left out of selections.
            this.StandardGridView.Rows[0].DefaultCellStyle.ForeColor = Color.Red;
            this.StandardGridView.Rows[0].DefaultCellStyle.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Info);
            this.StandardGridView.Rows[0].Frozen = true;
        }

        /// <summary>
        /// Reads each value by row index and by the grid column's Name. Because of this, every
        /// column added by GetStandardDataGridColumns must be named after a column of
        /// StandardTable.
        /// </summary>
        private void StandardGridView_CellValueNeeded(object sender, DataGridViewCellValueEventArgs e)
        {
            if (!IgnoreCellValueNeededEvents)
            {
                e.Value = this.CurrentModel.StandardTable.Rows[e.RowIndex][StandardGridView.Columns[e.ColumnIndex].Name];
            }
        }

        private void LoadStandardGraph()
        {
            this.CurrentModel.GenerateStandardChart(StandardChart);
        }

        /// <summary>
        /// Same clear-and-run sequence as RunStandardModel, but for the enhanced grid. Command
        /// changes call this directly, so only the enhanced results are recalculated and the
        /// standard grid and chart are left as they are.
        /// </summary>
        private void RunEnhancedModel()
        {
            this.IgnoreCellValueNeededEvents = true;
            this.EnhancedGridView.Rows.Clear();
            this.EnhancedGridView.Columns.Clear();
            this.EnhancedGridView.VirtualMode = false;
            this.IgnoreCellValueNeededEvents = false;

            this.ToggleForm(false);

            this.CurrentModel.EnhancedModelCompleteEvent += new CostModel.EnhancedModelComplete(EnhancedModelComplete);
            this.CurrentModel.RunEnhancedCostModel();
        }

        /// <summary>
        /// Completion callback for the enhanced run. It is marshalled to the UI thread like
        /// StandardModelComplete and unsubscribes itself for the same reason.
        /// </summary>
        public void EnhancedModelComplete()
        {
            if (this.InvokeRequired)
            {
                EnhancedModelCompleteCall del = EnhancedModelComplete;
                this.Invoke(del);
            }
            else
            {
                this.CurrentModel.EnhancedModelCompleteEvent -= new CostModel.EnhancedModelComplete(EnhancedModelComplete);

                LoadEnhancedGridView();
                LoadEnhancedGraph();

                ToggleForm(true);
            }
        }

        /// <summary>
        /// Mirrors LoadStandardGridView for EnhancedTable. Row 0 gets the same frozen, highlighted
        /// styling.
        /// </summary>
        private void LoadEnhancedGridView()
        {
            this.CurrentModel.GetEnhancedDataGridColumns(ref EnhancedGridView);//adds the columns from dataset to dataGrid

            this.EnhancedGridView.VirtualMode = true;
            this.EnhancedGridView.RowCount = this.CurrentModel.EnhancedTable.Rows.Count; //tell the grid how many rows to expect from the underlying dataStore
            if (this.EnhancedGridView.Rows.Count == 0)
            {
                return;
            }
            this.EnhancedGridView.Rows[0].DefaultCellStyle.ForeColor = Color.Red;
            this.EnhancedGridView.Rows[0].DefaultCellStyle.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Info);
            this.EnhancedGridView.Rows[0].Frozen = true;
        }

        /// <summary>
        /// Uses the same lookup by column Name as the standard grid, this time against
        /// EnhancedTable.
        /// </summary>
        private void EnhancedGridView_CellValueNeeded(object sender, DataGridViewCellValueEventArgs e)
        {
            if (!IgnoreCellValueNeededEvents)
            {
                e.Value = this.CurrentModel.EnhancedTable.Rows[e.RowIndex][EnhancedGridView.Columns[e.ColumnIndex].Name];
            }
        }

        /// <summary>
        /// After drawing the enhanced chart, raises the top of whichever Y axis is lower to match
        /// the higher one, so both charts share a scale. For example, a standard top of 120,000 and
        /// an enhanced top of 150,000 set StandardChart's ValueHigh to 150,000. Equal tops take the
        /// else branch and set the enhanced top to the value it already has. The result depends on
        /// StandardChart already showing the current standard data.
        /// </summary>
        private void LoadEnhancedGraph()
        {
            this.CurrentModel.GenerateEnhancedChart(EnhancedChart);

            double StandardYAxisMax = GetYAxisMaximumValue(StandardChart);
            double EnhancedYAxisMax = GetYAxisMaximumValue(EnhancedChart);

            if (EnhancedYAxisMax > StandardYAxisMax)
            {
                this.StandardChart.YAxis.ScaleRange.ValueHigh = EnhancedYAxisMax;
                this.StandardChart.Refresh();
            }
            else
            {
                this.EnhancedChart.YAxis.ScaleRange.ValueHigh = StandardYAxisMax;
                this.EnhancedChart.Refresh();
            }
        }

        /// <summary>
        /// Finds the value at the top of a chart's plot area. The chart is rendered first so that
        /// its coordinates exist. The plot area's polygon is turned into a bounding rectangle, and
        /// the Y axis value is read at x 100, one pixel below the rectangle's top edge.
        /// </summary>
        private double GetYAxisMaximumValue(Chart chart)
        {
            //this gets the top of the y axis scale by looking for the maximum bar value
            chart.GetChartBitmap();
            // These are the chart area's outline points in pixels. GraphicsPath is used only to
            // get their bounding rectangle.
            Point[] points = chart.ChartArea.GetCoordinates();
            GraphicsPath gp = new GraphicsPath();
            gp.AddPolygon(points);
            RectangleF bounds = gp.GetBounds();
            gp.Dispose();
            // A top edge of 0 is treated as "no plot area found" and returns 0. Since 0 is never
            // greater than a real maximum, the caller then leaves the other chart's scale
            // unchanged.
            if (bounds.Top == 0)
            {
                return 0;
            }
            double yval;
            try
            {
                // The point is passed as an "x,y" string. Any exception from the chart library is
                // caught and gives 0, so the caller falls back the same way as when no bounds are
                // found.
                yval = (double)chart.YAxis.GetValueAtY("100," + ((int)bounds.Top + 1).ToString());
            }
            catch
            {
                //could not find a bound
                yval = 0;
            }
            return yval;

        }

        /// <summary>
        /// Only the menu strip is switched. The grids and charts stay usable while a run is in
        /// progress.
        /// </summary>
        private void ToggleForm(bool enable)
        {
            this.menuStrip1.Enabled = enable;
        }

        /// <summary>
        /// Called when applying the model to real data has finished. It unsubscribes and then
        /// reruns the standard model, so the grids show the changed data.
        /// </summary>
        public void ApplyModelComplete()
        {
            if (this.InvokeRequired)
            {
                ApplyModelCompleteCall del = ApplyModelComplete;
                this.Invoke(del);
            }
            else
            {
                this.CurrentModel.ApplyModelCompleteEvent -= new CostModel.ApplyModelComplete(ApplyModelComplete);
                RunStandardModel();
            }
        }

        #endregion

        #region Menu Methods

        /// <summary>
        /// Sets the File items each time the menu opens. Model Wizard follows the current user's
        /// Budgeting2 flag. Save and Export need that flag and at least one standard grid row.
        /// Apply to Real Data depends only on the model having at least one modelling command,
        /// whatever the flag.
        /// </summary>
        private void fileToolStripMenuItem_DropDownOpening(object sender, EventArgs e)
        {
            if (SystemSettings.CurrentUser.Budgeting2 == true)
            {
                this.MenuItemEdit.Enabled = true;
            }
            else
            {
                this.MenuItemEdit.Enabled = false;
            }
            bool enable = (this.StandardGridView.Rows.Count > 0 && SystemSettings.CurrentUser.Budgeting2 == true);
            this.MenuItemSave.Enabled = enable;
            this.MenuItemApplyToRealData.Enabled = this.CurrentModel.ModellingCommands.Count > 0;
            this.MenuItemExportDesignFile.Enabled = enable;
        }

        /// <summary>
        /// Opens the wizard in Create mode, seeded with the current model. Any result other than
        /// Cancel is accepted. InitialModel is set to a clone of the new model, so a new model
        /// starts with no unsaved changes, and the new state is recorded for undo.
        /// </summary>
        private void MenuItemNew_Click(object sender, EventArgs e)
        {
            if (!this.ConfirmLoseChanges())
            {
                return;
            }
            CostModelling_Wizard CMW = new CostModelling_Wizard();
            CMW.LoadFormData(0, Lifespan.Core.Utilities.EditMode.Create, this.CurrentModel);
            if (CMW.ShowDialog() == DialogResult.Cancel)
            {
                return;
            }
            CurrentModel = CMW.CurrentCostModel;
            this.InitialModel = CurrentModel.Clone();
            this.RunStandardModel();
            this.UndoRedo.Add(this.CurrentModel.Clone());
            this.ToggleUndoRedoButtons();

        }

        /// <summary>
        /// Opens the wizard in Create mode when ModelCode is 0 and in Update mode otherwise. Any
        /// result other than Cancel replaces CurrentModel, but only OK resets InitialModel. Any
        /// other accepted result therefore leaves the model counted as changed for
        /// ConfirmLoseChanges.
        /// </summary>
        private void MenuItemEdit_Click(object sender, EventArgs e)
        {
            CostModelling_Wizard CMW = new CostModelling_Wizard();
            if (this.CurrentModel.ModelCode == 0)
            {
                CMW.LoadFormData(0, Lifespan.Core.Utilities.EditMode.Create, this.CurrentModel);
            }
            else
            {
                CMW.LoadFormData(this.CurrentModel.ModelCode, Lifespan.Core.Utilities.EditMode.Update, this.CurrentModel);
            }
            DialogResult DR = CMW.ShowDialog();

            if (DR == DialogResult.Cancel)
            {
                return;
            }

            this.CurrentModel = CMW.CurrentCostModel;

            if (DR == DialogResult.OK) //user clicked OK, so the model was applied
            {
                this.InitialModel = CurrentModel.Clone();
            }

            this.RunStandardModel();
            this.UndoRedo.Add(this.CurrentModel.Clone());
            this.ToggleUndoRedoButtons();
        }

        /// <summary>
        /// Saves CurrentModel to the database. A missing name opens the wizard and ends the save,
        /// so the user has to choose Save again. The name is checked against the [Cost Models]
        /// table only for a new model or a renamed one. A new model then gets its ModelCode from
        /// CreateCostModel, and an existing one is updated. InitialModel is updated only after a
        /// successful write, so a failed save still counts as unsaved.
        /// </summary>
        private void MenuItemSave_Click(object sender, EventArgs e)
        {
            if (String.IsNullOrEmpty(this.CurrentModel.ModelName))
            {
                System.Windows.Forms.MessageBox.Show("A Name must be entered for this model before saving.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Information);
                this.MenuItemEdit_Click(new object(), new EventArgs());
                return;
            }
            CostModelDao DAO = new CostModelDao();

            SQLServer SQLServer = Lifespan.Core.Utilities.CreateSqlServer();

            try //to save the Report to the SQL Server
            {
                //Check for an existing Model that matches the name the user has entered
                bool NameCheckRequired = false;
                if (this.CurrentModel.ModelCode < 1)
                {
                    NameCheckRequired = true;
                }
                else
                {
                    // For a model already stored, a check is needed only when its name differs
                    // from the saved one; keeping the same name would otherwise match its own row.
                    NameCheckRequired = this.InitialModel.ModelName != this.CurrentModel.ModelName;
                }

                if (NameCheckRequired)
                {
                    try
                    {
                        //Check for conflicting Name
                        DataTable ConflictingModels = SQLServer.GetDataTable("select * from [Cost Models] where [ModelName] = '" + SqlHelpers.SafeSqlLiteral(this.CurrentModel.ModelName) + "'");
                        if (ConflictingModels.Rows.Count > 0)
                        {
                            MessageBox.Show("Model Name '" + CurrentModel.ModelName + "' is already taken, please try another.", "Duplicate Name", MessageBoxButtons.OK, MessageBoxIcon.Information);
                            // This return still goes through the finally block, so the connection
                            // is disposed on the duplicate-name path as well.
                            return;
                        }
                    }
                    catch (System.Exception ex)
                    {
                        // The wrapped exception goes to the outer catch, which reports it through
                        // HandleException. The model is then left unsaved.
                        throw new System.Exception("Unable to check for existing Report.", ex);
                    }
                }

                if (this.CurrentModel.ModelCode < 1)
                {
                    // The returned code is stored on the model, so the next save takes the update
                    // branch and ConfirmLoseChanges starts tracking the model.
                    this.CurrentModel.ModelCode = DAO.CreateCostModel(this.CurrentModel, SQLServer);
                }
                else
                {
                    DAO.UpdateCostModel(this.CurrentModel, SQLServer);
                }
                this.InitialModel = this.CurrentModel.Clone();
            }
            catch (System.Exception ex)
            {
                Lifespan.Core.Utilities.HandleException("Unable to save Model.", ex);
            }
            finally
            {
                SQLServer.Dispose();
            }
        }

        /// <summary>
        /// After confirmation, replaces the model with an empty one and clears both grids and both
        /// charts with CellValueNeeded ignored. The undo history is kept, so Undo can still bring
        /// back the earlier model.
        /// </summary>
        private void MenuItemClear_Click(object sender, EventArgs e)
        {
            if (!this.ConfirmLoseChanges())
            {
                return;
            }

            this.CurrentModel = new CostModel();
            this.InitialModel = this.CurrentModel.Clone();

            IgnoreCellValueNeededEvents = true;
            this.StandardGridView.Rows.Clear();
            this.StandardGridView.Columns.Clear();
            this.EnhancedGridView.Rows.Clear();
            this.EnhancedGridView.Columns.Clear();

            this.StandardChart.SeriesCollection.Clear();
            this.StandardChart.Refresh();

            this.EnhancedChart.SeriesCollection.Clear();
            this.EnhancedChart.Refresh();
            IgnoreCellValueNeededEvents = false;
            this.ToggleUndoRedoButtons();
        }

        /// <summary>
        /// Opens the model manager for the current ModelCode. Cancel changes nothing. Abort means
        /// the current model was deleted, so the form is reset as in Clear without asking about
        /// unsaved changes. Any other result loads the chosen model, but only after
        /// ConfirmLoseChanges agrees.
        /// </summary>
        private void MenuItemModelManager_Click(object sender, EventArgs e)
        {
            CostModelling_Manage CMM = new CostModelling_Manage();
            CMM.LoadFormData(this.CurrentModel.ModelCode);

            DialogResult DR = CMM.ShowDialog();

            if (DR == DialogResult.Cancel)
            {
                return;
            }
            //'Abort' result means user has deleted a mode
            //'Cancel' result means that selected report is unchanged
            //else selected report has changed
            if (DR == DialogResult.Abort)
            {
                this.CurrentModel = new CostModel();
                this.InitialModel = this.CurrentModel.Clone();
                IgnoreCellValueNeededEvents = true;
                this.StandardGridView.Rows.Clear();
                this.StandardGridView.Columns.Clear();
                this.EnhancedGridView.Rows.Clear();
                this.EnhancedGridView.Columns.Clear();

                this.StandardChart.SeriesCollection.Clear();
                this.StandardChart.Refresh();

                this.EnhancedChart.SeriesCollection.Clear();
                this.EnhancedChart.Refresh();
                IgnoreCellValueNeededEvents = false;
                this.ToggleUndoRedoButtons();
                return;
            }

            if (!this.ConfirmLoseChanges())
            {
                return;
            }
            CostModelDao dao = new CostModelDao();
            try
            {
                // The loaded model becomes both the current and the initial state, so it starts
                // with no unsaved changes. Any failure while loading is reported and the previous
                // model stays in place.
                this.CurrentModel = dao.SelectCostModel(CMM.ModelCode, Lifespan.Core.Utilities.CreateSqlServer());
                this.InitialModel = this.CurrentModel.Clone();
                this.RunStandardModel();
                this.UndoRedo.Add(this.CurrentModel.Clone());
                this.ToggleUndoRedoButtons();
            }
            catch (Exception ex)
            {
                Lifespan.Core.Utilities.HandleException("Unable to retrieve model design from database.", ex);
                return;
            }
        }

        /// <summary>
        /// Asks for confirmation, with Cancel as the default button. It then subscribes
        /// ApplyModelComplete before starting the run, and that handler reruns the standard model
        /// once the real data has been changed.
        /// </summary>
        private void MenuItemApplyToRealData_Click(object sender, EventArgs e)
        {
            if (MessageBox.Show("WARNING - This will apply any commands to your REAL maintenance data." + Environment.NewLine + Environment.NewLine +
                "It is strongly recommended that you make a backup of your database before continuing.",
                "Are you Sure?", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) == DialogResult.Cancel)
            {
                return;
            }
            this.CurrentModel.ApplyModelCompleteEvent += new CostModel.ApplyModelComplete(ApplyModelComplete);
            this.CurrentModel.RunApplyEnhancedModel();
        }

        /// <summary>
        /// Resets the asset exclusions to their defaults and empties the custom filters, then
        /// reruns the model and records the state for undo.
        /// </summary>
        private void MenuItemClearCurrentFilter_Click(object sender, EventArgs e)
        {
            this.CurrentModel.Exclusions.SetToDefaults();
            this.CurrentModel.ReportFilters = new Lifespan.Business_Objects.CustomFilterCollection();
            this.RunStandardModel();
            this.UndoRedo.Add(this.CurrentModel.Clone());
            this.ToggleUndoRedoButtons();
        }

        /// <summary>
        /// LoadFilter is subscribed only while the modal filter manager is open. A filter chosen
        /// there is applied to this form at once, and no later events from that dialog reach this
        /// form.
        /// </summary>
        private void MenuItemManageFilters_Click(object sender, EventArgs e)
        {
            Lifespan.CustomFilter_Manage CFM = new CustomFilter_Manage();
            CFM.SearchNow += new Lifespan.CustomFilter_Manage.ReloadSearchResults(LoadFilter);
            CFM.ShowDialog();
            CFM.SearchNow -= new Lifespan.CustomFilter_Manage.ReloadSearchResults(LoadFilter);
        }

        /// <summary>
        /// Takes the Clone() results of the shared property filter's custom filters and asset
        /// filter, then reruns the model and records the state for undo.
        /// </summary>
        private void MenuItemUsePropertyAssetsFilter_Click(object sender, EventArgs e)
        {
            this.CurrentModel.ReportFilters = Lifespan.Core.Utilities.PropertyFilter.CustomFilters.Clone();
            this.CurrentModel.Exclusions = (FilterAssetTypes)Lifespan.Core.Utilities.PropertyFilter.CurrentAssetFilter.Clone();
            this.RunStandardModel();
            this.UndoRedo.Add(this.CurrentModel.Clone());
            this.ToggleUndoRedoButtons();
        }

        /// <summary>
        /// Pushes Clone() results of this model's filters into the shared property filter, then
        /// raises SearchNow so its subscriber can reload.
        /// </summary>
        private void MenuItemSendFilterToPropertyAssets_Click(object sender, EventArgs e)
        {
            Lifespan.Core.Utilities.PropertyFilter.CustomFilters = this.CurrentModel.ReportFilters.Clone();
            Lifespan.Core.Utilities.PropertyFilter.CurrentAssetFilter = (FilterAssetTypes)this.CurrentModel.Exclusions.Clone();
            // SearchNow is raised only when it has a subscriber; with none, the filter is sent
            // without notifying anyone.
            if (this.SearchNow != null)
            {
                this.SearchNow();
            }
        }

        /// <summary>
        /// Replaces the model with one read from an XML design file. With XmlResolver set to null,
        /// the document's external references are not resolved while it loads. The document is
        /// written back to a string and deserialized into a CostModel. The imported model becomes
        /// the initial state, so it starts with no unsaved changes.
        /// </summary>
        private void MenuItemImportDesignFile_Click(object sender, EventArgs e)
        {
            if (!this.ConfirmLoseChanges())
            {
                return;
            }
            OpenFileDialog OFD = new OpenFileDialog();
            OFD.Title = "Import Design File";
            OFD.Filter = "Xml Documents (*.Xml)|*.xml";
            OFD.Multiselect = false;

            if (OFD.ShowDialog() == DialogResult.Cancel)
            {
                return;
            }

            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            doc.Load(OFD.FileName);

            System.IO.StringWriter sw = new System.IO.StringWriter();
            System.Xml.XmlTextWriter xw = new System.Xml.XmlTextWriter(sw);
            doc.WriteTo(xw);

            CurrentModel = Lifespan.Core.Utilities.DeserializeObject<CostModel>(sw.ToString());
            InitialModel = CurrentModel.Clone();
            RunStandardModel();
            this.UndoRedo.Add(this.CurrentModel.Clone());
            this.ToggleUndoRedoButtons();
        }

        /// <summary>
        /// Writes the serialized CurrentModel to the chosen file. An IOException is reported
        /// through HandleException.
        /// </summary>
        private void MenuItemExportDesignFile_Click(object sender, EventArgs e)
        {
            SaveFileDialog SFD = new SaveFileDialog();
            SFD.Title = "Export Design File";
            SFD.Filter = "Xml Documents (*.Xml)|*.xml";

            if (SFD.ShowDialog() == DialogResult.Cancel)
            {
                return;
            }

            try
            {
                StreamWriter SW = new StreamWriter(SFD.FileName);
                SW.Write(Lifespan.Core.Utilities.SerializeObject<CostModel>(this.CurrentModel));
                SW.Close();
            }
            catch (IOException ex)
            {
                Lifespan.Core.Utilities.HandleException(ex);
                return;
            }
        }

        private void MenuItemHelp_Click(object sender, EventArgs e)
        {
            Lifespan.Core.Utilities.ShowHelp("CostModelling");
        }

        /// <summary>
        /// The Grouping Levels menu is rebuilt every time it opens, so its check marks always match
        /// CurrentModel.ReportGroupings.
        /// </summary>
        private void GroupingLevelsToolStripMenuItem_DropDownOpening(object sender, EventArgs e)
        {
            LoadGroupingLevels();
        }

        /// <summary>
        /// Drops all groupings, reruns the model and records the state for undo.
        /// </summary>
        private void ClearGroupingsItem_Clicked(object sender, EventArgs e)
        {
            this.CurrentModel.ReportGroupings = new CustomGroupingCollection();
            this.RunStandardModel();
            this.UndoRedo.Add(this.CurrentModel.Clone());
            this.ToggleUndoRedoButtons();
        }

        /// <summary>
        /// Each item's Tag holds its grouping. Checking an item adds the grouping only if it is not
        /// already present, and unchecking removes it. ToggleGroupingOptions then brings the other
        /// items' checks and enabled states into line with the new grouping list before the model
        /// reruns.
        /// </summary>
        private void GroupingItem_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreGroupingCheckedEvents)
            {
                return;
            }
            ToolStripMenuItem TSMI = (ToolStripMenuItem)sender;
            CustomGrouping Grouping = (CustomGrouping)TSMI.Tag;

            if (TSMI.Checked)
            {
                if (!this.CurrentModel.ReportGroupings.Contains(Grouping))
                {
                    this.CurrentModel.ReportGroupings.Add(Grouping);
                }
            }
            else
            {
                this.CurrentModel.ReportGroupings.Remove(Grouping);
            }
            ToggleGroupingOptions();
            this.RunStandardModel();
            this.UndoRedo.Add(this.CurrentModel.Clone());
            this.ToggleUndoRedoButtons();
        }

        /// <summary>
        /// Fills GroupFieldItem from the module's full field list and CondensedGroupFieldItem from
        /// its preferred list. Text fields are left out of both. Both lists are cleared first, so
        /// changing the module replaces the choices.
        /// </summary>
        private void ModuleItem_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (ModuleItem.SelectedItem == null)
            {
                return;
            }
            SurveyModuleItem item = (SurveyModuleItem)ModuleItem.SelectedItem;

            this.GroupFieldItem.Items.Clear();
            foreach (FieldItem field in item.list)
            {
                if (!field.IsTextField)
                {
                    GroupFieldItem.Items.Add(field);
                }
            }
            CondensedGroupFieldItem.Items.Clear();
            foreach (FieldItem field in item.PreferredList)
            {
                if (!field.IsTextField)
                {
                    CondensedGroupFieldItem.Items.Add(field);
                }
            }
        }

        /// <summary>
        /// Adds a ConventionalGrouping for the chosen module and field, appended as the last
        /// grouping level without checking whether it is already present. It then reruns the model
        /// and records the state for undo.
        /// </summary>
        private void GroupFieldItem_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (GroupFieldItem.SelectedItem == null)
            {
                return;
            }
            CustomGrouping CustomGrouping = new ConventionalGrouping((SurveyModuleItem)ModuleItem.SelectedItem, (FieldItem)GroupFieldItem.SelectedItem);
            this.CurrentModel.ReportGroupings.Add(CustomGrouping);
            this.RunStandardModel();
            this.UndoRedo.Add(this.CurrentModel.Clone());
            this.ToggleUndoRedoButtons();
        }

        /// <summary>
        /// Same as GroupFieldItem_SelectedIndexChanged, but the field comes from the preferred
        /// list.
        /// </summary>
        private void CondensedGroupFieldItem_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (CondensedGroupFieldItem.SelectedItem == null)
            {
                return;
            }
            CustomGrouping CustomGrouping = new ConventionalGrouping((SurveyModuleItem)ModuleItem.SelectedItem, (FieldItem)CondensedGroupFieldItem.SelectedItem);
            this.CurrentModel.ReportGroupings.Add(CustomGrouping);
            this.RunStandardModel();
            this.UndoRedo.Add(this.CurrentModel.Clone());
            this.ToggleUndoRedoButtons();
        }

        /// <summary>
        /// Rebuilds the Commands menu each time it opens. When the standard grid has no rows the
        /// menu stays empty. Otherwise it shows "Add a new Command" and one checkable item per
        /// modelling command, with the command stored in the item's Tag and its check mark taken
        /// from IsSwitchedOn.
        /// </summary>
        private void CommandsToolStripMenuItem_DropDownOpening(object sender, EventArgs e)
        {
            this.CommandsToolStripMenuItem.DropDownItems.Clear();
            if (this.StandardGridView.Rows.Count == 0)
            {
                return;
            }
            this.IgnoreCommandCheckedEvents = true;

            ToolStripMenuItem NewCommandMenuItem = new ToolStripMenuItem("Add a new Command", Lifespan.Properties.Resources.New, NewCommandItem_Clicked);
            this.CommandsToolStripMenuItem.DropDownItems.Add(NewCommandMenuItem);
            this.CommandsToolStripMenuItem.DropDownItems.Add(new ToolStripSeparator());

            ToolStripMenuItem Item;
            foreach (ModellingCommandContainer command in this.CurrentModel.ModellingCommands)
            {
                Item = new ToolStripMenuItem(command.CommandName);
                Item.Tag = command;
                Item.Checked = command.IsSwitchedOn;
                Item.CheckedChanged += new EventHandler(CommandItem_CheckedChanged);
                Item.CheckOnClick = true;
                this.CommandsToolStripMenuItem.DropDownItems.Add(Item);
            }

            this.IgnoreCommandCheckedEvents = false;
        }

        /// <summary>
        /// The command wizard works on a clone of the model. Only on OK is the new command appended
        /// to the real model, and only the enhanced run is repeated, because the standard results
        /// do not include commands.
        /// </summary>
        private void NewCommandItem_Clicked(object sender, EventArgs e)
        {
            CostModelling_CommandWizard CMCW = new CostModelling_CommandWizard();
            CMCW.LoadFormData(this.CurrentModel.Clone(), new ModellingCommandContainer(), Lifespan.Core.Utilities.EditMode.Create, CurrentModel.ModellingCommands);
            CMCW.ShowDialog();
            if (CMCW.DialogResult == DialogResult.OK) //user clicked OK
            {
                this.CurrentModel.ModellingCommands.Add(CMCW.CurrentCommand);
                RunEnhancedModel();
                this.UndoRedo.Add(this.CurrentModel.Clone());
                this.ToggleUndoRedoButtons();
            }
        }

        /// <summary>
        /// The Tag is the command object from CurrentModel.ModellingCommands, so setting
        /// IsSwitchedOn changes the model directly. The enhanced run is then repeated and the state
        /// recorded for undo.
        /// </summary>
        private void CommandItem_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreCommandCheckedEvents)
            {
                return;
            }

            ToolStripMenuItem item = (ToolStripMenuItem)sender;
            ModellingCommandContainer command = (ModellingCommandContainer)item.Tag;
            command.IsSwitchedOn = item.Checked;

            RunEnhancedModel();
            this.UndoRedo.Add(this.CurrentModel.Clone());
            this.ToggleUndoRedoButtons();
        }

        /// <summary>
        /// All four export items are enabled only when the standard grid has rows; the enhanced
        /// grid is not checked.
        /// </summary>
        private void toolStripMenuItemExport_DropDownOpening(object sender, EventArgs e)
        {
            bool Enable = this.StandardGridView.Rows.Count > 0;
            this.StandardBreakdownToolStripMenuItem.Enabled = Enable;
            this.EnhancedBreakdownToolStripMenuItem.Enabled = Enable;
            this.StandardChartToolStripMenuItem.Enabled = Enable;
            this.EnhancedChartToolStripMenuItem.Enabled = Enable;
        }

        /// <summary>
        /// Collects the visible columns' Names and HeaderTexts as parallel lists in display order,
        /// so ExportStandardBreakdown receives the data columns and their headings as shown.
        /// </summary>
        private void StandardBreakdownToolStripMenuItem_Click(object sender, EventArgs e)
        {
            List<string> Columns = new List<string>();
            List<string> Headings = new List<string>();
            for (int i = 0; i < this.StandardGridView.Columns.Count; i++)
            {
                if (this.StandardGridView.Columns[i].Visible)
                {
                    Columns.Add(this.StandardGridView.Columns[i].Name);
                    Headings.Add(this.StandardGridView.Columns[i].HeaderText);
                }
            }
            this.CurrentModel.ExportStandardBreakdown(Columns, Headings);
        }

        /// <summary>
        /// Same as the standard breakdown export, but taken from the enhanced grid's visible
        /// columns.
        /// </summary>
        private void EnhancedBreakdownToolStripMenuItem_Click(object sender, EventArgs e)
        {
            List<string> Columns = new List<string>();
            List<string> Headings = new List<string>();
            for (int i = 0; i < this.EnhancedGridView.Columns.Count; i++)
            {
                if (this.EnhancedGridView.Columns[i].Visible)
                {
                    Columns.Add(this.EnhancedGridView.Columns[i].Name);
                    Headings.Add(this.EnhancedGridView.Columns[i].HeaderText);
                }
            }
            this.CurrentModel.ExportEnhancedBreakdown(Columns, Headings);
        }

        /// <summary>
        /// Saves the rendered chart into the user's Recent folder under a name built from
        /// DateTime.Now.Ticks, so repeated exports do not overwrite each other. The saved file is
        /// then opened with OpenInProgram. Any failure is reported and does not close the form.
        /// </summary>
        private void StandardChartToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                StandardChart.TempDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Recent);
                StandardChart.FileManager.FileName = DateTime.Now.Ticks + ".png";
                StandardChart.FileManager.SaveImage(StandardChart.GetChartBitmap());
                Lifespan.Core.Utilities.OpenInProgram(System.IO.Path.Combine(StandardChart.TempDirectory, StandardChart.FileManager.FileName + ".png"));
            }
            catch (Exception ex)
            {
                Lifespan.Core.Utilities.HandleException("Unable to Export Chart Image.", ex);
            }
        }

        /// <summary>
        /// Same as the standard chart export, but for EnhancedChart.
        /// </summary>
        private void EnhancedChartToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                EnhancedChart.TempDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Recent);
                EnhancedChart.FileManager.FileName = DateTime.Now.Ticks + ".png";
                EnhancedChart.FileManager.SaveImage(EnhancedChart.GetChartBitmap());
                Lifespan.Core.Utilities.OpenInProgram(System.IO.Path.Combine(EnhancedChart.TempDirectory, EnhancedChart.FileManager.FileName + ".png"));
            }
            catch (Exception ex)
            {
                Lifespan.Core.Utilities.HandleException("Unable to Export Chart Image.", ex);
            }
        }

        /// <summary>
        /// Reruns the model with no change to it, so nothing is added to the undo history.
        /// </summary>
        private void MenuItemRefresh_Click(object sender, EventArgs e)
        {
            this.RunStandardModel();
        }

        /// <summary>
        /// Moves the history cursor back and works on a Clone() of the stored state, so later edits
        /// to CurrentModel leave the stored entry alone. Undo throws at the start of the list;
        /// ToggleUndoRedoButtons keeps this item disabled there.
        /// </summary>
        private void MenuItemUndo_Click(object sender, EventArgs e)
        {
            this.CurrentModel = this.UndoRedo.Undo().Clone();
            this.ToggleUndoRedoButtons();
            this.RunStandardModel();
        }

        /// <summary>
        /// Mirror of Undo. Redo throws at the end of the list, which ToggleUndoRedoButtons prevents
        /// by disabling the item.
        /// </summary>
        private void MenuItemRedo_Click(object sender, EventArgs e)
        {
            this.CurrentModel = this.UndoRedo.Redo().Clone();
            this.ToggleUndoRedoButtons();
            this.RunStandardModel();
        }

        /// <summary>
        /// Rebuilds the grid context menu each time it opens. The menu is cancelled when nothing is
        /// selected, when only header-row cells are selected, or when every selected cell is blank.
        /// Even then the items below are still rebuilt.
        /// </summary>
        private void GridContextMenu_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            if (this.GridContextMenu.SourceControl == null)
            {
                return;
            }
            DataGridView grid = (DataGridView)GridContextMenu.SourceControl;

            if (grid.SelectedCells.Count == 0)
            {
                e.Cancel = true;
            }

            this.GridContextMenu.Items.Clear();

            bool CancelMenu = true;
            // Row 0 is the frozen header row, so the menu is kept only when at least one selected
            // cell lies below it.
            foreach (DataGridViewCell cell in grid.SelectedCells)
            {
                if (cell.OwningRow.Index > 0) //not Header Row
                {
                    CancelMenu = false;
                }
            }
            if (CancelMenu)
            {
                e.Cancel = true;
            }

            bool NoData = true;
            foreach (DataGridViewCell cell in grid.SelectedCells)
            {
                if (!String.IsNullOrEmpty(cell.Value.ToString()))
                {
                    NoData = false;
                }
            }
            if (NoData)
            {
                e.Cancel = true; //hide menu strip if the selected cells are blank
            }

            // Grouping columns come first in the grid, one per grouping, so a column index below
            // the grouping count marks a category cell. For example, with two groupings, cells in
            // columns 0 and 1 can be drilled, and any cell in column 2 or later switches the menu
            // to Move Selected Works.
            bool Drillable = true;
            foreach (DataGridViewCell cell in grid.SelectedCells)
            {
                if (cell.ColumnIndex >= this.CurrentModel.ReportGroupings.Count)//cell is not a catagory column
                {
                    Drillable = false;
                    break;
                }
            }

            // When every selected cell is a category cell, the only item offered is Filter By
            // Selection.
            if (Drillable) //Drill Down Menu
            {
                ToolStripMenuItem filter = new ToolStripMenuItem("Filter By Selection");
                filter.Click += new EventHandler(FilterItem_Clicked);
                filter.Image = Lifespan.Properties.Resources.Filter;
                this.GridContextMenu.Items.Add(filter);
            }
            else //Move To Selected Work Menu
            {
                ToolStripMenuItem MoveToItem = new ToolStripMenuItem("Move Selected Works");
                MoveToItem.Click += new EventHandler(MoveWorksItem_Clicked);
                MoveToItem.ForeColor = Color.Blue;
                this.GridContextMenu.Items.Add(MoveToItem);
                this.GridContextMenu.Items.Add(new ToolStripSeparator());
                this.GridContextMenu.Items.Add(DrillDownItem);

                SurveyModuleItem SurveyModule = null;
                CustomGroupingCollection GroupingColl = this.CurrentModel.StandardReport.GetDefaultCustomGroupings();
                for (int i = 0; i < GroupingColl.Count; i++)
                {
                    // A report may hold only one artificial grouping, so no further artificial
                    // groupings are offered once one is present.
                    if (GroupingColl[i] is ArtificialGrouping && this.CurrentModel.ReportGroupings.ContainsArtificialGrouping()) //dont add another grouping to a report with a artificial grouping
                    {
                        continue;
                    }
                    if (this.CurrentModel.ReportGroupings.Contains(GroupingColl[i]))
                    {
                        continue;
                    }
                    // The dataset is compared by reference with the previous item's, and a
                    // separator is added whenever the next grouping belongs to a different
                    // dataset.
                    if (i > 0)
                    {
                        if (SurveyModule != GroupingColl[i].GroupingDataset)
                        {
                            this.GridContextMenu.Items.Add(new ToolStripSeparator());
                        }
                    }
                    SurveyModule = GroupingColl[i].GroupingDataset;

                    ToolStripMenuItem GroupingItem = new ToolStripMenuItem(GroupingColl[i].GroupingField.HumanFieldName);
                    GroupingItem.Tag = GroupingColl[i];
                    GroupingItem.Click += new EventHandler(GridContextMenuItem_Clicked);
                    this.GridContextMenu.Items.Add(GroupingItem);
                }
                this.GridContextMenu.Items.Add(new ToolStripSeparator());

                ToolStripMenuItem MoreMenuItem = new ToolStripMenuItem("More...");
                // The field lists are cleared and the module list is reloaded, so the submenu
                // starts from a fresh module choice each time the menu opens.
                this.CondensedGroupFieldItem2.Items.Clear();
                GroupFieldItem2.Items.Clear();
                this.CurrentModel.StandardReport.LoadGroupingDatasets(this.ModuleItem2);
                MoreMenuItem.DropDownItems.Add(this.ModuleItem2);
                MoreMenuItem.DropDownItems.Add(this.CondensedGroupFieldItem2);
                MoreMenuItem.DropDownItems.Add(this.GroupFieldItem2);
                this.GridContextMenu.Items.Add(MoreMenuItem);
            }
        }

        /// <summary>
        /// Drills down on the grouping stored in the clicked item's Tag. With Current Window
        /// selected, this model's filters are replaced by the selection's filters and the grouping
        /// is appended. Otherwise a new window is opened on a clone of the model with the grouping
        /// and filters passed in.
        /// </summary>
        private void GridContextMenuItem_Clicked(object sender, EventArgs e)
        {
            DataGridView grid = (DataGridView)GridContextMenu.SourceControl;
            CustomGrouping Grouping = (CustomGrouping)((ToolStripMenuItem)sender).Tag;

            if (DrillDownItem.SelectedIndex == 0) //open in current window
            {
                // The filters are built before the new grouping is added, so GetDrillDownFilters
                // reads only the grouping columns the grid actually shows.
                this.CurrentModel.ReportFilters = GetDrillDownFilters(grid);
                this.CurrentModel.ReportGroupings.Add((CustomGrouping)((ToolStripMenuItem)sender).Tag);
                this.RunStandardModel();
                this.UndoRedo.Add(this.CurrentModel.Clone());
                this.ToggleUndoRedoButtons();
                return;
            }
            CostModelling CMW = new CostModelling();
            CMW.LoadFormData(this.CurrentModel.Clone(), (CustomGrouping)((ToolStripMenuItem)sender).Tag, GetDrillDownFilters(grid));
            CMW.Show();
        }

        /// <summary>
        /// Restricts the report to the values of the selected category cells. For each cell, any
        /// existing filter on that column's grouping field is removed and a new one is added using
        /// the field's first comparison option and the cell's value. If two selected cells share a
        /// column, the filter added for the later cell replaces the earlier one, so only one value
        /// is kept.
        /// </summary>
        private void FilterItem_Clicked(object sender, EventArgs e)
        {
            DataGridView grid = (DataGridView)GridContextMenu.SourceControl;

            foreach (DataGridViewCell cell in grid.SelectedCells)
            {
                int existingindex = -1;
                for (int i = 0; i < this.CurrentModel.ReportFilters.Count; i++)
                {
                    if (this.CurrentModel.ReportFilters[i].FilterField.DatabaseFieldName == this.CurrentModel.ReportGroupings[cell.ColumnIndex].GroupingField.DatabaseFieldName)
                    {
                        existingindex = i;
                        break;
                    }
                }
                if (existingindex > -1)
                {
                    this.CurrentModel.ReportFilters.RemoveAt(existingindex);
                }
                this.CurrentModel.ReportFilters.Add(new ConventionalFilter(DataDictionary.And, this.CurrentModel.ReportGroupings[cell.ColumnIndex].GroupingDataset, this.CurrentModel.ReportGroupings[cell.ColumnIndex].GroupingField, this.CurrentModel.ReportGroupings[cell.ColumnIndex].GroupingField.ComparisonOptions[0], this.CurrentModel.ReportGroupings[cell.ColumnIndex].GroupingField.GetFieldValue(ConvertAdapter.ToString(cell.Value))));
            }

            this.RunStandardModel();
            this.UndoRedo.Add(this.CurrentModel.Clone());
            this.ToggleUndoRedoButtons();
        }

        /// <summary>
        /// Opens the command wizard to move works for the selected value cells. It passes the
        /// filters for their rows, the last grouping level (cast to ConventionalGrouping) and the
        /// span of years covered by the selected columns. On OK, the command is added and only the
        /// enhanced run is repeated.
        /// </summary>
        private void MoveWorksItem_Clicked(object sender, EventArgs e)
        {
            DataGridView grid = (DataGridView)GridContextMenu.SourceControl;

            CustomFilterCollection filters = GetDrillDownFilters(grid);
            ConventionalGrouping grouping = (ConventionalGrouping)this.CurrentModel.ReportGroupings[this.CurrentModel.ReportGroupings.Count - 1];

            // The bounds start inverted, with EndYear as the minimum and StartYear as the maximum,
            // so the first selected year narrows both. For example, cells under "2025..." and
            // "2027..." columns give 2025 to 2027. If only header-row cells are selected, the
            // bounds stay inverted.
            int MinYear = this.CurrentModel.EndYear;
            int MaxYear = this.CurrentModel.StartYear;
            int colyear;
            foreach (DataGridViewCell cell in grid.SelectedCells)
            {
                if (cell.OwningRow.Index != 0) //row is not the header row
                {
                    // The year comes from the first four characters of the column header, so every
                    // selected value column's header must begin with a four-digit year.
                    colyear = Convert.ToInt32(cell.OwningColumn.HeaderText.Substring(0, 4));
                    if (colyear < MinYear)
                    {
                        MinYear = colyear;
                    }
                    if (colyear > MaxYear)
                    {
                        MaxYear = colyear;
                    }
                }
            }

            CostModelling_CommandWizard CMCW = new CostModelling_CommandWizard();
            CMCW.LoadFormData(this.CurrentModel.Clone(), MinYear, MaxYear, filters, grouping, CurrentModel.ModellingCommands);
            CMCW.ShowDialog();
            if (CMCW.DialogResult == DialogResult.OK) //user clicked OK
            {
                this.CurrentModel.ModellingCommands.Add(CMCW.CurrentCommand);
                RunEnhancedModel();
                this.UndoRedo.Add(this.CurrentModel.Clone());
                this.ToggleUndoRedoButtons();
            }
        }

        /// <summary>
        /// Same field-list fill as ModuleItem_SelectedIndexChanged, for the context-menu combos.
        /// </summary>
        private void ModuleItem2_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (ModuleItem2.SelectedItem == null)
            {
                return;
            }
            SurveyModuleItem item = (SurveyModuleItem)ModuleItem2.SelectedItem;

            this.GroupFieldItem2.Items.Clear();
            foreach (FieldItem field in item.list)
            {
                if (!field.IsTextField)
                {
                    GroupFieldItem2.Items.Add(field);
                }
            }
            CondensedGroupFieldItem2.Items.Clear();
            foreach (FieldItem field in item.PreferredList)
            {
                if (!field.IsTextField)
                {
                    CondensedGroupFieldItem2.Items.Add(field);
                }
            }
        }

        /// <summary>
        /// Builds an ArtificialGrouping or a ConventionalGrouping depending on DataDictionary's
        /// check of the chosen module and field. The drill then follows DrillDownItem: in the
        /// current window the grouping is added first and the filters are built afterwards.
        /// </summary>
        private void GroupFieldItem2_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (GroupFieldItem2.SelectedItem == null)
            {
                return;
            }
            DataGridView grid = (DataGridView)GridContextMenu.SourceControl;
            DataGridViewRow ClickedRow = grid.SelectedCells[0].OwningRow;

            CustomGrouping Grouping;
            if (new DataDictionary().IsArtificialGroupingField(((SurveyModuleItem)ModuleItem2.SelectedItem).SurveyModule, ((FieldItem)GroupFieldItem2.SelectedItem).DatabaseFieldName))
            {
                Grouping = new ArtificialGrouping((SurveyModuleItem)ModuleItem2.SelectedItem, (FieldItem)GroupFieldItem2.SelectedItem);
            }
            else
            {
                Grouping = new ConventionalGrouping((SurveyModuleItem)ModuleItem2.SelectedItem, (FieldItem)GroupFieldItem2.SelectedItem);
            }

            // Because the new grouping is already in ReportGroupings here, GetDrillDownFilters
            // also reads the grid column at that grouping's index.
            if (DrillDownItem.SelectedIndex == 0) //open in current window
            {
                this.CurrentModel.ReportGroupings.Add(Grouping);
                this.CurrentModel.ReportFilters = GetDrillDownFilters(grid);
                this.RunStandardModel();
                this.UndoRedo.Add(this.CurrentModel.Clone());
                this.ToggleUndoRedoButtons();
                return;
            }
            // A new window receives a clone with the grouping and filters passed separately;
            // LoadFormData then appends the grouping to that clone.
            CostModelling CMW = new CostModelling();
            CMW.LoadFormData(this.CurrentModel.Clone(), Grouping, GetDrillDownFilters(grid));
            CMW.Show();
        }

        /// <summary>
        /// Same as GroupFieldItem2_SelectedIndexChanged, but the field comes from the preferred
        /// list.
        /// </summary>
        private void CondensedGroupFieldItem2_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (CondensedGroupFieldItem2.SelectedItem == null)
            {
                return;
            }
            DataGridView grid = (DataGridView)GridContextMenu.SourceControl;
            DataGridViewRow ClickedRow = grid.SelectedCells[0].OwningRow;

            CustomGrouping Grouping;
            if (new DataDictionary().IsArtificialGroupingField(((SurveyModuleItem)ModuleItem2.SelectedItem).SurveyModule, ((FieldItem)CondensedGroupFieldItem2.SelectedItem).DatabaseFieldName))
            {
                Grouping = new ArtificialGrouping((SurveyModuleItem)ModuleItem2.SelectedItem, (FieldItem)CondensedGroupFieldItem2.SelectedItem);
            }
            else
            {
                Grouping = new ConventionalGrouping((SurveyModuleItem)ModuleItem2.SelectedItem, (FieldItem)CondensedGroupFieldItem2.SelectedItem);
            }


            if (DrillDownItem.SelectedIndex == 0) //open in current window
            {
                this.CurrentModel.ReportGroupings.Add(Grouping);
                this.CurrentModel.ReportFilters = GetDrillDownFilters(grid);
                this.RunStandardModel();
                this.UndoRedo.Add(this.CurrentModel.Clone());
                this.ToggleUndoRedoButtons();
                return;
            }
            CostModelling CMW = new CostModelling();
            CMW.LoadFormData(this.CurrentModel.Clone(), Grouping, GetDrillDownFilters(grid));
            CMW.Show();
        }

        #endregion

        #region Menu Helpers

        /// <summary>
        /// Rebuilds the Grouping Levels menu: a Clear item, the report's default grouping options
        /// wired to GroupingItem_CheckedChanged, the More... submenu, and then a checked item for
        /// each current grouping whose database field is not among the predefined ones.
        /// Checked-change handling is suppressed throughout, so building the menu never reruns the
        /// model.
        /// </summary>
        private void LoadGroupingLevels()
        {
            this.IgnoreGroupingCheckedEvents = true;
            this.GroupingLevelsToolStripMenuItem.DropDownItems.Clear();

            ToolStripMenuItem clear_item = new ToolStripMenuItem("Clear Current Groupings", Lifespan.Properties.Resources.Delete, new EventHandler(ClearGroupingsItem_Clicked));
            this.GroupingLevelsToolStripMenuItem.DropDownItems.Add(clear_item);

            this.GroupingLevelsToolStripMenuItem.DropDownItems.Add(new ToolStripSeparator());

            foreach (ToolStripItem TSItem in this.CurrentModel.StandardReport.GetDefaultGroupingOptions(new EventHandler(GroupingItem_CheckedChanged)))
            {
                this.GroupingLevelsToolStripMenuItem.DropDownItems.Add(TSItem);
            }

            this.GroupingLevelsToolStripMenuItem.DropDownItems.Add(new ToolStripSeparator());
            ToolStripMenuItem MoreMenuItem = new ToolStripMenuItem("More...");
            this.CondensedGroupFieldItem.Items.Clear();
            GroupFieldItem.Items.Clear();
            this.CurrentModel.StandardReport.LoadGroupingDatasets(this.ModuleItem);
            MoreMenuItem.DropDownItems.Add(this.ModuleItem);
            MoreMenuItem.DropDownItems.Add(this.CondensedGroupFieldItem);
            MoreMenuItem.DropDownItems.Add(this.GroupFieldItem);
            this.GroupingLevelsToolStripMenuItem.DropDownItems.Add(MoreMenuItem);

            CustomGroupingCollection PredefinedGroupings = this.CurrentModel.StandardReport.GetDefaultCustomGroupings();
            foreach (CustomGrouping Grouping in this.CurrentModel.ReportGroupings)
            {
                bool IsPredefined = false;
                foreach (CustomGrouping PredefinedGrouping in PredefinedGroupings)
                {
                    // Predefined groupings are matched by DatabaseFieldName, so a grouping added
                    // through More... on a predefined field gets no separate item here.
                    if (PredefinedGrouping.GroupingField.DatabaseFieldName == Grouping.GroupingField.DatabaseFieldName)
                    {
                        IsPredefined = true;
                        break;
                    }
                }
                if (!IsPredefined)
                {
                    ToolStripMenuItem GroupingItem = new ToolStripMenuItem(Grouping.GroupingField.HumanFieldName);
                    GroupingItem.Tag = Grouping;
                    GroupingItem.CheckedChanged += new EventHandler(GroupingItem_CheckedChanged);
                    // The handler is attached before Checked is set, but
                    // IgnoreGroupingCheckedEvents is still true, so this does not remove or re-add
                    // the grouping.
                    GroupingItem.Checked = true;
                    GroupingItem.CheckOnClick = true;
                    this.GroupingLevelsToolStripMenuItem.DropDownItems.Add(GroupingItem);
                }
            }
            // Sets the check marks on the default options, which arrive from
            // GetDefaultGroupingOptions with whatever state they were built with.
            ToggleGroupingOptions();
            this.IgnoreGroupingCheckedEvents = false;
        }

        /// <summary>
        /// Enables Undo only when the cursor is past the first entry, and Redo only when entries
        /// follow it.
        /// </summary>
        private void ToggleUndoRedoButtons()
        {
            this.MenuItemUndo.Enabled = this.UndoRedo.HasUndo();
            this.MenuItemRedo.Enabled = this.UndoRedo.HasRedo();
        }

        /// <summary>
        /// Checks each menu item whose Tag grouping is in the report and unchecks the rest. Items
        /// with no Tag, such as Clear and More..., cast to null and end up unchecked. An artificial
        /// option is disabled when another artificial grouping is already in use; nothing here
        /// enables it again, since the menu is rebuilt on each opening.
        /// </summary>
        public void ToggleGroupingOptions()
        {
            for (int i = 0; i < this.GroupingLevelsToolStripMenuItem.DropDownItems.Count; i++)
            {
                if (this.GroupingLevelsToolStripMenuItem.DropDownItems[i] is ToolStripMenuItem)
                {
                    ToolStripMenuItem TSMI = (ToolStripMenuItem)this.GroupingLevelsToolStripMenuItem.DropDownItems[i];

                    if (this.CurrentModel.ReportGroupings.Contains((CustomGrouping)TSMI.Tag))
                    {
                        TSMI.Checked = true;
                    }
                    else
                    {
                        TSMI.Checked = false;
                    }
                    if (((CustomGrouping)TSMI.Tag) is ArtificialGrouping && !this.CurrentModel.ReportGroupings.Contains((CustomGrouping)TSMI.Tag) && this.CurrentModel.ReportGroupings.ContainsArtificialGrouping())
                    {
                        TSMI.Enabled = false;
                    }
                }
            }
        }

        /// <summary>
        /// Builds drill-down filters from the selected cells' rows. Starting from a clone of the
        /// current filters, it first removes filters on the grouping fields, then adds the grouping
        /// values of each selected row. Values are read from row.Cells[i] for grouping i, so the
        /// first grid columns must be the grouping columns in order. For example, with groupings
        /// Region and Block and selected rows North/A and North/B, the result holds Region {North}
        /// and Block {A, B}.
        /// </summary>
        private CustomFilterCollection GetDrillDownFilters(DataGridView ReportGridView)
        {
            //get current filters
            CustomFilterCollection DrillDownFilters = this.CurrentModel.ReportFilters.Clone();
            //remove grouping filters
            foreach (DataGridViewCell tempcell in ReportGridView.SelectedCells)
            {
                DataGridViewRow row = tempcell.OwningRow;
                if (tempcell.OwningRow.Index != 0)//row is not the header row
                {
                    // This pass repeats for every selected non-header cell. Each pass removes at
                    // most one filter per grouping field, namely the first one that matches.
                    for (int i = 0; i < this.CurrentModel.ReportGroupings.Count; i++) //remove filters for any fields used as groupings
                    {
                        int existingindex = -1;
                        for (int filterindex = 0; filterindex < DrillDownFilters.Count; filterindex++)
                        {
                            if (DrillDownFilters[filterindex].FilterField.DatabaseFieldName == this.CurrentModel.ReportGroupings[i].GroupingField.DatabaseFieldName)
                            {
                                existingindex = filterindex;
                                break;
                            }
                        }
                        if (existingindex > -1)
                        {
                            DrillDownFilters.RemoveAt(existingindex);
                        }
                    }
                }
            }
            //apply filters from selected cells
            foreach (DataGridViewCell tempcell in ReportGridView.SelectedCells)
            {
                DataGridViewRow row = tempcell.OwningRow;
                if (tempcell.OwningRow.Index != 0)//row is not the header row
                {
                    for (int i = 0; i < this.CurrentModel.ReportGroupings.Count; i++) //add a filter for any fields used as groupings
                    {
                        bool filteExists = false;
                        for (int filterindex = 0; filterindex < DrillDownFilters.Count; filterindex++)
                        {
                            if (DrillDownFilters[filterindex].FilterField.DatabaseFieldName == this.CurrentModel.ReportGroupings[i].GroupingField.DatabaseFieldName)
                            {
                                filteExists = true;
                                bool ValueExistsInFilter = false;
                                // The value is taken from the row's grouping column i, not from
                                // the selected cell, so a selected value cell still filters by its
                                // row's categories.
                                FieldValue fv = this.CurrentModel.ReportGroupings[i].GroupingField.GetFieldValue(ConvertAdapter.ToString(row.Cells[i].Value));
                                foreach (FieldValue cv in DrillDownFilters[filterindex].FilterValues)
                                {
                                    // Values are compared by DatabaseValue, so several selected
                                    // cells in the same row add each value only once.
                                    if (fv.DatabaseValue == cv.DatabaseValue)
                                    {
                                        ValueExistsInFilter = true;
                                        break;
                                    }
                                }
                                if (!ValueExistsInFilter)
                                {
                                    DrillDownFilters[filterindex].FilterValues.Add(fv);
                                }
                            }
                        }
                        if (!filteExists)
                        {
                            // A new filter uses the field's first comparison option and starts
                            // with this row's value. Later rows then add their values to it
                            // through the branch above.
                            DrillDownFilters.Add(new ConventionalFilter(DataDictionary.And, this.CurrentModel.ReportGroupings[i].GroupingDataset, this.CurrentModel.ReportGroupings[i].GroupingField, this.CurrentModel.ReportGroupings[i].GroupingField.ComparisonOptions[0], this.CurrentModel.ReportGroupings[i].GroupingField.GetFieldValue(ConvertAdapter.ToString(row.Cells[i].Value))));
                        }
                    }
                }
            }

            return DrillDownFilters;
        }

        /// <summary>
        /// Clicking a chart element scrolls both grids to that element's columns, found by the
        /// element name plus ":Investment" in the standard grid and ":Investment (Changed)" in the
        /// enhanced grid. Both charts use the same lookup, so the grid columns must use these
        /// names.
        /// </summary>
        private void StandardChart_Click(object sender, EventArgs e)
        {
            HitTestInfo data = this.StandardChart.HitTest();

            if (data.Object is Element)
            {
                Element el = data.Object as Element;
                this.StandardGridView.FirstDisplayedScrollingColumnIndex = this.StandardGridView.Columns[el.Name + ":Investment"].Index;
                this.EnhancedGridView.FirstDisplayedScrollingColumnIndex = this.EnhancedGridView.Columns[el.Name + ":Investment (Changed)"].Index;
            }
        }

        private void EnhancedChart_Click(object sender, EventArgs e)
        {
            HitTestInfo data = this.EnhancedChart.HitTest();

            if (data.Object is Element)
            {
                Element el = data.Object as Element;
                this.StandardGridView.FirstDisplayedScrollingColumnIndex = this.StandardGridView.Columns[el.Name + ":Investment"].Index;
                this.EnhancedGridView.FirstDisplayedScrollingColumnIndex = this.EnhancedGridView.Columns[el.Name + ":Investment (Changed)"].Index;
            }
        }

        /// <summary>
        /// Receives a filter chosen in the filter manager, switching to the UI thread through
        /// Invoke if needed. It replaces both the custom filters and the asset exclusions, reruns
        /// the model and records the state for undo.
        /// </summary>
        public void LoadFilter(Lifespan.Transfer_Objects.CustomFilterDesign cfd, Lifespan.Transfer_Objects.CustomFilterContainer cfc)
        {
            if (this.InvokeRequired)
            {
                LoadFilterCall lfc = LoadFilter;
                this.Invoke(lfc, new object[] { cfd, cfc });
            }
            else
            {
                this.CurrentModel.ReportFilters = cfc.CustomFilters;
                this.CurrentModel.Exclusions = cfc.AssetFilters;
                this.RunStandardModel();
                this.UndoRedo.Add(this.CurrentModel.Clone());
                this.ToggleUndoRedoButtons();
            }
        }

        #endregion

        #region Calls

        /// <summary>
        /// Delegate types used with Control.Invoke, so the completion and filter callbacks can
        /// re-enter themselves on the UI thread.
        /// </summary>
        private delegate void StandardModelCompleteCall();
        private delegate void EnhancedModelCompleteCall();
        private delegate void ApplyModelCompleteCall();
        private delegate void LoadFilterCall(Lifespan.Transfer_Objects.CustomFilterDesign cfd, Lifespan.Transfer_Objects.CustomFilterContainer cfc);
        #endregion

        #region MoveWorksUndoRedo

        /// <summary>
        /// Linear state history with a cursor. CurrentIndex is -1 when the list is empty and
        /// otherwise points at the current state. Adding a state after undoing drops every state
        /// after the cursor. For example, with A, B, C at index 2, two undos move to index 0, and
        /// adding D leaves A, D at index 1.
        /// </summary>
        private class ReportUndoRedo : IList<CostModel>
        {
            private List<CostModel> InnerList = new List<CostModel>();
            public int CurrentIndex = -1;

            /// <summary>
            /// Undo needs an earlier entry, so the cursor must be at 1 or higher.
            /// </summary>
            public bool HasUndo()
            {
                return (this.Count > 0 && this.CurrentIndex > 0);
            }

            /// <summary>
            /// Redo needs a later entry. A single-entry list never has one, because the cursor sits
            /// on that entry.
            /// </summary>
            public bool HasRedo()
            {
                return (this.Count > 1 && this.CurrentIndex < this.Count - 1);
            }

            /// <summary>
            /// Moves the cursor back one entry and returns the state there. It throws at the start
            /// of the list instead of returning nothing.
            /// </summary>
            public CostModel Undo()
            {
                if (this.Count == 0)
                {
                    throw new System.Exception("State list is empty.");
                }
                if (this.CurrentIndex < 1)
                {
                    throw new System.Exception("Cannot undo any further, already at beginning of list.");
                }
                this.CurrentIndex--;
                return this[this.CurrentIndex];
            }

            /// <summary>
            /// Moves the cursor forward one entry and returns the state there. It throws when the
            /// cursor is already on the last entry.
            /// </summary>
            public CostModel Redo()
            {
                if (this.Count == 0)
                {
                    throw new System.Exception("State list is empty.");
                }
                if (this.CurrentIndex == this.Count - 1)
                {
                    throw new System.Exception("Cannot redo any further, already at end of list.");
                }
                this.CurrentIndex++;
                return this[this.CurrentIndex];
            }

            public int IndexOf(CostModel item)
            {
                return InnerList.IndexOf(item);
            }

            public void Insert(int index, CostModel item)
            {
                InnerList.Insert(index, item);
            }

            public void RemoveAt(int index)
            {
                InnerList.RemoveAt(index);
            }

            public CostModel this[int index]
            {
                get
                {
                    return InnerList[index];
                }
                set
                {
                    InnerList[index] = value;
                }
            }

            /// <summary>
            /// Cuts off the redo tail one entry at a time from the end until the cursor's entry is
            /// last, then appends the new state and moves the cursor onto it. On an empty list the
            /// cursor goes from -1 to 0.
            /// </summary>
            public void Add(CostModel item)
            {
                if (this.CurrentIndex < this.Count - 1) //not in an end of the story state, got to remove all redos from the State List
                {
                    while (this.Count - 1 > this.CurrentIndex)
                    {
                        InnerList.RemoveAt(this.Count - 1);
                    }
                }
                InnerList.Add(item);
                this.CurrentIndex = this.Count - 1;
            }

            public void Clear()
            {
                InnerList.Clear();
            }

            public bool Contains(CostModel item)
            {
                return InnerList.Contains(item);
            }

            public void CopyTo(CostModel[] array, int arrayIndex)
            {
                InnerList.CopyTo(array, arrayIndex);
            }

            /// <summary>
            /// Count of stored states, including any entries after the cursor that can still be
            /// redone.
            /// </summary>
            public int Count
            {
                get { return InnerList.Count; }
            }

            public bool IsReadOnly
            {
                get { return false; }
            }

            public bool Remove(CostModel item)
            {
                return InnerList.Remove(item);
            }

            public IEnumerator<CostModel> GetEnumerator()
            {
                return InnerList.GetEnumerator();
            }

            System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
            {
                return GetEnumerator();
            }
        }
        #endregion
    }
}
