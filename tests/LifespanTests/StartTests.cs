/*
 * Drives real WinForms screens against the shared catalog of the shipped database: it fills in
 * boxes, presses buttons and reads back what reached the tables. xUnit builds a new StartTests for
 * each test, so LogOn resets the global settings and current user before every test. The
 * batch-apply test borrows helpers from other test classes to create surveyed properties and to
 * answer each dialog the menu item opens.
 */
using System.Linq;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Xunit;

namespace LifespanTests
{
    public class StartTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;

        public StartTests(ShippedDatabase database)
        {
            this.database = database;
            // Runs before each test, because xUnit creates a new instance of the class per test.
            database.LogOn();
        }

        // CiHA > Indicative Costs, OK: a cost box left blank is saved as 0 beside the cost typed, numbers the portfolio form reads.
        [Fact]
        public void BlankIndicativeCostIsSavedAsTheNumberThePortfolioFormReads()
        {
            // The RdSAP 2009 code keeps its own connection string, separate from SystemSettings,
            // so it must be pointed at this catalog as well.
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
            using (var server = new SQLServer(database.ConnectionString))
            using (FormRdSAP2009_ALTAZO_IndicativeCosts form = new FormRdSAP2009_ALTAZO_IndicativeCosts())
            {
                form.Show();
                form.Controls.Find("A_IndicativeCost", true)[0].Text = "";
                form.Controls.Find("B_IndicativeCost", true)[0].Text = "250";
                form.btnOK.PerformClick();
                // The saved values are read back from the table's row.
                System.Data.DataRow row = server.GetDataRow("select [A_IndicativeCost], [B_IndicativeCost] from [ALTAZO_IndicativeCosts]");
                // The blank A box is stored as 0.0 and B as 250.0; both come back as doubles.
                Assert.Equal(new object[] { 0.0, 250.0 }, new[] { row[0], row[1] });
            }
        }

        // RdSAP 2005 > Batch Apply > Walls: the walls entered are written to the survey of each ticked property.
        [Fact]
        public void RdSAP2005BatchApplyWritesTheWallsToEachTickedProperty()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2005())
            {
                int[] codes = { EnergyScreenMoreTests.Surveyed("SB-1", server), EnergyScreenMoreTests.Surveyed("SB-2", server) };
                ShellJobTests.PropertyList(server, codes, codes);
                screen.LoadFormData(codes[0]);
                // Single throws unless exactly one item of the Batch Apply menu is labelled
                // "Walls".
                ToolStripItem walls = ShellJobTests.Field<ToolStripMenuItem>(screen, "batchApplyToolStripMenuItem").DropDownItems.Cast<ToolStripItem>().Single(i => i.Text == "Walls");
                // The handler runs for each dialog that opens. The property-selection dialog is
                // set to apply to the selected properties, and the walls dialog gets "Solid Brick"
                // and is saved.
                ShellJobTests.Answering("OK", walls.PerformClick, dialog =>
                {
                    bool properties = dialog is FormGenericPropertySelection;
                    if (properties) ShellJobTests.Field<RadioButton>(dialog, "ApplyToSelected").Checked = true;
                    else ShellJobTests.Field<ComboBox>(dialog, "WallConstructionMain").SelectedItem = "Solid Brick";
                    ShellJobTests.Field<Button>(dialog, properties ? "buttonOk" : "Save").PerformClick();
                });
                // The wall construction is read separately for each property code, so both ticked
                // properties must hold the value.
                Assert.Equal(new[] { "Solid Brick", "Solid Brick" }, codes.Select(code => ConvertAdapter.ToString(server.ExecuteScalar("select [WallConstructionMain] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = " + code))));
            }
        }
    }
}
