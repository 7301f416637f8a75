namespace Lifespan
{
    using System;
    using System.Data;
    using System.Data.SqlClient;
    using System.Windows.Forms;

    using Lifespan.Common;
    using Lifespan.Core;
    using Lifespan.Custom_Controls;
    using Lifespan.Data_Access_Objects;
    using Lifespan.Transfer_Objects;

    /// <summary>
    /// The planned maintenance editor: the component (type, location, component, material and
    /// action), its repair (rate, condition, priority, year, remaining life, quantity, costs) and its
    /// replacement (new material, condition, priority, year, life, quantity, costs, scaffold,
    /// installation date), and the properties it applies to. The lists carry their rows in
    /// ComboObjects: conditions and priorities [text, code]; locations [group code, name, rates
    /// group]; components and materials [code, name]; repair rates [rate, material, category 1-4,
    /// unit cost, life, element, sub-element, unit]; new materials [material, replace rate,
    /// category 1-4, unit cost, life, unit, element, sub-element].
    /// </summary>
    public partial class FormPlannedMaintenance_Modify : Form
    {
        public delegate void UpdateHandler(int PropertyCode);

        private UpdateHandler eh;

        public event UpdateHandler UpdateParentControl
        {
            add { eh += value; }
            remove { eh -= value; }
        }

        /// <summary>
        /// Fills a list with the first column of the rows a query returns.
        /// </summary>
        private class ComboPopulator
        {
            public void Populate(ComboBox combo, string sql)
            {
                combo.Items.Clear();
                using (SQLServer server = Utilities.CreateSqlServer())
                {
                    foreach (DataRow row in server.GetDataTable(sql).Rows) combo.Items.Add(ConvertAdapter.ToString(row[0]));
                }
            }
        }

        private ComboPopulator populatecombo = new ComboPopulator();
        private SQLServer server = Utilities.CreateSqlServer();
        private Utilities.EditMode editmode = Utilities.EditMode.Create;
        private Validator validator = new Validator();
        private MaintenanceData CurrentSelection;
        private int PropertyCode;
        private string edit_strActionType = string.Empty;
        private bool fRepair;
        private string RepairScaffoldCode = "0.00.0";
        private string ReplaceScaffoldCode = "0.00.0";
        // New entries are surveyed now: the planning horizon counts from this year.
        private int intSurveyYear = DateTime.Now.Year;

        private TabControl tabControlMaintenance;
        private TabPage tabPageRepair;
        private TabPage tabPageReplace;
        private TableLayoutPanel tableLayoutPanelComponent;
        private TableLayoutPanel tableLayoutPanelRepair;
        private TableLayoutPanel tableLayoutPanelReplace;
        private FlowLayoutPanel flowLayoutPanelApply;
        private ComboBox Type;
        private ComboBox Group;
        private ComboBox Item;
        private ComboBox MaterialList;
        private ComboBox ActionType;
        private ComboBox RatesDataList;
        private ComboBox RepairCondition;
        private ComboBox RepairPriority;
        private TextBox RepairYear;
        private TextBox RepairLife;
        private TextBox RepairQuantity;
        private TextBox RepairUOM;
        private TextBox RepairUnitCost;
        private TextBox RepairCost;
        private CheckBox RepairCostOverride;
        private TextBox RepairScaffoldQuantity;
        private TextBox RepairScaffoldCost;
        private ComboBox NewMaterialList;
        private ComboBox ReplaceCondition;
        private ComboBox ReplacePriority;
        private TextBox ReplaceYear;
        private TextBox ReplaceLife;
        private TextBox ReplaceQuantity;
        private TextBox ReplaceUOM;
        private TextBox ReplaceUnitCost;
        private TextBox ReplaceCost;
        private CheckBox ReplaceCostOverride;
        private ComboBox ReplaceScaffoldLocation;
        private ComboBox ReplaceScaffoldType;
        private ComboBox ReplaceScaffoldHeight;
        private TextBox ReplaceScaffoldQuantity;
        private TextBox ReplaceScaffoldUnitCost;
        private TextBox ReplaceScaffoldCost;
        private NullableDateTimePicker InstallationDate;
        private RadioButton radioSelectedOnly;
        private RadioButton radioButtonCurrentFilter;
        private RadioButton radioButtonALLCurrentFilter;
        private Button Ok;
        private Button Cancel;

        public FormPlannedMaintenance_Modify()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Fills a list with ComboObjects: the text from the named column, the whole row as data.
        /// </summary>
        private void Fill(ComboBox combo, string textColumn, string sql, params SqlParameter[] parameters)
        {
            combo.Items.Clear();
            combo.Text = string.Empty;
            foreach (DataRow row in server.GetDataTable(sql, parameters).Rows)
                combo.Items.Add(new ComboObjects(ConvertAdapter.ToString(row[textColumn]), row.ItemArray));
        }

        private static void Select(ComboBox combo, int index, object code)
        {
            for (int i = 0; i < combo.Items.Count; i++)
            {
                if (Convert.ToString(((ComboObjects)combo.Items[i]).DataObject[index]) == Convert.ToString(code))
                {
                    combo.SelectedIndex = i;
                    return;
                }
            }
        }

        private static object Data(ComboBox combo, int index)
        {
            return combo.SelectedIndex < 0 ? null : ((ComboObjects)combo.Items[combo.SelectedIndex]).DataObject[index];
        }

        private void Form_Load(object sender, EventArgs e)
        {
            populatecombo.Populate(Type, "SELECT [Type] FROM [Lookup - Rates Types] ORDER BY [MenuOrder]");
            foreach (ComboBox combo in new ComboBox[] { RepairCondition, ReplaceCondition })
                Fill(combo, "Condition", "SELECT [Condition], [ConditionCode] FROM [Lookup - Condition Codes] ORDER BY [MenuOrder]");
            foreach (ComboBox combo in new ComboBox[] { RepairPriority, ReplacePriority })
                Fill(combo, "Priority", "SELECT [Priority], [PriorityCode] FROM [Lookup - Priority Codes] ORDER BY [MenuOrder]");
            populatecombo.Populate(ReplaceScaffoldLocation, "SELECT DISTINCT [Location] FROM [Lookup - Scaffold]");
            ActionType.Items.AddRange(new object[] { "Repair and Replace", "Repair Only", "Replace Only" });
            RepairYear.Text = DateTime.Now.Year.ToString();
            RepairQuantity.Text = "1";
            ReplaceQuantity.Text = "1";
            // The scaffold code starts at "0.00.0" (no scaffold), whose figures are zero.
            foreach (TextBox box in new TextBox[] { RepairScaffoldQuantity, RepairScaffoldCost, ReplaceScaffoldUnitCost, ReplaceScaffoldQuantity, ReplaceScaffoldCost })
                box.Text = "0";
            // A surveyed entry takes the first condition: the default one marks the later cycles (future work, 'X').
            Select(RepairCondition, 1, new RatesDao().GetFirstConditionCode(server));
            Select(ReplaceCondition, 1, new RatesDao().GetFirstConditionCode(server));
            Select(RepairPriority, 1, new RatesDao().GetFirstPriorityCode(server));
            Select(ReplacePriority, 1, new RatesDao().GetFirstPriorityCode(server));
            radioSelectedOnly.Checked = true;
        }

        /// <summary>
        /// In edit mode the lists are set to the component being edited and locked, and the
        /// action is that of the edited entry.
        /// </summary>
        private void Form_Shown(object sender, EventArgs e)
        {
            if (editmode != Utilities.EditMode.Update || CurrentSelection == null) return;
            DataTable types = server.GetDataTable("SELECT rt.[Type] FROM [Lookup - Maintenance Groups] mg INNER JOIN [Lookup - Rates Groups] rg ON rg.[RatesGroupCode] = mg.[RatesGroupCode] "
                + "INNER JOIN [Lookup - Rates Types] rt ON rt.[RatesTypeCode] = rg.[RatesTypeCode] WHERE mg.[MaintenanceGroupCode] = @group",
                new SqlParameter("@group", CurrentSelection.MaintenanceGroupCode));
            if (types.Rows.Count > 0) Type.SelectedItem = ConvertAdapter.ToString(types.Rows[0][0]);
            Select(Group, 0, CurrentSelection.MaintenanceGroupCode);
            Select(Item, 0, CurrentSelection.RatesItemCode);
            Select(MaterialList, 0, CurrentSelection.RatesHeaderCode);
            ActionType.SelectedItem = edit_strActionType;
            foreach (Control control in new Control[] { Type, Group, Item, MaterialList, ActionType }) control.Enabled = false;
            if (CurrentSelection.ActionType == "Repair")
            {
                Select(RatesDataList, 0, CurrentSelection.RatesDataCode);
                Select(RepairCondition, 1, CurrentSelection.ConditionCode);
                Select(RepairPriority, 1, CurrentSelection.PriorityCode);
                RepairYear.Text = CurrentSelection.ActionYear.ToString();
                RepairLife.Text = CurrentSelection.RemainingLife.ToString();
                RepairQuantity.Text = CurrentSelection.Quantity.ToString();
                RepairCostOverride.Checked = CurrentSelection.CostOverride;
                RepairCost.Text = CurrentSelection.Cost.ToString();
                RepairScaffoldQuantity.Text = CurrentSelection.ScaffoldQuantity.ToString();
                RepairScaffoldCost.Text = CurrentSelection.ScaffoldCost.ToString();
                TabControlSetFocus("Repair");
            }
            else
            {
                Select(NewMaterialList, 1, CurrentSelection.RatesDataCode);
                Select(ReplaceCondition, 1, CurrentSelection.ConditionCode);
                Select(ReplacePriority, 1, CurrentSelection.PriorityCode);
                ReplaceYear.Text = CurrentSelection.ActionYear.ToString();
                ReplaceQuantity.Text = CurrentSelection.Quantity.ToString();
                ReplaceCostOverride.Checked = CurrentSelection.CostOverride;
                ReplaceCost.Text = CurrentSelection.Cost.ToString();
                ReplaceScaffoldQuantity.Text = CurrentSelection.ScaffoldQuantity.ToString();
                ReplaceScaffoldCost.Text = CurrentSelection.ScaffoldCost.ToString();
                ReplaceScaffoldCode = string.IsNullOrEmpty(CurrentSelection.ScaffoldCode) ? "0.00.0" : CurrentSelection.ScaffoldCode;
                TabControlSetFocus("Replace");
            }
        }

        private void Type_SelectedIndexChanged(object sender, EventArgs e)
        {
            Fill(Group, "MaintenanceGroup", "SELECT mg.[MaintenanceGroupCode], mg.[MaintenanceGroup], mg.[RatesGroupCode] FROM [Lookup - Maintenance Groups] mg "
                + "INNER JOIN [Lookup - Rates Groups] rg ON rg.[RatesGroupCode] = mg.[RatesGroupCode] INNER JOIN [Lookup - Rates Types] rt ON rt.[RatesTypeCode] = rg.[RatesTypeCode] "
                + "WHERE rt.[Type] = @type ORDER BY mg.[MaintenanceGroup]", new SqlParameter("@type", Type.Text));
            Item.Items.Clear();
        }

        private void Group_SelectedIndexChanged(object sender, EventArgs e)
        {
            Fill(Item, "Item", "SELECT [RatesItemCode], [Item] FROM [Lookup - Rates Items] WHERE [RatesGroupCode] = @group ORDER BY [Item]",
                new SqlParameter("@group", Data(Group, 2) ?? 0));
            MaterialList.Items.Clear();
            NewMaterialList.Items.Clear();
        }

        private void Item_SelectedIndexChanged(object sender, EventArgs e)
        {
            object item = Data(Item, 0) ?? 0;
            Fill(MaterialList, "Material", "SELECT [RatesHeaderCode], [Material] FROM [Lookup - Rates Header] WHERE [RatesItemCode] = @item ORDER BY [Material]",
                new SqlParameter("@item", item));
            Fill(NewMaterialList, "Material", "SELECT h.[RatesHeaderCode], d.[RatesDataCode], d.[Category1Code], d.[Category2Code], d.[Category3Code], d.[Category4Code], "
                + "d.[Cost], d.[Life], d.[UOM], h.[ElementCode], h.[SubelementCode], h.[Material] FROM [Lookup - Rates Header] h "
                + "INNER JOIN [Lookup - Rates Data] d ON d.[RatesHeaderCode] = h.[RatesHeaderCode] AND d.[ActionType] = 'Replace' "
                + "WHERE h.[RatesItemCode] = @item ORDER BY h.[Material]", new SqlParameter("@item", item));
            RatesDataList.Items.Clear();
        }

        private void MaterialList_SelectedIndexChanged(object sender, EventArgs e)
        {
            Fill(RatesDataList, "Description", "SELECT d.[RatesDataCode], d.[RatesHeaderCode], d.[Category1Code], d.[Category2Code], d.[Category3Code], d.[Category4Code], "
                + "d.[Cost], d.[Life], h.[ElementCode], h.[SubelementCode], d.[UOM], d.[Description] FROM [Lookup - Rates Data] d "
                + "INNER JOIN [Lookup - Rates Header] h ON h.[RatesHeaderCode] = d.[RatesHeaderCode] WHERE d.[RatesHeaderCode] = @header AND d.[ActionType] = 'Repair'",
                new SqlParameter("@header", Data(MaterialList, 0) ?? 0));
            // The replacement defaults to the same material.
            if (editmode == Utilities.EditMode.Create) Select(NewMaterialList, 0, Data(MaterialList, 0));
        }

        private void ActionType_SelectedIndexChanged(object sender, EventArgs e)
        {
            tableLayoutPanelRepair.Enabled = ActionType.Text != "Replace Only";
            tableLayoutPanelReplace.Enabled = ActionType.Text != "Repair Only";
        }

        private void RatesDataList_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (RatesDataList.SelectedIndex < 0) return;
            RepairUnitCost.Text = Convert.ToString(Data(RatesDataList, 6));
            RepairUOM.Text = Convert.ToString(Data(RatesDataList, 10));
            RepairQuantity_TextChanged(sender, e);
        }

        private void NewMaterialList_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (NewMaterialList.SelectedIndex < 0) return;
            ReplaceUnitCost.Text = Convert.ToString(Data(NewMaterialList, 6));
            ReplaceLife.Text = Convert.ToString(Data(NewMaterialList, 7));
            ReplaceUOM.Text = Convert.ToString(Data(NewMaterialList, 8));
            ReplaceQuantity_TextChanged(sender, e);
        }

        /// <summary>
        /// Cost = quantity x unit cost unless the cost is overridden.
        /// </summary>
        private static void Multiply(TextBox quantity, TextBox unitCost, TextBox cost, CheckBox costOverride)
        {
            double q, u;
            if (costOverride.Checked || !double.TryParse(quantity.Text, out q) || !double.TryParse(unitCost.Text, out u)) return;
            cost.Text = (q * u).ToString("0.00");
        }

        private void RepairQuantity_TextChanged(object sender, EventArgs e)
        {
            Multiply(RepairQuantity, RepairUnitCost, RepairCost, RepairCostOverride);
        }

        private void ReplaceQuantity_TextChanged(object sender, EventArgs e)
        {
            Multiply(ReplaceQuantity, ReplaceUnitCost, ReplaceCost, ReplaceCostOverride);
        }

        private void RepairCostOverride_CheckedChanged(object sender, EventArgs e)
        {
            RepairCost.ReadOnly = !RepairCostOverride.Checked;
            RepairQuantity_TextChanged(sender, e);
        }

        private void ReplaceCostOverride_CheckedChanged(object sender, EventArgs e)
        {
            ReplaceCost.ReadOnly = !ReplaceCostOverride.Checked;
            ReplaceQuantity_TextChanged(sender, e);
        }

        private void RepairLife_TextChanged(object sender, EventArgs e)
        {
            this.ChangeYears(true);
        }

        /// <summary>
        /// The first replacement falls when the remaining life (RepairLife) runs out: this year
        /// plus the remaining life. An empty remaining life takes the full life of the
        /// replacement (ReplaceLife), unless fromRemainingLife says the remaining life was edited.
        /// </summary>
        private void ChangeYears(bool fromRemainingLife)
        {
            int remaining;
            if (!fromRemainingLife && string.IsNullOrEmpty(RepairLife.Text)) RepairLife.Text = ReplaceLife.Text;
            if (int.TryParse(RepairLife.Text, out remaining)) ReplaceYear.Text = (DateTime.Now.Year + remaining).ToString();
        }

        /// <summary>
        /// Shows the tab of the repair or the replacement.
        /// </summary>
        private void TabControlSetFocus(string tab)
        {
            tabControlMaintenance.SelectedTab = tab == "Repair" ? tabPageRepair : tabPageReplace;
        }

        /// <summary>
        /// The scaffold code and unit cost of the chosen location, type and height.
        /// </summary>
        private void FindACode()
        {
            DataTable scaffold = server.GetDataTable("SELECT [ScaffoldCode], [Cost] FROM [Lookup - Scaffold] WHERE [Location] = @location AND [Type] = @type AND [Height] = @height",
                new SqlParameter("@location", ReplaceScaffoldLocation.Text), new SqlParameter("@type", ReplaceScaffoldType.Text), new SqlParameter("@height", ReplaceScaffoldHeight.Text));
            if (scaffold.Rows.Count == 0) return;
            ReplaceScaffoldCode = ConvertAdapter.ToString(scaffold.Rows[0]["ScaffoldCode"]);
            ReplaceScaffoldUnitCost.Text = ConvertAdapter.ToDouble(scaffold.Rows[0]["Cost"]).ToString();
            ReplaceScaffoldQuantity_TextChanged(this, EventArgs.Empty);
        }

        private void Cancel_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && server != null) server.Dispose();
            base.Dispose(disposing);
        }

        private static void AddRow(TableLayoutPanel table, string caption, Control control)
        {
            table.Controls.Add(new Label { Text = caption, AutoSize = true });
            control.Width = 260;
            table.Controls.Add(control);
        }

        private void InitializeComponent()
        {
            this.tabControlMaintenance = new TabControl();
            this.tabPageRepair = new TabPage("Repair");
            this.tabPageReplace = new TabPage("Replace");
            this.tableLayoutPanelComponent = new TableLayoutPanel();
            this.tableLayoutPanelRepair = new TableLayoutPanel();
            this.tableLayoutPanelReplace = new TableLayoutPanel();
            this.flowLayoutPanelApply = new FlowLayoutPanel();
            this.Type = new ComboBox();
            this.Group = new ComboBox();
            this.Item = new ComboBox();
            this.MaterialList = new ComboBox();
            this.ActionType = new ComboBox();
            this.RatesDataList = new ComboBox();
            this.RepairCondition = new ComboBox();
            this.RepairPriority = new ComboBox();
            this.RepairYear = new TextBox();
            this.RepairLife = new TextBox();
            this.RepairQuantity = new TextBox();
            this.RepairUOM = new TextBox();
            this.RepairUnitCost = new TextBox();
            this.RepairCost = new TextBox();
            this.RepairCostOverride = new CheckBox();
            this.RepairScaffoldQuantity = new TextBox();
            this.RepairScaffoldCost = new TextBox();
            this.NewMaterialList = new ComboBox();
            this.ReplaceCondition = new ComboBox();
            this.ReplacePriority = new ComboBox();
            this.ReplaceYear = new TextBox();
            this.ReplaceLife = new TextBox();
            this.ReplaceQuantity = new TextBox();
            this.ReplaceUOM = new TextBox();
            this.ReplaceUnitCost = new TextBox();
            this.ReplaceCost = new TextBox();
            this.ReplaceCostOverride = new CheckBox();
            this.ReplaceScaffoldLocation = new ComboBox();
            this.ReplaceScaffoldType = new ComboBox();
            this.ReplaceScaffoldHeight = new ComboBox();
            this.ReplaceScaffoldQuantity = new TextBox();
            this.ReplaceScaffoldUnitCost = new TextBox();
            this.ReplaceScaffoldCost = new TextBox();
            this.InstallationDate = new NullableDateTimePicker();
            this.radioSelectedOnly = new RadioButton { Text = "Highlighted property only", AutoSize = true };
            this.radioButtonCurrentFilter = new RadioButton { Text = "Ticked properties of the filter", AutoSize = true };
            this.radioButtonALLCurrentFilter = new RadioButton { Text = "All properties of the filter", AutoSize = true };
            this.Ok = new Button { Text = "OK" };
            this.Cancel = new Button { Text = "Cancel" };
            this.SuspendLayout();

            foreach (ComboBox combo in new ComboBox[] { Type, Group, Item, MaterialList, ActionType, RatesDataList, RepairCondition, RepairPriority, NewMaterialList,
                ReplaceCondition, ReplacePriority, ReplaceScaffoldLocation, ReplaceScaffoldType, ReplaceScaffoldHeight })
                combo.DropDownStyle = ComboBoxStyle.DropDownList;
            foreach (TextBox box in new TextBox[] { RepairUOM, RepairUnitCost, RepairCost, ReplaceUOM, ReplaceUnitCost, ReplaceCost, ReplaceScaffoldUnitCost, ReplaceYear })
                box.ReadOnly = true;
            foreach (TableLayoutPanel table in new TableLayoutPanel[] { tableLayoutPanelComponent, tableLayoutPanelRepair, tableLayoutPanelReplace })
            {
                table.ColumnCount = 2;
                table.AutoScroll = true;
                table.GrowStyle = TableLayoutPanelGrowStyle.AddRows;
            }

            AddRow(tableLayoutPanelComponent, "Type", Type);
            AddRow(tableLayoutPanelComponent, "Location", Group);
            AddRow(tableLayoutPanelComponent, "Component", Item);
            AddRow(tableLayoutPanelComponent, "Material", MaterialList);
            AddRow(tableLayoutPanelComponent, "Action", ActionType);
            this.tableLayoutPanelComponent.Dock = DockStyle.Top;
            this.tableLayoutPanelComponent.Height = 150;

            AddRow(tableLayoutPanelRepair, "Repair", RatesDataList);
            AddRow(tableLayoutPanelRepair, "Condition", RepairCondition);
            AddRow(tableLayoutPanelRepair, "Priority", RepairPriority);
            AddRow(tableLayoutPanelRepair, "Year of Repair", RepairYear);
            AddRow(tableLayoutPanelRepair, "Remaining Life", RepairLife);
            AddRow(tableLayoutPanelRepair, "Quantity", RepairQuantity);
            AddRow(tableLayoutPanelRepair, "Unit", RepairUOM);
            AddRow(tableLayoutPanelRepair, "Unit Cost", RepairUnitCost);
            AddRow(tableLayoutPanelRepair, "Cost Override", RepairCostOverride);
            AddRow(tableLayoutPanelRepair, "Cost", RepairCost);
            AddRow(tableLayoutPanelRepair, "Scaffold Quantity", RepairScaffoldQuantity);
            AddRow(tableLayoutPanelRepair, "Scaffold Cost", RepairScaffoldCost);
            this.tableLayoutPanelRepair.Dock = DockStyle.Fill;
            this.tabPageRepair.Controls.Add(this.tableLayoutPanelRepair);

            AddRow(tableLayoutPanelReplace, "New Material", NewMaterialList);
            AddRow(tableLayoutPanelReplace, "Condition", ReplaceCondition);
            AddRow(tableLayoutPanelReplace, "Priority", ReplacePriority);
            AddRow(tableLayoutPanelReplace, "Year of Replacement", ReplaceYear);
            AddRow(tableLayoutPanelReplace, "Life", ReplaceLife);
            AddRow(tableLayoutPanelReplace, "Quantity", ReplaceQuantity);
            AddRow(tableLayoutPanelReplace, "Unit", ReplaceUOM);
            AddRow(tableLayoutPanelReplace, "Unit Cost", ReplaceUnitCost);
            AddRow(tableLayoutPanelReplace, "Cost Override", ReplaceCostOverride);
            AddRow(tableLayoutPanelReplace, "Cost", ReplaceCost);
            AddRow(tableLayoutPanelReplace, "Scaffold Location", ReplaceScaffoldLocation);
            AddRow(tableLayoutPanelReplace, "Scaffold Type", ReplaceScaffoldType);
            AddRow(tableLayoutPanelReplace, "Scaffold Height", ReplaceScaffoldHeight);
            AddRow(tableLayoutPanelReplace, "Scaffold Quantity", ReplaceScaffoldQuantity);
            AddRow(tableLayoutPanelReplace, "Scaffold Unit Cost", ReplaceScaffoldUnitCost);
            AddRow(tableLayoutPanelReplace, "Scaffold Cost", ReplaceScaffoldCost);
            AddRow(tableLayoutPanelReplace, "Installation Date", InstallationDate);
            this.tableLayoutPanelReplace.Dock = DockStyle.Fill;
            this.tabPageReplace.Controls.Add(this.tableLayoutPanelReplace);

            this.tabControlMaintenance.TabPages.AddRange(new TabPage[] { this.tabPageRepair, this.tabPageReplace });
            this.tabControlMaintenance.Dock = DockStyle.Fill;

            this.flowLayoutPanelApply.Dock = DockStyle.Bottom;
            this.flowLayoutPanelApply.Height = 70;
            this.flowLayoutPanelApply.Controls.AddRange(new Control[] { this.radioSelectedOnly, this.radioButtonCurrentFilter, this.radioButtonALLCurrentFilter, this.Ok, this.Cancel });
            this.flowLayoutPanelApply.SetFlowBreak(this.radioButtonALLCurrentFilter, true);

            this.Type.SelectedIndexChanged += new EventHandler(this.Type_SelectedIndexChanged);
            this.Group.SelectedIndexChanged += new EventHandler(this.Group_SelectedIndexChanged);
            this.Item.SelectedIndexChanged += new EventHandler(this.Item_SelectedIndexChanged);
            this.MaterialList.SelectedIndexChanged += new EventHandler(this.MaterialList_SelectedIndexChanged);
            this.ActionType.SelectedIndexChanged += new EventHandler(this.ActionType_SelectedIndexChanged);
            this.RatesDataList.SelectedIndexChanged += new EventHandler(this.RatesDataList_SelectedIndexChanged);
            this.NewMaterialList.SelectedIndexChanged += new EventHandler(this.NewMaterialList_SelectedIndexChanged);
            this.RepairQuantity.TextChanged += new EventHandler(this.RepairQuantity_TextChanged);
            this.ReplaceQuantity.TextChanged += new EventHandler(this.ReplaceQuantity_TextChanged);
            this.RepairCostOverride.CheckedChanged += new EventHandler(this.RepairCostOverride_CheckedChanged);
            this.ReplaceCostOverride.CheckedChanged += new EventHandler(this.ReplaceCostOverride_CheckedChanged);
            this.RepairLife.TextChanged += new EventHandler(this.RepairLife_TextChanged);
            this.ReplaceLife.TextChanged += new EventHandler(this.ReplaceLife_TextChanged);
            this.ReplaceScaffoldLocation.SelectedIndexChanged += new EventHandler(this.ReplaceScaffoldLocation_SelectedIndexChanged);
            this.ReplaceScaffoldType.SelectedIndexChanged += new EventHandler(this.ReplaceScaffoldType_SelectedIndexChanged);
            this.ReplaceScaffoldHeight.SelectedIndexChanged += new EventHandler(this.ReplaceScaffoldHeight_SelectedIndexChanged);
            this.ReplaceScaffoldQuantity.TextChanged += new EventHandler(this.ReplaceScaffoldQuantity_TextChanged);
            this.Ok.Click += new EventHandler(this.Ok_Click);
            this.Cancel.Click += new EventHandler(this.Cancel_Click);

            this.Controls.Add(this.tabControlMaintenance);
            this.Controls.Add(this.tableLayoutPanelComponent);
            this.Controls.Add(this.flowLayoutPanelApply);
            this.CancelButton = this.Cancel;
            this.ClientSize = new System.Drawing.Size(640, 700);
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Planned Maintenance";
            this.Load += new EventHandler(this.Form_Load);
            this.Shown += new EventHandler(this.Form_Shown);
            this.ResumeLayout(false);
        }
    }
}
