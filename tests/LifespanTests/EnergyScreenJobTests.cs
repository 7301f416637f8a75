/*
 * Drives the energy screens' handlers (the RdSAP 2005, 2009 and 9.91 panels, the batch calculation
 * form and the 2009 modify form) against the shipped database. Each test seeds properties through
 * PropertyWithRows, loads a screen with LoadFormData, fires a private handler through
 * ModuleScreenTests with Pressing or Answering supplying the dialog replies, then reads the
 * database or the controls. The delete tests seed a second property with the same tables, so its
 * surviving rows show the delete was limited to the loaded property. RdSAP2009's SQL interface
 * keeps a static connection string, so the tests that set it put it back to null before asserting.
 */
using System.Data.SqlClient;
using System.Linq;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>The energy screens' jobs, each run through its handler on the shipped database
    /// (helpers of ModuleScreenTests).</summary>
    public class EnergyScreenJobTests : IClassFixture<ShippedDatabase>
    {
        /// <summary>
        /// The fixture xUnit shares across this class's tests; each test opens its own SQLServer on
        /// its connection string.
        /// </summary>
        readonly ShippedDatabase database;

        public EnergyScreenJobTests(ShippedDatabase database)
        {
            this.database = database;
            // xUnit builds a new instance of the class for each test, so this log-on runs before
            // every test.
            database.LogOn();
        }

        /// <summary>Enters a property with a row in each of the tables; returns its code.</summary>
        int PropertyWithRows(string uprn, SQLServer server, params string[] tables)
        {
            // The address is looked up again by UPRN because that is how the new PropertyCode
            // comes back; each test uses its own UPRN so the lookup finds the row just made.
            new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = "2 Castle Street", Town = "Cardiff", Postcode = "CF1 2BB" }, server);
            int code = new AddressDao().SelectAddress(uprn, server).PropertyCode;
            // Each table gets one row holding only the PropertyCode, every other column left to
            // its default; with no tables named, only the address is made.
            foreach (string table in tables)
                server.Execute("insert into [" + table + "] ([PropertyCode]) values (" + code + ")");
            return code;
        }

        /// <summary>
        /// Counts the property's rows across all the tables; one row in each of five tables gives
        /// 5, and 0 means every table is empty for that code.
        /// </summary>
        int Rows(SQLServer server, int code, params string[] tables)
        {
            return tables.Sum(t => ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [" + t + "] where [PropertyCode] = " + code)));
        }

        // 1a: Delete removes the RdSAP 2005 survey, its measures and its lodgement.
        [Fact]
        public void RdSAP2005DeleteRemovesTheSurveyItsMeasuresAndLodgement()
        {
            // The three RdSAP 2005 tables the delete should clear: the survey, its measures and
            // the lodgement.
            string[] tables = { "983 RdSAP2005-Surveys - Energy Survey - Data Reduced", "983 RdSAP2005-Surveys - Energy Survey - Improvement Measures", "Sap - Lodged" };
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2005())
            {
                int code = PropertyWithRows("E-05", server, tables);
                // A second property with the same three rows; its count staying at 3 shows the
                // delete touched only the loaded property.
                int other = PropertyWithRows("E-05B", server, tables);
                screen.LoadFormData(code);
                // "Yes" answers the delete confirmation; without it the handler would wait on the
                // dialog.
                ModuleScreenTests.Pressing("Yes", () => ModuleScreenTests.Click(screen, "ToolStripMenuItemDelete_Click"));
                Assert.Equal(new[] { 0, 3 }, new[] { Rows(server, code, tables), Rows(server, other, tables) });
            }
        }

        // 1a: the RdSAP 2005 panel shows the selected property's saved survey and ratings.
        [Fact]
        public void RdSAP2005PanelShowsTheSavedSurveyAndRatings()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2005())
            {
                int code = PropertyWithRows("E-05S", server);
                // The survey row is built by SAP2005's own SQL builder, so the columns match what
                // the panel reads back.
                server.Execute(new SAP2005().CreateSAP2005DataReduced_SQL(new SAP2005.SAP2005DataReduced { PropertyCode = code, DwellingType1 = "House", DwellingType2 = "Semi-detached", NoOfRooms = 5, AgeBandMain = "C", WallConstructionMain = "Cavity" }));
                // The current value 57.254 is expected on screen as "57.25", and the potential
                // 70.5 as "70.5".
                server.Execute("insert into [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] ([PropertyCode],[Current_SAPvalue],[Current_SAPrating],[Potential_SAPvalue],[Potential_SAPrating]) values (" + code + ", 57.254, 57, 70.5, 71)");
                screen.LoadFormData(code);
                // Address1 comes from the address PropertyWithRows made, the rest from the two
                // rows inserted above.
                Assert.Equal(new[] { "2 Castle Street", "House", "5", "Cavity", "57.25", "70.5" }, new[] { "Address1", "DwellingType1", "NoOfRooms", "WallConstructionMain", "RdSAP2005_SAPCurrent", "RdSAP2005_SAPPotential" }
                    .Select(name => ModuleScreenTests.Field<System.Windows.Forms.Control>(screen, name).Text));
            }
        }

        // 1a: Manually Assign RRN records the lodgement and the panel shows it.
        [Fact]
        public void RdSAP2005ManualRrnIsRecordedAndShown()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2005())
            {
                int code = PropertyWithRows("E-05R", server);
                screen.LoadFormData(code);
                // Answering fills the RRN and the assessor's first and last names in the dialog
                // the handler opens.
                ModuleScreenTests.Answering(() => ModuleScreenTests.Click(screen, "manuallyAssignRRNToolStripMenuItem_Click"), "RRN", "1234-5678-9012-3456-7890", "FirstName", "Ann", "LastName", "Assessor");
                // The name box shows the first and last names joined by a space, and the RRN is
                // also read back from Sap - Lodged to prove it was saved, not only shown.
                Assert.Equal(new[] { "1234-5678-9012-3456-7890", "Ann Assessor", "1234-5678-9012-3456-7890" }, new[] { ModuleScreenTests.Field<System.Windows.Forms.Control>(screen, "textBoxRRN").Text,
                    ModuleScreenTests.Field<System.Windows.Forms.Control>(screen, "textBoxName").Text, ConvertAdapter.ToString(server.ExecuteScalar("select [RRN] from [Sap - Lodged] where [PropertyCode] = " + code)) });
            }
        }

        // 1a: the survey's status (clone type) is changed from the panel and shown.
        [Fact]
        public void RdSAP2005SurveyStatusIsChangedAndShown()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2005())
            {
                int code = PropertyWithRows("E-05T", server);
                // The survey starts with clone type 2, so a later 3 can only come from the
                // handler.
                server.Execute(new SAP2005().CreateSAP2005DataReduced_SQL(new SAP2005.SAP2005DataReduced { PropertyCode = code, DwellingType1 = "House", CloneType = 2 }));
                screen.LoadFormData(code);
                // "Cloned" is picked in the CloneType control and "Ok" pressed; the expected
                // outcome is 3 stored and the label reading "Current Status: Cloned".
                ModuleScreenTests.Pressing("Ok", () => ModuleScreenTests.Click(screen, "labelCloneType_Click"), "CloneType", "Cloned");
                Assert.Equal(new[] { "3", "Current Status: Cloned" }, new[] { ConvertAdapter.ToString(server.ExecuteScalar("select [CloneType] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = " + code)),
                    ModuleScreenTests.Field<System.Windows.Forms.Control>(screen, "labelCloneType").Text });
            }
        }

        // 1d: Delete removes the RdSAP 2009 assessment from its five tables.
        [Fact]
        public void RdSAP2009DeleteRemovesTheAssessmentFromItsTables()
        {
            // The five tables an RdSAP 2009 assessment spans; the other property keeps one row in
            // each, hence the expected 5.
            string[] tables = { "P_Data_RdSAP", "P_Data_RdSAP_Reference", "P_Data_RdSAP_Actual", "P_Improvements_RdSAP", "Sap - Lodged" };
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2009())
            {
                int code = PropertyWithRows("E-09", server, tables);
                int other = PropertyWithRows("E-09B", server, tables);
                screen.LoadFormData(code);
                ModuleScreenTests.Pressing("Yes", () => ModuleScreenTests.Click(screen, "ToolStripMenuItemDelete_Click"));
                Assert.Equal(new[] { 0, 5 }, new[] { Rows(server, code, tables), Rows(server, other, tables) });
            }
        }

        // 1d: the RdSAP 2009 panel shows the selected property's saved assessment and ratings.
        [Fact]
        public void RdSAP2009PanelShowsTheSavedAssessmentAndRatings()
        {
            // The RdSAP2009 calculations read the database through this static connection string,
            // so it is set before building the rows.
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2009())
            {
                int code = PropertyWithRows("E-09S", server);
                var sap = new RdSAP2009.RdSAP2009Calculations();
                // A minimal survey: only the fields the panel's asserted boxes show are filled.
                var re = new RdSAP2009.SAP2009.RdSAP2009Data { PropertyCode = code, DwellingType1 = "House", NoOfRooms = 6, AgeBandMain = "D" };
                // The panel shows band and rating together, so these give "D63" and "C75".
                var im = new RdSAP2009.SAP2009Calculations.SAP2009Improvements { PropertyCode = code, Current_SAPrating = 63, Current_SAPband = "D", Current_SAPvalue = 63.2, Potential_SAPrating = 75, Potential_SAPband = "C", Potential_SAPvalue = 75.1 };
                // Names and values come from the same calculation object, so the column list and
                // value list stay in step.
                server.Execute("insert into [P_Data_RdSAP] (" + sap.FormatReducedEnergyFieldNames() + ") values (" + sap.FormatReducedEnergyFieldValues(re) + ")");
                server.Execute("insert into [P_Improvements_RdSAP] (" + sap.FormatReducedImprovementFieldNames() + ") values (" + sap.FormatReducedImprovementFieldValues(im) + ")");
                screen.LoadFormData(code);
                // Reset after loading so the static connection string does not carry into other
                // tests.
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
                Assert.Equal(new[] { "House", "6", "D63", "C75" }, new[] { "DwellingType1", "NoOfRooms", "SAPRatingCurrent", "SAPRatingPotential" }
                    .Select(name => ModuleScreenTests.Field<System.Windows.Forms.Control>(screen, name).Text));
            }
        }

        // 1f: Calculate (batch) rates each chosen property's saved survey, saves its ratings and
        // measures and writes its input data report. The two dwellings of RdSAP2009DatabaseTests.
        [Fact]
        public void RdSAP2009BatchCalculationRatesEachChosenProperty()
        {
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
            // A fresh temporary folder per run; the batch writes each property's report under
            // RdSAP2009Outputs there, and the folder is deleted at the end.
            SystemSettings.TempPath = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "batch-" + System.Guid.NewGuid().ToString("N"));
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009Calculate())
            {
                var sap = new RdSAP2009.RdSAP2009Calculations();
                int[] codes = { PropertyWithRows("E-09C1", server), PropertyWithRows("E-09C2", server) };
                for (int i = 0; i < 2; i++)
                {
                    // A complete gas-heated semi-detached survey, enough fields for the
                    // calculation to rate it.
                    var r = new RdSAP2009.SAP2009.RdSAP2009Data { PropertyCode = codes[i], Competency = "Qualified DEA", SurveyDate = System.DateTime.Today, Region = "England and Wales", WindowAreaMain = "Typical", DoubleGlazingPercentageMain = 100,
                        RoofConstructionMain = "Pitched (Slates or Tiles)", RoofInsulationTypeMain = "Between Joists", GroundFloorInsulation = "As Built", WallInsulationMain = "As Built",
                        CylinderSize = "Normal (90-130 litres)", PrimaryHeatingType1 = "Individual heating system", BoilerSelect = RdSAP2009.SAP2009.BOILER_SOURCE_LIST,
                        DwellingType1 = "House", DwellingType2 = "Semi-Detached", AgeBandMain = "C", WallConstructionMain = "Cavity", GroundFloorArea = 40, FirstFloorArea = 40,
                        GroundFloorPerimeter = 26, FirstFloorPerimeter = 26, GroundFloorHeight = 2.4, FirstFloorHeight = 2.4, RoofInsulationThicknessMain = "100mm",
                        GroundFloorConstruction = "Suspended Timber", NoOfRooms = 5, NoOfStoreys = 2, PrimaryHeatingType2 = "Gas", PrimaryHeatingType3 = "Gas boilers post 1998",
                        PrimaryHeatingType4 = "Condensing, auto ignition", HeatingCodePrimary = 102, PrimaryHeatingGroup = 1, PrimaryHeatingControlType = "Programmer, room thermostat and TRVs",
                        MeterType = "Single", WaterHeatingType = "From main heating system", WaterHeatingFuel = "Gas", CylinderStatPresent = true, CylinderInsulationType = "Foam", CylinderInsulationThickness = "25mm" };
                    // The second one older, solid-walled and with little loft insulation.
                    if (i == 1) { r.AgeBandMain = "A"; r.WallConstructionMain = "Solid Brick"; r.RoofInsulationThicknessMain = "25mm"; }
                    // The surveys are saved where the batch reads them, keyed by each
                    // PropertyCode.
                    server.Execute("insert into [P_Data_RdSAP] (" + sap.FormatReducedEnergyFieldNames() + ") values (" + sap.FormatReducedEnergyFieldValues(r) + ")");
                }
                // The properties to calculate go straight into the form's private list instead of
                // being picked on screen.
                ModuleScreenTests.Field<System.Collections.ArrayList>(form, "aPropertyCodes").AddRange(codes);
                // Empty handlers give the form's progress and completion events a listener during
                // the run.
                form.ResetProgressEvent += (count, step) => { };
                form.UpdateProgressEvent += (text, step) => { };
                form.OperationComplete += () => { };
                // An error is shown in a dialog, as the form's worker thread shows it; each is noted and closed.
                var seen = new System.Collections.Generic.List<string>();
                // A WinForms timer ticks on the UI thread, so it keeps running while a modal
                // dialog pumps messages; every 200 ms it notes each open modal form's title and
                // controls' text and cancels it.
                using (var timer = new System.Windows.Forms.Timer { Interval = 200 })
                {
                    timer.Tick += (s2, e2) => { foreach (var f in System.Windows.Forms.Application.OpenForms.Cast<System.Windows.Forms.Form>().Where(f => f.Modal).ToList()) { seen.Add(f.Text + ":" + string.Join("|", ModuleScreenTests.FindAll(f).Select(c => c.Text))); f.DialogResult = System.Windows.Forms.DialogResult.Cancel; } };
                    timer.Start();
                    // Runs the batch directly through the private method; any error dialog is
                    // caught by the timer above.
                    ModuleScreenTests.Call(form, "BatchCalculateRdSAP");
                }
                // The message lists every dialog seen, so a failure shows what the batch reported.
                Assert.True(seen.Count == 0, string.Join("\n", seen));
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
                // Read after the reset to null: these queries go through the test's own SQLServer.
                int[] ratings = codes.Select(c => ConvertAdapter.ToInt32(server.ExecuteScalar("select [Current_SAPrating] from [P_Improvements_RdSAP] where [PropertyCode] = " + c))).ToArray();
                // The older, solid-walled dwelling with 25mm of loft insulation must rate lower
                // than the first, and above 0 so that it was rated at all.
                Assert.True(ratings[0] > ratings[1] && ratings[1] > 0, string.Join(",", ratings));
                // Each chosen property gets its input data report at
                // TempPath/RdSAP2009Outputs/pID_code/RdInputData.pdf.
                Assert.All(codes, c => Assert.True(System.IO.File.Exists(System.IO.Path.Combine(SystemSettings.TempPath, "RdSAP2009Outputs", "pID_" + c, "RdInputData.pdf"))));
                System.IO.Directory.Delete(SystemSettings.TempPath, true);
            }
        }

        // 1e: a postcode typed on the RdSAP 2009 form gives the country and region by its area.
        [Fact]
        public void RdSAP2009PostcodeGivesCountryAndRegion()
        {
            using (var form = new FormRdSAP2009_Modify())
            {
                var flags = System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance;
                // objSAP is the form's own private calculation object, reached by reflection.
                var sap = (RdSAP2009.RdSAP2009Calculations)typeof(FormRdSAP2009_Modify).GetField("objSAP", flags).GetValue(form);
                // The heating value and control tables are filled from objSAP by hand before the
                // postcode handler runs.
                typeof(FormRdSAP2009_Modify).GetField("objHeatingValues", flags).SetValue(form, sap.InitHeatingValues(2));
                typeof(FormRdSAP2009_Modify).GetField("objHeatingControls", flags).SetValue(form, sap.InitHeatingControls());
                // Lower case on purpose: the handler is expected to give back "CF10 1AA".
                form.Postcode.Text = "cf10 1aa";
                // Calls the lost-focus handler directly, as no focus change happens in the test.
                ModuleScreenTests.Click(form, "Postcode_LostFocus");
                // A CF postcode is expected to give the region "England and Wales" and the second
                // region "Wales".
                Assert.Equal(new[] { "CF10 1AA", "England and Wales", "Wales" }, new[] { form.Postcode.Text, form.RegionTextBox.Text, form.Region2.Text });
            }
        }

        // 1g: Delete removes the RdSAP 9.91 assessment from its five tables.
        [Fact]
        public void RdSAP991DeleteRemovesTheAssessmentFromItsTables()
        {
            // The five tables an RdSAP 9.91 assessment spans, the same pattern as the 2009 delete
            // test.
            string[] tables = { "991 RdSAP2009-P_Data_RdSAP_991_1", "991 RdSAP2009-P_Data_RdSAP_991_2", "991 RdSAP2009-P_Data_RdSAP_991_3", "991 RdSAP2009-P_Improvements_RdSAP", "Sap - Lodged" };
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2009_991())
            {
                int code = PropertyWithRows("E-991", server, tables);
                int other = PropertyWithRows("E-991B", server, tables);
                screen.LoadFormData(code);
                ModuleScreenTests.Pressing("Yes", () => ModuleScreenTests.Click(screen, "ToolStripMenuItemDelete_Click"));
                Assert.Equal(new[] { 0, 5 }, new[] { Rows(server, code, tables), Rows(server, other, tables) });
            }
        }
    }
}
