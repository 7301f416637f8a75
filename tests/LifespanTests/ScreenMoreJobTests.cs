/*
 * Runs screen and form handlers as the main window would invoke them, each against the shipped
 * database held by the ShippedDatabase fixture. Every test makes its own properties through
 * Property under distinct UPRNs, loads a panel or form, calls a private handler by name with Click
 * or Call, answers the dialogs it opens with Pressing, Answering or EnergyScreenMoreTests.Answer,
 * then checks both the stored rows and the controls. Helpers here build shared inputs: an unrated
 * RdSAP 2009 gas semi, its 9.91 table rows, a loaded RdSAP 2009 form, a calculated CiHA
 * assessment, a schedule-of-rates chain and a fire summary. Global settings such as the
 * SystemSettings paths, Utilities.PropertyFilter and the RdSAP 2009 interface's connection string
 * are set by the tests that need them; the connection string is cleared once that work is done.
 */
using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;
using static LifespanTests.ModuleScreenTests;

namespace LifespanTests
{
    /// <summary>The module and energy screens' jobs that had no test yet, each run through its handler on the
    /// shipped database as the main window runs it (helpers of ModuleScreenTests and EnergyScreenMoreTests).</summary>
    public class ScreenMoreJobTests : IClassFixture<ShippedDatabase>
    {
        /// <summary>
        /// The fixture shared by every test in the class, giving the connection string and the
        /// log-on.
        /// </summary>
        readonly ShippedDatabase database;

        /// <summary>
        /// xUnit builds a new instance for each test, so the log-on and the connection closing run
        /// before every test.
        /// </summary>
        public ScreenMoreJobTests(ShippedDatabase database)
        {
            this.database = database;
            database.LogOn();
            RdSAP2009.SAP2009sqlInterface.sqlCloseConnection();  // 001 keeps its connection open: one to another database is not reused
        }

