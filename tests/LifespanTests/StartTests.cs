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
            database.LogOn();
        }

        [Fact]
        public void BlankIndicativeCostIsSavedAsTheNumberThePortfolioFormReads()
        {
            using (FormRdSAP2009_ALTAZO_IndicativeCosts form = new FormRdSAP2009_ALTAZO_IndicativeCosts())
            {
                System.Reflection.MethodInfo sqlNumber = typeof(FormRdSAP2009_ALTAZO_IndicativeCosts).GetMethod("SqlNumber", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                Assert.Equal("0", sqlNumber.Invoke(form, new object[] { "" }));
                Assert.Equal("250", sqlNumber.Invoke(form, new object[] { "250" }));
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
                ToolStripItem walls = ShellJobTests.Field<ToolStripMenuItem>(screen, "batchApplyToolStripMenuItem").DropDownItems.Cast<ToolStripItem>().Single(i => i.Text == "Walls");
                ShellJobTests.Answering("OK", walls.PerformClick, dialog =>
                {
                    bool properties = dialog is FormGenericPropertySelection;
                    if (properties) ShellJobTests.Field<RadioButton>(dialog, "ApplyToSelected").Checked = true;
                    else ShellJobTests.Field<ComboBox>(dialog, "WallConstructionMain").SelectedItem = "Solid Brick";
                    ShellJobTests.Field<Button>(dialog, properties ? "buttonOk" : "Save").PerformClick();
                });
                Assert.Equal(new[] { "Solid Brick", "Solid Brick" }, codes.Select(code => ConvertAdapter.ToString(server.ExecuteScalar("select [WallConstructionMain] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = " + code))));
            }
        }
    }
}
