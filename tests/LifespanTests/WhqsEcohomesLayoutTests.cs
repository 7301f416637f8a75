using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>The WHQS panel's requirement rows, the Ecohomes analysis with nothing assessed and the Ecohomes form's captions.</summary>
    public class WhqsEcohomesLayoutTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;

        public WhqsEcohomesLayoutTests(ShippedDatabase database)
        {
            this.database = database;
            database.LogOn();
        }

        static IEnumerable<Control> All(Control parent)
        {
            return parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(All(c)));
        }

        // Each WHQS requirement's caption, compliant box, cost and override stand on one row, in the columns of their headings.
        [Fact]
        public void WhqsRequirementBoxesStandOnTheirCaptionsRow()
        {
            using (var whqs = new UserControlWHQS())
            {
                var misplaced = new List<string>();
                foreach (TableLayoutPanel table in All(whqs).OfType<TableLayoutPanel>())
                    foreach (Control caption in table.Controls.Cast<Control>().Where(c => Regex.IsMatch(c.Name, @"^R\d+_\w+Caption$")))
                    {
                        string item = caption.Name.Substring(0, caption.Name.Length - "Caption".Length);
                        string[] parts = { "Caption", "Class", "Cost", "Override" };
                        for (int column = 0; column < parts.Length; column++)
                        {
                            Control box = table.Controls[item + parts[column]];
                            if (box == null) continue;
                            TableLayoutPanelCellPosition at = table.GetCellPosition(box);
                            if (at.Row != table.GetCellPosition(caption).Row || at.Column != column) misplaced.Add(table.Name + ": " + box.Name + " at " + at);
                        }
                    }
                Assert.Empty(misplaced);
            }
        }

        // The analysis opens on a filter with no Ecohomes assessment and shows its totals.
        [Fact]
        public void EcohomesAnalysisOpensWithNoAssessments()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormEcohomes_Analysis())
            {
                foreach (string uprn in new[] { "EA-1", "EA-2" })
                    new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = uprn + " Mill Lane", Town = "York" }, server);
                ListViewItem[] list = null;
                Utilities.PropertyFilter = new PropertyListFilter(server, ref list);
                Utilities.PropertyFilter.GetProperties();
                List<string> dialogs = ModuleJobTests.Dialogs(() => form.LoadFormData());
                Assert.Equal(new object[] { false, 0, "0", "52" }, new object[] { form.IsDisposed, dialogs.Count, form.Controls.Find("TotalAssessments", true)[0].Text,
                    form.Controls.Find("CurrentGroupScore", true)[0].Text });
            }
        }

        // The credit tabs' captions are the credits' descriptions, not numbers or field names.
        [Fact]
        public void EcohomesCreditCaptionsAreTheirDescriptions()
        {
            using (var form = new FormEcohomes_Modify())
            {
                List<Control> tabs = All(form.Controls.Find("tabControl1", true)[0]).Where(c => c is Label || c is CheckBox).ToList();
                Assert.Empty(tabs.Where(c => c.Text.Length > 0 && (c.Text.All(char.IsDigit) || c.Text == c.Name || "label" + c.Text == c.Name)).Select(c => c.Name + "=" + c.Text));
                Assert.Equal(new Lifespan.Business_Objects.EcohomesBusObj().GetHumanDescription("Wat1a"), form.Controls.Find("Wat1aCompliant", true)[0].Text);
            }
        }
    }
}
