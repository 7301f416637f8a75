/*
 * Tests the workbook reports whose handlers stop at the licence check in the AsposeCellsWrapper
 * constructor. Each test seeds rows under its own UPRN prefix and runs the report's handler
 * through the Shell test helpers, answering its dialogs. The Report helper then writes the
 * workbook from the wrapper built behind the check and reads the sheet back as text rows. The
 * assertions look only at the test's prefix or at named columns, since the shared database also
 * holds other tests' rows. Each class instance makes its own temp folder and deletes it on
 * Dispose.
 */
using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Xunit;
using static LifespanTests.ShellJobTests;
using static LifespanTests.ShellMoreJobTests;

namespace LifespanTests
{
    /// <summary>
    /// The workbook reports whose handlers hand their query to the AsposeCellsWrapper constructor,
    /// where the licence check stops them: each handler run as the program runs it, then the
    /// wrapper it would have made begun behind the check and the written rows checked.
    /// </summary>
    public class ListReportJobTests : IClassFixture<ShippedDatabase>, IDisposable
    {
        /// <summary>
        /// Logged on through the shared helper for each class instance; every seeding query below
        /// uses this connection.
        /// </summary>
        readonly SQLServer server;
        /// <summary>
        /// A new GUID per instance keeps report files from different tests apart.
        /// </summary>
        readonly string folder = Path.Combine(Path.GetTempPath(), "lists-" + Guid.NewGuid().ToString("N"));

        public ListReportJobTests(ShippedDatabase database) { server = LogOn(database); Directory.CreateDirectory(folder); }

        public void Dispose() { Directory.Delete(folder, true); }

        /// <summary>Runs the handler (its options dialog given the file), asserts the licence stopped it, and writes its report behind the check; returns the sheet's rows from the header down.</summary>
        string[][] Report(Action handler)
        {
            // Each report call writes to a new file in the instance's folder.
            string file = Path.Combine(folder, Guid.NewGuid().ToString("N") + ".xls");
            AsposeCellsWrapper wrapper = null;
            // The handler runs behind the licence check and leaves its wrapper in the local
            // variable. Its options dialog is answered by typing the file path and clicking OK.
            // The messages collected here are checked below for the licence refusal.
            var refused = Answering("OK", () => wrapper = BehindTheLicence.Wrapper(handler, file),
                dialog => { Field<TextBox>(dialog, "textFilePath").Text = file; Field<Button>(dialog, "buttonOK").PerformClick(); });
            // Writes the workbook from the wrapper captured above; each message it shows must be
            // the saved notice.
            var errors = Answering("OK", wrapper.GenerateExcelDocument);
            // On failure, every collected message is shown, one per line.
            Assert.True(refused.Any(e => e.Contains("license")) && errors.All(e => e.StartsWith("Your file has been saved")), string.Join("\n", refused.Concat(errors)));
            var cells = new Aspose.Cells.Workbook(file).Worksheets[0].Cells;
            // Reads zero-based rows 2 through 13 (Range(2, 12)) and columns 0 through 39 as
            // strings, then drops rows that are wholly blank. rows[0] is then the header.
            return Enumerable.Range(2, 12).Select(r => Enumerable.Range(0, 40).Select(c => Convert.ToString(cells[r, c].Value)).ToArray())
                .Where(row => row.Any(v => v != "")).ToArray();
        }

