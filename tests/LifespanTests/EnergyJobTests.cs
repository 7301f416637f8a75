/*
 * Tests run energy-survey features end to end on the shipped database. They cover indicative costs
 * feeding the CiHA sums, saving SAP 2001, RdSAP 2009 and 9.91 records under a decimal-comma
 * culture, and a full RdSAP 9.91 session through the data transfer service started in this
 * process. The extern alias reaches that service's Program from its own assembly. The constructor
 * points the static settings and the RdSAP2009 SQL interface at the fixture, and Call reaches
 * private handlers by reflection. The culture tests switch to de-DE and restore the earlier
 * culture in finally.
 */
extern alias rdsapdatatransfer;
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    public class EnergyJobTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        public EnergyJobTests(ShippedDatabase database)
        {
            this.database = database;
            var builder = new System.Data.SqlClient.SqlConnectionStringBuilder(database.ConnectionString);
            SystemSettings.SQLServer = builder.DataSource;
            SystemSettings.SQLDatabase = builder.InitialCatalog;
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
        }

        /// <summary>
        /// Looks the method up by name on the runtime type, public or not, and invokes it. A
        /// missing name ends in a NullReferenceException, and an overloaded name throws
        /// AmbiguousMatchException.
        /// </summary>
        static object Call(object target, string method, params object[] args) =>
            target.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).Invoke(target, args);

        // A cost entered for a measure that has no unit box (N) is saved with the unit the form shows,
        // which is one the CiHA sums add ("per dwelling").
        [Fact]
        public void IndicativeCostOfAMeasureWithoutAUnitBoxReachesTheCiHASums()
        {
            using (var costs = new FormRdSAP2009_ALTAZO_IndicativeCosts())
            {
                costs.Show();
                // Measure N has no unit box, so only its cost is typed. Clicking OK saves the cost
                // with the unit the form shows.
                costs.Controls.Find("N_IndicativeCost", true)[0].Text = "5000";
                costs.btnOK.PerformClick();
            }
            using (var ciha = new FormRdSAP2009_ALTAZO())
            {
                // The load handler is called directly, which reads the saved costs without showing
                // the window.
                Call(ciha, "CarbonInHomes_IndicativeCosts_Load");
                FieldInfo field = typeof(FormRdSAP2009_ALTAZO).GetField("altazoIC", BindingFlags.Instance | BindingFlags.NonPublic);
                object ic = field.GetValue(ciha);
                // SelectedIndex is a public field on the private altazoIC object. After it is set
                // to 13, UOM and IndicativeCost are read for that entry and should give "per
                // dwelling" and 5000.
                ic.GetType().GetField("SelectedIndex").SetValue(ic, 13);
                Assert.Equal("per dwelling", ic.GetType().GetProperty("UOM").GetValue(ic));
                Assert.Equal(5000.0, ic.GetType().GetProperty("IndicativeCost").GetValue(ic));
            }
        }

        // An SAP 2001 improvement record with a fractional boiler efficiency is saved whole under a
        // culture that writes a decimal comma.
        [Fact]
        public void Sap2001ImprovementIsSavedUnderADecimalCommaCulture()
        {
            System.Globalization.CultureInfo culture = Thread.CurrentThread.CurrentCulture;
            // de-DE formats 0.85 as 0,85, so the test fails if the culture leaks into how the
            // number is stored.
            Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
            try
            {
                using (var server = new SQLServer(database.ConnectionString))
                {
                    new AddressDao().CreateAddress(new Address { UPRN = "E-DC", Address1 = "1 Mill Lane" }, server);
                    int code = new AddressDao().SelectAddress("E-DC", server).PropertyCode;
                    // The record is created and then selected back by its property code, and 0.85
                    // has to return exactly.
                    new SAP2001EnergyImprovementDao().CreateSAP2001EnergyImprovement(new SAP2001EnergyImprovement { PropertyCode = code, BoilerEfficiency = 0.85 }, server);
                    Assert.Equal(0.85, new SAP2001EnergyImprovementDao().SelectSAP2001EnergyImprovement(code, server).BoilerEfficiency);
                }
            }
            finally { Thread.CurrentThread.CurrentCulture = culture; }
        }

        // New on the RdSAP 9.91 tab opens a session for the property's UPRN; when the editing window
        // closes, the tab shows the survey the session rated and saved.
        [Fact]
        public void NewRdSAP991SessionIsRatedAndShownWhenItsWindowCloses()
        {
            // The free port is found the same way as for the database process, and the listener is
            // released so the service can bind it.
            var free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            int port = ((IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            // A new temporary folder receives the service's session files, and the test later
            // expects exactly one session file there.
            string sessions = Path.Combine(Path.GetTempPath(), "rdsap" + Guid.NewGuid().ToString("N"));
            // The service runs on a background thread, so it does not keep the test process alive.
            // It takes the port, the session folder and the connection string as arguments.
            new Thread(() => rdsapdatatransfer::RdSAPDataTransferService.Program.Main(new[] { port.ToString(), sessions, database.ConnectionString })) { IsBackground = true }.Start();
            // The client setting is pointed at the service started above.
            Lifespan.Properties.Settings.Default["Lifespan_RdSAPDataTransfer_Service"] = "http://localhost:" + port + "/RdSAPDataTransfer/";

            int code;
            using (var server = new SQLServer(database.ConnectionString))
            {
                SystemSettings.OrganisationSettings = new SystemOrganisationSettings();
                new AddressDao().CreateAddress(new Address { UPRN = "E-991", Address1 = "3 Quarry Row", Town = "Keswick", Postcode = "CA12 4AB" }, server);
                code = new AddressDao().SelectAddress("E-991", server).PropertyCode;
                // A complete RdSAP 2009 survey is built for the property. Its field names and
                // values are both formatted by RdSAP2009Calculations, so the insert's two lists
                // line up.
                var r = new RdSAP2009.SAP2009.RdSAP2009Data
                {
                    PropertyCode = code, Region = "England and Wales", WindowAreaMain = "Typical", DwellingType1 = "House", DwellingType2 = "End-Terrace",
                    AgeBandMain = "A", WallConstructionMain = "Stone", WallInsulationMain = "As Built", RoofConstructionMain = "Pitched (Slates or Tiles)",
                    RoofInsulationTypeMain = "Between Joists", RoofInsulationThicknessMain = "25mm", GroundFloorInsulation = "As Built", GroundFloorConstruction = "Suspended Timber",
                    GroundFloorArea = 42, FirstFloorArea = 42, GroundFloorPerimeter = 27, FirstFloorPerimeter = 27, GroundFloorHeight = 2.6, FirstFloorHeight = 2.5,
                    NoOfRooms = 5, NoOfStoreys = 2, MainsGasAvailable = true, MeterType = "Single", PrimaryHeatingType1 = "Individual heating system",
                    BoilerSelect = RdSAP2009.SAP2009.BOILER_SOURCE_LIST, PrimaryHeatingType2 = "Gas", PrimaryHeatingType3 = "Gas boilers pre 1998",
                    PrimaryHeatingType4 = "Floor mounted, pre 1979", HeatingCodePrimary = 108, PrimaryHeatingGroup = 1, PrimaryHeatingControlType = "Programmer, no room thermostat",
                    WaterHeatingType = "From main heating system", WaterHeatingFuel = "Gas", CylinderSize = "Normal (90-130 litres)", CylinderInsulationType = "Jacket", CylinderInsulationThickness = "25mm"
                };
                var calc = new RdSAP2009.RdSAP2009Calculations();
                server.Execute("insert into [P_Data_RDSAP] (" + calc.FormatReducedEnergyFieldNames() + ") values (" + calc.FormatReducedEnergyFieldValues(r) + ")");
            }

            using (var tab = new UserControlRdSAP2009_991())
            using (var close = new System.Windows.Forms.Timer { Interval = 200 })
            {
                tab.LoadFormData(code);
                // Each tick cancels any open FormRdSAPBrowser, which ends the modal browser that
                // New opens.
                close.Tick += (s, e) => { foreach (Form f in Application.OpenForms.OfType<FormRdSAPBrowser>().ToList()) f.DialogResult = DialogResult.Cancel; };
                close.Start();
                // New is invoked directly. It returns once the browser window has closed, and the
                // timer is then stopped.
                Call(tab, "ToolStripMenuItemNew_Click", tab, EventArgs.Empty);
                close.Stop();
                using (var server = new SQLServer(database.ConnectionString))
                {
                    // The rating saved into the first 991 table is read back to compare with the
                    // session file and the tab.
                    var saved = server.GetDataRow("select [SAPband], [SAPrating] from [991 RdSAP2009-P_Data_RDSAP_991_1] where [PropertyCode] = " + code);
                    // There has to be exactly one session file, and it records the property's
                    // UPRN.
                    Assert.Equal("E-991", System.Xml.Linq.XDocument.Load(Directory.GetFiles(sessions, "*.session.xml").Single()).Root.Element("UPRN").Value);
                    Assert.InRange(Convert.ToInt32(saved["SAPrating"]), 1, 100);
                    // The tab shows band and rating joined, for example band D with rating 60
                    // shows as D60.
                    Assert.Equal(saved["SAPband"].ToString() + saved["SAPrating"], tab.Controls.Find("SAPRatingCurrent", true)[0].Text);
                    // Exactly one improvements row has been saved for the property.
                    Assert.Equal(1, Convert.ToInt32(server.ExecuteScalar("select count(*) from [991 RdSAP2009-P_Improvements_RDSAP] where [PropertyCode] = " + code)));
                }
            }
        }

        // Improvements saved on a host whose culture writes a decimal comma keep their fractions.
        [Fact]
        public void ImprovementsSavedUnderADecimalCommaCultureKeepTheirFractions()
        {
            var culture = Thread.CurrentThread.CurrentCulture;
            Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
            try
            {
                using (var server = new SQLServer(database.ConnectionString))
                {
                    var dao = new RdSap2009_991ImprovementsLhDao();
                    // Create writes one fraction and Update adds a second, so both the insert path
                    // and the update path store numbers. No address exists for 99101.
                    dao.Createrdsap2009_991improvementslh(new RdSap2009_991ImprovementsLh { PropertyCode = 99101, A_SAPvalue = 12.5 }, server);
                    dao.Updaterdsap2009_991improvementslh(new RdSap2009_991ImprovementsLh { PropertyCode = 99101, A_SAPvalue = 12.5, B_SAPvalue = 7.25 }, server);
                    var saved = server.GetDataRow("select [A_SAPvalue], [B_SAPvalue] from [P_Improvements_RDSAP] where [PropertyCode] = 99101");
                    // Both values return with their fractions, 12.5 and 7.25, read from
                    // P_Improvements_RDSAP.
                    Assert.Equal(new[] { 12.5, 7.25 }, new[] { Convert.ToDouble(saved["A_SAPvalue"]), Convert.ToDouble(saved["B_SAPvalue"]) });
                }
            }
            finally { Thread.CurrentThread.CurrentCulture = culture; }
        }

        // An RdSAP 2009 survey and its improvements, as a property copy writes them, keep their
        // fractions on a host whose culture writes a decimal comma.
        [Fact]
        public void RdSAP2009SurveyAndImprovementsSavedUnderADecimalCommaCultureKeepTheirFractions()
        {
            var culture = Thread.CurrentThread.CurrentCulture;
            Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
            try
            {
                using (var server = new SQLServer(database.ConnectionString))
                {
                    var survey = new RdSap2009LhDao();
                    // The survey and its improvements are each created and then updated, which
                    // covers the insert and update paths for both DAOs.
                    survey.CreateRdSap2009Lh(new RdSap2009Lh { PropertyCode = 20091, GroundFloorArea = 42.5 }, server);
                    survey.UpdateRdSap2009Lh(new RdSap2009Lh { PropertyCode = 20091, GroundFloorArea = 42.5, GroundFloorHeight = 2.6 }, server);
                    var improvements = new RdSap2009ImprovementsLhDao();
                    improvements.CreateRdSap2009ImprovementsLh(new RdSap2009ImprovementsLh { PropertyCode = 20091, A_SAPvalue = 12.5 }, server);
                    improvements.UpdateRdSap2009ImprovementsLh(new RdSap2009ImprovementsLh { PropertyCode = 20091, A_SAPvalue = 12.5, B_SAPvalue = 7.25 }, server);
                    var saved = server.GetDataRow("select [GroundFloorArea], [GroundFloorHeight] from [P_Data_RDSAP] where [PropertyCode] = 20091");
                    var measures = server.GetDataRow("select [A_SAPvalue], [B_SAPvalue] from [P_Improvements_RDSAP] where [PropertyCode] = 20091");
                    // All four values have to come back with their fractions: 42.5, 2.6, 12.5 and
                    // 7.25.
                    Assert.Equal(new[] { 42.5, 2.6, 12.5, 7.25 }, new[] { Convert.ToDouble(saved["GroundFloorArea"]), Convert.ToDouble(saved["GroundFloorHeight"]), Convert.ToDouble(measures["A_SAPvalue"]), Convert.ToDouble(measures["B_SAPvalue"]) });
                }
            }
            finally { Thread.CurrentThread.CurrentCulture = culture; }
        }
    }
}
