/*
 * Runs the module screens' reports and reads the Excel workbooks they write back through
 * Aspose.Cells, and works the fire summary's attachment and event panels and the fire assessment
 * type settings. Each report is started through BehindTheLicence.Wrapper inside
 * ModuleJobTests.Dialogs, so the texts of any dialogs become the failure message of the cell
 * check. Answering fills and confirms the dialogs a handler opens, driven by a timer. Cells and
 * NewWorkbook turn a written file into a lookup from a zero-based row and column to text. Every
 * test instance writes into its own temporary folder, which is created in the constructor and
 * deleted in Dispose.
 */
using System;
using System.Data.SqlClient;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;
using static LifespanTests.ModuleScreenTests;

namespace LifespanTests
{
    /// <summary>The module screens' reports and the fire summary's and settings' remaining jobs: the reports begun
    /// behind the Aspose licence check (as AsposeJobTests), the rest through their handlers on the shipped database.</summary>
    public class ModuleReportJobTests : IClassFixture<ShippedDatabase>, IDisposable
    {
        readonly ShippedDatabase database;
        /// <summary>
        /// A new GUID in "N" form, 32 hex digits with no hyphens, gives each test instance a folder
        /// of its own.
        /// </summary>
        readonly string folder = Path.Combine(Path.GetTempPath(), "reports-" + Guid.NewGuid().ToString("N"));

        public ModuleReportJobTests(ShippedDatabase database)
        {
            this.database = database;
            Directory.CreateDirectory(folder);
            database.LogOn();
        }

        /// <summary>
        /// The folder and everything in it are removed after each test.
        /// </summary>
        public void Dispose() { Directory.Delete(folder, true); }

        /// <summary>The cells of the first sheet of a written workbook as text.</summary>
        internal static Func<int, int, string> Cells(string file)
        {
            // The workbook is opened once and the returned function reads from it. Row and column
            // start at 0.
            var cells = new Aspose.Cells.Workbook(file).Worksheets[0].Cells;
            // Convert.ToString turns an empty cell's null value into "", so missing cells compare
            // as empty strings.
            return (row, column) => Convert.ToString(cells[row, column].Value);
        }

        /// <summary>Runs a job that saves a workbook in the documents folder under a name of its own; returns that workbook's cells (all empty if none was written), the file deleted.</summary>
        internal static Func<int, int, string> NewWorkbook(Action job)
        {
            // The Personal folder is the user's documents folder, which is where such a job saves.
            string personal = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            var before = Directory.GetFiles(personal, "*.xls");
            job();
            // The new workbook is the one .xls file that was not there before the job.
            // SingleOrDefault throws if the job left two new files.
            string file = Directory.GetFiles(personal, "*.xls").Except(before).SingleOrDefault();
            if (file == null) return (row, column) => null;
            // The cells are loaded before the file is deleted, so the returned function still
            // works afterwards.
            var cells = Cells(file);
            File.Delete(file);
            return cells;
        }

        /// <summary>Runs a handler; each dialog it opens takes the named boxes' values and has the first of the buttons pressed that it has.</summary>
        static void Answering(Action handler, string[] buttons, params string[] namesAndValues)
        {
            // A dialog is answered only once: HashSet.Add returns false for a dialog already seen,
            // even if later ticks still find it open.
            var answered = new System.Collections.Generic.HashSet<Form>();
            using (var timer = new Timer { Interval = 50 })
            {
                timer.Tick += (s, e) =>
                {
                    // The last modal, visible form is the most recently opened dialog.
                    Form dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal && f.Visible);
                    if (dialog == null || !answered.Add(dialog)) return;
                    dialog.BeginInvoke((Action)(() =>  // after the dialog's own Shown step has filled it
                    {
                        // namesAndValues holds name and value pairs, and every control with a
                        // matching name, at any depth, gets that value.
                        for (int i = 0; i < namesAndValues.Length; i += 2)
                            foreach (Control box in dialog.Controls.Find(namesAndValues[i], true)) box.Text = namesAndValues[i + 1];
                        // The ampersand marking a keyboard shortcut is removed before the button's
                        // caption is compared. The first button in tree order whose caption is
                        // listed is pressed.
                        Button button = FindAll(dialog).OfType<Button>().FirstOrDefault(b => buttons.Contains(b.Text.Replace("&", "")));
                        // A dialog with none of the listed buttons is cancelled, so the handler
                        // does not hang.
                        if (button == null) dialog.DialogResult = DialogResult.Cancel; else button.PerformClick();
                    }));
                };
                timer.Start();
                handler();
            }
        }

