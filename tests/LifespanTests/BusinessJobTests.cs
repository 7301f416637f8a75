/*
 * Tests that drive the cost modelling, custom report and export jobs against a database fixture
 * shared by the whole class. Each test seeds rows through SQLServer where it needs them, opens the
 * form or object, and fires its private click handlers or reads its private fields by reflection.
 * It then checks the result: a filter's query text, the pixels of a saved chart, a report query,
 * an exported XML file or a serialized design.
 */
using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml.Linq;
using Lifespan;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>The business functions' jobs (cost modelling, custom reports, exports) against the shipped database.</summary>
    public class BusinessJobTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;

        /// <summary>
        /// xUnit builds a new instance of this class for every test, so LogOn runs before each test
        /// on the one shared fixture.
        /// </summary>
        public BusinessJobTests(ShippedDatabase database)
        {
            this.database = database;
            database.LogOn();
        }

        /// <summary>
        /// Reads a private instance field by name; if no such field exists, GetField returns null
        /// and the call fails with a NullReferenceException.
        /// </summary>
        static object Field(object owner, string name)
        {
            return owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
        }

        /// <summary>
        /// Calls a private event handler as a click would, with a null sender and EventArgs.Empty,
        /// so the handler must take exactly those two parameters.
        /// </summary>
        static void Run(object form, string handler)
        {
            form.GetType().GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { null, EventArgs.Empty });
        }

        [Fact]
        public void NewCostModelCommandLeavesOutTheFutureReplacementsOfConditionX()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var wizard = new CostModelling_CommandWizard())
            {
                wizard.LoadFormData(new CostModel(), new ModellingCommandContainer(), Utilities.EditMode.Create, new ModellingCommandContainerCollection());
                // The expected filter excludes the code of the default 'X' condition, so the test
                // looks that code up instead of fixing it.
                int x = ConvertAdapter.ToInt32(server.ExecuteScalar("select [ConditionCode] from [Lookup - Condition Codes] where [Condition] = 'X' and [Default] = 1"));
                // Runs of whitespace become one space and " )" is closed up, so the comparison
                // ignores layout: "(( [..] <> '7' ) )" becomes "(( [..] <> '7'))".
                Assert.Equal("(([Surveys - Maintenance - Data].[ConditionCode] <> '" + x + "'))",
                    System.Text.RegularExpressions.Regex.Replace(((ConventionalFilter)Field(wizard, "ExcludeFutureReplacements")).BuildDatabaseQuery(), @"\s+", " ").Replace(" )", ")"));
            }
        }

        // The exported picture draws the model: the budget's line (100) a quarter as high above the zero line as the annualised sum's (400, the one year's works).
        [Fact]
        public void CostModelStandardChartImageDrawsTheModel()
        {
            using (var server = new SQLServer(database.ConnectionString)) ShellJobTests.PropertyList(server, new[] { new BusinessMoreJobTests(database).Works("CH-1", "North", "2063, 400") });
            using (var modelling = new CostModelling())
            {
                modelling.Show();
                var model = (CostModel)Field(modelling, "CurrentModel");
                // A one-year model over 2063 makes the annualised sum exactly the 400 of works
                // seeded for that year.
                model.StartYear = model.EndYear = 2063;
                model.AnnualBudget = 100;
                BusinessMoreJobTests.RunModels(modelling, () => Run(modelling, "MenuItemRefresh_Click"));
                // The chart handler opens modal dialogs. A modal loop still pumps messages, so
                // this timer's ticks cancel each visible modal form and the synchronous Run call
                // can return.
                var timer = new Timer { Interval = 300 };
                timer.Tick += (s, e) => { foreach (Form dialog in Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.Visible).ToList()) dialog.DialogResult = DialogResult.Cancel; };
                timer.Start();
                Run(modelling, "StandardChartToolStripMenuItem_Click");
                timer.Stop();
                var chart = (dotnetCHARTING.WinForms.Chart)Field(modelling, "StandardChart");
                // The chart has been written as a PNG into its temp directory under the file
                // manager's file name.
                using (var image = new System.Drawing.Bitmap(Path.Combine(chart.TempDirectory, chart.FileManager.FileName + ".png")))
                {
                    // The rows that a line of the colour crosses the picture on: the plot's grey frame, the black budget line, the red annualised sum line.
                    Func<Func<System.Drawing.Color, bool>, int[]> rows = colour => Enumerable.Range(0, image.Height).Where(y => Enumerable.Range(0, image.Width).Count(x => colour(image.GetPixel(x, y))) > image.Width / 2).ToArray();
                    // Screen y grows downward, so Max picks the lowest grey row, the bottom edge
                    // of the frame, which is taken as the zero line; each channel must lie within
                    // 24 of 128.
                    double zero = rows(c => Math.Abs(c.R - 128) < 25 && Math.Abs(c.G - 128) < 25 && Math.Abs(c.B - 128) < 25).Max();
                    // Lines can be several pixels thick, so the rows of each colour are averaged
                    // to find the line's centre.
                    double budget = rows(c => c.R + c.G + c.B < 150).Average(), sum = rows(c => c.R > 200 && c.G < 60 && c.B < 60).Average();
                    // Heights are measured up from zero, so the ratio should be 100/400 = 0.25.
                    // For example, zero at 400, sum at 100 and budget at 325 gives 75/300 = 0.25.
                    Assert.InRange((zero - budget) / (zero - sum), 0.24, 0.26);
                }
            }
        }

        [Fact]
        public void MaintenanceComponentReportTakesTheComponentsTickedInTheWizard()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var wizard = new CustomReports_Wizard())
            {
                // Builds a chain of rates type, group and item, each linked to the newest code of
                // its parent via max(). The wizard lists the item as "Internal - Kitchens -
                // Worktops".
                server.Execute("insert into [Lookup - Rates Types] ([MenuOrder],[Type]) values (1, 'Internal')");
                server.Execute("insert into [Lookup - Rates Groups] ([Group],[RatesTypeCode]) select 'Kitchens', max(RatesTypeCode) from [Lookup - Rates Types]");
                // @@IDENTITY returns the new item's code, which the report's IN list must contain.
                int item = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Items] ([Item],[RatesGroupCode]) select 'Worktops', max(RatesGroupCode) from [Lookup - Rates Groups]; select @@IDENTITY"));
                wizard.LoadFormData(0, Utilities.EditMode.Create, null);
                // The wizard's fields sit in its first child container, which must hold exactly
                // one ComboBox and exactly one CheckedListBox for Single to succeed.
                var controls = wizard.Controls[0].Controls;
                controls.OfType<ComboBox>().Single().SelectedItem = CustomReportFactory.GetHumanReportType(CustomReportFactory.ReportType.MaintenanceComponent);
                controls.OfType<TextBox>().First().Text = "Kitchen works";
                CheckedListBox components = controls.OfType<CheckedListBox>().Single();
                // Single throws unless exactly one entry has this text, so a duplicate entry from
                // earlier seeding would fail the test here.
                components.SetItemChecked(components.Items.IndexOf(components.Items.Cast<ListItem>().Single(i => i.Text == "Internal - Kitchens - Worktops")), true);
                Run(wizard, "buttonOK_Click");
                Assert.Equal(DialogResult.OK, wizard.DialogResult);
                Assert.Contains("[RatesItemCode] IN (" + item + ")", wizard.CurrentReport.BuildReportQuery());
            }
        }

        [Fact]
        public void OmniledgerExportWritesTheUpdatePropOfEveryPropertyTheLastToo()
        {
            // A fresh GUID-named folder keeps this run's export apart from any other file called
            // PMUDate.XML.
            string folder = Path.Combine(Path.GetTempPath(), "omni-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            using (var server = new SQLServer(database.ConnectionString))
            {
                // Seeds the lookups that a maintenance row refers to: a condition, a priority, and
                // a rates header whose 'Replace' rate is mapped to an Omniledger element.
                int condition = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Condition Codes] ([Condition],[MenuOrder]) values ('C', 3); select @@IDENTITY"));
                int priority = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Priority Codes] ([Priority],[MenuOrder]) values ('2', 1); select @@IDENTITY"));
                int header = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Header] ([Material]) values ('Felt'); select @@IDENTITY"));
                int rate = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Data] ([RatesHeaderCode],[ActionType],[Cost],[UOM]) values (" + header + ", 'Replace', 40, 'm2'); select @@IDENTITY"));
                server.Execute("insert into [Interface - OmniledgerRatesLookup] ([OmniledgerDescription],[OmniledgerElementCode],[RatesHeaderCode]) values ('Flat roof', 12, " + header + ")");
                // Two properties, each with one uncompleted 2030 maintenance row, so both should
                // appear in the export.
                foreach (string uprn in new[] { "OM-1", "OM-2" })
                {
                    new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = uprn + " Mill Lane" }, server);
                    int property = new AddressDao().SelectAddress(uprn, server).PropertyCode;
                    int mh = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Header] ([PropertyCode],[RatesHeaderCode]) values (" + property + ", " + header + "); select @@IDENTITY"));
                    server.Execute("insert into [Surveys - Maintenance - Data] ([MaintenanceHeaderCode],[PropertyCode],[ConditionCode],[PriorityCode],[RatesDataCode],[Completed],[ActionYear],[Quantity],[Cost]) values ("
                        + mh + ", " + property + ", " + condition + ", " + priority + ", " + rate + ", 0, 2030, 10, 400)");
                }
                // The export reads its folder and asbestos flag from these settings, so they are
                // set before it runs.
                Lifespan.SystemSettings.OmniledgerExportFolder = folder;
                Lifespan.SystemSettings.OmniledgerExportAsbestosFlag = true;
            }
            new Lifespan.OmniledgerInterface.OmniledgerLink().ExportPlannedMaintenance();
            XDocument export = XDocument.Load(Path.Combine(folder, "PMUDate.XML"));
            // The exact sequence is compared, so the export fails this check if it drops the last
            // property.
            Assert.Equal(new[] { "OM-1", "OM-2" }, export.Root.Elements("UpdateProp").Select(e => (string)e.Element("PKey")));
            Assert.Equal(new[] { "OM-1", "OM-2" }, export.Root.Elements("Update").Select(e => (string)e.Element("PKey")));
            // Runs only when every assertion passes; a failure leaves the folder behind.
            Directory.Delete(folder, true);
        }

        [Fact]
        public void CostModelDesignXmlEndsAtItsClosingTag()
        {
            // A purpose long enough that the design is written in several pieces.
            string design = new CostModel { ModelName = "Roofs", Purpose = string.Concat(Enumerable.Repeat("Renew the roofs of the pre-1919 terraces. ", 150)) }.DesignXml;
            // An ordinal check that nothing, not even whitespace or stray characters, follows the
            // closing tag.
            Assert.EndsWith("</CostModel>", design, StringComparison.Ordinal);
            // A leading byte-order mark character, if present, is removed before parsing, and the
            // parse confirms the whole text is well-formed XML.
            Assert.Equal("Roofs", (string)XDocument.Parse(design.TrimStart('\uFEFF')).Root.Element("ModelName"));
        }
    }
}
