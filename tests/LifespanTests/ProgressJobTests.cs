/*
 * Runs the progress window's jobs and the lodged-certificate download against the database of the
 * ShippedDatabase fixture, then reads the affected tables back to check the result. Each test
 * seeds rows under property codes in the 910000 range, calls Run or a private handler, and queries
 * by those codes. The constructor copies the fixture's server and catalog into the static
 * SystemSettings. Services starts the LifespanServices program on a background thread for the
 * tests that fetch over HTTP. Values written to Settings.Default and SystemSettings are static and
 * stay set after a test ends.
 */
extern alias services;
using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Runtime.Serialization;
using System.Threading;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Xunit;

namespace LifespanTests
{
    /// <summary>The jobs of the progress window and the lodged certificate download, against the shipped database.</summary>
    public class ProgressJobTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;

        public ProgressJobTests(ShippedDatabase database)
        {
            // xUnit builds a new instance for every test, so the static SystemSettings values are
            // set again from the same connection string before each one.
            this.database = database;
            var builder = new SqlConnectionStringBuilder(database.ConnectionString);
            SystemSettings.SQLServer = builder.DataSource;
            SystemSettings.SQLDatabase = builder.InitialCatalog;
        }

        /// <summary>
        /// Drives one job the way the window would: LoadFormData prepares the form for the
        /// operation, then RunOperation does the work on the given connection and its string result
        /// is returned. The form is disposed afterwards.
        /// </summary>
        static string Run(PropertyAssetsProgressBar.OperationType operation, SQLServer server)
        {
            using (var form = new PropertyAssetsProgressBar())
            {
                form.LoadFormData(operation);
                return form.RunOperation(server);
            }
        }

        /// <summary>The services stand-in on a free loopback port; its base address.</summary>
        string Services()
        {
            // Binding to port 0 lets the OS pick an unused loopback port. The listener is stopped
            // at once so the services program can bind that number itself.
            var free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            int port = ((IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            // A fresh folder name per call keeps the data of each started instance apart.
            string data = Path.Combine(Path.GetTempPath(), "svc" + Guid.NewGuid().ToString("N"));
            // A background thread does not keep the test process alive if the services program
            // never returns.
            new Thread(() => services::LifespanServices.Program.Main(new[] { port.ToString(), data, database.ConnectionString })) { IsBackground = true }.Start();
            string address = "http://localhost:" + port + "/";
            // Polls ProductDatabase up to 50 times, 100 ms apart (about five seconds), and leaves
            // on the first answer. The address is returned even if no answer came.
            for (int i = 0; i < 50; i++)
            {
                try { new WebClient().DownloadString(address + "ProductDatabase"); break; } catch (WebException) { Thread.Sleep(100); }
            }
            return address;
        }

        [Fact]
        public void OutstandingWorksPastTheirYearMoveToThisYear()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                // Three works are seeded: an outstanding one due in 2019, a completed one for
                // 2019, and an outstanding one for 2040.
                server.Execute("insert into [Surveys - Maintenance - Data] ([PropertyCode], [ActionYear], [OriginalActionYear], [Completed]) values (910001, 2019, 2019, 0), (910001, 2019, 2019, 1), (910002, 2040, 2040, 0)");
                Run(PropertyAssetsProgressBar.OperationType.RescheduleOutstandingWorks, server);
                DataTable works = server.GetDataTable("select [ActionYear], [OriginalActionYear] from [Surveys - Maintenance - Data] where [PropertyCode] in (910001, 910002) order by [MaintenanceDataCode]");
                // Only the outstanding past-year work moves, to the current year. The completed
                // row keeps 2019 and the future row keeps 2040. Rows are read in
                // MaintenanceDataCode order and indexed 0 to 2 against the insert order.
                Assert.Equal(new[] { DateTime.Now.Year, 2019, 2040 }, new[] { 0, 1, 2 }.Select(i => ConvertAdapter.ToInt32(works.Rows[i]["ActionYear"])));
                // The moved row still carries 2019 in OriginalActionYear.
                Assert.Equal(2019, ConvertAdapter.ToInt32(works.Rows[0]["OriginalActionYear"]));
            }
        }

