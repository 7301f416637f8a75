/*
 * Runs the WHQS, fire, photograph and property appraisal panels and two fire lookup forms against
 * the fixture's database, reaching their private handlers and fields through the reflection
 * helpers imported from ModuleScreenTests. Each test enters its own properties under a UPRN prefix
 * that no other test uses, seeds rows through the DAOs or plain SQL, loads the screen, and checks
 * both the controls and the rows read back. Dialogs that a handler opens modally are answered by a
 * WinForms timer whose Tick runs on the UI thread while the dialog's modal loop is pumping.
 * FilterTo replaces the static Utilities.PropertyFilter, and the copy and appraisal handlers work
 * over it, so it has to run before they are clicked.
 */
using System;
using System.Collections;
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
    /// <summary>More of the module screens' jobs, each run through its handler on the shipped database
    /// as the main window runs it (helpers of ModuleScreenTests).</summary>
    public class ModuleScreenJobTests : IClassFixture<ShippedDatabase>
    {
        /// <summary>
        /// xUnit makes one fixture for the whole class and passes the same instance to every test's
        /// constructor.
        /// </summary>
        readonly ShippedDatabase database;

        public ModuleScreenJobTests(ShippedDatabase database)
        {
            this.database = database;
            // xUnit builds a new instance of the class for each test, so this log-on runs before
            // every test.
            database.LogOn();
        }

        /// <summary>
        /// Reads the new row back by its UPRN to get the PropertyCode the database assigned, so
        /// each test must pass a UPRN that no other test enters.
        /// </summary>
        static int Property(string uprn, SQLServer server)
        {
            new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = "1 Mill Lane", Town = "York", Postcode = "YO1 1AA" }, server);
            return new AddressDao().SelectAddress(uprn, server).PropertyCode;
        }

        /// <summary>The main window's property list, filtered to the UPRNs starting with the prefix.</summary>
        internal static void FilterTo(string prefix, SQLServer server)
        {
            // The list starts as null and is passed by reference to the filter's constructor, as
            // that constructor's signature requires.
            ListViewItem[] list = null;
            // Replaces the static filter that the copy and appraisal handlers read; the filter
            // stays set for any test that runs afterwards.
            Utilities.PropertyFilter = new PropertyListFilter(server, ref list);
            // Keeps only UPRNs that start with the prefix; for example "M-17-" matches M-17-1,
            // M-17-2 and M-17-3 but not M-1 or M-17.
            Utilities.PropertyFilter.CustomFilters.Add(new Lifespan.Business_Objects.ConventionalFilter(new Lifespan.Business_Objects.DataDictionary.SurveyModuleItem(
                Lifespan.Business_Objects.DataDictionary.LifespanDataSets.PropertyAddress), "[Surveys - Properties].[UPRN] like '" + prefix + "%'", prefix));
            // Runs the filter, so the list of matching properties is filled before any handler
            // reads it.
            Utilities.PropertyFilter.GetProperties();
        }

        /// <summary>A fire assessment of a type with one ignition hazard, present; returns the assessment's code.</summary>
        static int FireAssessment(int code, string type, SQLServer server)
        {
            // The insert and the select run as one batch, so @@IDENTITY returns the key of this
            // new type row.
            int typeCode = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire - Types] ([MenuOrder],[Type]) values (1, '" + type + "'); select @@IDENTITY"));
            // One hazard in the 'Source of Ignition' group under the new type; the tests later
            // expect it as the assessment's first ignition source.
            int hazard = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire Descriptions] ([AssessmentTypeCode],[Description],[DescriptionGroup],[OrderAppearsOnForm],[Type]) values ("
                + typeCode + ", 'Portable heaters', 'Source of Ignition', 1, 'Hazard'); select @@IDENTITY"));
            var dao = new FireDAO();
            int assessment = dao.CreateFireAssessment(new FireAssessment { PropertyCode = code, AssessmentTypeCode = typeCode, FloorNumber = "2", RoomLocation = "Stair core",
                AssessmentDate = new DateTime(2026, 3, 4), SurveyorName = "F Assessor", ConsultantName = "" }, server);
            // Links the hazard to the assessment as present, which is the "True" the copy test
            // reads back.
            dao.CreateFireHazard(new FireHazard { FireAssessmentCode = assessment, FireDescriptionCode = hazard, IsPresent = true }, server);
            return assessment;
        }

        /// <summary>Runs a handler, pressing the named button of each dialog it opens in turn.</summary>
        static void PressingEach(Action handler, params string[] buttons)
        {
            // The timer keeps firing until it is disposed, and a posted click may not have closed
            // its dialog by the next tick; the set stops any dialog from being pressed twice.
            var pressed = new System.Collections.Generic.HashSet<Form>();
            // This is the Windows Forms timer, so Tick runs on the UI thread and keeps firing
            // inside the handler's modal dialog loops.
            using (var timer = new Timer { Interval = 50 })
            {
                timer.Tick += (s, e) =>
                {
                    // The last visible modal form in OpenForms is the most recently opened dialog,
                    // the one now waiting for input.
                    Form dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal && f.Visible);
                    // Ampersands mark mnemonics in button text and are removed first, so "&Yes"
                    // matches "Yes"; a button whose text matches any of the given names is chosen.
                    Button button = dialog == null ? null : FindAll(dialog).OfType<Button>().FirstOrDefault(b => buttons.Contains(b.Text.Replace("&", "")));
                    // The click is posted to the dialog and runs after this Tick returns. Unlike
                    // Pressing, nothing fails here if no dialog opens or no button matches.
                    if (button != null && pressed.Add(dialog)) dialog.BeginInvoke((Action)button.PerformClick);
                };
                // Started before the handler because the handler blocks until its dialogs close.
                timer.Start();
                handler();
            }
        }

        // The WHQS panel shows the selected property's assessment, an item's own classification over its tick.
        [Fact]
        public void WhqsPanelShowsTheSavedAssessment()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlWHQS())
            {
                int code = Property("M-5", server);
                new WHQSDao().CreateWhqs(new Whqs { PropertyCode = code, SurveyDate = DateTime.Today, SurveyorName = "W", Comments = "Roof due", CompliantOverrideReason = "",
                    R1_2Class = "Acceptable Fail", Cost = "900" }, server);
                // The item's classification is set as text, so the test expects the panel to show
                // that class in R1_2Class.
                screen.LoadFormData(code);
                Assert.Equal(new[] { "Roof due", "900", "Acceptable Fail" }, new[] { Field<Control>(screen, "Comments").Text, Field<Control>(screen, "Cost").Text, Field<Control>(screen, "R1_2Class").Text });
            }
        }

        // The fire panel lists the property's assessments and shows its summary; a chosen row loads its assessment and hazards.
        [Fact]
        public void FirePanelListsAssessmentsAndShowsTheSummary()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlFireAssesment2())
            {
                int code = Property("M-12", server);
                new FireDAO().CreateFireSummary(new FireSummary { PropertyCode = code, ResponsiblePerson = "J Warden" }, server);
                int assessment = FireAssessment(code, "Low rise", server);
                // LoadFormData is called through reflection and fills the list and the summary for
                // this property.
                Call(screen, "LoadFormData", code);
                ListView list = Field<ListView>(screen, "listViewFireAssesments");
                // Reading Handle creates the list's window before the row is selected. The test
                // then relies on that selection having set activeAssessment.
                IntPtr handle = list.Handle;
                list.Items[0].Selected = true;
                FireAssessment active = Field<FireAssessment>(screen, "activeAssessment");
                // Columns 0, 2 and 4 hold the type, the room location and the surveyor. The
                // summary box writes each field as "Name: value".
                Assert.Equal(new object[] { "Low rise", "Stair core", "F Assessor", assessment, "Portable heaters", true },
                    new object[] { list.Items[0].Text, list.Items[0].SubItems[2].Text, list.Items[0].SubItems[4].Text, active.FireAssessmentCode, ((FireHazard)active.IgnitionSources[0]).Description,
                        Field<TextBox>(screen, "textBoxSummary").Text.Contains("ResponsiblePerson: J Warden") });
            }
        }

        // Edit Fire Summary makes the property's summary from the dialog and the panel shows it.
        [Fact]
        public void FireSummaryIsSavedFromItsDialogAndShown()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlFireAssesment2())
            {
                int code = Property("M-14", server);
                Call(screen, "LoadFormData", code);
                // Only two fields are answered, yet the test expects IsFireAssessmentRequired to
                // be true when the summary is saved.
                Answering(() => Click(screen, "toolStripMenuItemEditFireSummary_Click"), "ResponsiblePerson", "J Warden", "FireRisk", "Moderate");
                FireSummary saved = new FireDAO().SelectFireSummary(code, server);
                Assert.Equal(new object[] { "J Warden", "Moderate", true, true }, new object[] { saved.ResponsiblePerson, saved.FireRisk, saved.IsFireAssessmentRequired,
                    Field<TextBox>(screen, "textBoxSummary").Text.Contains("FireRisk: Moderate") });
            }
        }

        // Copy writes the chosen assessment, its hazards and a summary to the other properties of the filter.
        [Fact]
        public void FireAssessmentIsCopiedToTheFilteredProperties()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlFireAssesment2())
            {
                // Three properties share the prefix; only the first is given an assessment, and
                // the other two should receive copies of it.
                int[] codes = { Property("M-17-1", server), Property("M-17-2", server), Property("M-17-3", server) };
                FireAssessment(codes[0], "Sheltered", server);
                // The copy targets come from the filter, so it is set before the screen loads and
                // before the copy is clicked.
                FilterTo("M-17-", server);
                Call(screen, "LoadFormData", codes[0]);
                ListView list = Field<ListView>(screen, "listViewFireAssesments");
                IntPtr handle = list.Handle;
                list.Items[0].Selected = true;
                // The copy opens dialogs one after another; each is pressed once, on whichever of
                // "Ok" or "Yes" it has.
                PressingEach(() => Click(screen, "MenuItemCopy_Click"), "Ok", "Yes");
                Assert.Equal(new[] { "Stair core|Portable heaters|True", "Stair core|Portable heaters|True" }, codes.Skip(1).Select(code =>
                {
                    // Takes the property's first assessment from the list, then reloads it by code
                    // so that its ignition sources are filled.
                    FireAssessment copy = new FireDAO().SelectFireAssessment(ConvertAdapter.ToInt32(((FireAssessment)new FireDAO().SelectMultipleFireAssessment(code, server)[0]).FireAssessmentCode), server);
                    // HasFireSummary is expected to be True for both targets, although only their
                    // assessments were seeded by the test.
                    return copy.RoomLocation + "|" + ((FireHazard)copy.IgnitionSources[0]).Description + "|" + new FireDAO().HasFireSummary(code, server);
                }));
            }
        }

        // A new attachment of the fire summary is stored in the document folder, recorded and listed.
        [Fact]
        public void FireSummaryAttachmentIsStoredAndListed()
        {
            // A GUID in "N" format gives a folder name unique to this run; the source file sits in
            // its own "in" subfolder and has a space in its name.
            string folder = Path.Combine(Path.GetTempPath(), "fire-" + Guid.NewGuid().ToString("N")), source = Path.Combine(folder, "in", "evacuation plan.txt");
            Directory.CreateDirectory(Path.GetDirectoryName(source));
            File.WriteAllText(source, "Assemble at the gate");
            // The static DocumentPath decides where attachments are stored, so the stored copy
            // lands in the temporary folder.
            SystemSettings.DocumentPath = folder;
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlFireAssesment2())
            {
                int code = Property("M-18", server);
                new FireDAO().CreateFireSummary(new FireSummary { PropertyCode = code }, server);
                Call(screen, "LoadFormData", code);
                Pressing("Ok", () => Click(screen, "newAttachmentToolStripMenuItem_Click"), "Description", "Evacuation plan", "Filename", source);
                FireDocument listed = (FireDocument)Field<DataGridView>(screen, "dataGridViewAttachments").Rows[0].Tag;
                // The listed Filename is the bare file name, and the stored copy is read from
                // directly under the document folder to check its contents.
                Assert.Equal(new object[] { "Evacuation plan", "evacuation plan.txt", "Assemble at the gate" }, new object[] { listed.Description, listed.Filename, File.ReadAllText(Path.Combine(folder, listed.Filename)) });
            }
            // Removes the whole temporary tree, the stored copy included.
            Directory.Delete(folder, true);
        }

        // A new fire assessment type is saved after the last one and listed.
        [Fact]
        public void FireAssessmentTypeIsAddedAfterTheLast()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                // The highest MenuOrder before the add; for example, if it is 4, the new type is
                // expected at 5.
                int last = ConvertAdapter.ToInt32(server.ExecuteScalar("select max([MenuOrder]) from [Lookup - Fire - Types]"));
                using (var form = new FormFire_AssessmentTypes())
                {
                    Answering(() => Click(form, "New_Click"), "txtType", "Hostel");
                    Assert.Equal(new object[] { last + 1, "Hostel" }, new object[] { ConvertAdapter.ToInt32(server.ExecuteScalar("select [MenuOrder] from [Lookup - Fire - Types] where [Type] = 'Hostel'")),
                        Field<ListBox>(form, "ListAssessmentTypes").Items.Cast<string>().Last() });
                }
            }
        }

        // A new training description is saved at the end of the training list and listed.
        [Fact]
        public void FireTrainingDescriptionIsAddedToTheList()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormFire_TrainingDescriptions(0))
            {
                // The form is shown before the count is read, so the count reflects the list as it
                // stands once the form has loaded.
                form.Show();
                int count = Field<ListBox>(form, "lstTraining").Items.Count;
                Pressing("Ok", () => Click(form, "btnNew_Click"), "txtDescription", "Fire marshal course");
                // The new description should be ordered one past the listed count; with 3 listed
                // it gets 4 and appears last in lstTraining.
                Assert.Equal(new object[] { count + 1, "Fire marshal course" }, new object[] { ConvertAdapter.ToInt32(server.ExecuteScalar("select [OrderAppearsOnForm] from [Lookup - Fire Descriptions] where [Type] = 'Training' and [Description] = 'Fire marshal course'")),
                    Field<ListBox>(form, "lstTraining").Items.Cast<string>().Last() });
            }
        }

        // A photograph edited from the panel is saved with its new description and main flag.
        [Fact]
        public void PhotographIsEditedAndSaved()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlPhotographs())
            {
                int code = Property("M-36", server);
                new PhotographDao().CreatePhotograph(new Photograph { PropertyCode = code, Filename = "m36-front.jpg", Description = "m36-front", SurveyorName = "", SurveyDate = DateTime.Today }, server);
                Call(screen, "LoadFormData", code);
                ListView list = Field<ListView>(screen, "listViewPhotographs");
                // The handle is created before the selection, as in the fire list, so that the
                // edit works on the selected row.
                IntPtr handle = list.Handle;
                list.Items[0].Selected = true;
                // MainPhotograph is a CheckBox, so Pressing ticks it through bool.Parse rather
                // than setting its text.
                Answering(() => Click(screen, "toolStripMenuItemEdit_Click"), "Description", "Front elevation", "MainPhotograph", "True");
                Photograph saved = (Photograph)new PhotographDao().SelectMultiplePhotograph(code, server)[0];
                // The list's row text is expected to change to the new description as well.
                Assert.Equal(new object[] { "Front elevation", true, "Front elevation" }, new object[] { saved.Description, saved.MainPhotograph, list.Items[0].Text });
            }
        }

        // The appraisal panel gives the property's outstanding work against the rest of the filter.
        [Fact]
        public void PropertyAppraisalComparesTheWorkWithTheFilter()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlPropertyAppraisal())
            {
                int first = Property("M-42-1", server), second = Property("M-42-2", server);
                foreach (var work in new[] { Tuple.Create(first, 1000), Tuple.Create(second, 400) })
                    server.Execute("insert into [Surveys - Maintenance - Data] ([PropertyCode],[Cost],[ScaffoldCost],[ActionYear],[Completed]) values (" + work.Item1 + ", " + work.Item2 + ", 0, " + DateTime.Now.Year + ", 0)");
                FilterTo("M-42-", server);
                // Replaces the whole static user settings object, with investment ranking switched
                // on.
                SystemSettings.UserSettings = new SystemUserSettings { PropertyAppraisalInvestmentRanking = true };
                Call(screen, "LoadFormData", first);
                // Each appraisal row becomes a name-to-value pair; ToDictionary throws if two rows
                // share a name.
                var shown = Field<ListView>(screen, "listViewAppraisal").Items.Cast<ListViewItem>().ToDictionary(i => i.Text, i => i.SubItems[1].Text);
                // With only the two filtered properties, the first one's 1000 is the highest and
                // the second's 400 is the lowest.
                Assert.Equal(new[] { "M-42-1", "1000", "1000", "400" }, new[] { shown["UPRN"], shown["CapitalInvestmentExpenditure"], shown["CapitalInvestmentHighest"], shown["CapitalInvestmentLowest"] });
            }
        }
    }
}
