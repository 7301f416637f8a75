using System;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization;
using System.Threading;
using System.Windows.Forms;
using System.Xml.Linq;
using Lifespan;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;
using static LifespanTests.ShellJobTests;

namespace LifespanTests
{
    /// <summary>The business jobs nothing in the program calls (Omniledger batch, appliance and Ecohomes reports), each called as a caller
    /// would on two properties of the shipped database; the reports begun behind the Aspose licence check (their wrapper made without its constructor).</summary>
    public class UncalledBusinessJobTests : IClassFixture<ShippedDatabase>, IDisposable
    {
        readonly SQLServer server;
        readonly string folder = Path.Combine(Path.GetTempPath(), "uncalled-" + Guid.NewGuid().ToString("N"));
        readonly CultureInfo culture = Thread.CurrentThread.CurrentCulture;

        /// <summary>The shipped database logged on, under the British culture the program runs in (its SQL writes dates day first).</summary>
        public UncalledBusinessJobTests(ShippedDatabase database)
        {
            server = LogOn(database);
            Directory.CreateDirectory(folder);
            Thread.CurrentThread.CurrentCulture = new CultureInfo("en-GB");
        }

        public void Dispose() { Thread.CurrentThread.CurrentCulture = culture; server.Dispose(); Directory.Delete(folder, true); }

        /// <summary>The property-code list the reports take, as "(a, b)".</summary>
        static string InCriteria(params int[] codes) { return "(" + string.Join(", ", codes) + ")"; }

        /// <summary>An appliance report object as its constructor leaves it, its wrapper made without the licence line.</summary>
        static ApplianceBusObj Appliances(string criteria, string file)
        {
            var appliances = (ApplianceBusObj)FormatterServices.GetUninitializedObject(typeof(ApplianceBusObj));
            appliances.cells = (AsposeCellsWrapper)FormatterServices.GetUninitializedObject(typeof(AsposeCellsWrapper));
            appliances.PropertyCodeInCriteria = criteria;
            appliances.format = Aspose.Cells.SaveFormat.Excel97To2003;
            appliances.CustomReportName = file;
            return appliances;
        }