        // Shell: Reports > List of Properties / with Notes / RdSAP 2005 / RdSAP 2009 ratings / Compliance, and the RdSAP 2005-2001 comparison:
        // the ticked properties of the list, each with the column its report adds.
        [Theory]
        [InlineData("listPropertiesToolStripMenuItem_Click", "Postcode", "", "YO1 1AA", "LR1-1 LR1-2")]
        [InlineData("listPropertiesWithNotesToolStripMenuItem_Click", "Comments", "update [Surveys - Properties] set [Comments] = 'Damp in hall' where [PropertyCode] = @p", "Damp in hall", "LR2-1 LR2-2")]
        [InlineData("listPropertiesWithEnergyRatingsToolStripMenuItem_Click", "Potential EI Rating", "insert into [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] ([PropertyCode], [Potential_EIrating]) values (@p, 71)", "71", "LR3-1 LR3-2")]
        [InlineData("rdSap2009RatingsReport_Click", "Potential EI Rating", "insert into [P_Improvements_RDSAP] ([PropertyCode], [Potential_EIrating]) values (@p, 74)", "74", "LR4-1 LR4-2")]
        [InlineData("listOfPropertiesWithComplianceToolStripMenuItem_Click", "Decent Homes", "insert into [Surveys - Decent Homes 2] ([PropertyCode], [Compliant]) values (@p, 0)", "Non Compliant", "LR5-1 LR5-2")]
        [InlineData("rdSAP2005ComparisionToolStripMenuItem1_Click", "Potential EI Rating", "insert into [Surveys - Energy Survey - Improvements Intermediate] ([PropertyCode], [SAPvalue]) values (@p, 52.6); insert into [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] ([PropertyCode], [Potential_EIrating]) values (@p, 66)", "66", "LR6-1")]
        public void ListReportListsTheTickedPropertiesWithItsColumn(string handler, string column, string data, string value, string listed)
        {
            // The first four characters of the expected listing give the prefix; for example,
            // "LR1-1 LR1-2" gives "LR1-".
            string prefix = listed.Substring(0, 4);
            // Three properties are made. Only the first gets the case's extra data, through @p.
            int[] codes = { Property(server, prefix + "1"), Property(server, prefix + "2"), Property(server, prefix + "3") };
            if (data != "") server.Execute(data, new SqlParameter("@p", codes[0]));
            // In every case but the comparison, the expected listing is the first two codes passed
            // here. The comparison case expects only the first property, the only one with seeded
            // data.
            PropertyList(server, codes, codes[0], codes[1]);
            // Passing true lets Activator use a non-public parameterless constructor.
            using (var window = (PropertyAssets)Activator.CreateInstance(typeof(PropertyAssets), true))
            {
                string[][] rows = Report(() => Run(window, handler));
                // Three checks in one comparison. The last non-blank header must be the report's
                // added column. The first data row must hold the expected value under that column.
                // The first column of the data rows must list the expected UPRNs. In the
                // compliance case, Compliant 0 shows as "Non Compliant".
                Assert.Equal(new[] { column, value, listed }, new[] { rows[0].Last(v => v != ""), rows[1][Array.IndexOf(rows[0], column)], string.Join(" ", rows.Skip(1).Select(r => r[0])) });
            }
        }

