namespace Lifespan
{
    partial class CostModelling
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CostModelling));
            this.menuStrip1 = new System.Windows.Forms.MenuStrip();
            this.fileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemEdit = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemSave = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemClear = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemModelManager = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemApplyToRealData = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.MenuItemImportDesignFile = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemExportDesignFile = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.MenuItemHelp = new System.Windows.Forms.ToolStripMenuItem();
            this.filterToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemUsePropertyAssetsFilter = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemSendFilterToPropertyAssets = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator7 = new System.Windows.Forms.ToolStripSeparator();
            this.MenuItemManageFilters = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemClearCurrentFilter = new System.Windows.Forms.ToolStripMenuItem();
            this.GroupingLevelsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.CommandsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItemExport = new System.Windows.Forms.ToolStripMenuItem();
            this.StandardBreakdownToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.EnhancedBreakdownToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.StandardChartToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.EnhancedChartToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemRefresh = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemUndo = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItemRedo = new System.Windows.Forms.ToolStripMenuItem();
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.splitContainer2 = new System.Windows.Forms.SplitContainer();
            this.StandardChart = new dotnetCHARTING.WinForms.Chart();
            this.StandardGridView = new System.Windows.Forms.DataGridView();
            this.GridContextMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.splitContainer3 = new System.Windows.Forms.SplitContainer();
            this.EnhancedChart = new dotnetCHARTING.WinForms.Chart();
            this.EnhancedGridView = new System.Windows.Forms.DataGridView();
            this.menuStrip1.SuspendLayout();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.splitContainer2.Panel1.SuspendLayout();
            this.splitContainer2.Panel2.SuspendLayout();
            this.splitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.StandardChart)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.StandardGridView)).BeginInit();
            this.splitContainer3.Panel1.SuspendLayout();
            this.splitContainer3.Panel2.SuspendLayout();
            this.splitContainer3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.EnhancedChart)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.EnhancedGridView)).BeginInit();
            this.SuspendLayout();
            // 
            // menuStrip1
            // 
            this.menuStrip1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption;
            this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.fileToolStripMenuItem,
            this.filterToolStripMenuItem,
            this.GroupingLevelsToolStripMenuItem,
            this.CommandsToolStripMenuItem,
            this.toolStripMenuItemExport,
            this.MenuItemRefresh,
            this.MenuItemUndo,
            this.MenuItemRedo});
            this.menuStrip1.Location = new System.Drawing.Point(0, 0);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.Size = new System.Drawing.Size(1143, 24);
            this.menuStrip1.TabIndex = 0;
            this.menuStrip1.Text = "menuStrip1";
            // 
            // fileToolStripMenuItem
            // 
            this.fileToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.MenuItemEdit,
            this.MenuItemSave,
            this.MenuItemClear,
            this.MenuItemModelManager,
            this.MenuItemApplyToRealData,
            this.toolStripSeparator2,
            this.MenuItemImportDesignFile,
            this.MenuItemExportDesignFile,
            this.toolStripSeparator1,
            this.MenuItemHelp});
            this.fileToolStripMenuItem.Name = "fileToolStripMenuItem";
            this.fileToolStripMenuItem.Size = new System.Drawing.Size(37, 20);
            this.fileToolStripMenuItem.Text = "File";
            this.fileToolStripMenuItem.DropDownOpening += new System.EventHandler(this.fileToolStripMenuItem_DropDownOpening);
            // 
            // MenuItemEdit
            // 
            this.MenuItemEdit.Image = Lifespan.Properties.Resources.Edit;
            this.MenuItemEdit.ImageTransparentColor = System.Drawing.Color.White;
            this.MenuItemEdit.Name = "MenuItemEdit";
            this.MenuItemEdit.Size = new System.Drawing.Size(208, 22);
            this.MenuItemEdit.Text = "Model Wizard";
            this.MenuItemEdit.Click += new System.EventHandler(this.MenuItemEdit_Click);
            // 
            // MenuItemSave
            // 
            this.MenuItemSave.Image = Lifespan.Properties.Resources.save1;
            this.MenuItemSave.ImageTransparentColor = System.Drawing.Color.White;
            this.MenuItemSave.Name = "MenuItemSave";
            this.MenuItemSave.Size = new System.Drawing.Size(208, 22);
            this.MenuItemSave.Text = "Save Model";
            this.MenuItemSave.Click += new System.EventHandler(this.MenuItemSave_Click);
            // 
            // MenuItemClear
            // 
            this.MenuItemClear.Image = Lifespan.Properties.Resources.Delete;
            this.MenuItemClear.ImageTransparentColor = System.Drawing.Color.White;
            this.MenuItemClear.Name = "MenuItemClear";
            this.MenuItemClear.Size = new System.Drawing.Size(208, 22);
            this.MenuItemClear.Text = "Clear Current Model";
            this.MenuItemClear.Click += new System.EventHandler(this.MenuItemClear_Click);
            // 
            // MenuItemModelManager
            // 
            this.MenuItemModelManager.Name = "MenuItemModelManager";
            this.MenuItemModelManager.Size = new System.Drawing.Size(208, 22);
            this.MenuItemModelManager.Text = "Model Manager";
            this.MenuItemModelManager.Click += new System.EventHandler(this.MenuItemModelManager_Click);
            // 
            // MenuItemApplyToRealData
            // 
            this.MenuItemApplyToRealData.ForeColor = System.Drawing.Color.Red;
            this.MenuItemApplyToRealData.Image = Lifespan.Properties.Resources.Error1;
            this.MenuItemApplyToRealData.ImageTransparentColor = System.Drawing.Color.White;
            this.MenuItemApplyToRealData.Name = "MenuItemApplyToRealData";
            this.MenuItemApplyToRealData.Size = new System.Drawing.Size(208, 22);
            this.MenuItemApplyToRealData.Text = "Apply Model to Real Data";
            this.MenuItemApplyToRealData.Click += new System.EventHandler(this.MenuItemApplyToRealData_Click);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(205, 6);
            // 
            // MenuItemImportDesignFile
            // 
            this.MenuItemImportDesignFile.Name = "MenuItemImportDesignFile";
            this.MenuItemImportDesignFile.Size = new System.Drawing.Size(208, 22);
            this.MenuItemImportDesignFile.Text = "Import from Design File";
            this.MenuItemImportDesignFile.Click += new System.EventHandler(this.MenuItemImportDesignFile_Click);
            // 
            // MenuItemExportDesignFile
            // 
            this.MenuItemExportDesignFile.Name = "MenuItemExportDesignFile";
            this.MenuItemExportDesignFile.Size = new System.Drawing.Size(208, 22);
            this.MenuItemExportDesignFile.Text = "Export to Design File";
            this.MenuItemExportDesignFile.Click += new System.EventHandler(this.MenuItemExportDesignFile_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(205, 6);
            // 
            // MenuItemHelp
            // 
            this.MenuItemHelp.Image = Lifespan.Properties.Resources.Help2;
            this.MenuItemHelp.ImageTransparentColor = System.Drawing.Color.White;
            this.MenuItemHelp.Name = "MenuItemHelp";
            this.MenuItemHelp.Size = new System.Drawing.Size(208, 22);
            this.MenuItemHelp.Text = "Help";
            this.MenuItemHelp.Click += new System.EventHandler(this.MenuItemHelp_Click);
            // 
            // filterToolStripMenuItem
            // 
            this.filterToolStripMenuItem.CheckOnClick = true;
            this.filterToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.MenuItemUsePropertyAssetsFilter,
            this.MenuItemSendFilterToPropertyAssets,
            this.toolStripSeparator7,
            this.MenuItemManageFilters,
            this.MenuItemClearCurrentFilter});
            this.filterToolStripMenuItem.Name = "filterToolStripMenuItem";
            this.filterToolStripMenuItem.Size = new System.Drawing.Size(45, 20);
            this.filterToolStripMenuItem.Text = "Filter";
            // 
            // MenuItemUsePropertyAssetsFilter
            // 
            this.MenuItemUsePropertyAssetsFilter.Name = "MenuItemUsePropertyAssetsFilter";
            this.MenuItemUsePropertyAssetsFilter.Size = new System.Drawing.Size(249, 22);
            this.MenuItemUsePropertyAssetsFilter.Text = "Use Current Property Assets Filter";
            this.MenuItemUsePropertyAssetsFilter.Click += new System.EventHandler(this.MenuItemUsePropertyAssetsFilter_Click);
            // 
            // MenuItemSendFilterToPropertyAssets
            // 
            this.MenuItemSendFilterToPropertyAssets.Name = "MenuItemSendFilterToPropertyAssets";
            this.MenuItemSendFilterToPropertyAssets.Size = new System.Drawing.Size(249, 22);
            this.MenuItemSendFilterToPropertyAssets.Text = "Send Filter to Property Assets";
            this.MenuItemSendFilterToPropertyAssets.Click += new System.EventHandler(this.MenuItemSendFilterToPropertyAssets_Click);
            // 
            // toolStripSeparator7
            // 
            this.toolStripSeparator7.Name = "toolStripSeparator7";
            this.toolStripSeparator7.Size = new System.Drawing.Size(246, 6);
            // 
            // MenuItemManageFilters
            // 
            this.MenuItemManageFilters.Image = Lifespan.Properties.Resources.Filter;
            this.MenuItemManageFilters.ImageTransparentColor = System.Drawing.Color.White;
            this.MenuItemManageFilters.Name = "MenuItemManageFilters";
            this.MenuItemManageFilters.Size = new System.Drawing.Size(249, 22);
            this.MenuItemManageFilters.Text = "Manage Custom Filters";
            this.MenuItemManageFilters.Click += new System.EventHandler(this.MenuItemManageFilters_Click);
            // 
            // MenuItemClearCurrentFilter
            // 
            this.MenuItemClearCurrentFilter.Image = Lifespan.Properties.Resources.Delete;
            this.MenuItemClearCurrentFilter.Name = "MenuItemClearCurrentFilter";
            this.MenuItemClearCurrentFilter.Size = new System.Drawing.Size(249, 22);
            this.MenuItemClearCurrentFilter.Text = "Clear Current Filters";
            this.MenuItemClearCurrentFilter.Click += new System.EventHandler(this.MenuItemClearCurrentFilter_Click);
            // 
            // GroupingLevelsToolStripMenuItem
            // 
            this.GroupingLevelsToolStripMenuItem.Name = "GroupingLevelsToolStripMenuItem";
            this.GroupingLevelsToolStripMenuItem.Size = new System.Drawing.Size(104, 20);
            this.GroupingLevelsToolStripMenuItem.Text = "Grouping Levels";
            this.GroupingLevelsToolStripMenuItem.DropDownOpening += new System.EventHandler(this.GroupingLevelsToolStripMenuItem_DropDownOpening);
            // 
            // CommandsToolStripMenuItem
            // 
            this.CommandsToolStripMenuItem.Name = "CommandsToolStripMenuItem";
            this.CommandsToolStripMenuItem.Size = new System.Drawing.Size(81, 20);
            this.CommandsToolStripMenuItem.Text = "Commands";
            this.CommandsToolStripMenuItem.DropDownOpening += new System.EventHandler(this.CommandsToolStripMenuItem_DropDownOpening);
            // 
            // toolStripMenuItemExport
            // 
            this.toolStripMenuItemExport.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.StandardBreakdownToolStripMenuItem,
            this.EnhancedBreakdownToolStripMenuItem,
            this.toolStripSeparator3,
            this.StandardChartToolStripMenuItem,
            this.EnhancedChartToolStripMenuItem});
            this.toolStripMenuItemExport.Name = "toolStripMenuItemExport";
            this.toolStripMenuItemExport.Size = new System.Drawing.Size(52, 20);
            this.toolStripMenuItemExport.Text = "Export";
            this.toolStripMenuItemExport.DropDownOpening += new System.EventHandler(this.toolStripMenuItemExport_DropDownOpening);
            // 
            // StandardBreakdownToolStripMenuItem
            // 
            this.StandardBreakdownToolStripMenuItem.Image = Lifespan.Properties.Resources.excel1;
            this.StandardBreakdownToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black;
            this.StandardBreakdownToolStripMenuItem.Name = "StandardBreakdownToolStripMenuItem";
            this.StandardBreakdownToolStripMenuItem.Size = new System.Drawing.Size(188, 22);
            this.StandardBreakdownToolStripMenuItem.Text = "Standard Breakdown";
            this.StandardBreakdownToolStripMenuItem.Click += new System.EventHandler(this.StandardBreakdownToolStripMenuItem_Click);
            // 
            // EnhancedBreakdownToolStripMenuItem
            // 
            this.EnhancedBreakdownToolStripMenuItem.Image = Lifespan.Properties.Resources.excel1;
            this.EnhancedBreakdownToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black;
            this.EnhancedBreakdownToolStripMenuItem.Name = "EnhancedBreakdownToolStripMenuItem";
            this.EnhancedBreakdownToolStripMenuItem.Size = new System.Drawing.Size(188, 22);
            this.EnhancedBreakdownToolStripMenuItem.Text = "Enhanced Breakdown";
            this.EnhancedBreakdownToolStripMenuItem.Click += new System.EventHandler(this.EnhancedBreakdownToolStripMenuItem_Click);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(185, 6);
            // 
            // StandardChartToolStripMenuItem
            // 
            this.StandardChartToolStripMenuItem.Image = Lifespan.Properties.Resources.graph1;
            this.StandardChartToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White;
            this.StandardChartToolStripMenuItem.Name = "StandardChartToolStripMenuItem";
            this.StandardChartToolStripMenuItem.Size = new System.Drawing.Size(188, 22);
            this.StandardChartToolStripMenuItem.Text = "Standard Chart";
            this.StandardChartToolStripMenuItem.Click += new System.EventHandler(this.StandardChartToolStripMenuItem_Click);
            // 
            // EnhancedChartToolStripMenuItem
            // 
            this.EnhancedChartToolStripMenuItem.Image = Lifespan.Properties.Resources.graph1;
            this.EnhancedChartToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White;
            this.EnhancedChartToolStripMenuItem.Name = "EnhancedChartToolStripMenuItem";
            this.EnhancedChartToolStripMenuItem.Size = new System.Drawing.Size(188, 22);
            this.EnhancedChartToolStripMenuItem.Text = "Enhanced Chart";
            this.EnhancedChartToolStripMenuItem.Click += new System.EventHandler(this.EnhancedChartToolStripMenuItem_Click);
            // 
            // MenuItemRefresh
            // 
            this.MenuItemRefresh.Name = "MenuItemRefresh";
            this.MenuItemRefresh.Size = new System.Drawing.Size(58, 20);
            this.MenuItemRefresh.Text = "Refresh";
            this.MenuItemRefresh.Click += new System.EventHandler(this.MenuItemRefresh_Click);
            // 
            // MenuItemUndo
            // 
            this.MenuItemUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.MenuItemUndo.Image = Lifespan.Properties.Resources.undo;
            this.MenuItemUndo.ImageTransparentColor = System.Drawing.Color.White;
            this.MenuItemUndo.Name = "MenuItemUndo";
            this.MenuItemUndo.Size = new System.Drawing.Size(28, 20);
            this.MenuItemUndo.Text = " ";
            this.MenuItemUndo.Click += new System.EventHandler(this.MenuItemUndo_Click);
            // 
            // MenuItemRedo
            // 
            this.MenuItemRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.MenuItemRedo.Image = Lifespan.Properties.Resources.redo;
            this.MenuItemRedo.ImageTransparentColor = System.Drawing.Color.White;
            this.MenuItemRedo.Name = "MenuItemRedo";
            this.MenuItemRedo.Size = new System.Drawing.Size(28, 20);
            this.MenuItemRedo.Click += new System.EventHandler(this.MenuItemRedo_Click);
            // 
            // splitContainer1
            // 
            this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer1.Location = new System.Drawing.Point(0, 24);
            this.splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.Controls.Add(this.splitContainer2);
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.Controls.Add(this.splitContainer3);
            this.splitContainer1.Size = new System.Drawing.Size(1143, 552);
            this.splitContainer1.SplitterDistance = 570;
            this.splitContainer1.TabIndex = 1;
            // 
            // splitContainer2
            // 
            this.splitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.splitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer2.Location = new System.Drawing.Point(0, 0);
            this.splitContainer2.Name = "splitContainer2";
            this.splitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // splitContainer2.Panel1
            // 
            this.splitContainer2.Panel1.Controls.Add(this.StandardChart);
            // 
            // splitContainer2.Panel2
            // 
            this.splitContainer2.Panel2.Controls.Add(this.StandardGridView);
            this.splitContainer2.Size = new System.Drawing.Size(570, 552);
            this.splitContainer2.SplitterDistance = 299;
            this.splitContainer2.TabIndex = 0;
            // 
            // StandardChart
            // 
            this.StandardChart.Application = "YOUR-DOTNETCHARTING-LICENSE-KEY";
            this.StandardChart.ApplicationDNC = "YOUR-DOTNETCHARTING-LICENSE-KEY";
            this.StandardChart.AutoScroll = true;
            this.StandardChart.AutoSize = true;
            this.StandardChart.Background.Color = System.Drawing.Color.White;
            this.StandardChart.ChartArea.Background.Color = System.Drawing.Color.FromArgb(((int)(((byte)(232)))), ((int)(((byte)(235)))), ((int)(((byte)(238)))));
            this.StandardChart.ChartArea.CornerTopLeft = dotnetCHARTING.WinForms.BoxCorner.Square;
            this.StandardChart.ChartArea.DefaultElement.DefaultSubValue.Line.Color = System.Drawing.Color.FromArgb(((int)(((byte)(93)))), ((int)(((byte)(28)))), ((int)(((byte)(59)))));
            this.StandardChart.ChartArea.DefaultElement.LegendEntry.DividerLine.Color = System.Drawing.Color.Empty;
            this.StandardChart.ChartArea.DefaultElement.SmartLabel.AbsolutePosition = new System.Drawing.Point(0, 0);
            this.StandardChart.ChartArea.DefaultElement.SmartLabel.Color = System.Drawing.Color.Empty;
            this.StandardChart.ChartArea.InteriorLine.Color = System.Drawing.Color.LightGray;
            this.StandardChart.ChartArea.Label.Font = new System.Drawing.Font("Tahoma", 8F);
            this.StandardChart.ChartArea.LegendBox.Background.Color = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(219)))));
            this.StandardChart.ChartArea.LegendBox.CornerBottomRight = dotnetCHARTING.WinForms.BoxCorner.Cut;
            this.StandardChart.ChartArea.LegendBox.DefaultEntry.DividerLine.Color = System.Drawing.Color.Empty;
            this.StandardChart.ChartArea.LegendBox.HeaderEntry.DividerLine.Color = System.Drawing.Color.Gray;
            this.StandardChart.ChartArea.LegendBox.HeaderEntry.Name = "Name";
            this.StandardChart.ChartArea.LegendBox.HeaderEntry.SortOrder = -1;
            this.StandardChart.ChartArea.LegendBox.HeaderEntry.Value = "Value";
            this.StandardChart.ChartArea.LegendBox.HeaderEntry.Visible = false;
            this.StandardChart.ChartArea.LegendBox.InteriorLine.Color = System.Drawing.Color.FromArgb(((int)(((byte)(70)))), ((int)(((byte)(128)))), ((int)(((byte)(128)))), ((int)(((byte)(128)))));
            this.StandardChart.ChartArea.LegendBox.Line.Color = System.Drawing.Color.Gray;
            this.StandardChart.ChartArea.LegendBox.Padding = 4;
            this.StandardChart.ChartArea.LegendBox.Position = dotnetCHARTING.WinForms.LegendBoxPosition.Top;
            this.StandardChart.ChartArea.LegendBox.Visible = true;
            this.StandardChart.ChartArea.Line.Color = System.Drawing.Color.Gray;
            this.StandardChart.ChartArea.StartDateOfYear = new System.DateTime(((long)(0)));
            this.StandardChart.ChartArea.TitleBox.Background.Color = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(219)))));
            this.StandardChart.ChartArea.TitleBox.InteriorLine.Color = System.Drawing.Color.FromArgb(((int)(((byte)(70)))), ((int)(((byte)(128)))), ((int)(((byte)(128)))), ((int)(((byte)(128)))));
            this.StandardChart.ChartArea.TitleBox.Label.Color = System.Drawing.Color.FromArgb(((int)(((byte)(97)))), ((int)(((byte)(45)))), ((int)(((byte)(38)))));
            this.StandardChart.ChartArea.TitleBox.Label.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Bold);
            this.StandardChart.ChartArea.TitleBox.Line.Color = System.Drawing.Color.Gray;
            this.StandardChart.ChartArea.TitleBox.Visible = true;
            this.StandardChart.ChartArea.XAxis.DefaultTick.GridLine.Color = System.Drawing.Color.LightGray;
            this.StandardChart.ChartArea.XAxis.DefaultTick.Line.Length = 3;
            this.StandardChart.ChartArea.XAxis.GaugeLabelMode = dotnetCHARTING.WinForms.GaugeLabelMode.Default;
            this.StandardChart.ChartArea.XAxis.GaugeNeedleType = dotnetCHARTING.WinForms.GaugeNeedleType.One;
            this.StandardChart.ChartArea.XAxis.MinorTimeIntervalAdvanced.Start = new System.DateTime(((long)(0)));
            this.StandardChart.ChartArea.XAxis.ScaleBreakLine.Color = System.Drawing.Color.Gray;
            this.StandardChart.ChartArea.XAxis.TimeIntervalAdvanced.Start = new System.DateTime(((long)(0)));
            this.StandardChart.ChartArea.XAxis.ZeroTick.GridLine.Color = System.Drawing.Color.Red;
            this.StandardChart.ChartArea.XAxis.ZeroTick.Line.Length = 3;
            this.StandardChart.ChartArea.YAxis.DefaultTick.GridLine.Color = System.Drawing.Color.LightGray;
            this.StandardChart.ChartArea.YAxis.DefaultTick.Line.Length = 3;
            this.StandardChart.ChartArea.YAxis.GaugeLabelMode = dotnetCHARTING.WinForms.GaugeLabelMode.Default;
            this.StandardChart.ChartArea.YAxis.GaugeNeedleType = dotnetCHARTING.WinForms.GaugeNeedleType.One;
            this.StandardChart.ChartArea.YAxis.ScaleBreakLine.Color = System.Drawing.Color.Gray;
            this.StandardChart.ChartArea.YAxis.TimeIntervalAdvanced.Start = new System.DateTime(((long)(0)));
            this.StandardChart.ChartArea.YAxis.ZeroTick.GridLine.Color = System.Drawing.Color.Red;
            this.StandardChart.ChartArea.YAxis.ZeroTick.Line.Length = 3;
            this.StandardChart.DataGrid = null;
            this.StandardChart.DefaultElement.LegendEntry.DividerLine.Color = System.Drawing.Color.Empty;
            this.StandardChart.Dock = System.Windows.Forms.DockStyle.Fill;
            this.StandardChart.Location = new System.Drawing.Point(0, 0);
            this.StandardChart.Name = "StandardChart";
            this.StandardChart.NoDataLabel.Text = "No Data";
            this.StandardChart.Size = new System.Drawing.Size(566, 295);
            this.StandardChart.StartDateOfYear = new System.DateTime(((long)(0)));
            this.StandardChart.TabIndex = 4;
            this.StandardChart.TempDirectory = System.IO.Path.GetTempPath();
            this.StandardChart.Click += new System.EventHandler(this.StandardChart_Click);
            // 
            // StandardGridView
            // 
            this.StandardGridView.AllowUserToAddRows = false;
            this.StandardGridView.AllowUserToDeleteRows = false;
            this.StandardGridView.BackgroundColor = System.Drawing.SystemColors.ControlDarkDark;
            this.StandardGridView.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(0)))), ((int)(((byte)(192)))));
            dataGridViewCellStyle1.Padding = new System.Windows.Forms.Padding(2);
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.StandardGridView.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.StandardGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.StandardGridView.ContextMenuStrip = this.GridContextMenu;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.StandardGridView.DefaultCellStyle = dataGridViewCellStyle2;
            this.StandardGridView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.StandardGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically;
            this.StandardGridView.Location = new System.Drawing.Point(0, 0);
            this.StandardGridView.Name = "StandardGridView";
            this.StandardGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect;
            this.StandardGridView.Size = new System.Drawing.Size(566, 245);
            this.StandardGridView.TabIndex = 5;
            this.StandardGridView.VirtualMode = true;
            this.StandardGridView.CellValueNeeded += new System.Windows.Forms.DataGridViewCellValueEventHandler(this.StandardGridView_CellValueNeeded);
            // 
            // GridContextMenu
            // 
            this.GridContextMenu.Name = "GridContextMenu";
            this.GridContextMenu.Size = new System.Drawing.Size(61, 4);
            this.GridContextMenu.Opening += new System.ComponentModel.CancelEventHandler(this.GridContextMenu_Opening);
            // 
            // splitContainer3
            // 
            this.splitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.splitContainer3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer3.Location = new System.Drawing.Point(0, 0);
            this.splitContainer3.Name = "splitContainer3";
            this.splitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // splitContainer3.Panel1
            // 
            this.splitContainer3.Panel1.Controls.Add(this.EnhancedChart);
            // 
            // splitContainer3.Panel2
            // 
            this.splitContainer3.Panel2.Controls.Add(this.EnhancedGridView);
            this.splitContainer3.Size = new System.Drawing.Size(569, 552);
            this.splitContainer3.SplitterDistance = 299;
            this.splitContainer3.TabIndex = 0;
            // 
            // EnhancedChart
            // 
            this.EnhancedChart.Application = "YOUR-DOTNETCHARTING-LICENSE-KEY";
            this.EnhancedChart.ApplicationDNC = "YOUR-DOTNETCHARTING-LICENSE-KEY";
            this.EnhancedChart.AutoScroll = true;
            this.EnhancedChart.AutoSize = true;
            this.EnhancedChart.Background.Color = System.Drawing.Color.White;
            this.EnhancedChart.ChartArea.Background.Color = System.Drawing.Color.FromArgb(((int)(((byte)(232)))), ((int)(((byte)(235)))), ((int)(((byte)(238)))));
            this.EnhancedChart.ChartArea.CornerTopLeft = dotnetCHARTING.WinForms.BoxCorner.Square;
            this.EnhancedChart.ChartArea.DefaultElement.DefaultSubValue.Line.Color = System.Drawing.Color.FromArgb(((int)(((byte)(93)))), ((int)(((byte)(28)))), ((int)(((byte)(59)))));
            this.EnhancedChart.ChartArea.DefaultElement.LegendEntry.DividerLine.Color = System.Drawing.Color.Empty;
            this.EnhancedChart.ChartArea.DefaultElement.SmartLabel.AbsolutePosition = new System.Drawing.Point(0, 0);
            this.EnhancedChart.ChartArea.DefaultElement.SmartLabel.Color = System.Drawing.Color.Empty;
            this.EnhancedChart.ChartArea.InteriorLine.Color = System.Drawing.Color.LightGray;
            this.EnhancedChart.ChartArea.Label.Font = new System.Drawing.Font("Tahoma", 8F);
            this.EnhancedChart.ChartArea.LegendBox.Background.Color = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(219)))));
            this.EnhancedChart.ChartArea.LegendBox.CornerBottomRight = dotnetCHARTING.WinForms.BoxCorner.Cut;
            this.EnhancedChart.ChartArea.LegendBox.DefaultEntry.DividerLine.Color = System.Drawing.Color.Empty;
            this.EnhancedChart.ChartArea.LegendBox.HeaderEntry.DividerLine.Color = System.Drawing.Color.Gray;
            this.EnhancedChart.ChartArea.LegendBox.HeaderEntry.Name = "Name";
            this.EnhancedChart.ChartArea.LegendBox.HeaderEntry.SortOrder = -1;
            this.EnhancedChart.ChartArea.LegendBox.HeaderEntry.Value = "Value";
            this.EnhancedChart.ChartArea.LegendBox.HeaderEntry.Visible = false;
            this.EnhancedChart.ChartArea.LegendBox.InteriorLine.Color = System.Drawing.Color.FromArgb(((int)(((byte)(70)))), ((int)(((byte)(128)))), ((int)(((byte)(128)))), ((int)(((byte)(128)))));
            this.EnhancedChart.ChartArea.LegendBox.Line.Color = System.Drawing.Color.Gray;
            this.EnhancedChart.ChartArea.LegendBox.Padding = 4;
            this.EnhancedChart.ChartArea.LegendBox.Position = dotnetCHARTING.WinForms.LegendBoxPosition.Top;
            this.EnhancedChart.ChartArea.LegendBox.Visible = true;
            this.EnhancedChart.ChartArea.Line.Color = System.Drawing.Color.Gray;
            this.EnhancedChart.ChartArea.StartDateOfYear = new System.DateTime(((long)(0)));
            this.EnhancedChart.ChartArea.TitleBox.Background.Color = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(219)))));
            this.EnhancedChart.ChartArea.TitleBox.InteriorLine.Color = System.Drawing.Color.FromArgb(((int)(((byte)(70)))), ((int)(((byte)(128)))), ((int)(((byte)(128)))), ((int)(((byte)(128)))));
            this.EnhancedChart.ChartArea.TitleBox.Label.Color = System.Drawing.Color.FromArgb(((int)(((byte)(97)))), ((int)(((byte)(45)))), ((int)(((byte)(38)))));
            this.EnhancedChart.ChartArea.TitleBox.Label.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Bold);
            this.EnhancedChart.ChartArea.TitleBox.Line.Color = System.Drawing.Color.Gray;
            this.EnhancedChart.ChartArea.TitleBox.Visible = true;
            this.EnhancedChart.ChartArea.XAxis.DefaultTick.GridLine.Color = System.Drawing.Color.LightGray;
            this.EnhancedChart.ChartArea.XAxis.DefaultTick.Line.Length = 3;
            this.EnhancedChart.ChartArea.XAxis.GaugeLabelMode = dotnetCHARTING.WinForms.GaugeLabelMode.Default;
            this.EnhancedChart.ChartArea.XAxis.GaugeNeedleType = dotnetCHARTING.WinForms.GaugeNeedleType.One;
            this.EnhancedChart.ChartArea.XAxis.MinorTimeIntervalAdvanced.Start = new System.DateTime(((long)(0)));
            this.EnhancedChart.ChartArea.XAxis.ScaleBreakLine.Color = System.Drawing.Color.Gray;
            this.EnhancedChart.ChartArea.XAxis.TimeIntervalAdvanced.Start = new System.DateTime(((long)(0)));
            this.EnhancedChart.ChartArea.XAxis.ZeroTick.GridLine.Color = System.Drawing.Color.Red;
            this.EnhancedChart.ChartArea.XAxis.ZeroTick.Line.Length = 3;
            this.EnhancedChart.ChartArea.YAxis.DefaultTick.GridLine.Color = System.Drawing.Color.LightGray;
            this.EnhancedChart.ChartArea.YAxis.DefaultTick.Line.Length = 3;
            this.EnhancedChart.ChartArea.YAxis.GaugeLabelMode = dotnetCHARTING.WinForms.GaugeLabelMode.Default;
            this.EnhancedChart.ChartArea.YAxis.GaugeNeedleType = dotnetCHARTING.WinForms.GaugeNeedleType.One;
            this.EnhancedChart.ChartArea.YAxis.ScaleBreakLine.Color = System.Drawing.Color.Gray;
            this.EnhancedChart.ChartArea.YAxis.TimeIntervalAdvanced.Start = new System.DateTime(((long)(0)));
            this.EnhancedChart.ChartArea.YAxis.ZeroTick.GridLine.Color = System.Drawing.Color.Red;
            this.EnhancedChart.ChartArea.YAxis.ZeroTick.Line.Length = 3;
            this.EnhancedChart.DataGrid = null;
            this.EnhancedChart.DefaultElement.LegendEntry.DividerLine.Color = System.Drawing.Color.Empty;
            this.EnhancedChart.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnhancedChart.Location = new System.Drawing.Point(0, 0);
            this.EnhancedChart.Name = "EnhancedChart";
            this.EnhancedChart.NoDataLabel.Text = "No Data";
            this.EnhancedChart.Size = new System.Drawing.Size(565, 295);
            this.EnhancedChart.StartDateOfYear = new System.DateTime(((long)(0)));
            this.EnhancedChart.TabIndex = 4;
            this.EnhancedChart.TempDirectory = System.IO.Path.GetTempPath();
            this.EnhancedChart.Click += new System.EventHandler(this.EnhancedChart_Click);
            // 
            // EnhancedGridView
            // 
            this.EnhancedGridView.AllowUserToAddRows = false;
            this.EnhancedGridView.AllowUserToDeleteRows = false;
            this.EnhancedGridView.BackgroundColor = System.Drawing.SystemColors.ControlDarkDark;
            this.EnhancedGridView.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(0)))), ((int)(((byte)(192)))));
            dataGridViewCellStyle3.Padding = new System.Windows.Forms.Padding(2);
            dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.EnhancedGridView.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle3;
            this.EnhancedGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.EnhancedGridView.ContextMenuStrip = this.GridContextMenu;
            dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black;
            dataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.EnhancedGridView.DefaultCellStyle = dataGridViewCellStyle4;
            this.EnhancedGridView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnhancedGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically;
            this.EnhancedGridView.Location = new System.Drawing.Point(0, 0);
            this.EnhancedGridView.Name = "EnhancedGridView";
            this.EnhancedGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect;
            this.EnhancedGridView.Size = new System.Drawing.Size(565, 245);
            this.EnhancedGridView.TabIndex = 6;
            this.EnhancedGridView.VirtualMode = true;
            this.EnhancedGridView.CellValueNeeded += new System.Windows.Forms.DataGridViewCellValueEventHandler(this.EnhancedGridView_CellValueNeeded);
            // 
            // CostModelling
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1143, 576);
            this.Controls.Add(this.splitContainer1);
            this.Controls.Add(this.menuStrip1);
            this.Icon = Lifespan.Properties.Resources.LifespanHousing;
            this.MainMenuStrip = this.menuStrip1;
            this.Name = "CostModelling";
            this.Text = "Cost Modelling";
            this.Load += new System.EventHandler(this.CostModelling_Load);
            this.Shown += new System.EventHandler(this.CostModelling_Shown);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.CostModelling_FormClosing);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.CostModelling_HelpRequested);
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            this.splitContainer1.ResumeLayout(false);
            this.splitContainer2.Panel1.ResumeLayout(false);
            this.splitContainer2.Panel1.PerformLayout();
            this.splitContainer2.Panel2.ResumeLayout(false);
            this.splitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.StandardChart)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.StandardGridView)).EndInit();
            this.splitContainer3.Panel1.ResumeLayout(false);
            this.splitContainer3.Panel1.PerformLayout();
            this.splitContainer3.Panel2.ResumeLayout(false);
            this.splitContainer3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.EnhancedChart)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.EnhancedGridView)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.MenuStrip menuStrip1;
        private System.Windows.Forms.ToolStripMenuItem fileToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem MenuItemEdit;
        private System.Windows.Forms.ToolStripMenuItem MenuItemSave;
        private System.Windows.Forms.ToolStripMenuItem MenuItemClear;
        private System.Windows.Forms.ToolStripMenuItem MenuItemModelManager;
        private System.Windows.Forms.ToolStripMenuItem MenuItemImportDesignFile;
        private System.Windows.Forms.ToolStripMenuItem MenuItemExportDesignFile;
        private System.Windows.Forms.ToolStripMenuItem MenuItemHelp;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripMenuItem GroupingLevelsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem CommandsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem MenuItemRefresh;
        private System.Windows.Forms.ToolStripMenuItem MenuItemUndo;
        private System.Windows.Forms.ToolStripMenuItem MenuItemRedo;
        private System.Windows.Forms.SplitContainer splitContainer1;
        private System.Windows.Forms.SplitContainer splitContainer2;
        private System.Windows.Forms.SplitContainer splitContainer3;
        private dotnetCHARTING.WinForms.Chart StandardChart;
        private dotnetCHARTING.WinForms.Chart EnhancedChart;
        private System.Windows.Forms.DataGridView StandardGridView;
        private System.Windows.Forms.DataGridView EnhancedGridView;
        private System.Windows.Forms.ContextMenuStrip GridContextMenu;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemExport;
        private System.Windows.Forms.ToolStripMenuItem StandardBreakdownToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem StandardChartToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem EnhancedBreakdownToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem EnhancedChartToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
        private System.Windows.Forms.ToolStripMenuItem MenuItemApplyToRealData;
        private System.Windows.Forms.ToolStripMenuItem filterToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem MenuItemUsePropertyAssetsFilter;
        private System.Windows.Forms.ToolStripMenuItem MenuItemSendFilterToPropertyAssets;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator7;
        private System.Windows.Forms.ToolStripMenuItem MenuItemManageFilters;
        private System.Windows.Forms.ToolStripMenuItem MenuItemClearCurrentFilter;
    }
}