        /// <summary>An Ecohomes object for the reports, its wrapper made without the licence line.</summary>
        static EcohomesBusObj Ecohomes(string criteria, string file)
        {
            var eco = new EcohomesBusObj { PropertyCodeInCriteria = criteria, format = Aspose.Cells.SaveFormat.Excel97To2003, CustomReportName = file };
            typeof(EcohomesBusObj).GetField("cellsWrapper", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(eco, FormatterServices.GetUninitializedObject(typeof(AsposeCellsWrapper)));
            return eco;
        }

        /// <summary>Two properties with Ecohomes assessments (management totals 4 and 6) saved as the assessment window saves them.</summary>
        int[] Assessed(string prefix)
        {
            int[] codes = { Property(server, prefix + "-1"), Property(server, prefix + "-2") };
            for (int i = 0; i < 2; i++)
                new EcohomesDao().CreateEcohomes(new Ecohomes { PropertyCode = codes[i], SiteReference = "", HouseType = "", AgeBand = "", Man1 = (short)(i + 1), ManTotal = (short)(4 + 2 * i), Total = 10 + 10 * i }, server);
            return codes;
        }

        /// <summary>Archives of two properties' assessments on two dates (management totals 2 and 4, then 4 and 6).</summary>
        int[] Archived(string prefix)
        {
            int[] codes = Assessed(prefix);
            foreach (int year in new[] { 2024, 2025 })
                for (int i = 0; i < 2; i++)
                    new EcohomesDao().CreateEcohomesArchive(new Ecohomes { PropertyCode = codes[i], SiteReference = "", HouseType = "", AgeBand = "", ManTotal = (short)(2 * (year - 2023) + 2 * i) }, new DateTime(year, 3, 1), server);
            return codes;
        }

        // The Omniledger batch exports the open maintenance, then imports the newest property file.
        [Fact]
        public void OmniledgerBatchExportsThenImports()
        {
            foreach (Utilities.LocationDescription level in Enum.GetValues(typeof(Utilities.LocationDescription)).Cast<Utilities.LocationDescription>().Take(8))
                new AddressDao().CreateLocationCategory(level, new LocationCategory { Name = "Undefined" }, server);
            int condition = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Condition Codes] ([Condition],[MenuOrder]) values ('C', 3); select @@IDENTITY"));
            int priority = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Priority Codes] ([Priority],[MenuOrder]) values ('2', 1); select @@IDENTITY"));
            int header = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Header] ([Material]) values ('Felt'); select @@IDENTITY"));
            int rate = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Data] ([RatesHeaderCode],[ActionType],[Cost],[UOM]) values (" + header + ", 'Replace', 40, 'm2'); select @@IDENTITY"));
            server.Execute("insert into [Interface - OmniledgerRatesLookup] ([OmniledgerDescription],[OmniledgerElementCode],[RatesHeaderCode]) values ('Flat roof', 12, " + header + ")");
            foreach (string uprn in new[] { "OB-1", "OB-2" })
            {
                int property = Property(server, uprn);
                int mh = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Header] ([PropertyCode],[RatesHeaderCode]) values (" + property + ", " + header + "); select @@IDENTITY"));
                server.Execute("insert into [Surveys - Maintenance - Data] ([MaintenanceHeaderCode],[PropertyCode],[ConditionCode],[PriorityCode],[RatesDataCode],[Completed],[ActionYear],[Quantity],[Cost]) values ("
                    + mh + ", " + property + ", " + condition + ", " + priority + ", " + rate + ", 0, 2030, 10, 400)");
            }
            File.WriteAllText(Path.Combine(folder, "260101prop.xml"), "<Props><Prop><UPRN>OB-2</UPRN><Addr1>1 Ledger Row</Addr1><Addr2/><Addr3>Leeds</Addr3><Addr4/><PCode>LS1 1AA</PCode><LastSurvDate/></Prop></Props>");
            SystemSettings.OmniledgerExportFolder = folder;
            SystemSettings.OmniledgerImportFolder = folder;

            Answering("OK", new Lifespan.OmniledgerInterface.OmniledgerLink().DoWork);

            Address imported = new AddressDao().SelectAddress("OB-2", server);
            Assert.Equal(new[] { "OB-1", "OB-2", "1 Ledger Row", "LS1 1AA" },
                XDocument.Load(Path.Combine(folder, "PMUDate.XML")).Root.Elements("Update").Select(e => (string)e.Element("PKey")).Concat(new[] { imported.Address1, imported.Postcode }));
        }

        // A property node that leaves out the elements it has no value for is still imported.
        [Fact]
        public void OmniledgerImportTakesAPropertyWithoutSomeAddressElements()
        {
            foreach (Utilities.LocationDescription level in Enum.GetValues(typeof(Utilities.LocationDescription)).Cast<Utilities.LocationDescription>().Take(8))
                new AddressDao().CreateLocationCategory(level, new LocationCategory { Name = "Undefined" }, server);
            File.WriteAllText(Path.Combine(folder, "260102prop.xml"), "<Props><Prop><UPRN>OI-1</UPRN><Addr1>2 Ledger Row</Addr1><Addr3>Leeds</Addr3><PCode>LS1 2AA</PCode></Prop></Props>");
            SystemSettings.OmniledgerImportFolder = folder;

            new Lifespan.OmniledgerInterface.OmniledgerLink().ImportProperties();

            Address imported = new AddressDao().SelectAddress("OI-1", server);
            Assert.Equal("2 Ledger Row, Leeds, LS1 2AA", imported?.FormattedAddress);
        }

        // A survey's works saved through the procedure keep their costs, a row of no quantity costing nothing.
        [Fact]
        public void SurveyMaintenanceDataKeepsItsCostsWithAnyQuantity()
        {
            int property = Property(server, "SM-1");
            int mh = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Header] ([PropertyCode]) values (" + property + "); select @@IDENTITY"));
            var works = new DataTable();
            foreach (string column in new[] { "MaintenanceHeaderCode", "RatesDataCode", "ConditionCode", "PriorityCode", "RemainingLife", "Completed", "CostOverride", "ScaffoldQuantity" }) works.Columns.Add(column, typeof(int));
            foreach (string column in new[] { "Quantity", "Cost", "ScaffoldCost" }) works.Columns.Add(column, typeof(double));
            works.Columns.Add("ScaffoldCode", typeof(string));
            var codes = new[] { 0.0, 4.0 }.Select(quantity => new MaintenanceDao().CreateSurveyMaintenanceData(works.Rows.Add(mh, 0, 0, 0, 5, 0, 0, 0, quantity, 10.0, 6.0, ""), server)).ToList();
            Assert.Equal(new object[] { 0.0, 0.0, 10.0, 6.0 }, codes.SelectMany(code => server.GetDataRow("select [Cost], [ScaffoldCost] from [Surveys - Maintenance - Data] where [MaintenanceDataCode] = " + code).ItemArray));
        }

        // The appliance servicing report lists the properties' appliances by next service date.
        [Fact]
        public void ApplianceServicingReportListsTheAppliancesByNextServiceDate()
        {
            int[] codes = { Property(server, "AS-1"), Property(server, "AS-2") };
            server.Execute("insert into [Surveys - Appliances] ([PropertyCode],[ApplianceID],[NextServiceDate]) values (" + codes[0] + ", 'Boiler A', '2027-05-01'), (" + codes[1] + ", 'Boiler B', '2027-02-01')");
            string file = Path.Combine(folder, "servicing.xls");

            var shown = Answering("OK", Appliances(InCriteria(codes), file).GenerateServicingReport);

            var cell = ModuleReportJobTests.Cells(file);
            Assert.Equal(new[] { "UPRN", "AS-2", "Boiler B", "01/02/2027", "AS-1", "Boiler A", "Your file has been saved to " + file },
                new[] { cell(2, 0), cell(4, 0), cell(4, 6), cell(4, 10), cell(5, 0), cell(5, 6) }.Concat(shown));
        }

        // The appliance performance report gives each appointment's days to service and their average.
        [Fact]
        public void AppliancePerformanceReportAveragesTheDaysToService()
        {
            int[] codes = { Property(server, "AP-1"), Property(server, "AP-2") };
            server.Execute("insert into [Surveys - Appliances] ([PropertyCode],[ApplianceID],[AppointmentDate2],[ServiceDate2]) values ("
                + codes[0] + ", 'Boiler A', '2026-01-01', '2026-01-03'), (" + codes[1] + ", 'Boiler B', '2026-01-01', '2026-01-07')");
            string file = Path.Combine(folder, "performance.xls");

            Answering("OK", Appliances(InCriteria(codes), file).GeneratePerformanceReport);

            var cell = ModuleReportJobTests.Cells(file);
            Assert.Equal(new[] { "Difference in Days (2)", "AP-1", "2", "AP-2", "6", "Averages", "4" },
                new[] { cell(2, 13), cell(4, 0), cell(4, 13), cell(5, 0), cell(5, 13), cell(7, 0), cell(7, 13) });
        }

        // The Ecohomes summary report lists each assessment and the group's averages.
        [Fact]
        public void EcohomesSummaryReportListsTheAssessmentsAndTheirAverages()
        {
            int[] codes = Assessed("ES");
            string file = Path.Combine(folder, "summary.xls");

            Answering("OK", Ecohomes(InCriteria(codes), file).GenerateSummaryReport);

            var cell = ModuleReportJobTests.Cells(file);
            Assert.Equal(new[] { "ES-1", "1", "4", "ES-2", "2", "6", "Averages", "1.5", "5" },
                new[] { cell(4, 0), cell(4, 11), cell(4, 15), cell(5, 0), cell(5, 11), cell(5, 15), cell(7, 0), cell(7, 11), cell(7, 15) });
        }

        // Archiving copies every current assessment into the archive under one date.
        [Fact]
        public void EcohomesArchiveCopiesTheAssessments()
        {
            int[] codes = Assessed("EA");

            Answering("OK", new EcohomesBusObj().ArchiveEcohomesAssessments);

            DataTable archived = server.GetDataTable("select [PropertyCode], [ManTotal], [ArchiveDate] from [Surveys - Ecohomes - Archive] where [PropertyCode] in " + InCriteria(codes) + " order by [PropertyCode]");
            Assert.Equal(new object[] { codes[0], (short)4, codes[1], (short)6, 1 },
                archived.Rows.Cast<DataRow>().SelectMany(r => new[] { r[0], r[1] }).Concat(new object[] { archived.Rows.Cast<DataRow>().Select(r => r[2]).Distinct().Count() }));
        }

        // The Ecohomes performance report averages the scores of each archive date, then of the current assessments.
        [Fact]
        public void EcohomesPerformanceReportAveragesEachArchiveDate()
        {
            int[] codes = Archived("EP");
            string file = Path.Combine(folder, "ecoperformance.xls");

            var shown = Answering("OK", Ecohomes(InCriteria(codes), file).GeneratePerformanceReport);  // then opened with the desktop's program, which Mono refuses (see the README)

            var cell = ModuleReportJobTests.Cells(file);
            Assert.True(new[] { "01/03/2024", "3", "01/03/2025", "5", "Current", "5" }
                .SequenceEqual(new[] { cell(4, 0), cell(4, 5), cell(5, 0), cell(5, 5), cell(8, 0), cell(8, 5) }), string.Join("\n", shown));
        }

        // The Ecohomes performance chart shows a series per section total over the archive dates.
        [Fact]
        public void EcohomesPerformanceChartShowsEachTotalOverTheArchiveDates()
        {
            int[] codes = Archived("EC");

            Answering("OK", Ecohomes(InCriteria(codes), null).GeneratePerformanceChart);

            using (FormViewChart form = Application.OpenForms.OfType<FormViewChart>().Single())
            {
                var management = form.chart.SeriesCollection.First();
                Assert.Equal(new[] { "7", "ManTotal", "01/03/2024", "3", "01/03/2025", "5" },
                    new[] { form.chart.SeriesCollection.Count.ToString(), management.Name }.Concat(((DataTable)management.Data).Rows.Cast<DataRow>().SelectMany(r => new[] { Convert.ToString(r["Archive Date"]), Convert.ToString(r["ManTotal"]) })));
            }
        }
    }
}
