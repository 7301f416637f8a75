/*
 * Tests run the custom report window and the Decent Homes panel against the shipped database. They
 * seed locations, addresses and survey rows through the data access objects and raw SQL, then read
 * results from the forms' private fields or from the dialogs the forms raise. Each test logs on,
 * opens its own SQLServer connection for seeding, and lets the form work out the report when it is
 * shown. The warning that names left-out properties is captured from its dialog text. Each test
 * uses its own UPRN prefix, because a class fixture's database is shared by the tests in that
 * class.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Data.SqlClient;
using Lifespan;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>Custom reports with their default groupings on the shipped database.</summary>
    public class CustomReportJobTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        public CustomReportJobTests(ShippedDatabase database) { this.database = database; }

        [Fact]
        public void GroupedReportCountsThePropertyWithLocationsAndNamesTheOneWithout()
        {
            // Log on first, so the forms and the report queries run as a signed-in user.
            database.LogOn();
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new CustomReports())
            {
                var addresses = new AddressDao();
                // One category is created for each of the four location levels. CR-1 then refers
                // to code 1 at every level, while CR-2 has no location codes at all.
                foreach (Utilities.LocationDescription location in new[] { Utilities.LocationDescription.District, Utilities.LocationDescription.Estate,
                    Utilities.LocationDescription.Block, Utilities.LocationDescription.Archetype })
                    addresses.CreateLocationCategory(location, new LocationCategory { Name = location + " one" }, server);
                addresses.CreateAddress(new Address { UPRN = "CR-1", Address1 = "1 Mill Lane", DistrictCode = 1, EstateCode = 1, BlockCode = 1, ArchetypeCode = 1 }, server);
                addresses.CreateAddress(new Address { UPRN = "CR-2", Address1 = "2 Mill Lane" }, server);

                // The PropertyCount report is set to its own default groupings before the form
                // gets it, so the grouping levels come from the report and not from the design.
                AbstractReport report = CustomReportFactory.CreateCustomReport(CustomReportFactory.ReportType.PropertyCount);
                report.ReportGroupings = report.GetDefaultCustomGroupings();
                form.LoadFormData(report, new CustomReportDesign());
                // Wait polls until the shown form has filled GridViewTable. The single dialog
                // answered with OK along the way is kept as the warning, and Single requires that
                // exactly one appeared.
                string warning = ShellJobTests.Answering("OK", () => { form.Show(); BusinessMoreJobTests.Wait(() => ShellJobTests.Field<System.Data.DataTable>(form, "GridViewTable") != null); }).Single();

                // The totals row and one grouped row, of the one property with its locations.
                System.Data.DataTable shown = ShellJobTests.Field<System.Data.DataTable>(form, "GridViewTable");
                // There are two rows: the totals row first, then one grouped row for CR-1, counted
                // as 1 property. CR-2 has no locations, so it falls outside every group and is
                // named last in the warning instead.
                Assert.Equal(2, shown.Rows.Count);
                Assert.Equal(1.0, ConvertAdapter.ToDouble(shown.Rows[0]["Properties"]));
                Assert.EndsWith(Environment.NewLine + "CR-2", warning);
            }
        }

        [Fact]
        public void MaintenanceComponentReportNamesThePropertiesWithWorksItsGroupingsLeaveOut()
        {
            database.LogOn();
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new CustomReports())
            {
                // A rates type, group and item chain is inserted. Each child takes its parent's
                // code with max(), which assumes the parent just inserted has the highest code.
                server.Execute("insert into [Lookup - Rates Types] ([MenuOrder],[Type]) values (1, 'External')");
                server.Execute("insert into [Lookup - Rates Groups] ([Group],[RatesTypeCode]) select 'Rainwater', max(RatesTypeCode) from [Lookup - Rates Types]");
                // @@IDENTITY returns the new item's code, which both the maintenance rows and the
                // report's RatesItems filter use.
                int item = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Items] ([Item],[RatesGroupCode]) select 'Gutters', max(RatesGroupCode) from [Lookup - Rates Groups]; select @@IDENTITY"));
                foreach (string uprn in new[] { "MC-1", "MC-2" })
                {
                    new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = uprn + " Mill Lane" }, server);
                    // The header row goes in first, because the data row takes
                    // max(MaintenanceHeaderCode), the header just inserted. A fresh SqlParameter
                    // carries the same code into the second command.
                    var code = new SqlParameter("@code", new AddressDao().GetPropertyCode(uprn, server));
                    server.Execute("insert into [Surveys - Maintenance - Header] ([PropertyCode]) values (@code)", code);
                    server.Execute("insert into [Surveys - Maintenance - Data] ([MaintenanceHeaderCode],[PropertyCode],[RatesItemCode],[ActionYear],[Completed],[Cost],[ScaffoldCost]) " +
                        "select max([MaintenanceHeaderCode]), @code, @item, 2031, 0, 100, 0 from [Surveys - Maintenance - Header]", new SqlParameter("@code", code.Value), new SqlParameter("@item", item));
                }
                // The report covers 2031 only and the one item, so it matches both seeded rows,
                // each costing 100. Neither property has locations, so the default groupings leave
                // both out, and the warning ends with MC-1 and MC-2 on separate lines.
                var report = new MaintenanceComponentReport { StartYear = 2031, EndYear = 2031, RatesItems = new List<RatesItem> { new RatesItem { RatesItemCode = item } } };
                report.ReportGroupings = report.GetDefaultCustomGroupings();
                form.LoadFormData(report, new CustomReportDesign());
                string warning = ShellJobTests.Answering("OK", () => { form.Show(); BusinessMoreJobTests.Wait(() => ShellJobTests.Field<System.Data.DataTable>(form, "GridViewTable") != null); }).Single();
                Assert.EndsWith("MC-1" + Environment.NewLine + "MC-2", warning);
            }
        }
    }

    /// <summary>The Decent Homes compliance breakdown on its own copy of the shipped database.</summary>
    public class DecentHomesBreakdownJobTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        public DecentHomesBreakdownJobTests(ShippedDatabase database) { this.database = database; }

        [Fact]
        public void ComplianceBreakdownNamesTheAssessedDwellingWithoutLocations()
        {
            database.LogOn();
            using (var server = new SQLServer(database.ConnectionString))
            using (var panel = new UserControlDecentHomes())
            {
                var addresses = new AddressDao();
                // CreateLocationCategory adds the district North and the estate Hill Estate. DH-1
                // refers to code 1 of each, and DH-2 refers to neither.
                addresses.CreateLocationCategory(Utilities.LocationDescription.District, new LocationCategory { Name = "North" }, server);
                addresses.CreateLocationCategory(Utilities.LocationDescription.Estate, new LocationCategory { Name = "Hill Estate" }, server);
                addresses.CreateAddress(new Address { UPRN = "DH-1", Address1 = "1 Mill Lane", DistrictCode = 1, EstateCode = 1 }, server);
                addresses.CreateAddress(new Address { UPRN = "DH-2", Address1 = "2 Mill Lane" }, server);
                // Both dwellings get a Decent Homes record, so each is assessed and only their
                // locations differ.
                foreach (string uprn in new[] { "DH-1", "DH-2" })
                    new DecentHomesDao().CreateDecentHomes(new DecentHomes { PropertyCode = addresses.GetPropertyCode(uprn, server), DwellingType = "House or Bungalow" }, server);

                // The breakdown's dialogs (its warning, then the file dialog of the export) are read and closed as they open.
                var shown = new List<string>();
                // This is a Windows Forms timer, so it ticks on this thread's message loop, which
                // the modal dialogs keep pumping while the handler waits on them.
                var closer = new Timer { Interval = 200 };
                closer.Tick += (sender, e) =>
                {
                    // Every open modal form is recorded and then cancelled. Setting DialogResult
                    // is what ends its modal loop, which lets the handler carry on.
                    foreach (Form dialog in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToArray())
                    {
                        // If the dialog type has the private msgbox_text field, the message text
                        // is read from it. Otherwise the dialog's title is recorded, for example
                        // for the file dialog.
                        var text = dialog.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                        shown.Add(text == null ? dialog.Text : (string)text.GetValue(dialog));
                        dialog.DialogResult = DialogResult.Cancel;
                    }
                };
                closer.Start();
                // The menu handler is private, so it is invoked by reflection with a null sender.
                // It returns only after its dialogs have been closed by the timer.
                typeof(UserControlDecentHomes).GetMethod("complianceBreakdownToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)
                    .Invoke(panel, new object[] { null, EventArgs.Empty });
                // Stopping the timer here keeps it from closing dialogs that later tests open.
                closer.Stop();

                // Exactly one recorded text must mention left-out properties. It names DH-2, which
                // has no district or estate, and not DH-1, which has both.
                string warning = shown.Single(text => text.Contains("left out"));
                Assert.Contains("DH-2", warning);
                Assert.DoesNotContain("DH-1", warning);
            }
        }
    }
}
