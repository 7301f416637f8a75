using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Xunit;
using static LifespanTests.ShellJobTests;
using static LifespanTests.BusinessMoreJobTests;

namespace LifespanTests
{
    /// <summary>The cost-modelling window's Export menu, run through its handler against the stand-in with the shipped schema.</summary>
    public class CostModelExportJobTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;

        public CostModelExportJobTests(ShippedDatabase database) { this.database = database; }

        // Export > Standard Breakdown writes the standard model's visible columns as a table.
        [Fact]
        public void StandardBreakdownIsWrittenAsATable()
        {
            var business = new BusinessMoreJobTests(database);
            PropertyList(LogOn(database), new[] { business.Works("CE-1", "East", "2065, 120"), business.Works("CE-2", "West", "2065, 300") });
            string personal = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            string[] before = Directory.GetFiles(personal, "*.csv");
            using (var form = new CostModelling())
            {
                RunByDistrict(form, 2065);
                var open = Application.OpenForms.OfType<PropertyAssetsProgressBar>().ToList();  // not one an earlier test left open
                Answering("OK", () => Click(form, "StandardBreakdownToolStripMenuItem_Click"), dialog =>
                {
                    Field<ComboBox>(dialog, "comboFormat").SelectedIndex = 2;
                    Field<Button>(dialog, "buttonOK").PerformClick();
                });
                // The export thread writes the file, then opens it with the desktop's program, which Mono refuses (see the README), and shows
                // the error window on its own thread: that window is closed from here, this thread drawing nothing meanwhile (Mono's drawing
                // does not take two threads at once).
                Func<Lifespan.Forms.FormErrorReporting> shown = () => Application.OpenForms.OfType<Lifespan.Forms.FormErrorReporting>().FirstOrDefault(f => f.IsHandleCreated && f.Visible);
                for (int wait = 0; shown() == null && wait < 400; wait++) System.Threading.Thread.Sleep(50);
                shown().Invoke((Action)shown().Close);
                for (int wait = 0; shown() != null && wait < 400; wait++) System.Threading.Thread.Sleep(50);
                Wait(() => !Application.OpenForms.OfType<PropertyAssetsProgressBar>().Except(open).Any());
                string file = Directory.GetFiles(personal, "*.csv").Except(before).Single();
                Assert.Equal(new[] { "District,2065:Investment,2065:Compliance,2065:Future,2065:Total", "Total Costs,420,0,0,420", "East,120,0,0,120", "West,300,0,0,300" }, File.ReadAllLines(file));
            }
        }
    }
}
