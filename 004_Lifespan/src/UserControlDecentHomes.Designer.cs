using System;
using System.IO;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The Decent Homes module of the selected property: the values of its assessment shown in the
    /// controls named after them (HHSRSCompliant shows DH1Compliant); a double click on a state of
    /// repair component opens its cost override; the menu gives the compliance breakdown report.
    /// </summary>
    public partial class UserControlDecentHomes
    {
        private delegate void updateCall(int PropertyCode);
        private delegate void clearCall();

        private DecentHomes activeDecentHomes;
        private TableLayoutPanel tableLayoutPanelDecentHomes;
        private ContextMenuStrip contextMenuStripDecentHomes;
        private ToolStripMenuItem complianceBreakdownToolStripMenuItem;

        public UserControlDecentHomes()
        {
            InitializeComponent();
        }

        private void UserControlDecentHomes_Load(object sender, EventArgs e)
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
            activeDecentHomes = null;
            foreach (Control control in tableLayoutPanelDecentHomes.Controls)
            {
                if (control is TextBox) control.Text = string.Empty;
                if (control is CheckBox) ((CheckBox)control).Checked = false;
            }
        }

        private void LoadFormData(int propertyCode)
        {
            clearControl();
            PropertyCode = propertyCode;
            SQLServer server = Utilities.CreateSqlServer();
            try
            {
                activeDecentHomes = new DecentHomesDao().SelectDecentHomes(propertyCode, server);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Currently unable to load the Decent Homes assessment.", ex);
            }
            finally
            {
                server.Dispose();
            }
            if (activeDecentHomes == null) return;
            foreach (Control control in tableLayoutPanelDecentHomes.Controls)
            {
                FieldInfo field = typeof(DecentHomes).GetField(control.Name == "HHSRSCompliant" ? "DH1Compliant" : control.Name);
                if (field == null) continue;
                object value = field.GetValue(activeDecentHomes);
                if (control is CheckBox) ((CheckBox)control).Checked = (bool)value;
                else control.Text = value is double ? ((double)value).ToString("0.00") : Convert.ToString(value);
            }
        }

        /// <summary>
        /// Opens the cost override of the state of repair component (DH2KeyN or DH2OtherN) that
        /// the control belongs to.
        /// </summary>
        private void Component_DoubleClick(object sender, EventArgs e)
        {
            if (activeDecentHomes == null || SystemSettings.CurrentUser.ModulesDecentHomes != 1) return;
            System.Text.RegularExpressions.Match match = System.Text.RegularExpressions.Regex.Match(((Control)sender).Name, @"^DH2(Key|Other)(?:Age|Poor)?(\d+)");
            if (!match.Success) return;
            string item = "DH2" + match.Groups[1].Value + match.Groups[2].Value;
            Func<string, object> value = name => typeof(DecentHomes).GetField(name).GetValue(activeDecentHomes);
            FormDecentHomes_ModifyCostOverride frm = new FormDecentHomes_ModifyCostOverride();
            frm.LoadFormData(PropertyCode, item, item, FormDecentHomes_ModifyCostOverride.FormType.Edit_DH2, (bool)value(item),
                (bool)value(item + "Completed"), (bool)value(item + "Override"), (double)value(item + "Cost"));
            frm.FindAge(activeDecentHomes.DwellingType, true, (string)value("DH2" + match.Groups[1].Value + "Age" + match.Groups[2].Value));
            frm.UpdateParentControl += new FormDecentHomes_ModifyCostOverride.UpdateHandler(updateControl);
            frm.ShowDialog();
        }

        /// <summary>
        /// Writes the report table to a comma separated file the user names, then opens it.
        /// </summary>
        private void ExportTabularReport(System.Data.DataTable table)
        {
            SaveFileDialog dialog = new SaveFileDialog { Filter = "Comma separated values|*.csv", FileName = "Decent Homes Compliance Breakdown.csv" };
            if (dialog.ShowDialog() != DialogResult.OK) return;
            Func<object, string> quote = o => "\"" + Convert.ToString(o).Replace("\"", "\"\"") + "\"";
            StringBuilder text = new StringBuilder();
            string[] header = new string[table.Columns.Count];
            for (int i = 0; i < header.Length; i++) header[i] = quote(table.Columns[i].ColumnName);
            text.AppendLine(string.Join(",", header));
            foreach (System.Data.DataRow row in table.Rows)
            {
                string[] cells = new string[table.Columns.Count];
                for (int i = 0; i < cells.Length; i++) cells[i] = quote(row[i]);
                text.AppendLine(string.Join(",", cells));
            }
            File.WriteAllText(dialog.FileName, text.ToString(), Encoding.UTF8);
            Utilities.OpenInProgram(dialog.FileName);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && contextMenuStripDecentHomes != null) contextMenuStripDecentHomes.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.DH2Key7 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2KeyPoor7 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key6 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2KeyPoor6 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key5 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2KeyPoor5 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key4 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key2 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2KeyPoor2 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key1 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key4Cost = new System.Windows.Forms.TextBox();
            this.DH2Key3Cost = new System.Windows.Forms.TextBox();
            this.DH2Key2Cost = new System.Windows.Forms.TextBox();
            this.DH2Key1Cost = new System.Windows.Forms.TextBox();
            this.DH2KeyAge1 = new System.Windows.Forms.TextBox();
            this.DH2KeyAge2 = new System.Windows.Forms.TextBox();
            this.DH2KeyAge3 = new System.Windows.Forms.TextBox();
            this.DH2KeyAge4 = new System.Windows.Forms.TextBox();
            this.DH2KeyAge5 = new System.Windows.Forms.TextBox();
            this.DH2KeyAge6 = new System.Windows.Forms.TextBox();
            this.DH2KeyAge7 = new System.Windows.Forms.TextBox();
            this.DH2KeyAge8 = new System.Windows.Forms.TextBox();
            this.DH2KeyAge9 = new System.Windows.Forms.TextBox();
            this.DH2KeyAge10 = new System.Windows.Forms.TextBox();
            this.DH2KeyAge11 = new System.Windows.Forms.TextBox();
            this.DH2OtherAge1 = new System.Windows.Forms.TextBox();
            this.DH2OtherAge2 = new System.Windows.Forms.TextBox();
            this.DH2OtherAge3 = new System.Windows.Forms.TextBox();
            this.DH2KeyPoor1 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2KeyPoor3 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2KeyPoor4 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key3 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2KeyPoor8 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2KeyPoor9 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key8 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2KeyPoor10 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2KeyPoor11 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key9 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key10 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key11 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2OtherPoor1 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Other1 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2OtherPoor2 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Other2 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2OtherPoor3 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Other3 = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key5Cost = new System.Windows.Forms.TextBox();
            this.DH2Key6Cost = new System.Windows.Forms.TextBox();
            this.DH2Key7Cost = new System.Windows.Forms.TextBox();
            this.DH2Key8Cost = new System.Windows.Forms.TextBox();
            this.DH2Key9Cost = new System.Windows.Forms.TextBox();
            this.DH2Key10Cost = new System.Windows.Forms.TextBox();
            this.DH2Key11Cost = new System.Windows.Forms.TextBox();
            this.DH2Other1Cost = new System.Windows.Forms.TextBox();
            this.DH2Other2Cost = new System.Windows.Forms.TextBox();
            this.DH2Other3Cost = new System.Windows.Forms.TextBox();
            this.DH2TotalCost = new System.Windows.Forms.TextBox();
            this.DH2Compliant = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH3Compliant = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH3TotalCost = new System.Windows.Forms.TextBox();
            this.DH4Compliant = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH4TotalCost = new System.Windows.Forms.TextBox();
            this.Compliant = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.TotalCost = new System.Windows.Forms.TextBox();
            this.DwellingType = new System.Windows.Forms.TextBox();
            this.HHSRSCompliant = new Lifespan.Custom_Controls.EnhancedCheckBox();
            this.DH2Key7.Name = "DH2Key7";
            this.DH2KeyPoor7.Name = "DH2KeyPoor7";
            this.DH2Key6.Name = "DH2Key6";
            this.DH2KeyPoor6.Name = "DH2KeyPoor6";
            this.DH2Key5.Name = "DH2Key5";
            this.DH2KeyPoor5.Name = "DH2KeyPoor5";
            this.DH2Key4.Name = "DH2Key4";
            this.DH2Key2.Name = "DH2Key2";
            this.DH2KeyPoor2.Name = "DH2KeyPoor2";
            this.DH2Key1.Name = "DH2Key1";
            this.DH2Key4Cost.Name = "DH2Key4Cost";
            this.DH2Key3Cost.Name = "DH2Key3Cost";
            this.DH2Key2Cost.Name = "DH2Key2Cost";
            this.DH2Key1Cost.Name = "DH2Key1Cost";
            this.DH2KeyAge1.Name = "DH2KeyAge1";
            this.DH2KeyAge2.Name = "DH2KeyAge2";
            this.DH2KeyAge3.Name = "DH2KeyAge3";
            this.DH2KeyAge4.Name = "DH2KeyAge4";
            this.DH2KeyAge5.Name = "DH2KeyAge5";
            this.DH2KeyAge6.Name = "DH2KeyAge6";
            this.DH2KeyAge7.Name = "DH2KeyAge7";
            this.DH2KeyAge8.Name = "DH2KeyAge8";
            this.DH2KeyAge9.Name = "DH2KeyAge9";
            this.DH2KeyAge10.Name = "DH2KeyAge10";
            this.DH2KeyAge11.Name = "DH2KeyAge11";
            this.DH2OtherAge1.Name = "DH2OtherAge1";
            this.DH2OtherAge2.Name = "DH2OtherAge2";
            this.DH2OtherAge3.Name = "DH2OtherAge3";
            this.DH2KeyPoor1.Name = "DH2KeyPoor1";
            this.DH2KeyPoor3.Name = "DH2KeyPoor3";
            this.DH2KeyPoor4.Name = "DH2KeyPoor4";
            this.DH2Key3.Name = "DH2Key3";
            this.DH2KeyPoor8.Name = "DH2KeyPoor8";
            this.DH2KeyPoor9.Name = "DH2KeyPoor9";
            this.DH2Key8.Name = "DH2Key8";
            this.DH2KeyPoor10.Name = "DH2KeyPoor10";
            this.DH2KeyPoor11.Name = "DH2KeyPoor11";
            this.DH2Key9.Name = "DH2Key9";
            this.DH2Key10.Name = "DH2Key10";
            this.DH2Key11.Name = "DH2Key11";
            this.DH2OtherPoor1.Name = "DH2OtherPoor1";
            this.DH2Other1.Name = "DH2Other1";
            this.DH2OtherPoor2.Name = "DH2OtherPoor2";
            this.DH2Other2.Name = "DH2Other2";
            this.DH2OtherPoor3.Name = "DH2OtherPoor3";
            this.DH2Other3.Name = "DH2Other3";
            this.DH2Key5Cost.Name = "DH2Key5Cost";
            this.DH2Key6Cost.Name = "DH2Key6Cost";
            this.DH2Key7Cost.Name = "DH2Key7Cost";
            this.DH2Key8Cost.Name = "DH2Key8Cost";
            this.DH2Key9Cost.Name = "DH2Key9Cost";
            this.DH2Key10Cost.Name = "DH2Key10Cost";
            this.DH2Key11Cost.Name = "DH2Key11Cost";
            this.DH2Other1Cost.Name = "DH2Other1Cost";
            this.DH2Other2Cost.Name = "DH2Other2Cost";
            this.DH2Other3Cost.Name = "DH2Other3Cost";
            this.DH2TotalCost.Name = "DH2TotalCost";
            this.DH2Compliant.Name = "DH2Compliant";
            this.DH3Compliant.Name = "DH3Compliant";
            this.DH3TotalCost.Name = "DH3TotalCost";
            this.DH4Compliant.Name = "DH4Compliant";
            this.DH4TotalCost.Name = "DH4TotalCost";
            this.Compliant.Name = "Compliant";
            this.TotalCost.Name = "TotalCost";
            this.DwellingType.Name = "DwellingType";
            this.HHSRSCompliant.Name = "HHSRSCompliant";
            this.tableLayoutPanelDecentHomes = new TableLayoutPanel();
            this.contextMenuStripDecentHomes = new ContextMenuStrip();
            this.complianceBreakdownToolStripMenuItem = new ToolStripMenuItem("Compliance Breakdown...");
            this.SuspendLayout();
            this.complianceBreakdownToolStripMenuItem.Click += new EventHandler(this.complianceBreakdownToolStripMenuItem_Click);
            this.contextMenuStripDecentHomes.Items.Add(this.complianceBreakdownToolStripMenuItem);
            this.tableLayoutPanelDecentHomes.ColumnCount = 4;
            this.tableLayoutPanelDecentHomes.AutoScroll = true;
            this.tableLayoutPanelDecentHomes.Dock = DockStyle.Fill;
            this.tableLayoutPanelDecentHomes.GrowStyle = TableLayoutPanelGrowStyle.AddRows;
            this.tableLayoutPanelDecentHomes.ContextMenuStrip = this.contextMenuStripDecentHomes;
            foreach (Control control in new Control[] { this.DH2Key7, this.DH2KeyPoor7, this.DH2Key6, this.DH2KeyPoor6, this.DH2Key5, this.DH2KeyPoor5, this.DH2Key4, this.DH2Key2, this.DH2KeyPoor2, this.DH2Key1, this.DH2Key4Cost, this.DH2Key3Cost, this.DH2Key2Cost, this.DH2Key1Cost, this.DH2KeyAge1, this.DH2KeyAge2, this.DH2KeyAge3, this.DH2KeyAge4, this.DH2KeyAge5, this.DH2KeyAge6, this.DH2KeyAge7, this.DH2KeyAge8, this.DH2KeyAge9, this.DH2KeyAge10, this.DH2KeyAge11, this.DH2OtherAge1, this.DH2OtherAge2, this.DH2OtherAge3, this.DH2KeyPoor1, this.DH2KeyPoor3, this.DH2KeyPoor4, this.DH2Key3, this.DH2KeyPoor8, this.DH2KeyPoor9, this.DH2Key8, this.DH2KeyPoor10, this.DH2KeyPoor11, this.DH2Key9, this.DH2Key10, this.DH2Key11, this.DH2OtherPoor1, this.DH2Other1, this.DH2OtherPoor2, this.DH2Other2, this.DH2OtherPoor3, this.DH2Other3, this.DH2Key5Cost, this.DH2Key6Cost, this.DH2Key7Cost, this.DH2Key8Cost, this.DH2Key9Cost, this.DH2Key10Cost, this.DH2Key11Cost, this.DH2Other1Cost, this.DH2Other2Cost, this.DH2Other3Cost, this.DH2TotalCost, this.DH2Compliant, this.DH3Compliant, this.DH3TotalCost, this.DH4Compliant, this.DH4TotalCost, this.Compliant, this.TotalCost, this.DwellingType, this.HHSRSCompliant })
            {
                control.Enabled = true;
                if (control is TextBox) ((TextBox)control).ReadOnly = true;
                if (control is CheckBox) { ((CheckBox)control).AutoCheck = false; control.Text = string.Empty; }
                control.DoubleClick += new EventHandler(this.Component_DoubleClick);
                // Each field under its column label; the HHSRS flag has none there.
                this.tableLayoutPanelDecentHomes.Controls.Add(new Label { AutoSize = true, Text = control == this.HHSRSCompliant ? "HHSRS Compliant" : new Lifespan.Business_Objects.DataDictionary().GetHumanDescription(Lifespan.Business_Objects.DataDictionary.LifespanDataSets.DecentHomes, control.Name) });
                this.tableLayoutPanelDecentHomes.Controls.Add(control);
            }
            this.Controls.Add(this.tableLayoutPanelDecentHomes);
            this.ContextMenuStrip = this.contextMenuStripDecentHomes;
            this.Size = new System.Drawing.Size(800, 600);
            this.Load += new EventHandler(this.UserControlDecentHomes_Load);
            this.ResumeLayout(false);
        }
    }
}