        // WHQS > Summary (Excel), after the wrapper's licence line: a row per property, each sub-item class under its name.
        [Fact]
        public void WhqsSummaryWorkbookListsEachPropertysClasses()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlWHQS())
            {
                // Two properties are created; the first has a compliant survey with sub-item 1.1
                // rated "Acceptable Fail", and the second has sub-item 7.9 rated "Fail".
                int first = ShellJobTests.Property(server, "WS-1"), second = ShellJobTests.Property(server, "WS-2");
                new WHQSDao().CreateWhqs(new Whqs { PropertyCode = first, SurveyDate = DateTime.Today, SurveyorName = "W", Comments = "", CompliantOverrideReason = "", Compliant = true, R1_1Class = "Acceptable Fail" }, server);
                new WHQSDao().CreateWhqs(new Whqs { PropertyCode = second, SurveyDate = DateTime.Today, SurveyorName = "W", Comments = "", CompliantOverrideReason = "", R7_9Class = "Fail" }, server);
                // The property list is limited to the two new properties, so the report's rows are
                // only theirs.
                ShellJobTests.PropertyList(server, new[] { first, second }, first, second);
                string file = Path.Combine(folder, "whqs summary.xls");
                // The menu handler runs behind the wrapper and writes to file, and OK confirms its
                // dialog.
                var dialogs = ModuleJobTests.Dialogs(BehindTheLicence.Wrapper(() => Answering(() => Click(screen, "summaryCompliantClassificationToolStripMenuItem_Click"), new[] { "OK" }), file).GenerateExcelDocument);

                var cell = Cells(file);
                // Headers are in row 2, and rows 4 and 5 hold WS-1 and WS-2. Column 0 is the UPRN,
                // column 6 is compliance, and columns 8 and 75 are the two sub-items set above.
                Assert.True(new[] { "Dwelling (Compliant)", "Structurally Stable", "Paved Access to the Drying Line and Any Garden Gate", "WS-1", "True", "Acceptable Fail", "WS-2", "False", "Fail" }
                    .SequenceEqual(new[] { cell(2, 6), cell(2, 8), cell(2, 75), cell(4, 0), cell(4, 6), cell(4, 8), cell(5, 0), cell(5, 6), cell(5, 75) }), string.Join("\n", dialogs));
            }
        }

        // Fire > Action Plan, after the wrapper's licence line: the protectors not complied with, and those of the property alone, by priority.
        [Fact]
        public void FireActionPlanListsTheProtectorsToActOnByPriority()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlFireAssesment2())
            {
                int first = ScreenMoreJobTests.WithFireSummary("FA-1", server, out _), second = ScreenMoreJobTests.WithFireSummary("FA-2", server, out _);
                // The same batch inserts the description and returns its identity, so all three
                // protectors refer to 'Door closers'.
                int closers = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire Descriptions] ([Description], [DescriptionGroup], [Type]) values ('Door closers', 'Doors', 'Risk Protection'); select @@IDENTITY"));
                int assessment = new FireDAO().CreateFireAssessment(new FireAssessment { PropertyCode = first, FloorNumber = "1", RoomLocation = "Stairwell", SurveyorName = "F", ConsultantName = "" }, server);
                string insert = "insert into [Surveys - Fire - Risk Protectors] ([PropertyCode], [FireAssessmentCode], [FireDescriptionCode], [Compliant], [Priority], [Action], [Cost], [Completed]) values (@p, @a, @d, @compliant, @priority, @action, 250, 0)";
                // Each tuple gives the property, its assessment or DBNull, whether it complies,
                // the priority and the action. FA-1 has one High item that does not comply and one
                // Medium item that does. FA-2 has one Low item with no assessment.
                foreach (var row in new[] { Tuple.Create(first, (object)assessment, "No", "High", "Fit closer"), Tuple.Create(first, (object)assessment, "Yes", "Medium", "None"), Tuple.Create(second, (object)DBNull.Value, "Yes", "Low", "Check closer") })
                    server.Execute(insert, new SqlParameter("@p", row.Item1), new SqlParameter("@a", row.Item2), new SqlParameter("@d", closers), new SqlParameter("@compliant", row.Item3),
                        new SqlParameter("@priority", row.Item4), new SqlParameter("@action", row.Item5));
                ShellJobTests.PropertyList(server, new[] { first, second }, first, second);
                string file = Path.Combine(folder, "action plan.xls");
                var dialogs = ModuleJobTests.Dialogs(BehindTheLicence.Wrapper(() => Answering(() => Click(screen, "actionPlanToolStripMenuItem_Click"), new[] { "OK" }), file).GenerateExcelDocument);

                var cell = Cells(file);
                // Worked example: row 4 is FA-1's High item, row 5 is FA-2's Low item with an
                // empty room, and row 6 is empty. The complying Medium item of FA-1 is left out.
                Assert.True(new[] { "UPRN", "Priority", "FA-1", "Stairwell", "Door closers", "High", "Fit closer", "No", "FA-2", "", "Low", "Check closer", "" }
                    .SequenceEqual(new[] { cell(2, 0), cell(2, 11), cell(4, 0), cell(4, 7), cell(4, 9), cell(4, 11), cell(4, 12), cell(4, 14), cell(5, 0), cell(5, 7), cell(5, 11), cell(5, 12), cell(6, 0) }),
                    string.Join("\n", dialogs));
            }
        }

        // Edit Attachment saves the attachment's new description, under the same summary and file, and the list shows it.
        [Fact]
        public void FireSummaryAttachmentIsEditedFromThePanel()
        {
            // Attachments are looked up in the test's folder, where plan.txt is written.
            SystemSettings.DocumentPath = folder;
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlFireAssesment2())
            {
                int code = ScreenMoreJobTests.WithFireSummary("FE-18", server, out int summary);
                File.WriteAllText(Path.Combine(folder, "plan.txt"), "Assemble at the gate");
                // SpecialistCode ties the document to the fire summary created above.
                server.Execute("insert into [Surveys - Documents] ([PropertyCode], [Description], [Filename], [FileType], [SpecialistCode]) values (@p, 'Evacuation plan', 'plan.txt', 'Fire', @s)",
                    new SqlParameter("@p", code), new SqlParameter("@s", summary));
                Call(screen, "LoadFormData", code);
                DataGridView grid = Field<DataGridView>(screen, "dataGridViewAttachments");
                // Reading Handle creates the grid's window before a row is selected.
                IntPtr handle = grid.Handle;
                grid.Rows[0].Selected = true;
                // Ok confirms the edit dialog once its Description box holds the new text.
                Answering(() => Click(screen, "editAttachmentToolStripMenuItem_Click"), new[] { "Ok" }, "Description", "Evacuation plan, ground floor");
                FireDocument saved = new FireDAO().GetAttachedDocuments(summary, server).Single();
                // The stored description changes while the filename stays the same, and the grid
                // row's Tag object shows the new description too.
                Assert.Equal(new object[] { "Evacuation plan, ground floor", "plan.txt", "Evacuation plan, ground floor" },
                    new object[] { saved.Description, saved.Filename, ((FireDocument)grid.Rows[0].Tag).Description });
            }
        }

        // View Attachment shows an image attachment from the document folder in the photograph viewer.
        [Fact]
        public void FireSummaryImageAttachmentIsViewed()
        {
            SystemSettings.DocumentPath = folder;
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlFireAssesment2())
            {
                int code = ScreenMoreJobTests.WithFireSummary("FV-18", server, out int summary);
                // A blank 120 by 80 PNG is written, so the viewer can be checked by the image's
                // size.
                using (var bitmap = new Bitmap(120, 80)) bitmap.Save(Path.Combine(folder, "hall.png"), System.Drawing.Imaging.ImageFormat.Png);
                server.Execute("insert into [Surveys - Documents] ([PropertyCode], [Description], [Filename], [FileType], [SpecialistCode]) values (@p, 'Hall', 'hall.png', 'Fire', @s)",
                    new SqlParameter("@p", code), new SqlParameter("@s", summary));
                Call(screen, "LoadFormData", code);
                DataGridView grid = Field<DataGridView>(screen, "dataGridViewAttachments");
                IntPtr handle = grid.Handle;
                grid.Rows[0].Selected = true;
                string shown = null;
                using (var timer = new Timer { Interval = 50 })
                {
                    timer.Tick += (s, e) =>
                    {
                        // The tick waits for the first modal viewer, then stops the timer so that
                        // this viewer is read only once.
                        Form viewer = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal && f.Visible);
                        if (viewer == null) return;
                        timer.Stop();
                        Image image = Field<PictureBox>(viewer, "pictureBox").Image;
                        // Records the viewer's type, caption and image size, or an empty size if
                        // the picture box holds no image.
                        shown = viewer.GetType().Name + " " + viewer.Text + " " + (image == null ? "" : image.Width + "x" + image.Height);
                        viewer.Close();
                    };
                    timer.Start();
                    Click(screen, "viewAttachmentToolStripMenuItem_Click");
                }
                // The viewer must be the photograph form, captioned with the file name and showing
                // the full 120x80 image.
                Assert.Equal("FormViewPhotograph hall.png 120x80", shown);
            }
        }

        // Edit Event saves the chosen event's new comments and the list shows them (the summary review declined).
        [Fact]
        public void FireSummaryEventIsEditedFromThePanel()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlFireAssesment2())
            {
                int code = ScreenMoreJobTests.WithFireSummary("FE-19", server, out int summary);
                var events = new FireDAO.FireSummaryEventDao();
                events.CreateFireSummaryEvent(new FireSummaryEvent { PropertyCode = code, FireSummaryCode = summary, Comments = "Drill held", ConsultantName = "C", SurveyorName = "S", EventDate = DateTime.Today }, server);
                Call(screen, "LoadFormData", code);
                ListView list = Field<ListView>(screen, "listViewEvents");
                IntPtr handle = list.Handle;
                list.Items[0].Selected = true;
                // Creates the control and pumps messages before the edit, so that its first-show
                // steps have already run.
                screen.CreateControl(); Application.DoEvents();  // as when the page is first shown (its Load reports that this test has no main window)
                // OK saves the event, and No declines the summary review that follows.
                Answering(() => Click(screen, "toolStripMenuItemEditEvent_Click"), new[] { "OK", "No" }, "Comments", "Drill held, all out in 3 minutes");
                FireSummaryEvent saved = events.SelectMultipleFireSummaryEvent(summary, server).Single();
                // Exactly one event must remain and be changed in place, with its comments shown
                // in the list's fifth column.
                Assert.Equal(new object[] { "Drill held, all out in 3 minutes", "C", 1, "Drill held, all out in 3 minutes" },
                    new object[] { saved.Comments, saved.ConsultantName, list.Items.Count, list.Items[0].SubItems[4].Text });
            }
        }

        // Up on the fire assessment types moves the chosen type before the one above it and keeps it chosen, so a second Up moves it again.
        [Fact]
        public void FireAssessmentTypeIsMovedUpTwice()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                // Each type is appended after all existing ones, with a MenuOrder of the current
                // count plus 1.
                foreach (string type in new[] { "Houses", "Bungalows", "Tower blocks" })
                    server.Execute("insert into [Lookup - Fire - Types] ([MenuOrder],[Type]) values (@order, @t)", new SqlParameter("@t", type),
                        new SqlParameter("@order", ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Fire - Types]")) + 1));
                using (var form = new FormFire_AssessmentTypes())
                {
                    form.Show();
                    ListBox list = Field<ListBox>(form, "ListAssessmentTypes");
                    list.SelectedItem = "Tower blocks";
                    Click(form, "btnUp_Click");
                    Click(form, "btnUp_Click");
                    // Worked example: Houses, Bungalows, Tower blocks becomes Houses, Tower
                    // blocks, Bungalows after one Up, then Tower blocks, Houses, Bungalows after
                    // two. The last element checks that Tower blocks is still selected. The query
                    // keeps only these three types, because other tests add their own.
                    Assert.Equal(new[] { "Tower blocks", "Houses", "Bungalows", "Tower blocks" }, server.GetDataTable("select [Type] from [Lookup - Fire - Types] where [Type] in ('Houses', 'Bungalows', 'Tower blocks') order by [MenuOrder]")
                        .Rows.Cast<System.Data.DataRow>().Select(r => (string)r[0]).Concat(new[] { (string)list.SelectedItem }));
                }
            }
        }

        // Print Preview on the fire assessment types, after its licence line: the types in their order on a sheet of their own.
        [Fact]
        public void FireAssessmentTypesArePrintedInTheirOrder()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                foreach (string type in new[] { "Offices", "Flats" })
                    server.Execute("insert into [Lookup - Fire - Types] ([MenuOrder],[Type]) values (@order, @t)", new SqlParameter("@t", type),
                        new SqlParameter("@order", ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Fire - Types]")) + 1));
                // The wrapper is created without running its constructor, so ExcelTable runs with
                // every field at its default.
                var wrapper = (AsposeCellsWrapper)FormatterServices.GetUninitializedObject(typeof(AsposeCellsWrapper));
                Aspose.Cells.Workbook wb = new Aspose.Cells.Workbook();
                // The new workbook's default sheet is removed, so the sheet that ExcelTable adds
                // is the first one.
                wb.Worksheets.RemoveAt(0);
                wrapper.ExcelTable(wb, "select [Type] from [Lookup - Fire - Types] order by [MenuOrder];", "Fire Assessment Types");
                // The tick count gives the file a name that is not already in the folder.
                string ftmp = Path.Combine(folder, DateTime.Now.Ticks.ToString()) + ".xls";
                wb.Save(ftmp, Aspose.Cells.SaveFormat.Excel97To2003);

                var sheet = new Aspose.Cells.Workbook(ftmp).Worksheets[0];
                // Only rows 1 to 20 are scanned, and only the two new types are kept, in sheet
                // order, because other types from other tests may be present.
                var types = Enumerable.Range(1, 20).Select(r => Convert.ToString(sheet.Cells[r, 0].Value)).Where(t => t == "Offices" || t == "Flats");
                // The sheet must be named after the title, with the column header "Type" in the
                // first cell and Offices before Flats.
                Assert.Equal(new[] { "Fire Assessment Types", "Type", "Offices", "Flats" }, new[] { sheet.Name, Convert.ToString(sheet.Cells[0, 0].Value) }.Concat(types));
            }
        }

        /// <summary>The analysis of two Ecohomes assessments (the second already has the toilet-flush credit) with that credit ticked, one of its reports
        /// then run as its menu item runs it after the wrapper's licence line; returns the cells of the written workbook and the dialogs' texts.</summary>
        Func<int, int, string> EcohomesReport(string prefix, Func<EcohomesBusObj, System.Threading.ThreadStart> report, out string dialogs)
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormEcohomes_Analysis())
            {
                int first = ShellJobTests.Property(server, prefix + "-1"), second = ShellJobTests.Property(server, prefix + "-2");
                // The first assessment lacks the flush credit. The second already has all
                // available credits for it, so only the first can improve.
                new EcohomesDao().CreateEcohomes(new Ecohomes { PropertyCode = first, SiteReference = "", HouseType = "", AgeBand = "" }, server);
                new EcohomesDao().CreateEcohomes(new Ecohomes { PropertyCode = second, SiteReference = "", HouseType = "", AgeBand = "", Wat1a = new EcohomesBusObj().GetAvailableCredits("Wat1a") }, server);
                // The property filter is narrowed to this prefix, so only these two assessments
                // are analysed.
                ModuleScreenJobTests.FilterTo(prefix + "-", server);
                form.LoadFormData();
                Field<CheckBox>(form, "Wat1aCompliant").Checked = true;

                var eco = new EcohomesBusObj();
                // The form's private analysis state is copied into a new business object, as the
                // menu item hands it over.
                eco.SelectedImprovements = Field<System.Collections.ArrayList>(form, "SelectedImprovements");
                eco.CurrentEcohomesAssessments = Field<System.Data.DataTable>(form, "CurrentEcohomesAssessments");
                eco.WhatIfEcohomesAssessments = Field<System.Data.DataTable>(form, "WhatIfEcohomesAssessments");
                eco.TotalAwaitingImprovement = Field<Ecohomes>(form, "TotalAwaiting");
                // The business object's cellsWrapper is a wrapper built without running its
                // constructor.
                typeof(EcohomesBusObj).GetField("cellsWrapper", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(eco, FormatterServices.GetUninitializedObject(typeof(AsposeCellsWrapper)));
                string shown = null;
                // report returns a ThreadStart, which is called here on the test's own thread, so
                // the workbook exists when NewWorkbook looks for it.
                var cells = NewWorkbook(() => shown = string.Join("\n", ModuleJobTests.Dialogs(() => report(eco)())));  // then opened with the desktop's program, which Mono refuses (see the README)
                dialogs = shown;
                return cells;
            }
        }

        // Ecohomes analysis > Selected Improvements: each assessed property marked where the ticked credit improves it.
        [Fact]
        public void EcohomesSelectedImprovementsMarksThePropertiesImproved()
        {
            var cell = EcohomesReport("EI", eco => eco.GenerateWhatIfImprovementsReport, out string dialogs);
            // Worked example: EI-1 is marked Improve, EI-2 is left blank because it already has
            // the credit, and row 8 counts 1 property awaiting improvement.
            Assert.True(new[] { "Toilet Flush no more than 6 Litres", "EI-1", "Improve", "EI-2", "", "Properties Awaiting Improvement", "1" }
                .SequenceEqual(new[] { cell(2, 6), cell(4, 0), cell(4, 6), cell(5, 0), cell(5, 6), cell(8, 5), cell(8, 6) }), dialogs);
        }

        // Ecohomes analysis > Linked Maintenance: the ticked credit's linked rates (none here) and a row per assessed property.
        [Fact]
        public void EcohomesLinkedMaintenanceListsEachPropertyAndTheCreditsLinks()
        {
            var cell = EcohomesReport("EL", eco => eco.GenerateWhatIfLinkedWorksReport, out string dialogs);
            // The credit has no linked rates, so column 6 of row 2 reads "Not Linked". Both
            // properties still get rows 4 and 5, and 1 property awaits improvement.
            Assert.True(new[] { "Not Linked", "Linked Rates (Collection; Component; Material)", "EL-1", "EL-2", "Properties Awaiting Improvement", "1" }
                .SequenceEqual(new[] { cell(2, 6), cell(3, 0), cell(4, 0), cell(5, 0), cell(8, 5), cell(8, 6) }), dialogs);
        }

        /// <summary>
        /// Holds the business object that the patched report was started with, for the test to run
        /// afterwards.
        /// </summary>
        static EcohomesBusObj begun;

        /// <summary>
        /// Harmony fills the __instance parameter with the patched object. Returning false skips
        /// the original method, so the report stops at its start.
        /// </summary>
        static bool Begin(EcohomesBusObj __instance) { begun = __instance; return false; }

        // Ecohomes analysis > Selected Improvements, the ticked credit cleared while the report runs: the report shows the tick it was asked with.
        [Fact]
        public void EcohomesSelectedImprovementsKeepsTheTickItWasAskedWith()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormEcohomes_Analysis())
            {
                int first = ShellJobTests.Property(server, "EK-1");
                new EcohomesDao().CreateEcohomes(new Ecohomes { PropertyCode = first, SiteReference = "", HouseType = "", AgeBand = "" }, server);
                ModuleScreenJobTests.FilterTo("EK-", server);
                form.LoadFormData();
                Field<CheckBox>(form, "Wat1aCompliant").Checked = true;
                // The report's thread is held at its start (its business object kept), as a long report is still running when the user ticks again.
                var harmony = new HarmonyLib.Harmony("LifespanTests.Begin");
                // The prefix is the static Begin method of this class, found by reflection.
                harmony.Patch(typeof(EcohomesBusObj).GetMethod("GenerateWhatIfImprovementsReport"), prefix: new HarmonyLib.HarmonyMethod(typeof(ModuleReportJobTests).GetMethod(nameof(Begin), BindingFlags.NonPublic | BindingFlags.Static)));
                // Cleared first, so that the wait below sees only an object captured by this
                // test's click.
                begun = null;
                try
                {
                    BehindTheLicence.Run(() => Click(form, "selectedImprovementsToolStripMenuItem_Click"), typeof(EcohomesBusObj).GetProperty("cells").GetGetMethod());
                    // Waits up to 10 seconds for the report's thread to reach the patched method.
                    Assert.True(System.Threading.SpinWait.SpinUntil(() => begun != null, 10000));
                }
                finally { harmony.UnpatchAll("LifespanTests.Begin"); }
                // The tick is cleared only after the report has captured its object.
                Field<CheckBox>(form, "Wat1aCompliant").Checked = false;
                string dialogs = null;
                // The captured object's report is run in full, on this thread.
                var cell = NewWorkbook(() => dialogs = string.Join("\n", ModuleJobTests.Dialogs(() => begun.GenerateWhatIfImprovementsReport())));
                // EK-1 must still be marked Improve, so the report uses the tick as it was when
                // the menu item was clicked, not the cleared one.
                Assert.True(new[] { "Toilet Flush no more than 6 Litres", "EK-1", "Improve" }.SequenceEqual(new[] { cell(2, 6), cell(4, 0), cell(4, 6) }), dialogs);
            }
        }
    }
}
