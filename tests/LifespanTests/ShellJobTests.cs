/*
 * Drives the program's menu and property-list jobs end to end against the shared fixture database,
 * then reads back what they wrote. Each test logs on through LogOn, seeds rows either through the
 * data access objects or with raw inserts, and builds the real form. It then reaches the form's
 * private controls with Field, fills them and presses its buttons or calls its save method through
 * Save. Answering runs any step that may raise message boxes or dialogs, answering each one as it
 * appears, and the assertions query the tables or re-read the settings. Tests share the database
 * and the static SystemSettings, so every test uses its own UPRN prefix and lookup names to keep
 * its rows apart.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>
    /// The main menu's and the property list's jobs, each run as its handler runs it: the form built,
    /// its save steps against the stand-in with the shipped schema, the rows it writes read back.
    /// </summary>
    public class ShellJobTests : IClassFixture<ShippedDatabase>
    {
        /// <summary>
        /// Connection opened by LogOn for this test, used both to seed rows and to read results
        /// back.
        /// </summary>
        readonly SQLServer server;

        /// <summary>
        /// xUnit builds a new instance for each test, so LogOn runs before every test and resets
        /// the static settings, while the fixture database is shared by all of them.
        /// </summary>
        public ShellJobTests(ShippedDatabase database) { server = LogOn(database); }

        /// <summary>The program's settings pointed at the stand-in and admin logged on, as the log-on window leaves them.</summary>
        internal static SQLServer LogOn(ShippedDatabase database)
        {
            // The fixture's connection string is split into server and catalogue so SystemSettings
            // holds them as separate values.
            var builder = new SqlConnectionStringBuilder(database.ConnectionString);
            SystemSettings.SQLServer = builder.DataSource;
            SystemSettings.SQLDatabase = builder.InitialCatalog;
            SystemSettings.SQLUsername = "admin";
            var server = new SQLServer(database.ConnectionString);
            // The server is built before the account lookup because SelectUserAccount reads
            // through it.
            SystemSettings.CurrentUser = new UserAccountDao().SelectUserAccount("admin", server);
            // Fresh settings objects replace whatever an earlier test left in the static
            // properties.
            SystemSettings.OrganisationSettings = new SystemOrganisationSettings();
            SystemSettings.UserSettings = new SystemUserSettings();
            return server;
        }

        /// <summary>A property entered through AddressDao, as the Address panel saves it; returns its code.</summary>
        internal static int Property(SQLServer server, string uprn)
        {
            // The UPRN doubles as the first address line's prefix, so the copy test can check for
            // that address text; UPRNs must be unique across tests because the code is found again
            // by UPRN.
            new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = uprn + " Mill Lane", Town = "York", Postcode = "YO1 1AA" }, server);
            // The database assigns PropertyCode, so the address is read back by UPRN to learn it.
            return new AddressDao().SelectAddress(uprn, server).PropertyCode;
        }

        /// <summary>The main window's property list: each code an item, the ticked ones checked.</summary>
        internal static void PropertyList(SQLServer server, int[] codes, params int[] ticked)
        {
            // The list starts null and is passed by reference as the constructor requires; the
            // items are put in place on the next line.
            ListViewItem[] list = null;
            Utilities.PropertyFilter = new PropertyListFilter(server, ref list);
            // Each item shows the code as text and keeps the int in Tag. For example, codes {5, 6}
            // with ticked {6} give an unchecked "5" and a checked "6". With no ticked arguments,
            // params yields an empty array and nothing is checked.
            Utilities.PropertyFilter.AddressItemArray = codes.Select(c => new ListViewItem(c.ToString()) { Tag = c, Checked = ticked.Contains(c) }).ToArray();
        }

        /// <summary>
        /// Runs a job, pressing the given button on each message box it shows (their texts are returned);
        /// the job's own dialogs go to fill, which fills them in and presses their OK.
        /// </summary>
        internal static List<string> Answering(string button, Action job, Action<Form> fill = null)
        {
            // Texts of the answered boxes, in the order the timer found them.
            var shown = new List<string>();
            // HashSet.Add returns false for a form already seen, so the filter below lets each
            // dialog through only once even though it stays open across several ticks.
            var handled = new HashSet<Form>();
            // A Windows Forms timer ticks on the UI thread's message loop. It fires only while the
            // job pumps messages, for example inside a modal dialog's loop or
            // Application.DoEvents. Disposing it at the end of the using block stops it.
            using (var timer = new Timer { Interval = 50 })
            {
                timer.Tick += (s, e) =>
                {
                    // Only visible modal forms count, and ToList copies the matches before any is
                    // closed, so closing one does not disturb the enumeration.
                    foreach (Form dialog in Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.Visible && handled.Add(f)).ToList())
                    {
                        // The program's error report is recorded by its details text and
                        // cancelled, so a failure shows up in the returned list rather than
                        // blocking the test.
                        if (dialog is Lifespan.Forms.FormErrorReporting) { shown.Add(Field<TextBox>(dialog, "textDetails").Text); dialog.BeginInvoke((Action)(() => dialog.DialogResult = DialogResult.Cancel)); continue; }
                        // A dialog from any assembly other than Windows Forms itself is one of the
                        // program's own dialogs and goes to fill when it is given. Message boxes
                        // come from the Windows Forms assembly and fall through to the steps
                        // below.
                        if (fill != null && dialog.GetType().Assembly != typeof(Form).Assembly) { dialog.BeginInvoke(fill, dialog); continue; }
                        // The message text comes from the box's private text field when the form
                        // type has one; otherwise the window caption is recorded.
                        shown.Add(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance)?.GetValue(dialog) as string ?? dialog.Text);
                        // Access-key ampersands are dropped before comparing, so a button
                        // captioned "&Yes" matches "Yes".
                        Button press = dialog.Controls.OfType<Button>().FirstOrDefault(b => b.Text.Replace("&", "") == button);
                        // Closing is posted with BeginInvoke so it runs after this tick returns.
                        // When no button matches, the box is cancelled instead of being left open.
                        dialog.BeginInvoke((Action)(() => { if (press != null) press.PerformClick(); else dialog.DialogResult = DialogResult.Cancel; }));
                    }
                };
                timer.Start();
                job();
            }
            return shown;
        }

        /// <summary>The OK button's steps of a FormSettingsFields dialog.</summary>
        internal static bool Save(FormSettingsFields form)
        {
            // Runs the form's private SaveFields through reflection and returns its success flag.
            // An exception thrown inside arrives wrapped in a TargetInvocationException.
            return (bool)typeof(FormSettingsFields).GetMethod("SaveFields", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, null);
        }

        /// <summary>
        /// Reads a private instance field by name, the way the tests reach a form's designer
        /// controls.
        /// </summary>
        internal static T Field<T>(object form, string name)
        {
            // GetField with DeclaredOnly sees only the fields declared on one type, so the loop
            // climbs the base types until the field is found. This also covers controls declared
            // on a base form.
            for (Type type = form.GetType(); type != null; type = type.BaseType)
            {
                FieldInfo field = type.GetField(name, BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.DeclaredOnly);
                // The cast throws InvalidCastException when T does not match the field's type.
                if (field != null) return (T)field.GetValue(form);
            }
            // The exception names the form's own type even when the search went through its base
            // types.
            throw new MissingFieldException(form.GetType().Name, name);
        }


        /// <summary>A lookup settings list: picks the group, types a new description and presses Save; returns the list as read back.</summary>
        internal static string[] ListAdd(FormLookupList form, object group, string text)
        {
            // Answering wraps the whole sequence, so a confirmation box raised by Save is answered
            // with OK.
            Answering("OK", () =>
            {
                form.Show();
                ComboBox groups = Field<ComboBox>(form, "comboGroup");
                // A string group is looked up by its text; a name that is not found gives IndexOf
                // -1, which clears the selection.
                if (group is string) groups.SelectedIndex = groups.Items.IndexOf(group);
                else if ((int)group >= 0) groups.SelectedIndex = (int)group;
                Field<TextBox>(form, "textName").Text = text;
                Field<Button>(form, "buttonSave").PerformClick();
            });
            // The list is read only after Answering returns, so it reflects the list after the
            // save. The cast assumes the list holds plain strings.
            return Field<ListBox>(form, "listItems").Items.Cast<string>().ToArray();
        }

        /// <summary>The organisation settings as the next log on reads them from [System Settings].</summary>
        static SystemOrganisationSettings Saved()
        {
            // Each call builds a new object, so every Saved() reads the stored values afresh
            // rather than the instance the form wrote through.
            return new SystemOrganisationSettings();
        }

        /// <summary>
        /// Puts a value in one named control of a settings form and returns the form so calls can
        /// be nested.
        /// </summary>
        T Set<T>(string name, object value, T form) where T : FormSettingsFields
        {
            Control box = Field<Control>(form, name);
            // Number boxes take any numeric value through Convert.ToDecimal; any other control
            // needs a string, because the cast throws for anything else.
            if (box is NumericUpDown) ((NumericUpDown)box).Value = Convert.ToDecimal(value); else box.Text = (string)value;
            return form;
        }


        /// <summary>
        /// One history row is written through HistoryDao and then found through the form's search
        /// box.
        /// </summary>
        [Fact]
        public void DataTrackerFindsTodaysChangesOfAProperty()
        {
            var history = new History { Action = "Update", ProcedureName = "Test", TableName = "Surveys - Properties", UPRN = "DT-1", Address = "1 Track Lane" };
            new HistoryDao().CreateHistory(history, server);
            using (var form = new FormToolsDataTracking())
            {
                form.Show();
                Field<TextBox>(form, "textSearch").Text = "DT-1";
                Answering("OK", () => Field<Button>(form, "buttonSearch").PerformClick());
                // The grid is bound to a DataTable. The first row is checked on the premise that
                // the search for this UPRN matches only the row written above.
                var found = (System.Data.DataTable)Field<DataGridView>(form, "gridHistory").DataSource;
                Assert.Equal(new[] { "DT-1", "1 Track Lane", "Update" }, new[] { found.Rows[0]["UPRN"], found.Rows[0]["Address"], found.Rows[0]["Action"] });
            }
        }

        // Editing one history entry of a property leaves its other entries as they were.
        [Fact]
        public void EditingOneHistoryEntryKeepsThePropertysOthers()
        {
            // Two entries for one UPRN that differ only in their change text; style 103 tells SQL
            // Server to read the text day first.
            server.Execute("insert into [History Data] ([UPRN], [Date], [DataAfterChange]) values ('HE-1', convert(datetime, '01/02/2020 10:00:00', 103), 'Cost: 10')");
            server.Execute("insert into [History Data] ([UPRN], [Date], [DataAfterChange]) values ('HE-1', convert(datetime, '02/02/2020 10:00:00', 103), 'Cost: 20')");
            // The DataAfterChange column comes back as NewData, so the entry to edit is picked by
            // its change text.
            History first = new HistoryDao().SelectMultipleHistory("HE-1", server).Cast<History>().First(h => h.NewData == "Cost: 10");
            first.NewData = "Cost: 15";
            new HistoryDao().UpdateHistory(first, server);
            // Sorting before comparing makes the assertion independent of the order the DAO
            // returns rows.
            Assert.Equal(new[] { "Cost: 15", "Cost: 20" }, new HistoryDao().SelectMultipleHistory("HE-1", server).Cast<History>().Select(h => h.NewData).OrderBy(d => d));
        }

        [Fact]
        public void RatesUpliftRaisesTheCostsOfTheChosenSurveyType()
        {
            // Builds the chain type, group, item, header, cost, each insert taking the identity of
            // the one before from @@IDENTITY.
            int type = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Types] ([Type], [MenuOrder]) values ('Uplifted', 9); select @@IDENTITY"));
            int group = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Groups] ([Group], [RatesTypeCode]) values ('Roofs', " + type + "); select @@IDENTITY"));
            int item = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Items] ([Item], [RatesGroupCode]) values ('Tiles', " + group + "); select @@IDENTITY"));
            int header = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Header] ([RatesItemCode]) values (" + item + "); select @@IDENTITY"));
            // This cost row's header code is 0, so it is not linked to the chosen type and must
            // keep its cost.
            int other = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Data] ([RatesHeaderCode], [Cost]) values (0, 100); select @@IDENTITY"));
            int raised = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Data] ([RatesHeaderCode], [Cost]) values (" + header + ", 100); select @@IDENTITY"));
            using (var form = new FormRatesUplift())
            {
                ComboBox types = Field<ComboBox>(form, "ratesType");
                types.SelectedIndex = types.Items.IndexOf("Uplifted");
                Field<NumericUpDown>(form, "percentage").Value = 10;
                // Save is answered Yes on its confirmation box and must report success.
                Answering("Yes", () => Assert.True(Save(form)));
            }
            // Rounding to six places absorbs floating-point error, for example 100 × 1.10 read
            // back as 110.00000000000001 still equals 110. The linked row should go from 100 to
            // 110 and the unlinked one stay at 100.
            Assert.Equal(new[] { 110.0, 100.0 }, new[] { raised, other }.Select(c => Math.Round(ConvertAdapter.ToDouble(server.ExecuteScalar("select [Cost] from [Lookup - Rates Data] where [RatesDataCode] = " + c)), 6)));
        }

        [Fact]
        public void ProjectManagementSettingsAreKept()
        {
            using (var form = new FormSettingsProjectManagement())
            {
                form.Show();
                Field<TextBox>(form, "textUserName").Text = "pm-user";
                Field<CheckBox>(form, "checkStartupImport").Checked = true;
                // The OK handler writes the two values into the static SystemSettings, which are
                // read back below.
                Field<Button>(form, "buttonOK").PerformClick();
            }
            Assert.Equal("pm-user", SystemSettings.ProjectManagementUserName);
            Assert.True(SystemSettings.ProjectManagementStartupImportCheck);
        }

        [Fact]
        public void ShowReviewNotificationOnLogInIsKeptForTheUser()
        {
            // The flag is set first so that unticking the box below is a real change.
            SystemSettings.ShowReviewNotificationsOnStartup = true;
            using (var review = new FormReviewNotification())
            {
                review.LoadFormData();
                Field<CheckBox>(review, "checkShowOnStartup").Checked = false;
            }
            // A new SystemUserSettings reads the stored value, so this proves the untick was
            // written and not just held on the form.
            Assert.False(new SystemUserSettings().ShowReviewNotificationsOnStartup);
        }

        // Property Survey Form, Print...: the pages it prints list the condition codes and each attribute with its values.
        // (With no printer installed, as here, Mono's preview says so and draws nothing: the lines it was handed are read.)
        [Fact]
        public void PropertySurveyFormListsTheCodesAndAttributeValues()
        {
            // One condition code and one attribute with a single value, so the printed lines are
            // known exactly.
            server.Execute("insert into [Lookup - Condition Codes] ([Condition], [ShortDescription]) values ('SF', 'Survey form condition')");
            int attribute = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Property - Attributes] ([Attribute], [MenuOrder]) values ('Survey form attribute', 1); select @@IDENTITY"));
            server.Execute("insert into [Lookup - Property - Values] ([AttributeCode], [Value], [MenuOrder]) values (" + attribute + ", 'Yes', 1)");
            using (var form = new FormSettingsPrintSurveyForm())
            {
                form.Show();
                Answering("OK", () => Field<Button>(form, "buttonOk").PerformClick());
                // The form keeps the text lines it draws in a private list; they are checked here
                // after OK has run the print.
                Assert.Contains("SF   Survey form condition", Field<List<string>>(form, "lines"));
                Assert.Contains("Survey form attribute:  [ ] Yes", Field<List<string>>(form, "lines"));
            }
        }



        [Fact]
        public void FireRiskProtectionsAddsAProtectionInItsGroup()
        {
            // A fire type the protection dialog is filed under; its identity is checked against
            // the written row.
            int type = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire - Types] ([MenuOrder], [Type]) values (2, 'Offices'); select @@IDENTITY"));
            using (var form = new FormFire_Protectors())
            {
                form.Show();
                ComboBox types = Field<ComboBox>(form, "cboTypes");
                types.SelectedIndex = types.Items.IndexOf("Offices");
                // OK answers any message box. The protection dialog that New opens goes to the
                // fill delegate, which types the name and group and presses the dialog's own
                // button.
                Answering("OK", () => Field<Button>(form, "btnNew").PerformClick(), dialog =>
                {
                    Field<TextBox>(dialog, "txtProtector").Text = "Fire doors self-closing";
                    Field<TextBox>(dialog, "txtGroup").Text = "Doors";
                    Field<Button>(dialog, "Ok").PerformClick();
                });
            }
            // The description must be stored as a risk protection under the chosen type with the
            // group typed in.
            Assert.Equal("Doors", server.ExecuteScalar("select [DescriptionGroup] from [Lookup - Fire Descriptions] where [Type] = 'Risk Protection' and [Description] = 'Fire doors self-closing' and [AssessmentTypeCode] = " + type));
        }


        [Fact]
        public void PropertyListMenuOffersMyAndSharedSavedFiltersOnly()
        {
            var dao = new Lifespan.Data_Access_Objects.CustomFilterDesignDao();
            // Three saved filters: one owned by admin, one with an empty user name and one owned
            // by another user.
            dao.CreateCustomFilterDesign(new CustomFilterDesign { Name = "Mine", UserName = "admin", FilterDesignXml = "" }, server);
            dao.CreateCustomFilterDesign(new CustomFilterDesign { Name = "Shared", UserName = "", FilterDesignXml = "" }, server);
            dao.CreateCustomFilterDesign(new CustomFilterDesign { Name = "Theirs", UserName = "other", FilterDesignXml = "" }, server);
            // The window's constructor is not public, so Activator is told to allow a non-public
            // constructor.
            using (var window = (PropertyAssets)Activator.CreateInstance(typeof(PropertyAssets), true))
            {
                // The menu's Opening handler is called directly, which fills the saved-filter
                // submenu without showing the menu.
                typeof(PropertyAssets).GetMethod("contextMenuStrip1_Opening", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(window, new object[] { window, new System.ComponentModel.CancelEventArgs() });
                // The other user's filter must be missing, leaving admin's own and the one with no
                // owner.
                Assert.Equal(new[] { "Mine", "Shared" }, Field<ToolStripMenuItem>(window, "CustomFiltersMenuItem").DropDownItems.Cast<ToolStripItem>().Select(i => i.Text));
            }
        }


        [Fact]
        public void ChoosingASavedFilterListsTheMatchingProperties()
        {
            new AddressDao().CreateAddress(new Address { UPRN = "F-1", Address1 = "1 Filter Row", Town = "York" }, server);
            new AddressDao().CreateAddress(new Address { UPRN = "F-2", Address1 = "2 Filter Row", Town = "Leeds" }, server);
            var design = new CustomFilterDesign { Name = "Leeds", UserName = "admin" };
            var container = new CustomFilterContainer();
            // One filter limited to the F- properties in one town, serialised into the design's
            // XML as a saved filter is stored.
            container.CustomFilters.Add(new ConventionalFilter(new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress), "[Surveys - Properties].[UPRN] like 'F-%' and [Surveys - Properties].[Town] = 'Leeds'", "Leeds"));
            design.FilterDesignXml = design.SerialiseCustomFilterContainer(container);
            // The list starts empty, so the wait below can tell when the chosen filter has filled
            // it.
            PropertyList(server, new int[0]);
            using (var window = (PropertyAssets)Activator.CreateInstance(typeof(PropertyAssets), true))
            {
                // Calls the menu item's click handler with a menu item whose Tag carries the
                // design, as the submenu builds it.
                typeof(PropertyAssets).GetMethod("CustomFiltersDropDownItem_Click", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(window, new object[] { new ToolStripMenuItem { Tag = design }, EventArgs.Empty });
                // The list is filled later, so this pumps messages every 50 ms for at most 200
                // rounds (about 10 seconds) until items appear.
                for (int wait = 0; Utilities.PropertyFilter.AddressItemArray.Length == 0 && wait < 200; wait++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
                Assert.Equal(new[] { "F-2" }, Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text));
            }
        }

        [Fact]
        public void DeletePropertiesRemovesTheHighlightedPropertyAndRecordsItsHistory()
        {
            // Two properties; only the second is loaded into the delete form.
            int keep = Property(server, "D-1"), gone = Property(server, "D-2");
            PropertyList(server, new[] { keep, gone });
            using (var form = new FormAddress_Delete())
            {
                form.LoadFormData(gone);
                // An empty handler is attached so the form can raise its list-update event after
                // deleting.
                form.UpdateAddressList += () => { };
                form.Show();
                // Yes confirms the delete.
                Answering("Yes", () => Field<Button>(form, "buttonSave").PerformClick());
            }
            Assert.Equal(new[] { "D-1" }, server.GetDataTable("select UPRN from [Surveys - Properties] where UPRN like 'D-%'").Rows.Cast<System.Data.DataRow>().Select(r => r[0].ToString()));
            // The deleted property's UPRN must still be found in the history with the action
            // Delete.
            Assert.Equal("Delete", server.ExecuteScalar("select [Action] from [History Data] where UPRN = 'D-2'"));
        }

        [Fact]
        public void DeleteTickedPropertiesKeepsTheUntickedHighlightedProperty()
        {
            // The first property is ticked in the list and the second is the one loaded into the
            // form.
            int ticked = Property(server, "DT-1"), highlighted = Property(server, "DT-2");
            PropertyList(server, new[] { ticked, highlighted }, ticked);
            using (var form = new FormAddress_Delete())
            {
                form.LoadFormData(highlighted);
                form.UpdateAddressList += () => { };
                form.Show();
                // Applying to the ticked properties must delete the ticked one and keep the loaded
                // one.
                Field<RadioButton>(form, "ApplyToSelected").Checked = true;
                Answering("Yes", () => Field<Button>(form, "buttonSave").PerformClick());
            }
            Assert.Equal(new[] { "DT-2" }, server.GetDataTable("select UPRN from [Surveys - Properties] where UPRN like 'DT-%'").Rows.Cast<System.Data.DataRow>().Select(r => r[0].ToString()));
        }

        [Fact]
        public void CopyAPropertyMakesANewUprnWithTheAddressAndTheSurveys()
        {
            int source = Property(server, "C-1");
            // A survey row whose total cost identifies it on the copy.
            new DecentHomesDao().CreateDecentHomes(new DecentHomes { PropertyCode = source, DwellingType = "Flat", TotalCost = 1234 }, server);
            using (var form = new FormCopyProperty())
            {
                form.LoadFormData(source);
                // The new UPRN typed in; the address and surveys are copied under it.
                Field<TextBox>(form, "uprn").Text = "C-2";
                Assert.True(Save(form));
            }
            Address copy = new AddressDao().SelectAddress("C-2", server);
            // Property wrote the source's first line as its UPRN followed by the street, so the
            // copy must carry that same text.
            Assert.Equal("C-1 Mill Lane", copy.Address1);
            Assert.Equal(1234.0, new DecentHomesDao().SelectDecentHomes(copy.PropertyCode, server).TotalCost);
        }

        // A copy takes the fire assessments of a property that has no fire summary.
        [Fact]
        public void CopyAPropertyCopiesFireAssessmentsThatHaveNoSummary()
        {
            int source = Property(server, "NF-1");
            // A fire assessment is added with no fire summary row for the property.
            int type = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire - Types] ([Type], [MenuOrder]) values ('Kitchen', 1); select @@IDENTITY"));
            server.Execute("insert into [Surveys - Fire - Assessments] ([PropertyCode], [AssessmentTypeCode], [FloorNumber]) values (" + source + ", " + type + ", '1')");
            using (var form = new FormCopyProperty())
            {
                form.LoadFormData(source);
                Field<TextBox>(form, "uprn").Text = "NF-2";
                Assert.True(Save(form));
            }
            int copy = new AddressDao().SelectAddress("NF-2", server).PropertyCode;
            // Exactly one assessment must exist under the new property's code.
            Assert.Equal(1, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Surveys - Fire - Assessments] where [PropertyCode] = " + copy)));
        }

        [Fact]
        public void CopyComponentsCopiesTheChosenSurveysToTheTickedProperties()
        {
            // Three properties: the source, one ticked and one left unticked.
            int source = Property(server, "K-1"), ticked = Property(server, "K-2"), other = Property(server, "K-3");
            new DecentHomesDao().CreateDecentHomes(new DecentHomes { PropertyCode = source, DwellingType = "Flat", TotalCost = 4321 }, server);
            PropertyList(server, new[] { source, ticked, other }, ticked);
            using (var form = new FormCopyComponents())
            {
                // The options are built with true as their only argument.
                form.LoadFormData(source, new FormCopyComponents.CopyOptions(true));
                Answering("Yes", () => Assert.True(Save(form)));
            }
            Assert.Equal(4321.0, new DecentHomesDao().SelectDecentHomes(ticked, server).TotalCost);
            // The unticked property must get no survey row at all.
            Assert.Null(new DecentHomesDao().SelectDecentHomes(other, server));
        }

        [Fact]
        public void SelectAllTicksEveryListedPropertyAndUnselectAllUnticksThem()
        {
            int one = Property(server, "A-1"), two = Property(server, "A-2");
            PropertyList(server, new[] { one, two });
            // Re-runs the count each time it is called, limited to admin's selections of these two
            // properties.
            Func<object> count = () => server.ExecuteScalar("select count(*) from [Property Details - Selected Properties - List] where [UserName] = 'admin' and [PropertyCode] in (" + one + "," + two + ")");
            // true selects all listed properties and false clears them; each pass uses a fresh
            // form.
            using (var form = new FormAddress_Selection()) { form.LoadFormData(true); Save(form); }
            Assert.Equal(2, ConvertAdapter.ToInt32(count()));
            using (var form = new FormAddress_Selection()) { form.LoadFormData(false); Save(form); }
            Assert.Equal(0, ConvertAdapter.ToInt32(count()));
        }

        [Fact]
        public void ShowPropertiesContainingTicksThePropertiesWhoseListTextHoldsIt()
        {
            int damp = Property(server, "P-1"), dry = Property(server, "P-2");
            PropertyList(server, new[] { damp, dry });
            // Items follow the codes' order, so index 0 is the first property and index 1 the
            // second. The added sub-items give each a list text to search.
            Utilities.PropertyFilter.AddressItemArray[0].SubItems.Add("Flat 1, Damp Court");
            Utilities.PropertyFilter.AddressItemArray[1].SubItems.Add("2 Dry Street");
            using (var form = new FormPropertiesContaining())
            {
                // Lower-case search text, while the matching list text is capitalised, so the
                // match must ignore case.
                Field<TextBox>(form, "text").Text = "damp";
                Answering("OK", () => Save(form));
            }
            // Only the property whose list text holds the word must end up in admin's selection
            // table.
            Assert.Equal(new[] { damp.ToString() }, server.GetDataTable("select [PropertyCode] from [Property Details - Selected Properties - List] where [UserName] = 'admin' and [PropertyCode] in (" + damp + "," + dry + ")").Rows.Cast<System.Data.DataRow>().Select(r => r[0].ToString()));
        }

        [Fact]
        public void CloningCopiesTheSourceUprnsSurveysToTheTickedProperties()
        {
            int source = Property(server, "L-1"), ticked = Property(server, "L-2");
            new DecentHomesDao().CreateDecentHomes(new DecentHomes { PropertyCode = source, DwellingType = "Flat", TotalCost = 987 }, server);
            PropertyList(server, new[] { source, ticked }, ticked);
            using (var form = new FormCloneProperties())
            {
                // The source is given by UPRN; its surveys go to the ticked properties.
                Field<TextBox>(form, "uprn").Text = "L-1";
                Answering("Yes", () => Assert.True(Save(form)));
            }
            // The ticked property must carry the source's survey cost.
            Assert.Equal(987.0, new DecentHomesDao().SelectDecentHomes(ticked, server).TotalCost);
        }

        [Fact]
        public void LogOnWithTheFirstAccountSetsTheCurrentUser()
        {
            using (var login = new Login())
            {
                login.Show();
                Field<TextBox>(login, "textUserName").Text = "admin";
                Field<TextBox>(login, "textPassword").Text = "admin";
                // OK answers any message box the log-on raises, and the form must then close with
                // OK.
                Answering("OK", () => Field<Button>(login, "buttonOK").PerformClick());
                Assert.Equal(DialogResult.OK, login.DialogResult);
            }
            Assert.Equal("admin", SystemSettings.CurrentUser.UserName);
        }

        [Fact]
        public void ManageUsersAddsAnAccountWithItsPasswordAndPermissions()
        {
            using (var form = new FormSettingsUserAccounts())
            {
                form.Show();
                // Add clears the fields for a new account before they are filled.
                Field<Button>(form, "buttonAdd").PerformClick();
                Field<TextBox>(form, "textUserName").Text = "surveyor";
                Field<TextBox>(form, "textPassword").Text = "s3cret";
                Answering("OK", () => Field<Button>(form, "buttonSave").PerformClick());
            }
            UserAccount saved = new UserAccountDao().SelectUserAccount("surveyor", server);
            // The stored password is checked through the business object's own comparison rather
            // than compared as text.
            Assert.True(new Lifespan.Business_Objects.UserAccountBusObj().DoesPasswordMatch(saved.Password, "s3cret"));
            // A newly added account must be stored as active.
            Assert.True(saved.Active);
        }

        [Fact]
        public void PropertyAssetsSettingsAddsADistrict()
        {
            using (var form = new FormSettingsPropertyAssets())
            {
                // The form opens on the district list, and -1 below keeps that group.
                form.LoadFormData(Utilities.LocationDescription.District);
                Assert.Contains("North Ward", ListAdd(form, -1, "North Ward"));
            }
            // Exactly one district row with the new name must exist.
            Assert.Equal(1, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Surveys - Districts] where [DistrictName] = 'North Ward'")));
        }

        [Fact]
        public void FinancialYearIsKeptForTheOrganisation()
        {
            // The inner Set runs first, so the day is set and then the month before Save.
            using (var form = new FormSettingsFinancialYear()) Save(Set("month", 4, Set("day", 6, form)));
            Assert.Equal(new[] { 6, 4 }, new[] { Saved().FinancialDay, Saved().FinancialMonth });
        }

        // A financial year day that cannot be written (the connection lost) fails the save and is not kept as if saved.
        [Fact]
        public void FinancialYearThatCannotBeWrittenIsNotKept()
        {
            var settings = Saved();
            // The new day always differs from the stored one: 6 becomes 7, anything else becomes
            // 6.
            int day = settings.FinancialDay == 6 ? 7 : 6;
            // The settings' private connection is swapped for one that cannot open, so writing the
            // property must fail.
            typeof(SystemOrganisationSettings).GetField("server", BindingFlags.NonPublic | BindingFlags.Instance)
                .SetValue(settings, new SQLServer("Data Source=127.0.0.1,1;user=lifespan;pwd=x;Initial Catalog=lsTest;Pooling=false;Connect Timeout=1;"));
            Assert.ThrowsAny<Exception>(() => settings.FinancialDay = day);
            // After the failed write the property must still report the earlier value.
            Assert.NotEqual(day, settings.FinancialDay);
        }

        [Fact]
        public void TimeFrameIsKeptForTheOrganisation()
        {
            using (var form = new FormSettingsDataAnalysis())
            {
                // The form opens in time-frame mode, which edits the organisation's lifespan
                // value.
                form.LoadFormData(FormSettingsDataAnalysis.EditMode.TimeFrame);
                Save(Set("value", 12, form));
            }
            Assert.Equal(12, Saved().Lifespan);
        }

        [Fact]
        public void CustomisedPromptsAreKeptForTheOrganisation()
        {
            using (var form = new FormSettingsCustomize()) Save(Set("district", "Ward", form));
            Assert.Equal("Ward", Saved().DistrictPrompt);
        }

        [Fact]
        public void ApplicationFoldersAreKeptForTheOrganisation()
        {
            // A trailing '/' is trimmed so the stored folder can be compared with the same text.
            string folder = System.IO.Path.GetTempPath().TrimEnd('/');
            using (var form = new FormSettingsApplicationFolder())
            {
                // All five folder boxes get the same existing folder before saving.
                foreach (string box in new[] { "photo", "document", "signature", "drawing", "temp" }) Set(box, folder, form);
                Assert.True(Save(form));
            }
            Assert.Equal(folder, Saved().PhotoPath);
        }

        [Fact]
        public void OrganisationLogoIsKept()
        {
            // GetTempFileName creates an empty file, so the logo path points at a file that
            // exists.
            string logo = System.IO.Path.GetTempFileName();
            using (var form = new FormSettingsOrganisationLogo()) Assert.True(Save(Set("textLogo", logo, form)));
            Assert.Equal(logo, Saved().LogoName);
        }

        [Fact]
        public void RdSAPAccountIsKeptForTheOrganisation()
        {
            using (var form = new FormSettingsRdSAP2005Login()) Assert.True(Save(Set("password", "pw", Set("username", "assessor", form))));
            Assert.Equal(new[] { "assessor", "pw" }, new[] { Saved().RdSap2005Username, Saved().RdSap2005Password });
        }

        [Fact]
        public void ElementDescriptionsAddsASubElementUnderItsElement()
        {
            // The element has to exist for its name to be offered as a group in the form's combo.
            server.Execute("insert into [Lookup - Elements] ([ElementName], [MenuOrder]) values ('Roof', 1)");
            using (var form = new FormSettingsElements())
                Assert.Equal(new[] { "Slates" }, ListAdd(form, "Roof", "Slates"));
        }

        [Fact]
        public void MaintenanceCategoriesAddsACategory()
        {
            using (var form = new FormSettingsMaintenanceCategories())
            {
                // The form opens on the second category list, and -1 below keeps that list.
                form.LoadFormData(Utilities.MaintenanceCategoryDescription.Category2);
                Assert.Contains("Responsive", ListAdd(form, -1, "Responsive"));
            }
            Assert.Equal(1, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Category 2] where [Category2Name] = 'Responsive'")));
        }

        [Fact]
        public void ContractorsAddsAContractor()
        {
            using (var form = new FormContractor())
                Assert.Contains("Acme Roofing", ListAdd(form, -1, "Acme Roofing"));
            Assert.Equal(1, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Contractors] where [ContractorName] = 'Acme Roofing'")));
        }

        [Fact]
        public void CollectionsAddsAComponentUnderItsCollection()
        {
            // A rates type with one group, so the form offers the group as a collection.
            int type = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Types] ([Type]) values ('Stock'); select @@IDENTITY"));
            server.Execute("insert into [Lookup - Rates Groups] ([Group], [RatesTypeCode]) values ('Gutters', " + type + ")");
            using (var form = new FormRatesCollectionsComponents())
            {
                // The group is picked by its exact combo text, including the leading spaces and
                // the suffix.
                Assert.Equal(new[] { "Cast iron gutter" }, ListAdd(form, "    Gutters (components)", "Cast iron gutter"));
            }
        }

        [Fact]
        public void LocationDescriptionsAddsALocationToTheCollection()
        {
            int type = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Types] ([Type]) values ('Locations'); select @@IDENTITY"));
            // The group's identity is kept to check the parent of the new location row.
            int group = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Groups] ([Group], [RatesTypeCode]) values ('Kitchens', " + type + "); select @@IDENTITY"));
            using (var form = new FormRatesLocations())
            {
                // The combo text joins the type and group names, so it is matched in that joined
                // form.
                Assert.Equal(new[] { "Ground floor" }, ListAdd(form, "Locations - Kitchens", "Ground floor"));
            }
            // The new location must be stored under the group created above.
            Assert.Equal(group, ConvertAdapter.ToInt32(server.ExecuteScalar("select [RatesGroupCode] from [Lookup - Maintenance Groups] where [MaintenanceGroup] = 'Ground floor'")));
        }
    }
}
