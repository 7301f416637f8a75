/*
 * Opens the Ecohomes analysis over a property filter holding two new addresses with no Ecohomes
 * assessment. It checks the form stays open, raises no dialog, and shows 0 assessments and a group
 * score of 52.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>The Ecohomes analysis with nothing assessed.</summary>
    public class WhqsEcohomesLayoutTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;

        public WhqsEcohomesLayoutTests(ShippedDatabase database)
        {
            this.database = database;
            // xUnit builds a new class instance for each test while sharing the one fixture, so
            // logging on here repeats per test.
            database.LogOn();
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
                // The filter is set on the static Utilities before the form loads, and the list
                // passed by reference starts as null.
                Utilities.PropertyFilter = new PropertyListFilter(server, ref list);
                Utilities.PropertyFilter.GetProperties();
                List<string> dialogs = ModuleJobTests.Dialogs(() => form.LoadFormData());
                Assert.Equal(new object[] { false, 0, "0", "52" }, new object[] { form.IsDisposed, dialogs.Count, form.Controls.Find("TotalAssessments", true)[0].Text,
                    form.Controls.Find("CurrentGroupScore", true)[0].Text });
            }
        }
    }
}