        /// <summary>
        /// Creates the property from an address, then reads it back by UPRN to get the generated
        /// property code; each test passes its own UPRNs so the lookup finds its own property.
        /// </summary>
        internal static int Property(string uprn, SQLServer server)
        {
            new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = "5 Mill Lane", Town = "York", Postcode = "YO1 1AA" }, server);
            return new AddressDao().SelectAddress(uprn, server).PropertyCode;
        }

        // New on the Ecohomes panel saves the assessment entered in its form and lists it.
        [Fact]
        public void EcohomesAssessmentIsSavedFromThePanelAndListed()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlEcohomes())
            {
                int code = Property("S-24", server);
                // Call invokes LoadFormData by reflection, binding the panel to the new property.
                Call(screen, "LoadFormData", code);
                // Pressing fills the named fields of the form that New opens from the name and
                // value pairs, then answers Save; the ticked Man1aCompliant box is what the
                // expected credits rest on.
                Pressing("Save", () => Click(screen, "toolStripMenuItemNew_Click"), "SiteReference", "Estate A", "HouseType", "Semi-detached", "AgeBand", "1990s", "Man1aCompliant", "True");
                Ecohomes saved = new EcohomesDao().SelectEcohomes(code, server);
                // Maps each listed item's text to its second column, so a row can be read by its
                // item name.
                var listed = Field<ListView>(screen, "listViewEcohomes").Items.Cast<ListViewItem>().ToDictionary(i => i.Text, i => i.SubItems[1].Text);
                // The stored Man1a must equal the credits available for Man1a, and the list must
                // show that same number as text.
                Assert.Equal(new object[] { new Lifespan.Business_Objects.EcohomesBusObj().GetAvailableCredits("Man1a"), saved.Man1a.ToString() },
                    new object[] { saved.Man1a, listed["Man1a"] });
            }
        }

        // WHQS > Delete removes the property's assessment once confirmed.
        [Fact]
        public void WhqsDeleteRemovesTheAssessment()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlWHQS())
            {
                // A second assessed property shows that the delete touches only the loaded one.
                int code = Property("S-8D", server), other = Property("S-8D2", server);
                foreach (int property in new[] { code, other })
                    new WHQSDao().CreateWhqs(new Whqs { PropertyCode = property, SurveyDate = DateTime.Today, SurveyorName = "W", Comments = "", CompliantOverrideReason = "" }, server);
                screen.LoadFormData(code);
                Pressing("Yes", () => Click(screen, "ToolStripMenuItemDelete_Click"));
                // Only the loaded property's assessment is gone: false for it, true for the other.
                Assert.Equal(new[] { false, true }, new[] { code, other }.Select(p => new WHQSDao().SelectWhqs(p, server) != null));
            }
        }

        // WHQS > Recalculate rates the stored assessment again and saves it.
        [Fact]
        public void WhqsRecalculateSavesTheAssessmentsNewRating()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlWHQS())
            {
                int code = Property("S-8R", server);
                // Stored as compliant although an item has failed with its cost.
                new WHQSDao().CreateWhqs(new Whqs { PropertyCode = code, SurveyDate = DateTime.Today, SurveyorName = "W", Comments = "", CompliantOverrideReason = "",
                    Compliant = true, R1_2Class = "Fail", R1_2Override = true, R1_2Cost = "1500" }, server);
                ListViewItem[] list = null;
                // Utilities.PropertyFilter is global; a filter on this server is put in place
                // before the handler runs.
                Utilities.PropertyFilter = new PropertyListFilter(server, ref list);
                screen.LoadFormData(code);
                // The dialogs are answered in order: Recalculate, then OK.
                EnergyScreenMoreTests.Answer(() => Click(screen, "ToolStripMenuItemCalculate_Click"), "Recalculate", "OK");
                Whqs saved = new WHQSDao().SelectWhqs(code, server);
                // Recalculation turns compliance off and carries the failed item's 1500 cost into
                // R1Cost as 1500.0.
                Assert.Equal(new object[] { false, 1500.0 }, new object[] { saved.Compliant, saved.R1Cost });
            }
        }

        /// <summary>A property with a fire summary; returns its code.</summary>
        internal static int WithFireSummary(string uprn, SQLServer server, out int summary)
        {
            // Creates the property and its fire summary, then reads back the summary's generated
            // code for the out parameter.
            int code = Property(uprn, server);
            new FireDAO().CreateFireSummary(new FireSummary { PropertyCode = code, ResponsiblePerson = "J Warden" }, server);
            summary = new FireDAO().SelectFireSummary(code, server).FireSummaryCode;
            return code;
        }

        // Delete Event removes the chosen event of the fire summary and the list shows the rest.
        [Fact]
        public void FireSummaryEventIsDeletedFromThePanel()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlFireAssesment2())
            {
                int code = WithFireSummary("S-19", server, out int summary);
                var events = new FireDAO.FireSummaryEventDao();
                // Two events, so deleting one leaves a known survivor to check.
                foreach (string comment in new[] { "Drill held", "Alarm tested" })
                    events.CreateFireSummaryEvent(new FireSummaryEvent { PropertyCode = code, FireSummaryCode = summary, Comments = comment, ConsultantName = "C", EventDate = DateTime.Today }, server);
                Call(screen, "LoadFormData", code);
                ListView list = Field<ListView>(screen, "listViewEvents");
                // Reading Handle creates the list's native window, so the selection set next
                // applies to a live control.
                IntPtr handle = list.Handle;
                // Selects the item that has "Drill held" in any column, whatever its position in
                // the list.
                list.Items.Cast<ListViewItem>().First(i => i.SubItems.Cast<ListViewItem.ListViewSubItem>().Any(s => s.Text == "Drill held")).Selected = true;
                Pressing("Yes", () => Click(screen, "toolStripMenuItemDeleteEvent_Click"));
                // The panel lists one event, and storage holds only "Alarm tested".
                Assert.Equal(new object[] { 1, "Alarm tested" }, new object[] { list.Items.Count, events.SelectMultipleFireSummaryEvent(summary, server).Single().Comments });
            }
        }

        // Delete Attachment removes the chosen attachment of the fire summary from its list.
        [Fact]
        public void FireSummaryAttachmentIsDeletedFromThePanel()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlFireAssesment2())
            {
                int code = WithFireSummary("S-18", server, out int summary);
                // SpecialistCode carries the fire summary's code, which links the document to that
                // summary.
                server.Execute("insert into [Surveys - Documents] ([PropertyCode], [Description], [Filename], [FileType], [SpecialistCode]) values (@p, 'Evacuation plan', 's18.txt', 'Fire', @s)",
                    new SqlParameter("@p", code), new SqlParameter("@s", summary));
                Call(screen, "LoadFormData", code);
                DataGridView grid = Field<DataGridView>(screen, "dataGridViewAttachments");
                // As with the event list, the grid's window is created before its row is selected.
                IntPtr handle = grid.Handle;
                grid.Rows[0].Selected = true;
                Pressing("Yes", () => Click(screen, "deleteAttachmentToolStripMenuItem_Click"));
                // Both the grid and the summary's stored attachments end empty.
                Assert.Equal(new[] { 0, 0 }, new[] { grid.Rows.Count, new FireDAO().GetAttachedDocuments(summary, server).Count });
            }
        }

        // Delete on the fire assessment types removes the chosen type once confirmed.
        [Fact]
        public void FireAssessmentTypeIsDeleted()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                // The type is inserted before the form is shown, so the form's list includes it.
                server.Execute("insert into [Lookup - Fire - Types] ([MenuOrder],[Type]) values (90, 'Warehouse')");
                using (var form = new FormFire_AssessmentTypes())
                {
                    form.Show();
                    ListBox list = Field<ListBox>(form, "ListAssessmentTypes");
                    // Choosing by the item's text selects the inserted type.
                    list.SelectedItem = "Warehouse";
                    Pressing("Yes", () => Click(form, "Delete_Click"));
                    // The type's row count drops to 0 and the list no longer holds it.
                    Assert.Equal(new object[] { 0, false }, new object[] { ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Fire - Types] where [Type] = 'Warehouse'")),
                        list.Items.Contains("Warehouse") });
                }
            }
        }

        // New on the plans panel stores the chosen drawing in the drawing folder, records and lists it.
        [Fact]
        public void PlanIsStoredInTheDrawingFolderAndListed()
        {
            // A unique folder under the temp path holds both the source drawing, in its in
            // subfolder, and the stored copies.
            string folder = Path.Combine(Path.GetTempPath(), "plans-" + Guid.NewGuid().ToString("N")), source = Path.Combine(folder, "in", "ground floor.pdf");
            Directory.CreateDirectory(Path.GetDirectoryName(source));
            File.WriteAllText(source, "%PDF-1.4 plan");
            // SystemSettings.DrawingPath is global, and the New handler stores drawings under it.
            SystemSettings.DrawingPath = folder;
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlPlans())
            {
                int code = Property("S-37", server);
                Call(screen, "LoadFormData", code);
                screen.CreateControl(); Application.DoEvents();  // as when the page is first shown (its Load reports that this test has no main window)
                // The handler's form receives the description, the source file and no specialist
                // from the name and value pairs.
                Answering(() => Click(screen, "ToolStripMenuItemNew_Click"), "Description", "Ground floor", "Filename", source, "Specialist", "(Undefined)");
                Drawing saved = (Drawing)new DrawingDao().SelectMultipleDrawing(code, server)[0];
                // The stored file, found under the drawing folder by the saved Filename, must hold
                // the source text, and the list shows the description.
                Assert.Equal(new object[] { "Ground floor", "%PDF-1.4 plan", "Ground floor" }, new object[] { saved.Description, File.ReadAllText(Path.Combine(folder, saved.Filename)),
                    Field<ListView>(screen, "listViewPlans").Items[0].Text });
            }
            // Removes the folder with its contents; this is reached only when the asserts pass.
            Directory.Delete(folder, true);
        }
        /// <summary>A 1930s gas semi as the RdSAP 2009 form saves it (the dwelling of EnergyScreenJobTests' batch), not yet rated.</summary>
        internal static RdSAP2009.SAP2009.RdSAP2009Data GasSemi(int code)
        {
            // Fixed survey values for a two-storey house with 40 and 40 of floor area, a
            // condensing gas boiler, a single meter and an insulated cylinder; only PropertyCode
            // varies.
            return new RdSAP2009.SAP2009.RdSAP2009Data { PropertyCode = code, Competency = "Qualified DEA", SurveyDate = DateTime.Today, Region = "England and Wales", WindowAreaMain = "Typical", DoubleGlazingPercentageMain = 100,
                RoofConstructionMain = "Pitched (Slates or Tiles)", RoofInsulationTypeMain = "Between Joists", GroundFloorInsulation = "As Built", WallInsulationMain = "As Built",
                CylinderSize = "Normal (90-130 litres)", PrimaryHeatingType1 = "Individual heating system", BoilerSelect = RdSAP2009.SAP2009.BOILER_SOURCE_LIST,
                DwellingType1 = "House", DwellingType2 = "Semi-Detached", AgeBandMain = "C", WallConstructionMain = "Cavity", GroundFloorArea = 40, FirstFloorArea = 40,
                GroundFloorPerimeter = 26, FirstFloorPerimeter = 26, GroundFloorHeight = 2.4, FirstFloorHeight = 2.4, RoofInsulationThicknessMain = "100mm",
                GroundFloorConstruction = "Suspended Timber", NoOfRooms = 5, NoOfStoreys = 2, PrimaryHeatingType2 = "Gas", PrimaryHeatingType3 = "Gas boilers post 1998",
                PrimaryHeatingType4 = "Condensing, auto ignition", HeatingCodePrimary = 102, PrimaryHeatingGroup = 1, PrimaryHeatingControlType = "Programmer, room thermostat and TRVs",
                MeterType = "Single", WaterHeatingType = "From main heating system", WaterHeatingFuel = "Gas", CylinderStatPresent = true, CylinderInsulationType = "Foam", CylinderInsulationThickness = "25mm" };
        }

        /// <summary>Saves the survey in the three RdSAP 9.91 data tables, as the editing-session service saves it.</summary>
        static void Save991(RdSAP2009.SAP2009.RdSAP2009Data survey, SQLServer server)
        {
            // FormatReducedEnergyFieldNames and FormatReducedEnergyFieldValues called with the
            // same segment give matching column and value lists for that segment's table.
            var calc = new RdSAP2009.RdSAP2009Calculations();
            // Segments 1 to 3 are written in order, one insert each, into the tables named by the
            // segment number.
            for (int segment = 1; segment <= 3; segment++)
                server.Execute("insert into [991 RdSAP2009-P_Data_RDSAP_991_" + segment + "] (" + calc.FormatReducedEnergyFieldNames(segment) + ") values (" + calc.FormatReducedEnergyFieldValues(survey, segment) + ")");
        }

        // View Last Lodged EPC downloads the lodged certificate of the RdSAP 2009 survey from the register into the temporary folder.
        [Fact]
        public void RdSAP2009LastLodgedEpcIsDownloaded()
        {
            // Constructing EnergyScreenMoreTests runs its service setup for this database before
            // the download.
            new EnergyScreenMoreTests(database);
            // The RdSAP 2009 interface takes its connection string from this global until it is
            // cleared below.
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2009())
            {
                int code = Property("S-1D", server);
                var sap = new RdSAP2009.RdSAP2009Calculations();
                // The P_Data_RdSAP row is the survey the RdSAP 2009 panel loads for this property.
                server.Execute("insert into [P_Data_RdSAP] (" + sap.FormatReducedEnergyFieldNames() + ") values (" + sap.FormatReducedEnergyFieldValues(GasSemi(code)) + ")");
                // The lodgement record and its RRN are what View Last Lodged EPC fetches.
                server.Execute("insert into [Sap - Lodged] ([PropertyCode], [RRN], [LodgedDate], [SAPVersion], [AddedByUser]) values (@code, '0920-0040-0000-0000-2009', @date, 'RdSAP 2009', 0)",
                    new SqlParameter("@code", code), new SqlParameter("@date", DateTime.Today));
                screen.LoadFormData(code);
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
                // The menu's Opening handler runs first, as when the menu is opened, before an
                // item is clicked.
                Call(screen, "contextMenuStripRdSAP2005_Opening", null, new System.ComponentModel.CancelEventArgs());
                // The program then opens the file with the desktop's program, which Mono refuses (see the README).
                Record.Exception(() => EnergyScreenMoreTests.Answer(() => Click(screen, "viewLastLodgedEPCToolStripMenuItem_Click"), "OK"));
                // The certificate is saved in TempPath under its RRN with a .pdf extension and
                // must name the property's UPRN.
                Assert.Contains("UPRN: S-1D", EnergyReportJobTests.Text(Path.Combine(SystemSettings.TempPath, "0920-0040-0000-0000-2009.pdf")));
            }
        }

        // Copy writes the RdSAP 9.91 survey to the ticked properties of the filter.
        [Fact]
        public void RdSAP991SurveyIsCopiedToTheTickedProperties()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2009_991())
            {
                // Three properties: the source of the survey, one to be ticked and one left
                // unticked.
                int source = Property("S-1G-1", server), ticked = Property("S-1G-2", server), other = Property("S-1G-3", server);
                Save991(GasSemi(source), server);
                ListViewItem[] list = null;
                Utilities.PropertyFilter = new PropertyListFilter(server, ref list);
                // A custom filter limits the global property list to UPRNs starting with S-1G-.
                Utilities.PropertyFilter.CustomFilters.Add(new Lifespan.Business_Objects.ConventionalFilter(new Lifespan.Business_Objects.DataDictionary.SurveyModuleItem(
                    Lifespan.Business_Objects.DataDictionary.LifespanDataSets.PropertyAddress), "[Surveys - Properties].[UPRN] like 'S-1G-%'", "S-1G-"));
                // GetProperties fills AddressItemArray, whose item the next line ticks.
                Utilities.PropertyFilter.GetProperties();
                Utilities.PropertyFilter.AddressItemArray.First(item => item.Text == "S-1G-2").Checked = true;
                screen.LoadFormData(source);
                // The dialogs are answered OK, Ok and Yes, in that order.
                EnergyScreenMoreTests.Answer(() => Click(screen, "ToolStripMenuItemCopy_Click"), "OK", "Ok", "Yes");
                // For each property, counts rows present both in table 1 as a semi-detached and in
                // table 3: 1 for the ticked property and 0 for the other.
                Assert.Equal(new[] { 1, 0 }, new[] { ticked, other }.Select(code => ConvertAdapter.ToInt32(server.ExecuteScalar(
                    "select count(*) from [991 RdSAP2009-P_Data_RDSAP_991_1] d inner join [991 RdSAP2009-P_Data_RDSAP_991_3] t on t.[PropertyCode] = d.[PropertyCode] where d.[DwellingType2] = 'Semi-Detached' and d.[PropertyCode] = @code", new SqlParameter("@code", code)))));
            }
        }

        // Manually Assign RRN records the lodgement of a property without a 9.91 survey with the ratings entered, and the panel shows it.
        [Fact]
        public void RdSAP991ManualRrnIsRecordedWithItsRatings()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2009_991())
            {
                // This property has no 9.91 survey.
                int code = Property("S-1G-R", server);
                screen.LoadFormData(code);
                // Enters an RRN and a current SAP value of 64 into the handler's form.
                Answering(() => Click(screen, "manuallyAssignRRNToolStripMenuItem_Click"), "RRN", "0991-0000-1111-2222-3333", "Current_SAPvalue", "64");
                // The panel shows the RRN, the lodged table stores it, and the improvements table
                // stores 64 as the current rating.
                Assert.Equal(new object[] { "0991-0000-1111-2222-3333", "0991-0000-1111-2222-3333", 64 }, new object[] { Field<Control>(screen, "RRN").Text,
                    ConvertAdapter.ToString(server.ExecuteScalar("select [RRN] from [Sap - Lodged] where [PropertyCode] = @code", new SqlParameter("@code", code))),
                    ConvertAdapter.ToInt32(server.ExecuteScalar("select [Current_SAPrating] from [991 RdSAP2009-P_Improvements_RDSAP] where [PropertyCode] = @code", new SqlParameter("@code", code))) });
            }
        }

        // Calculate Outstanding rates the chosen properties' RdSAP 9.91 surveys that have no rating yet and saves their measures.
        [Fact]
        public void RdSAP991CalculateOutstandingRatesTheUnratedSurvey()
        {
            // Set for the batch and cleared right after it.
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
            // A fresh TempPath for the batch's output, removed at the end.
            SystemSettings.TempPath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "batch991-" + Guid.NewGuid().ToString("N"))).FullName;
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_991Calculate())
            {
                int code = Property("S-1G-C", server);
                Save991(GasSemi(code), server);
                // aPropertyCodes is the private list of properties the batch works through; here
                // it holds only the new property.
                Field<System.Collections.ArrayList>(form, "aPropertyCodes").Add(code);
                // SaveUncalculatedOnly restricts the batch to surveys with no rating, which this
                // survey has.
                form.SaveUncalculatedOnly.Checked = true;
                // The progress window that OK opens before it starts the worker thread.
                var progress = new PropertyAssetsProgressBar();
                progress.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
                // frmProgress is declared on the base FormRdSAP2009Calculate, so its field is
                // looked up on that type.
                typeof(FormRdSAP2009Calculate).GetField("frmProgress", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).SetValue(form, progress);
                // BatchCalculateRdSAP runs directly on the test thread instead of on the worker.
                EnergyScreenMoreTests.Answer(() => Call(form, "BatchCalculateRdSAP"));
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
                // Both the survey's own SAPrating and the improvements' current rating are above 0
                // once it is rated.
                Assert.Equal(new[] { true, true }, new[] { ConvertAdapter.ToInt32(server.ExecuteScalar("select [SAPrating] from [991 RdSAP2009-P_Data_RDSAP_991_1] where [PropertyCode] = @code", new SqlParameter("@code", code))) > 0,
                    ConvertAdapter.ToInt32(server.ExecuteScalar("select [Current_SAPrating] from [991 RdSAP2009-P_Improvements_RDSAP] where [PropertyCode] = @code", new SqlParameter("@code", code))) > 0 });
            }
            Directory.Delete(SystemSettings.TempPath, true);
        }
        /// <summary>A CiHA potential assessment named after the prefix, of the district holding one surveyed property, loft insulation (A) chosen, calculated and saved on the form as Calculate Reference does it.</summary>
        internal void CalculatedCiHA(string prefix, SQLServer server, FormRdSAP2009_ALTAZO form)
        {
            // Needed for the calculation and cleared at the end.
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
            int code = Property(prefix, server);
            // The insert returns the new district's identity through select @@IDENTITY.
            int district = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Districts] ([DistrictName]) values (@name); select @@IDENTITY", new SqlParameter("@name", prefix + " District")));
            // Moving the property into the district puts it in the subset chosen below.
            server.Execute("update [Surveys - Properties] set [DistrictCode] = @district where [PropertyCode] = @code", new SqlParameter("@district", district), new SqlParameter("@code", code));
            var survey = GasSemi(code);
            survey.RoofInsulationThicknessMain = "25mm";  // a loft that loft insulation (A) improves
            var sap = new RdSAP2009.RdSAP2009Calculations();
            // The survey the reference calculation rates for this property.
            server.Execute("insert into [P_Data_RdSAP] (" + sap.FormatReducedEnergyFieldNames() + ") values (" + sap.FormatReducedEnergyFieldValues(survey) + ")");
            form.Show();
            Field<ComboBox>(form, "AssessmentName").Text = prefix + " Estate";
            Field<ComboBox>(form, "AssessmentType").SelectedItem = "Potential Assessment";
            Field<ComboBox>(form, "SubsetType").SelectedItem = "District Name";
            Field<ComboBox>(form, "SubsetName").Text = prefix + " District";
            Field<CheckBox>(form, "A_Selected").Checked = true;
            // The dialogs are answered OK, then Yes.
            EnergyScreenMoreTests.Answer(() => Click(form, "btnCalculateReference_Click"), "OK", "Yes");
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
        }

        // Calculate Reference rates the surveys of the chosen district with the chosen measure and saves the assessment and its reference results.
        [Fact]
        public void CiHAReferenceAssessmentIsCalculatedAndSaved()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_ALTAZO())
            {
                CalculatedCiHA("S-1H", server, form);
                // Joins the definition to its results on ProjectCode and keeps this assessment's
                // Reference Data row.
                System.Data.DataRow saved = server.GetDataRow("select r.[TotalCount], r.[A_AffectedCount], d.[A_Selected] from [P_CarbonInHomes_Def] d inner join [P_CarbonInHomes_Results] r on r.[ProjectCode] = d.[ProjectCode] where d.[AssessmentName] = 'S-1H Estate' and r.[DatasetType] = 'Reference Data'");
                // One surveyed dwelling in the district, affected by measure A, with A stored as
                // selected.
                Assert.Equal(new object[] { 1, 1, true }, new object[] { ConvertAdapter.ToInt32(saved["TotalCount"]), ConvertAdapter.ToInt32(saved["A_AffectedCount"]), ConvertAdapter.ToBoolean(saved["A_Selected"]) });
            }
        }

        // Choosing a saved assessment by its name loads its subset, measures and results.
        [Fact]
        public void CiHASavedAssessmentIsOpenedWithItsResults()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                // The first form calculates, saves and is disposed, so the second form must read
                // everything back from storage.
                using (var first = new FormRdSAP2009_ALTAZO())
                    CalculatedCiHA("S-1HO", server, first);
                using (var form = new FormRdSAP2009_ALTAZO())
                {
                    form.Show();
                    Field<ComboBox>(form, "AssessmentName").Text = "S-1HO Estate";
                    // The selection handler is then run by name, as choosing from the list would
                    // run it.
                    Click(form, "AssessmentName_SelectedIndexChanged");
                    // The subset name, measure A ticked, a total count of 1 and the enabled chart
                    // button show the assessment was loaded with its results.
                    Assert.Equal(new object[] { "S-1HO District", true, "1", true }, new object[] { Field<ComboBox>(form, "SubsetName").Text, Field<CheckBox>(form, "A_Selected").Checked,
                        Field<Control>(form, "TotalCount").Text, Field<Button>(form, "btnViewChart").Enabled });
                }
            }
        }

        // View Chart draws the assessment's charts: its dwellings and a bar of CO2 saved for the chosen measure.
        [Fact]
        public void CiHAChartsShowTheAssessmentsMeasures()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_ALTAZO())
            {
                CalculatedCiHA("S-1I", server, form);
                string dwellings = null;
                int bars = -1;
                // A 100 ms timer polls for the charts window and keeps ticking while the click is
                // busy showing that window.
                using (var timer = new Timer { Interval = 100 })
                {
                    timer.Tick += (s, e) =>
                    {
                        var charts = Application.OpenForms.OfType<FormRdSAP2009_ALTAZO_Charts>().FirstOrDefault(f => f.Visible);
                        // Nothing is read until a charts form is visible.
                        if (charts == null) return;
                        // Stopped first, so a later tick cannot read or close the window again.
                        timer.Stop();
                        dwellings = Field<Label>(charts, "lblNoOfProperties").Text;
                        // Adds up the elements across every series of the saved-CO2 chart.
                        bars = Field<dotnetCHARTING.WinForms.Chart>(charts, "chartSaved").SeriesCollection.Sum(series => series.Elements.Count);
                        charts.Close();
                    };
                    timer.Start();
                    Click(form, "btnViewChart_Click");
                }
                // If the window never appeared, dwellings stays null and bars stays -1, and both
                // checks fail.
                Assert.Equal(new object[] { "Total No of Dwellings = 1", true }, new object[] { dwellings, bars > 0 });
            }
        }
        // Bulk Address Matching looks each chosen property up in the address gazetteer and saves the chosen match's UPRN.
        [Fact]
        public void BulkAddressMatchingSavesTheChosenGovernmentUprn()
        {
            new EnergyScreenMoreTests(database);
            // The lookup service's address is the transfer-data address with RdSAP2005 replaced by
            // GovernmentUPRNLookup, so both services share the same host.
            Lifespan.Properties.Settings.Default["Lifespan_GovernmentUPRNLookup_UPRNLookupService"] = ((string)Lifespan.Properties.Settings.Default["Lifespan_RdSAP2005WS_TransferData"]).Replace("RdSAP2005", "GovernmentUPRNLookup");
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormAddress_Lookup())
            {
                // The gazetteer's entry for the address, and the property to match with it.
                new AddressDao().CreateAddress(new Address { UPRN = "S-1A-G", Address1 = "7 Quayside Walk", Town = "Hull", Postcode = "HU1 1QW" }, server);
                // Only the gazetteer entry holds a GovernmentUPRN.
                server.Execute("update [Surveys - Properties] set [GovernmentUPRN] = '100050000007' where [UPRN] = 'S-1A-G'");
                // The property to match shares the gazetteer entry's address.
                new AddressDao().CreateAddress(new Address { UPRN = "S-1A-1", Address1 = "7 Quayside Walk", Town = "Hull", Postcode = "HU1 1QW" }, server);
                ListViewItem[] list = null;
                Utilities.PropertyFilter = new PropertyListFilter(server, ref list);
                // The filter holds only S-1A-1, so the run matches one property.
                Utilities.PropertyFilter.CustomFilters.Add(new Lifespan.Business_Objects.ConventionalFilter(new Lifespan.Business_Objects.DataDictionary.SurveyModuleItem(
                    Lifespan.Business_Objects.DataDictionary.LifespanDataSets.PropertyAddress), "[Surveys - Properties].[UPRN] = 'S-1A-1'", "S-1A-1"));
                Utilities.PropertyFilter.GetProperties();
                // paApplyAll applies the run to every filtered property.
                form.LoadFormData(Utilities.paApply.paApplyAll);
                form.Show();
                // The timer answers the choice window by picking its first match and pressing
                // Save.
                using (var timer = new Timer { Interval = 100 })
                {
                    timer.Tick += (s, e) =>
                    {
                        var choice = Application.OpenForms.OfType<FormAddress_LookupSelect>().FirstOrDefault(f => f.Visible);
                        if (choice == null) return;
                        timer.Stop();
                        FindAll(choice).OfType<ListView>().First().Items[0].Selected = true;
                        FindAll(choice).OfType<Button>().First(b => b.Text == "Save").PerformClick();
                    };
                    timer.Start();
                    Click(form, "buttonStart_Click");
                }
                // The gazetteer entry's GovernmentUPRN is now stored on the matched property.
                Assert.Equal("100050000007", ConvertAdapter.ToString(server.ExecuteScalar("select [GovernmentUPRN] from [Surveys - Properties] where [UPRN] = 'S-1A-1'")));
            }
        }
        /// <summary>The RdSAP 2009 edit form, its survey loaded as New/Edit on the panel loads it (EnergyScreenTests' save does the same).</summary>
        internal FormRdSAP2009_Modify RdSAP2009Form(string uprn, SQLServer server, out int code)
        {
            // Callers clear this connection string once they are done.
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
            code = Property(uprn, server);
            var sap = new RdSAP2009.RdSAP2009Calculations();
            // The survey the form loads for the property.
            server.Execute("insert into [P_Data_RdSAP] (" + sap.FormatReducedEnergyFieldNames() + ") values (" + sap.FormatReducedEnergyFieldValues(GasSemi(code)) + ")");
            var form = new FormRdSAP2009_Modify();
            // SetMode_Normal is called before LoadData, in the same order as the panel.
            form.SetMode_Normal();
            form.LoadData(code, false);
            form.Show();
            // The caller owns the shown form and disposes it.
            return form;
        }

        // Calculate on a survey without its postcode stops at the check, on the postcode's page, and rates nothing.
        [Fact]
        public void RdSAP2009CheckStopsTheCalculationAtTheMissingPostcode()
        {
            SystemSettings.TempPath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "e1e-" + Guid.NewGuid().ToString("N"))).FullName;
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = RdSAP2009Form("S-1EV", server, out int code))
            {
                // Clearing the postcode makes the check fail before any rating.
                form.Postcode.Text = "";
                // Starts on the fourth tab, so a return to the first tab shows that the check
                // moved there.
                Field<TabControl>(form, "tcMain").SelectedIndex = 3;
                EnergyScreenMoreTests.Answer(() => Click(form, "btnCalculate_Click"), "OK");
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
                // The form is on tab 0, and the property has no improvement rows.
                Assert.Equal(new object[] { 0, 0 }, new object[] { Field<TabControl>(form, "tcMain").SelectedIndex,
                    ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [P_Improvements_RdSAP] where [PropertyCode] = @code", new SqlParameter("@code", code))) });
            }
        }

        // View Boiler Details writes the details report of the survey's main boiler, chosen from the product database, into the survey's output folder.
        [Fact]
        public void RdSAP2009BoilerDetailsReportIsWritten()
        {
            new EnergyScreenMoreTests(database);
            SystemSettings.TempPath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "e1e-" + Guid.NewGuid().ToString("N"))).FullName;
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = RdSAP2009Form("S-1EB", server, out int code))
            {
                // The product database loaded from the web site as Tools > RdSAP 2009 > Update Boiler Database loads it, and its gas boiler 9001 chosen for the main heating.
                RdSAP2009.SAP2009Calculations.ProductDatabaseAddress = ((string)Lifespan.Properties.Settings.Default["Lifespan_RdSAP2005WS_TransferData"]).Replace("RdSAP2005", "ProductDatabase");
                // Loads the product tables from that address.
                new RdSAP2009.SAP2009Calculations().UpdateProductTables();
                // With the gas product database as the boiler source, the form takes the boiler
                // from its code.
                form.BoilerSelect.Text = RdSAP2009.SAP2009.BOILER_SOURCE_DATABASE_GAS;
                // The private heating values hold the boiler codes by index; index 1 is set to
                // 9001 next.
                object heating = Field<object>(form, "objHeatingValues");
                ((long[])heating.GetType().GetField("lngBoilerCode").GetValue(heating))[1] = 9001;
                // The program then opens the file with the desktop's program, which Mono refuses (see the README).
                Record.Exception(() => Click(form, "ViewBoilerDetails_Click"));
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
                // Searches every subfolder of RdSAP2009Outputs, and Single requires exactly one
                // report.
                string report = Directory.GetFiles(Path.Combine(SystemSettings.TempPath, "RdSAP2009Outputs"), "BoilerDetails1.pdf", SearchOption.AllDirectories).Single();
                // The boiler code 9001 appears in the report padded to six digits.
                Assert.Contains("009001", EnergyReportJobTests.Text(report));
            }
        }
        // Up on the risk protectors moves the chosen protector before the one above it.
        [Fact]
        public void FireRiskProtectorIsMovedUp()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                // Returns the new type's identity, to which the protectors are attached.
                int type = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire - Types] ([MenuOrder],[Type]) values (91, 'S-22 Depot'); select @@IDENTITY"));
                // Fire doors come first and Extinguishers second, by OrderAppearsOnForm.
                foreach (var protector in new[] { Tuple.Create("Fire doors", 1), Tuple.Create("Extinguishers", 2) })
                    server.Execute("insert into [Lookup - Fire Descriptions] ([AssessmentTypeCode],[Description],[DescriptionGroup],[OrderAppearsOnForm],[Type]) values (@type, @description, 'Doors', @order, 'Risk Protection')",
                        new SqlParameter("@type", type), new SqlParameter("@description", protector.Item1), new SqlParameter("@order", protector.Item2));
                using (var form = new FormFire_Protectors())
                {
                    form.Show();
                    ComboBox types = Field<ComboBox>(form, "cboTypes");
                    types.SelectedIndex = types.Items.IndexOf("S-22 Depot");
                    // Index 1 is Extinguishers, the second in order.
                    Field<ListBox>(form, "lstActiveProtectors").SelectedIndex = 1;
                    Click(form, "btnUp_Click");
                    // The list is reversed, and the stored order of Extinguishers is now 1.
                    Assert.Equal(new object[] { "Extinguishers|Fire doors", 1 }, new object[] { string.Join("|", Field<ListBox>(form, "lstActiveProtectors").Items.Cast<string>()),
                        ConvertAdapter.ToInt32(server.ExecuteScalar("select [OrderAppearsOnForm] from [Lookup - Fire Descriptions] where [Description] = 'Extinguishers' and [AssessmentTypeCode] = @type", new SqlParameter("@type", type))) });
                }
            }
        }
        // Delete and Edit on the risk protectors after the type is changed, which leaves no entry chosen, delete and open nothing.
        [Fact]
        public void FireRiskProtectorDeleteAndEditWithNoEntryChosenDoNothing()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                // Depot gets the protector; Stores, inserted next, has none.
                int type = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire - Types] ([MenuOrder],[Type]) values (92, 'S-22D Depot'); select @@IDENTITY"));
                server.Execute("insert into [Lookup - Fire - Types] ([MenuOrder],[Type]) values (93, 'S-22D Stores')");
                server.Execute("insert into [Lookup - Fire Descriptions] ([AssessmentTypeCode],[Description],[DescriptionGroup],[OrderAppearsOnForm],[Type]) values (@type, 'Fire doors', 'Doors', 1, 'Risk Protection')", new SqlParameter("@type", type));
                using (var form = new FormFire_Protectors())
                {
                    form.Show();
                    ComboBox types = Field<ComboBox>(form, "cboTypes");
                    types.SelectedIndex = types.Items.IndexOf("S-22D Depot");
                    // The protector is chosen first, so the type switch that follows is what
                    // clears the choice.
                    Field<ListBox>(form, "lstActiveProtectors").SelectedIndex = 0;
                    types.SelectedIndex = types.Items.IndexOf("S-22D Stores");
                    // Delete with nothing chosen.
                    Field<Button>(form, "btnDelete").PerformClick();
                    // Edit with nothing chosen; any dialog it raises is cancelled.
                    Pressing("Cancel", () => Field<Button>(form, "btnEdit").PerformClick());
                    // The protector is still stored under Depot.
                    Assert.Equal(1, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Fire Descriptions] where [AssessmentTypeCode] = @type", new SqlParameter("@type", type))));
                }
            }
        }
        // New on the planned maintenance panel saves the component chosen from the schedule of rates, priced at the rate, and lists it.
        [Fact]
        public void PlannedMaintenanceComponentIsSavedFromThePanelAndListed()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlPlannedMaintenance())
            {
                int code = Property("S-28", server);
                Call(screen, "LoadFormData", code);
                // PlannedRate makes the rate and returns the field entries for the handler's form.
                Answering(() => Click(screen, "toolStripMenuItemNew_Click"), PlannedRate("S-28", server));
                System.Data.DataRow saved = server.GetDataTable("select [ActionYear], [Cost] from [Surveys - Maintenance - Data] where [PropertyCode] = @code", new SqlParameter("@code", code)).Rows[0];
                ListViewItem listed = Field<ListView>(screen, "listViewMaintenance").Items[0];
                // Due 40 years from this year, costing 600 for 10 m2 at 60 a m2, and listed by
                // item and material.
                Assert.Equal(new object[] { DateTime.Today.Year + 40, 600.0, "Pitched roof", "Slate" }, new object[] { ConvertAdapter.ToInt32(saved["ActionYear"]), ConvertAdapter.ToDouble(saved["Cost"]), listed.Text, listed.SubItems[1].Text });
            }
        }

        /// <summary>
        /// A rate of the schedule (type "NAME Planned", its collection, location "NAME Roof", a slate pitched roof replaced at 60 a m2 every 40 years) and a priority code;
        /// returns the planned maintenance form's boxes filled in for 10 m2 of it, due when the material's life ends.
        /// </summary>
        static string[] PlannedRate(string name, SQLServer server)
        {
            // Each insert returns its identity, which keys the next row down the chain: type,
            // group, maintenance group, item, header, rate.
            int type = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Types] ([MenuOrder],[Type]) values (90, @name); select @@IDENTITY", new SqlParameter("@name", name + " Planned")));
            int group = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Groups] ([RatesGroup],[RatesTypeCode]) values ('Roofs', @type); select @@IDENTITY", new SqlParameter("@type", type)));
            server.Execute("insert into [Lookup - Maintenance Groups] ([MaintenanceGroup],[RatesGroupCode]) values (@name, @group)", new SqlParameter("@name", name + " Roof"), new SqlParameter("@group", group));
            int item = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Items] ([Item],[RatesGroupCode]) values ('Pitched roof', @group); select @@IDENTITY", new SqlParameter("@group", group)));
            int header = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Header] ([Material],[RatesItemCode],[ElementCode],[SubelementCode]) values ('Slate', @item, 0, 0); select @@IDENTITY", new SqlParameter("@item", item)));
            // The rate is a replacement at 60 per m2 with a life of 40 years, and zero category
            // codes.
            server.Execute("insert into [Lookup - Rates Data] ([RatesHeaderCode],[ActionType],[Cost],[Life],[UOM],[Category1Code],[Category2Code],[Category3Code],[Category4Code]) values (@header, 'Replace', 60, 40, 'm2', 0, 0, 0, 0)", new SqlParameter("@header", header));
            server.Execute("insert into [Lookup - Priority Codes] ([Priority],[MenuOrder]) values ('P1', 1)");  // the organisation's priority codes (none ship)
            // Name and value pairs for the form: ReplaceYear is this year plus the 40-year life,
            // and 10 is the quantity.
            return new[] { "Type", name + " Planned", "Group", name + " Roof", "Item", "Pitched roof", "MaterialList", "Slate", "ActionType", "Replace Only",
                "ReplaceYear", (DateTime.Today.Year + 40).ToString(), "ReplaceQuantity", "10" };
        }

        // Planned maintenance: Cancel on the form New opens, filled in, closes it and saves nothing.
        [Fact]
        public void PlannedMaintenanceFormsCancelSavesNothing()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlPlannedMaintenance())
            {
                int code = Property("S-28C", server);
                Call(screen, "LoadFormData", code);
                // Cancel is pressed once the form is filled.
                Pressing("Cancel", () => Click(screen, "toolStripMenuItemNew_Click"), PlannedRate("S-28C", server));
                // The property has no maintenance row.
                Assert.Equal(0, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Surveys - Maintenance - Data] where [PropertyCode] = @code", new SqlParameter("@code", code))));
            }
        }
        // Save on an RdSAP 2005 survey without its number of rooms stops at the check, on the dwelling's page, and sends nothing to be rated.
        [Fact]
        public void RdSAP2005CheckStopsTheSaveAtTheMissingNumberOfRooms()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2005_Modify())
            {
                // A property with an RdSAP 2005 survey to edit.
                int code = EnergyScreenMoreTests.Surveyed("S-1B", server);
                form.LoadFormData(code, Utilities.EditMode.Update);
                // Shows the form as the background load does, answering OK to any dialog.
                EnergyScreenMoreTests.Answer(form.ForceForm_ShownInBackground, "OK");
                Field<ComboBox>(form, "TransactionType").SelectedIndex = 0;  // the survey's transaction, which the test survey lacks
                // An empty number of rooms makes the check fail.
                Field<Control>(form, "NoOfRooms").Text = "";
                // The dialog raised by Save is answered OK.
                EnergyScreenMoreTests.Answer(() => Click(form, "btnSave_Click"), "OK");
                // The form has moved to tab 1, and the survey has no rating.
                Assert.Equal(new[] { 1, 0 }, new[] { Field<TabControl>(form, "InputTabControl").SelectedIndex, EnergyScreenMoreTests.Rated(server, code) });
            }
        }
    }
}