        /// <summary>A kitchen on the property's maintenance plan, due in the given year in the given condition; returns its header code.</summary>
        int Kitchen(int property, string condition, int year)
        {
            // Builds a new chain of lookups on each call: rates type, rates group, maintenance
            // group, rates item, rates header and condition code. @@IDENTITY returns the key just
            // inserted in this session, which each next row refers to.
            int group = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Types] ([Type]) values ('Planned'); insert into [Lookup - Rates Groups] ([RatesTypeCode], [RatesGroup]) values (@@IDENTITY, 'Internal'); select @@IDENTITY"));
            int location = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Maintenance Groups] ([MaintenanceGroup], [RatesGroupCode]) values ('Kitchens', @g); select @@IDENTITY", new SqlParameter("@g", group)));
            int item = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Items] ([Item], [RatesGroupCode]) values ('Kitchen', @g); select @@IDENTITY", new SqlParameter("@g", group)));
            int material = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Header] ([RatesItemCode], [Material]) values (@i, 'Standard'); select @@IDENTITY", new SqlParameter("@i", item)));
            int state = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Condition Codes] ([Condition]) values (@c); select @@IDENTITY", new SqlParameter("@c", condition)));
            // The header ties the property to its maintenance group, item and material; its key is
            // returned.
            int header = Convert.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Header] ([PropertyCode], [MaintenanceGroupCode], [RatesItemCode], [RatesHeaderCode]) values (@p, @l, @i, @m); select @@IDENTITY",
                new SqlParameter("@p", property), new SqlParameter("@l", location), new SqlParameter("@i", item), new SqlParameter("@m", material)));
            // The data row has the condition and action year and is left not completed (0).
            server.Execute("insert into [Surveys - Maintenance - Data] ([PropertyCode], [MaintenanceHeaderCode], [MaintenanceGroupCode], [RatesItemCode], [RatesHeaderCode], [ConditionCode], [ActionYear], [Completed]) values (@p, @h, @l, @i, @m, @c, @y, 0)",
                new SqlParameter("@p", property), new SqlParameter("@h", header), new SqlParameter("@l", location), new SqlParameter("@i", item), new SqlParameter("@m", material), new SqlParameter("@c", state), new SqlParameter("@y", year));
            return header;
        }

        // Shell: Tools > PM Audit Comparison: each outstanding replacement of every property, those in condition X left out.
        [Fact]
        public void PmAuditListsEachOutstandingReplacementButConditionX()
        {
            // PA-1's kitchen is in condition "Poor"; PA-2's is in condition "X" and should be left
            // out.
            int first = Property(server, "PA-1"), second = Property(server, "PA-2");
            Kitchen(first, "Poor", 2031);
            Kitchen(second, "X", 2032);
            using (var window = (PropertyAssets)Activator.CreateInstance(typeof(PropertyAssets), true))
            {
                string[][] rows = Report(() => Run(window, "pMAuditComparisonToolStripMenuItem_Click"));
                // Columns 9 to 13 hold group, item, material, condition and year. Only rows with
                // the test's prefix are compared, and exactly one is expected.
                Assert.Equal(new[] { "PA-1 Kitchens Kitchen Standard Poor 2031" }, rows.Where(r => r[0].StartsWith("PA-")).Select(r => string.Join(" ", r[0], r[9], r[10], r[11], r[12], r[13])));
            }
        }

        // Staff Tools > Export Survey Audit Report: the properties surveyed between the two dates picked.
        [Fact]
        public void SurveyAuditListsThePropertiesSurveyedInTheDates()
        {
            int first = Property(server, "SA-1"), second = Property(server, "SA-2");
            // Gives the first property a survey date inside the range picked below and the second
            // one outside it.
            server.Execute("update [Surveys - Properties] set [SurveyDate] = case [PropertyCode] when @a then '2026-03-10' else '2025-01-10' end where [PropertyCode] in (@a, @b)", new SqlParameter("@a", first), new SqlParameter("@b", second));
            using (var tools = new StaffTools())
            {
                // The report method is private, so it is found by reflection and called with the
                // from and to dates.
                var audit = typeof(StaffTools).GetMethod("GenerateSurveyAuditReport", BindingFlags.NonPublic | BindingFlags.Instance);
                string[][] rows = Report(() => audit.Invoke(tools, new object[] { new DateTime(2026, 3, 1), new DateTime(2026, 3, 31) }));
                Assert.Equal(new[] { "SA-1" }, rows.Select(r => r[0]).Where(u => u.StartsWith("SA-")));
            }
        }

        // Review notification > Cyclical Overdue: each visit scheduled before today and not completed, with its contractor and component.
        [Fact]
        public void OverdueReviewListsTheCyclicalVisitsPastTheirDate()
        {
            int first = Property(server, "RV-1"), second = Property(server, "RV-2");
            // Both visits use the same new contractor row.
            int contractor = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Contractors] ([ContractorName]) values ('Gas Safe Ltd'); select @@IDENTITY"));
            // Each visit gets its own kitchen header. The first visit is dated years before the
            // second, and only the first is expected as overdue.
            foreach (var visit in new[] { (first, "2026-01-05"), (second, "2030-01-05") })
                server.Execute("insert into [Surveys - Maintenance - Cyclical Data] ([MaintenanceHeaderCode], [PropertyCode], [ContractorID], [ScheduledDate], [Cost], [IsCompleted]) values (@h, @p, @c, @d, 60, 0)",
                    new SqlParameter("@h", Kitchen(visit.Item1, "Good", 2040)), new SqlParameter("@p", visit.Item1), new SqlParameter("@c", contractor), new SqlParameter("@d", visit.Item2));
            using (var review = new FormReviewNotification())
            {
                // The report type is carried in the Tag of the sender button passed to
                // report_Click.
                var button = new Button { Tag = ReviewBusObj.ReviewReportType.CyclicalOverdue };
                string[][] rows = Report(() => typeof(FormReviewNotification).GetMethod("report_Click", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(review, new object[] { button, EventArgs.Empty }));
                // Column 1 is the UPRN, and columns 11 and 12 the contractor and component. Only
                // this test's prefix is checked.
                Assert.Equal(new[] { "RV-1 Gas Safe Ltd Kitchen" }, rows.Where(r => r[1].StartsWith("RV-")).Select(r => string.Join(" ", r[1], r[11], r[12])));
            }
        }
    }
}