        [Fact]
        public void DecentHomesComponentsAgeByTheYearsSinceTheirSurvey()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                // The survey is dated 1 March five years back, so the job has five years of ageing
                // to apply.
                server.Execute("insert into [Surveys - Decent Homes 2] ([PropertyCode], [DwellingType], [SurveyDate], [DH2KeyAge2], [DH2KeyPoor2], [DH2KeyAge3], [DH2KeyPoor3]) values (910010, 'House or Bungalow', @date, '58', 1, '10', 1)",
                    new SqlParameter("@date", new DateTime(DateTime.Now.Year - 5, 3, 1)));
                Run(PropertyAssetsProgressBar.OperationType.RescheduleDecentHomesAssessments, server);
                DataRow dh = server.GetDataRow("select [DH2KeyAge2], [DH2Key2], [DH2KeyAge3], [DH2Key3], [RescheduleDate] from [Surveys - Decent Homes 2] where [PropertyCode] = 910010");
                // Age 58 is expected to become "Old" with DH2Key2 cleared, while age 10 plus the
                // five years gives "15" with DH2Key3 set.
                Assert.Equal("Old", dh["DH2KeyAge2"]);
                Assert.False(ConvertAdapter.ToBoolean(dh["DH2Key2"]));
                Assert.Equal("15", dh["DH2KeyAge3"]);
                Assert.True(ConvertAdapter.ToBoolean(dh["DH2Key3"]));
                // The run stamps RescheduleDate with today's date.
                Assert.Equal(DateTime.Today, ConvertAdapter.ToDateTime(dh["RescheduleDate"]).Date);
            }
        }

        [Fact]
        public void ArchivedAssessmentIsKeptInTheHistoryWithItsArchiveDate()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                server.Execute("insert into [Surveys - Decent Homes 2] ([PropertyCode], [DwellingType], [DH2KeyAge1], [Comments]) values (910020, 'House or Bungalow', '12', 'Front door renewed')");
                Run(PropertyAssetsProgressBar.OperationType.ArchiveDecentHomesAssessments, server);
                // The history copy must carry the age and the comment over unchanged.
                DataRow history = server.GetDataRow("select [DH2KeyAge1], [Comments], [ArchiveDate] from [Surveys - Decent Homes 2 - History] where [PropertyCode] = 910020");
                Assert.Equal("12", history["DH2KeyAge1"]);
                Assert.Equal("Front door renewed", history["Comments"]);
                Assert.Equal(DateTime.Today, ConvertAdapter.ToDateTime(history["ArchiveDate"]).Date);
                // The live row also receives today's ArchiveDate, not only the history copy.
                Assert.Equal(DateTime.Today, ConvertAdapter.ToDateTime(server.ExecuteScalar("select [ArchiveDate] from [Surveys - Decent Homes 2] where [PropertyCode] = 910020")).Date);
            }
        }

        [Fact]
        public void BoilerDatabaseIsLoadedFromTheSAPWebSite()
        {
            // Points the product database setting at the ProductDatabase address of the services
            // program. The value stays in the static Settings.Default for later tests.
            Lifespan.Properties.Settings.Default["Lifespan_SAPWebSite_ProductDatabase"] = Services() + "ProductDatabase";
            using (var server = new SQLServer(database.ConnectionString))
            {
                Run(PropertyAssetsProgressBar.OperationType.UpdateBoilerDatabase, server);
                Assert.True(Utilities.DoesBoilerDatabaseExist(server));
                // After the load, the information table holds version "3" and the efficiency table
                // holds the Northfield Compact 24 row with its code, efficiency and condensing
                // values.
                Assert.Equal("3", server.ExecuteScalar("select [BoilerDatabaseVersion] from [983 RdSAP2005-SAP - Boiler Database Information]"));
                DataRow boiler = server.GetDataRow("select [BoilerCode], [Efficiency], [Condensing], [StoreVolume] from [983 RdSAP2005-SAP - Boiler Efficiency] where [Fuel] = 'Gas' and [Brand] = 'Northfield' and [Model] = 'Compact 24' and [Version] = 'C24 ErP'");
                Assert.Equal(9001, ConvertAdapter.ToInt32(boiler["BoilerCode"]));
                Assert.Equal(88.9, ConvertAdapter.ToDouble(boiler["Efficiency"]));
                Assert.Equal("Condensing", boiler["Condensing"]);
            }
        }

        [Fact]
        public void RdSAP982SurveyIsConvertedWithTheBoilerDatabaseInUse()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                // The source row names the boiler efficiency database as the boiler choice and
                // points at BoilerCode 9001.
                server.Execute("insert into [Surveys - Energy Survey - Data Reduced] ([PropertyCode], [NoOfRooms], [BoilerSelect], [BoilerCode]) values (910030, 4, 'Boiler Efficiency Database (Gas-LPG-Oil)', 9001)");
                Run(PropertyAssetsProgressBar.OperationType.ConvertRdSAP982Data, server);
                DataRow survey = server.GetDataRow("select [NoOfRooms], [BoilerCode], [BoilerDatabaseVersion] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = 910030");
                Assert.Equal(4, ConvertAdapter.ToInt32(survey["NoOfRooms"]));
                Assert.Equal(9001, ConvertAdapter.ToInt32(survey["BoilerCode"]));
                // The expected version is read from the information table at assert time rather
                // than written as a literal, so the check holds whatever version that table
                // currently has.
                Assert.Equal(server.ExecuteScalar("select [BoilerDatabaseVersion] from [983 RdSAP2005-SAP - Boiler Database Information]"), survey["BoilerDatabaseVersion"]);
            }
        }

        [Fact]
        public void LodgedCertificatesAreDownloadedIntoTheTempPath()
        {
            // The lodged reports setting is pointed at the members/ path of the services program.
            // OrganisationSettings is replaced with a fresh instance, and TempPath becomes a new
            // empty folder, so only this test's PDF can be found there.
            Lifespan.Properties.Settings.Default["Lifespan_LodgedReports_Service"] = Services() + "members/";
            SystemSettings.OrganisationSettings = new SystemOrganisationSettings();
            SystemSettings.TempPath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "epc" + Guid.NewGuid().ToString("N"))).FullName;
            using (var server = new SQLServer(database.ConnectionString))
            {
                server.Execute("insert into [Surveys - Properties] ([PropertyCode], [UPRN], [Address1], [Postcode]) values (910040, 'EPC1', '1 Lodge Road', 'LS1 2AB')");
                // The RRN inserted here is the file name the PDF is expected under.
                server.Execute("insert into [Sap - Lodged] ([PropertyCode], [RRN], [LodgedDate], [SAPVersion]) values (910040, '0910-0040-0000-0000-0001', @date, 'RdSAP 2005')", new SqlParameter("@date", DateTime.Today));
            }
            // GetUninitializedObject creates the main form without running its constructor. The
            // private click handler is then called through reflection with a null sender.
            var main = (PropertyAssets)FormatterServices.GetUninitializedObject(typeof(PropertyAssets));
            typeof(PropertyAssets).GetMethod("downloadLodgedEPCsToolStripMenuItem_Click", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(main, new object[] { null, EventArgs.Empty });
            // The PDF text, read through EnergyReportJobTests.Text, must contain the UPRN of the
            // seeded property.
            Assert.Contains("UPRN: EPC1", EnergyReportJobTests.Text(Path.Combine(SystemSettings.TempPath, "0910-0040-0000-0000-0001.pdf")));
        }
    }
}
