extern alias services;
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Xunit;
using static LifespanTests.ShellJobTests;

namespace LifespanTests
{
    /// <summary>
    /// More of the main window's jobs (menu, list context menu, list buttons), each run through its
    /// handler on the shipped database, the rows, file or window it leaves checked.
    /// </summary>
    public class ShellMoreJobTests : IClassFixture<ShippedDatabase>
    {
        /// <summary>
        /// Connection for the test, made by LogOn in the constructor. xUnit builds a new instance
        /// of the class for each test, so LogOn runs again before every test, while the
        /// ShippedDatabase fixture is one shared object for the whole class.
        /// </summary>
        readonly SQLServer server;

        /// <summary>
        /// Logs on to the shared fixture database before each test; tests that build rows or check
        /// rows use this connection.
        /// </summary>
        public ShellMoreJobTests(ShippedDatabase database) { server = LogOn(database); }

        /// <summary>
        /// Calls a private instance event handler by name through reflection, as a click or a menu
        /// pick would. Sender defaults to the window and args to EventArgs.Empty. If no method of
        /// that name exists, GetMethod returns null and the Invoke call throws
        /// NullReferenceException. Any exception inside the handler reaches the caller wrapped in
        /// TargetInvocationException, which is why one test below catches that type.
        /// </summary>
        internal static void Run(object window, string handler, object sender = null, EventArgs args = null)
        {
            window.GetType().GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(window, new[] { sender ?? window, args ?? EventArgs.Empty });
        }

        /// <summary>
        /// Arguments caught by Ask during the latest Asked call. It is static because the Harmony
        /// prefix is a static method and needs a place it can reach; Asked resets it to null before
        /// each run.
        /// </summary>
        static object[] asked;

        /// <summary>
        /// Harmony prefix: the special parameter name __args receives every argument of the patched
        /// method as an object array. Returning false makes Harmony skip the original method, so
        /// the desktop call never actually runs.
        /// </summary>
        static bool Ask(object[] __args) { asked = __args; return false; }

        /// <summary>Runs a handler with a call to the desktop (a file or help opened in its program) left out; returns what the handler handed that call.</summary>
        static object[] Asked(MethodBase desktop, Action handler)
        {
            // The id names this test's patches so that UnpatchAll with the same id removes only
            // them.
            var harmony = new HarmonyLib.Harmony("LifespanTests.Asked");
            // Fastens Ask as a prefix on the given method, so from now until the unpatch every
            // call to it is recorded and skipped.
            harmony.Patch(desktop, prefix: new HarmonyLib.HarmonyMethod(typeof(ShellMoreJobTests).GetMethod(nameof(Ask), BindingFlags.NonPublic | BindingFlags.Static)));
            // Reset so a handler that never calls the patched method makes Asked return null
            // instead of an earlier run's arguments.
            asked = null;
            // The unpatch sits in finally so a throwing handler cannot leave the desktop call
            // patched for later tests.
            try { handler(); }
            finally { harmony.UnpatchAll("LifespanTests.Asked"); }
            return asked;
        }

        /// <summary>The main window as the program shows it, on the test constructor's connection.</summary>
        static PropertyAssets MainWindow()
        {
            // The true argument lets CreateInstance use a non-public parameterless constructor.
            // The window is only built here; Load runs only once it is shown.
            return (PropertyAssets)Activator.CreateInstance(typeof(PropertyAssets), true);
        }

        /// <summary>
        /// Polls up to 600 times with 50 ms sleeps, so it gives up after about 30 seconds.
        /// Application.DoEvents pumps the message loop on each pass, which lets Invoke calls from
        /// background threads and other queued UI work run while the test thread waits. It returns
        /// quietly on timeout; the assertion after it is what reports the failure.
        /// </summary>
        internal static void WaitFor(Func<bool> done)
        {
            for (int wait = 0; !done() && wait < 600; wait++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
        }

        /// <summary>Presses a list button of the shown window and waits for the list to load; returns the UPRNs listed that start with prefix.</summary>
        static string[] Listed(PropertyAssets window, string button, string prefix)
        {
            // PerformClick runs the button's click handler on this thread, which starts the list
            // load that Loaded then waits for.
            Field<Button>(window, button).PerformClick();
            Loaded(window);
            // AddressItemArray is a static list shared by every window, and the shipped database
            // holds other rows too, so only this test's prefix is kept; sorting makes the result
            // independent of the list's own order.
            return Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text).Where(t => t.StartsWith(prefix)).OrderBy(t => t).ToArray();
        }

        /// <summary>Waits for the window's list load to end.</summary>
        internal static void Loaded(PropertyAssets window)
        {
            // Reads the window's private loading thread. A null field means no load has started; a
            // thread no longer alive means the load has ended. Either one ends the wait.
            WaitFor(() => { var load = Field<System.Threading.Thread>(window, "PropertyAddressList"); return load == null || !load.IsAlive; });
        }

        /// <summary>The main window shown as after log on (its Load run, its first list loaded), without the review notification.</summary>
        internal static PropertyAssets Shown()
        {
            // Static settings outlive the window, so this has to be set before the window is built
            // and its Load runs, or a notification would appear during Load.
            SystemSettings.ShowReviewNotificationsOnStartup = false;
            PropertyAssets window = MainWindow();
            // Show raises Load, which starts the first list load on a background thread.
            window.Show();
            Loaded(window);
            return window;
        }

        [Fact]
        public void AutoRankRanksThePropertyListAsItLoads()
        {
            // Two fresh properties whose codes identify this test's rows among the listed items.
            int[] codes = { Property(server, "AR-1"), Property(server, "AR-2") };
            // AutoRank is a static setting; it is turned off again below so later tests do not
            // rank while their lists load.
            SystemSettings.AutoRank = true;
            SystemSettings.ShowReviewNotificationsOnStartup = false;
            using (PropertyAssets window = MainWindow())
            {
                window.Show();
                Field<Button>(window, "buttonAll").PerformClick();
                // Items are matched by the property code held in Tag, which is an int for listed
                // items.
                Func<ListViewItem[]> ours = () => Utilities.PropertyFilter.AddressItemArray.Where(i => codes.Contains((int)i.Tag)).ToArray();
                // Column 4 holds the rank. Ranks fill in after the rows appear, so the wait needs
                // both rows present and both rank cells non-empty.
                WaitFor(() => ours().Length == 2 && ours().All(i => i.SubItems[4].Text != ""));
                Loaded(window);
                // Stops the rating thread before the assertion so it cannot keep writing to the
                // shared list while it is read, or run on into another test.
                Utilities.PropertyFilter.StopPropertyRatingsThread();
                SystemSettings.AutoRank = false;
                // Each rank must be a whole number from 1 up to the number of listed items; with
                // 50 items listed, a rank of 51 or 0 fails.
                Assert.All(ours(), i => Assert.InRange(int.Parse(i.SubItems[4].Text), 1, Utilities.PropertyFilter.AddressItemArray.Length));
            }
        }

        [Fact]
        public void UserManualOpensTheHelpFileBesideTheProgram()
        {
            // The help file is looked up in the program's own folder, so the test writes one there
            // and removes it in finally.
            string manual = Path.Combine(Utilities.GetApplicationDirectory(), "LifespanHousing.chm");
            // The file's content does not matter: the patched ShowHelp never runs, so the file is
            // never opened.
            File.WriteAllText(manual, "manual");
            try
            {
                // ShowHelp is called with a parent control, the file, the navigator and the topic;
                // Skip(1) drops the parent control so only the last three arguments are compared.
                using (PropertyAssets window = MainWindow())
                    Assert.Equal(new object[] { manual, HelpNavigator.Topic, "Property_Assets.html" }, Asked(typeof(Help).GetMethod("ShowHelp", new[] { typeof(Control), typeof(string), typeof(HelpNavigator), typeof(object) }),
                        () => Answering("OK", () => Run(window, "lifespanUserManualToolStripMenuItem_Click"))).Skip(1));
            }
            finally { File.Delete(manual); }
        }

        [Fact]
        public void SelectedListsOnlyTheTickedProperties()
        {
            // Only SL-1 is marked selected for the logged-on user; SL-2 is made so that a list of
            // every property would fail the assertion.
            int ticked = Property(server, "SL-1");
            Property(server, "SL-2");
            new Lifespan.Data_Access_Objects.SelectedPropertiesDao().UpdateSelected(true, ticked, server);
            // Shown has already loaded the first list; Listed then presses the Selected button and
            // waits for the new list.
            using (PropertyAssets window = Shown())
                Assert.Equal(new[] { "SL-1" }, Listed(window, "buttonSelected", "SL-"));
        }

        [Fact]
        public void TickingAListedPropertyKeepsItSelectedForTheUser()
        {
            // The window is never shown, so this runs the handler on its own, without Load or a
            // list load.
            int code = Property(server, "TK-1");
            using (PropertyAssets window = MainWindow())
                window.GetType().GetMethod("dynamicPropertyList_ItemChecked", BindingFlags.NonPublic | BindingFlags.Instance)
                    .Invoke(window, new object[] { window, new ItemCheckedEventArgs(new ListViewItem("TK-1") { Tag = code, Checked = true }) });
            // ItemChecked with a checked item whose Tag is the code must leave exactly one row for
            // this user and property in the selected list; a second row for the same pair would
            // fail the count.
            Assert.Equal(1, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Property Details - Selected Properties - List] where [UserName] = 'admin' and [PropertyCode] = " + code)));
        }

        [Fact]
        public void FindHighlightsTheListedPropertyHoldingTheText()
        {
            Property(server, "FP-1");
            int code = Property(server, "FP-2");
            using (PropertyAssets window = Shown())
            {
                // Fills the list with every property so both FP rows are present to search.
                Listed(window, "buttonAll", "FP-");
                Answering("OK", () => Run(window, "buttonFind_Click"), dialog =>
                {
                    // The text is lower case while the UPRN is upper case, so the assertion holds
                    // only if the search ignores case.
                    Field<TextBox>(dialog, "textFind").Text = "fp-2";
                    Field<Button>(dialog, "buttonFindNext").PerformClick();
                    // Setting DialogResult closes the find dialog after Find Next so the handler
                    // returns.
                    dialog.DialogResult = DialogResult.Cancel;
                });
                ListView list = Field<ListView>(window, "dynamicPropertyList");
                // The first selected index must be the row whose Tag is FP-2's code, not FP-1's.
                Assert.Equal(code, (int)list.Items[list.SelectedIndices[0]].Tag);
            }
        }

        [Fact]
        public void ModuleButtonShowsItsPanelWithTheSelectedProperty()
        {
            Property(server, "MB-1");
            using (PropertyAssets window = Shown())
            {
                Listed(window, "buttonAll", "MB-");
                ListView list = Field<ListView>(window, "dynamicPropertyList");
                // The index in AddressItemArray is used as the index into the ListView's items, so
                // this relies on the two keeping the same order.
                list.Items[Array.FindIndex(Utilities.PropertyFilter.AddressItemArray, i => i.Text == "MB-1")].Selected = true;
                // The Address toolbar button's handler puts its module panel into the right-hand
                // pane of the first split container.
                Run(window, "toolStripAddress_Click");
                // The panel is read as the first control of Panel2; the cast throws if another
                // control sits there.
                var panel = (UserControlAddress)Field<SplitContainer>(window, "splitContainer1").Panel2.Controls[0];
                // The panel's first value box shows the UPRN of the selected property.
                Assert.Equal("MB-1", Field<Control[]>(panel, "values")[0].Text);
            }
        }

        [Fact]
        public void HidingTheSummaryWindowCollapsesItAndIsKept()
        {
            using (PropertyAssets window = MainWindow())
            {
                // The menu item is unticked first because the handler reads its Checked state; the
                // handler is then run by hand.
                Field<ToolStripMenuItem>(window, "ShowSummaryWindowToolStripMenuItem").Checked = false;
                Run(window, "hideSummaryWindowToolStripMenuItem_CheckedChanged");
                Assert.True(Field<SplitContainer>(window, "splitContainer2").Panel2Collapsed);
            }
            // A new settings object reads the stored value again, so this checks that the choice
            // was saved, not only applied to the window.
            Assert.True(new SystemUserSettings().SummaryWindowHidden);
        }

        [Fact]
        public void WhqsVersionShowsTheWhqsModuleAndSummary()
        {
            using (PropertyAssets window = Shown())
            {
                try
                {
                    // Picking the item raises the combo's change event, which may reload the list;
                    // Loaded waits for that before the checks.
                    Field<ToolStripComboBox>(window, "toolStripDecentHomesVersion").SelectedItem = "WHQS";
                    Loaded(window);
                    // Checks the static mode, that the WHQS button is shown while the Decent Homes
                    // one is hidden, and the summary group's title, all in one comparison.
                    Assert.Equal(new object[] { SystemSettings.ApplicationMode.WHQS, true, false, "Welsh Housing Quality Standard Summary" },
                        new object[] { SystemSettings.DecentHomesVersion, Field<ToolStripButton>(window, "toolStripButtonWHQS").Visible, Field<ToolStripButton>(window, "toolStripDecentHomes").Visible, Field<GroupBox>(window, "groupBox1").Text });
                }
                finally { SystemSettings.DecentHomesVersion = SystemSettings.ApplicationMode.DH2; }
            }
        }

        [Fact]
        public void ExitClosesTheMainWindow()
        {
            // Not in a using block, because the exit handler itself is expected to close and
            // dispose the window.
            PropertyAssets window = Shown();
            Run(window, "exitToolStripMenuItem_Click");
            Assert.True(window.IsDisposed);
        }

        [Fact]
        public void LogOffAndOnAgainReloadsTheListForTheNewUser()
        {
            Property(server, "LO-1");
            using (PropertyAssets window = Shown())
            {
                // Logging off shows the log-on dialog, filled here with the same user so the
                // window can reload its list afterwards.
                Answering("OK", () => Run(window, "logOffToolStripMenuItem_Click"), dialog =>
                {
                    Field<TextBox>(dialog, "textUserName").Text = "admin";
                    Field<TextBox>(dialog, "textPassword").Text = "admin";
                    Field<Button>(dialog, "buttonOK").PerformClick();
                });
                // Logging on again starts a fresh list load, which must end before the list is
                // read.
                Loaded(window);
                // The window must still be visible, the current user must be the one just logged
                // on, and LO-1 must be in the reloaded list.
                Assert.Equal(new object[] { true, "admin", "LO-1" }, new object[] { window.Visible, SystemSettings.CurrentUser.UserName,
                    Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text).FirstOrDefault(t => t == "LO-1") });
            }
        }

        [Fact]
        public void ItDataSupportKeepsTheUsersSupportAddress()
        {
            using (PropertyAssets window = MainWindow())
            {
                try
                {
                    // The window is not shown; only the menu handler and its dialog run.
                    Answering("OK", () => Run(window, "iTDataSupportToolStripMenuItem_Click"), dialog =>
                    {
                        Field<TextBox>(dialog, "email").Text = "support@example.org";
                        Field<Button>(dialog, "buttonOk").PerformClick();
                    });
                }
                catch (TargetInvocationException opening) when (opening.InnerException is System.ComponentModel.Win32Exception) { }
            }
            // A new settings object reads back the stored value for the user.
            Assert.Equal("support@example.org", new SystemUserSettings().SupportEmail);
        }

        /// <summary>A property in the given town, as the Address panel saves it.</summary>
        int InTown(string uprn, string town)
        {
            // The address is saved with a town and nothing else that the tests need.
            new Lifespan.Data_Access_Objects.AddressDao().CreateAddress(new Lifespan.Transfer_Objects.Address { UPRN = uprn, Address1 = "1 High Street", Town = town }, server);
            // The property code is looked up by UPRN after the save, since CreateAddress is not
            // used for it.
            return new Lifespan.Data_Access_Objects.AddressDao().GetPropertyCode(uprn, server);
        }

        static Lifespan.Business_Objects.ConventionalFilter UprnFilter(string uprn)
        {
            // A condition on the property-address data set whose SQL matches one UPRN;
            // BuildHumanQuery later gives the UPRN back as its readable form.
            return new Lifespan.Business_Objects.ConventionalFilter(new Lifespan.Business_Objects.DataDictionary.SurveyModuleItem(Lifespan.Business_Objects.DataDictionary.LifespanDataSets.PropertyAddress), "[Surveys - Properties].[UPRN] = '" + uprn + "'", uprn);
        }

        [Fact]
        public void SortOrdersTheListByTheChosenColumnAndDirection()
        {
            // The rows are made out of order so a plain creation order cannot pass the test.
            foreach (string uprn in new[] { "SO-1", "SO-3", "SO-2" }) Property(server, uprn);
            using (PropertyAssets window = Shown())
            {
                Answering("OK", () => Run(window, "buttonSort_Click"), dialog =>
                {
                    // Only the direction is changed in the dialog; the column it sorts by is left
                    // as it opens.
                    Field<RadioButton>(dialog, "radioDescending").Checked = true;
                    Field<Button>(dialog, "buttonOk").PerformClick();
                });
                Loaded(window);
                // No OrderBy here, since the order left by the sort is what is checked.
                Assert.Equal(new[] { "SO-3", "SO-2", "SO-1" }, Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text).Where(t => t.StartsWith("SO-")));
            }
        }

        [Fact]
        public void SubsetOfATownListsItsPropertiesOnly()
        {
            // Two properties in different towns; only the first town is then chosen in the subset.
            InTown("ST-1", "Whitby");
            InTown("ST-2", "Selby");
            using (PropertyAssets window = Shown())
            {
                // Choosing the subset type fills SubsetList with that type's values.
                Field<ComboBox>(window, "SubsetType").SelectedIndex = 8;
                ComboBox towns = Field<ComboBox>(window, "SubsetList");
                // The town is found by its text because the shipped database can hold other towns
                // at other indexes; IndexOf gives -1 when it is missing, which clears the
                // selection and fails the test.
                towns.SelectedIndex = towns.Items.Cast<object>().Select(t => t.ToString()).ToList().IndexOf("Whitby");
                Loaded(window);
                Assert.Equal(new[] { "ST-1" }, Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text).Where(t => t.StartsWith("ST-")));
            }
        }

        [Fact]
        public void ClearAllFiltersListsEveryPropertyAgain()
        {
            Property(server, "CA-1");
            Property(server, "CA-2");
            using (PropertyAssets window = Shown())
            {
                // CustomFilters is a static list, so the filter applies to the window's next list
                // load.
                Utilities.PropertyFilter.CustomFilters.Add(UprnFilter("CA-1"));
                // The Opening handler is run before the item is looked up, as a right click would,
                // with a CancelEventArgs it may set.
                Run(window, "contextFilterCriteria_Opening", window, new System.ComponentModel.CancelEventArgs());
                // Single throws unless exactly one item has this text, so a missing or doubled
                // item fails here.
                ToolStripItem clear = Field<ContextMenuStrip>(window, "contextFilterCriteria").Items.Cast<ToolStripItem>().Single(i => i.Text == "Clear All Filters");
                clear.PerformClick();
                Loaded(window);
                Assert.Equal(new[] { "CA-1", "CA-2" }, Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text).Where(t => t.StartsWith("CA-")).OrderBy(t => t));
            }
        }

        [Fact]
        public void CustomFilterFindListsThePropertiesOfItsConditions()
        {
            Property(server, "CF-1");
            Property(server, "CF-2");
            using (PropertyAssets window = Shown())
            {
                // The filter is added before the form opens so the form shows it as its condition.
                Utilities.PropertyFilter.CustomFilters.Add(UprnFilter("CF-2"));
                Run(window, "buttonCustomFilter_Click");
                // The handler opens the filter form without blocking, so it is found among the
                // open forms; Single throws if none or more than one is open.
                using (Form filters = Application.OpenForms.OfType<CustomFilters>().Single())
                {
                    // Find applies the conditions to the main window's list, which then reloads.
                    Field<Button>(filters, "Find").PerformClick();
                    Loaded(window);
                }
                Assert.Equal(new[] { "CF-2" }, Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text).Where(t => t.StartsWith("CF-")));
            }
        }

        [Fact]
        public void CustomFilterSavedForJustMeIsKeptUnderTheUsersName()
        {
            ShellJobTests.PropertyList(server, new int[0]);
            // A filter on one UPRN is put in the static list before the form is built, so the form
            // starts with that condition.
            Utilities.PropertyFilter.CustomFilters.Add(UprnFilter("JM-1"));
            using (var form = new CustomFilters())
            {
                form.Show();
                Field<TextBox>(form, "FilterName").Text = "Just JM-1";
                // Save for Just Me is answered through Answering, as any message it shows needs a
                // reply.
                Answering("OK", () => Field<Button>(form, "SaveForJustMe").PerformClick());
            }
            // Single fails if the name is saved twice or not at all.
            var saved = new Lifespan.Data_Access_Objects.CustomFilterDesignDao().SelectMultipleCustomFilterDesign(server).Single(d => d.Name == "Just JM-1");
            // The design must belong to the logged-on user and hold the same condition, read back
            // from its XML and trimmed of the spaces around the readable query.
            Assert.Equal(new object[] { "admin", "JM-1" }, new object[] { saved.UserName, saved.DeserialiseCustomFilterContainer(saved.FilterDesignXml).CustomFilters[0].BuildHumanQuery().Trim() });
        }

        // A filter saved again from the same window keeps the change instead of being refused as a duplicate.
        [Fact]
        public void CustomFilterSavedAgainFromTheSameWindowKeepsTheChange()
        {
            ShellJobTests.PropertyList(server, new int[0]);
            Utilities.PropertyFilter.CustomFilters.Add(UprnFilter("TS-1"));
            using (var form = new CustomFilters())
            {
                form.Show();
                Field<TextBox>(form, "FilterName").Text = "Saved twice";
                Answering("OK", () => Field<Button>(form, "SaveForJustMe").PerformClick());
                // Toggles the box, whatever its starting state, so the second save differs from
                // the first.
                Field<CheckBox>(form, "ExcludeSold").Checked = !Field<CheckBox>(form, "ExcludeSold").Checked;
                Answering("OK", () => Field<Button>(form, "SaveForJustMe").PerformClick());
                // Single proves the second save replaced the first design under the same name
                // instead of adding another one.
                var saved = new Lifespan.Data_Access_Objects.CustomFilterDesignDao().SelectMultipleCustomFilterDesign(server).Single(d => d.Name == "Saved twice");
                // The stored ExcludeSold must match the box as it stands after the toggle.
                Assert.Equal(Field<CheckBox>(form, "ExcludeSold").Checked, saved.DeserialiseCustomFilterContainer(saved.FilterDesignXml).AssetFilters.ExcludeSold);
            }
        }

        [Fact]
        public void ClassicFilterFindListsThePropertiesOfThePostcode()
        {
            // Only FS-1 gets the postcode; FS-2 has none, so a filter that let everything through
            // would fail.
            new Lifespan.Data_Access_Objects.AddressDao().CreateAddress(new Lifespan.Transfer_Objects.Address { UPRN = "FS-1", Address1 = "1 Low Road", Postcode = "ZZ9 9ZZ" }, server);
            Property(server, "FS-2");
            using (PropertyAssets window = Shown())
            {
                Run(window, "buttonFilter_Click");
                // The filter form opens without blocking and is found among the open forms.
                Form search = Application.OpenForms.OfType<FilterSearch>().Single();
                // The classic search box is ticked first, before the lookup options are set.
                Field<CheckBox>(search, "checkBoxClassicSearch").Checked = true;
                Field<RadioButton>(search, "radioLookupPostCode").Checked = true;
                Field<ComboBox>(search, "comboSubsetTypesSelector").Text = "ZZ9 9ZZ";
                Field<Button>(search, "buttonFind").PerformClick();
                Loaded(window);
                // Disposed by hand once the list has loaded, since the form is not in a using
                // block here.
                search.Dispose();
                Assert.Equal(new[] { "FS-1" }, Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text).Where(t => t.StartsWith("FS-")));
            }
        }

        [Fact]
        public void HhsrsCriteriaSearchListsThePropertiesCompliantInTheChosenGroup()
        {
            // HS-1 gets R4Compliant 1 and HS-2 gets 0; only HS-1 is expected in the list.
            foreach (string[] p in new[] { new[] { "HS-1", "1" }, new[] { "HS-2", "0" } })
                server.Execute("insert into [Surveys - HHSRS] ([PropertyCode], [R4Compliant]) values (" + Property(server, p[0]) + ", " + p[1] + ")");
            using (PropertyAssets window = Shown())
            {
                Run(window, "buttonFilter_Click");
                using (Form search = Application.OpenForms.OfType<FilterSearch>().Single())
                {
                    Field<CheckBox>(search, "checkBoxClassicSearch").Checked = true;
                    // PerformClick on the radio button raises its click handler, which a plain
                    // Checked assignment would not.
                    Field<RadioButton>(search, "radioAttributeTypeHHSRS").PerformClick();
                    Field<ComboBox>(search, "HHSRStype").Text = "Criteria Compliance";
                    // The category change handler is run by hand after the text is set, so
                    // whatever it sets up for that type happens before the group is picked.
                    Run(search, "comboHHSRSCategory_SelectedIndexChanged");
                    Field<ComboBox>(search, "HHSRSgroup").SelectedItem = "Protection Against Accidents";
                    Field<ComboBox>(search, "HHSRSvalue").Text = "Compliant";
                    // Find is answered with OK for any message it shows.
                    Answering("OK", () => Field<Button>(search, "buttonFind").PerformClick());
                    Loaded(window);
                }
                Assert.Equal(new[] { "HS-1" }, Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text).Where(t => t.StartsWith("HS-")));
            }
        }

        [Fact]
        public void StaffToolsGivesAFireAssessmentWithoutSummaryItsSummary()
        {
            int code = Property(server, "FM-1");
            // A fire assessment row with only the property code, and no summary row for it.
            server.Execute("insert into [Surveys - Fire - Assessments] ([PropertyCode]) values (" + code + ")");
            using (var tools = new StaffTools())
            {
                tools.Show();
                // The first button of the staff tools is pressed and its messages answered.
                Answering("OK", () => Field<Button>(tools, "button1").PerformClick());
            }
            // Exactly one summary row must exist afterwards for that property; none or two fail.
            Assert.Equal(1, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Surveys - Fire - Summary2] where [PropertyCode] = " + code)));
        }

        [Fact]
        public void SavePackageKeepsThePackageAsACustomReport()
        {
            // IsEmpty is set in the initializer, so the form is built as an empty report form.
            using (var form = new CustomReports_ProjectManagement { IsEmpty = true })
            {
                // The name is set straight on the form's private current report, which the save
                // handler saves.
                Field<Lifespan.Business_Objects.AbstractReport>(form, "CurrentReport").ReportName = "Roof package";
                Run(form, "savePackageToolStripMenuItem_Click");
            }
            // Single fails if the name was saved more than once or not at all.
            var saved = new Lifespan.Data_Access_Objects.CustomReportDesignDao().SelectMultipleCustomReport(server).Single(d => d.ReportName == "Roof package");
            Assert.Contains("Roof package", saved.ReportDesignXml);
        }

        [Fact]
        public void NewFilterConditionIsAddedToTheCustomFilter()
        {
            ShellJobTests.PropertyList(server, new int[0]);
            using (var form = new CustomFilters())
            {
                form.Show();
                // The New menu handler opens the condition dialog, filled in the callback given to
                // Answering.
                Answering("OK", () => Run(form, "MenuItemNew_Click"), dialog =>
                {
                    Field<ComboBox>(dialog, "FilterCondition").SelectedIndex = 0;
                    // SelectedItem is given a new SurveyModuleItem, so the combo can match it only
                    // if that type compares by value.
                    Field<ComboBox>(dialog, "FilterDataSet").SelectedItem = new Lifespan.Business_Objects.DataDictionary.SurveyModuleItem(Lifespan.Business_Objects.DataDictionary.LifespanDataSets.PropertyAddress);
                    ListView fields = Field<ListView>(dialog, "FilterFieldListView");
                    // The dialog's Fields array and its list view share indexes, so the index of
                    // the town field in the array selects the same row in the list.
                    fields.Items[Array.FindIndex(Field<ListViewItem[]>(dialog, "Fields"), f => f.Text == SystemSettings.TownPrompt)].Selected = true;
                    Field<TextBox>(dialog, "FilterValueTextBox").Text = "Whitby";
                    Field<Button>(dialog, "Ok").PerformClick();
                });
                // Exactly one condition row must exist, and one of its cells must hold the typed
                // town.
                Assert.Contains("Whitby", Field<ListView>(form, "FilterList").Items.Cast<ListViewItem>().Single().SubItems.Cast<ListViewItem.ListViewSubItem>().Select(i => i.Text).Aggregate((a, b) => a + " " + b));
            }
        }

        [Fact]
        public void SmartSearchUnselectAllUnticksEveryModuleAndStopsTheSearch()
        {
            ShellJobTests.PropertyList(server, new int[0]);
            using (var search = new SmartSearch())
            {
                search.Show();
                // Search text is typed first so that an empty search box is not the only thing
                // that could leave the Search button disabled.
                Field<ComboBox>(search, "SearchString").Text = "damp";
                Field<Button>(search, "buttonUnSelect").PerformClick();
                // Two of the module boxes and the Search button's Enabled state are checked
                // together.
                Assert.Equal(new object[] { false, false, false }, new object[] { Field<CheckBox>(search, "ModulePropertyAddress").Checked, Field<CheckBox>(search, "ModuleAppliance").Checked, Field<Button>(search, "buttonSearch").Enabled });
            }
        }

        [Fact]
        public void FilterClearListsEveryPropertyAgain()
        {
            new Lifespan.Data_Access_Objects.AddressDao().CreateAddress(new Lifespan.Transfer_Objects.Address { UPRN = "FC-1", Address1 = "1 Low Road", Postcode = "ZZ8 8ZZ" }, server);
            Property(server, "FC-2");
            using (PropertyAssets window = Shown())
            {
                Run(window, "buttonFilter_Click");
                using (Form search = Application.OpenForms.OfType<FilterSearch>().Single())
                {
                    // Unlike the classic postcode test, this runs the search with the classic box
                    // unticked.
                    Field<CheckBox>(search, "checkBoxClassicSearch").Checked = false;
                    Field<RadioButton>(search, "radioLookupPostCode").Checked = true;
                    Field<ComboBox>(search, "comboSubsetTypesSelector").Text = "ZZ8 8ZZ";
                    // The first Find narrows the list to FC-1; the clear button then has to bring
                    // FC-2 back.
                    Field<Button>(search, "buttonFind").PerformClick();
                    Loaded(window);
                    // Clearing starts another list load, waited for before the form is disposed.
                    Field<Button>(search, "buttonClearFilter").PerformClick();
                    Loaded(window);
                }
                Assert.Equal(new[] { "FC-1", "FC-2" }, Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text).Where(t => t.StartsWith("FC-")).OrderBy(t => t));
            }
        }

        [Fact]
        public void ArcHouseFoldersAreKeptForTheOrganisation()
        {
            using (var form = new Lifespan.arcHouseInterface.Configuration())
            {
                form.Show();
                // The folder is saved as an organisation setting and read back by a new settings
                // object below.
                Field<TextBox>(form, "ArchousePropertyImportFolder").Text = "/data/archouse/in";
                Field<Button>(form, "Save").PerformClick();
            }
            Assert.Equal("/data/archouse/in", new SystemOrganisationSettings().ArchousePropertyImportFolder);
        }

        [Fact]
        public void TypedPostcodeSubsetListsThePostcodesStartingWithIt()
        {
            // Two postcodes that differ in their first part; only the one starting with the typed
            // text is expected.
            foreach (string[] p in new[] { new[] { "TP-1", "ZZ7 1AA" }, new[] { "TP-2", "ZZ6 1AA" } })
                new Lifespan.Data_Access_Objects.AddressDao().CreateAddress(new Lifespan.Transfer_Objects.Address { UPRN = p[0], Address1 = "1 Low Road", Postcode = p[1] }, server);
            using (PropertyAssets window = Shown())
            {
                Field<ComboBox>(window, "SubsetType").SelectedIndex = 9;
                Field<ComboBox>(window, "SubsetList").Text = "ZZ7";
                // The KeyUp handler is run by hand with Enter, as if the key were pressed in the
                // box.
                Run(window, "SubsetList_KeyUp", window, new KeyEventArgs(Keys.Enter));
                Loaded(window);
                // TP-1's postcode starts with the typed text and TP-2's does not, so only TP-1
                // stays.
                Assert.Equal(new[] { "TP-1" }, Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text).Where(t => t.StartsWith("TP-")));
            }
        }

        [Fact]
        public void SurveyDateFilterListsThePropertiesSurveyedInTheRange()
        {
            // The program runs under a British culture (start.sh): its SQL dates are dd/mm/yyyy.
            System.Globalization.CultureInfo culture = System.Threading.Thread.CurrentThread.CurrentCulture;
            // Set on the test's own thread, where the handlers below run; the saved culture is put
            // back in finally for later tests.
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("en-GB");
            try { SurveyDateFilter(); }
            finally { System.Threading.Thread.CurrentThread.CurrentCulture = culture; }
        }

        void SurveyDateFilter()
        {
            var addresses = new Lifespan.Data_Access_Objects.AddressDao();
            // SD-1's survey date falls inside the range picked below and SD-2's falls outside it.
            addresses.CreateAddress(new Lifespan.Transfer_Objects.Address { UPRN = "SD-1", Address1 = "1 Low Road", SurveyDate = new DateTime(2031, 5, 6) }, server);
            addresses.CreateAddress(new Lifespan.Transfer_Objects.Address { UPRN = "SD-2", Address1 = "2 Low Road", SurveyDate = new DateTime(2031, 8, 6) }, server);
            using (PropertyAssets window = Shown())
            {
                Run(window, "buttonFilter_Click");
                using (Form search = Application.OpenForms.OfType<FilterSearch>().Single())
                {
                    Field<CheckBox>(search, "checkBoxClassicSearch").Checked = true;
                    // Clicking the survey-date option opens a range dialog, which is answered
                    // here.
                    Answering("OK", () => Field<RadioButton>(search, "radioLookupSurveyDate").PerformClick(), dialog =>
                    {
                        Field<DateTimePicker>(dialog, "pickerFrom").Value = new DateTime(2031, 5, 1);
                        Field<DateTimePicker>(dialog, "pickerTo").Value = new DateTime(2031, 5, 31);
                        Field<Button>(dialog, "buttonOK").PerformClick();
                    });
                    // Find runs with the range set in that dialog.
                    Field<Button>(search, "buttonFind").PerformClick();
                    Loaded(window);
                }
                // Only the property surveyed inside the range may be left.
                Assert.Equal(new[] { "SD-1" }, Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text).Where(t => t.StartsWith("SD-")));
            }
        }

        [Fact]
        public void DeletedFilterConditionLeavesTheCustomFilter()
        {
            ShellJobTests.PropertyList(server, new int[0]);
            // One condition in the static list, so the form opens with a single row to delete.
            Utilities.PropertyFilter.CustomFilters.Add(UprnFilter("DC-1"));
            using (var form = new CustomFilters())
            {
                form.Show();
                ListView conditions = Field<ListView>(form, "FilterList");
                // The delete handler works on the selected row, so the row is selected first.
                conditions.Items[0].Selected = true;
                Run(form, "MenuItemDelete_Click");
                // The form's list must be empty after the delete.
                Assert.Empty(conditions.Items);
            }
        }

        [Fact]
        public void StaffToolsPreserveUpdatedFlagsTakesTheChosenDates()
        {
            using (var tools = new StaffTools())
            {
                tools.Show();
                // Ticking the box opens a range dialog, answered with the two picker values.
                Answering("OK", () => Field<CheckBox>(tools, "PreserveUpdatedFlags").Checked = true, dialog =>
                {
                    Field<DateTimePicker>(dialog, "pickerFrom").Value = new DateTime(2030, 1, 2);
                    Field<DateTimePicker>(dialog, "pickerTo").Value = new DateTime(2030, 3, 4);
                    Field<Button>(dialog, "buttonOK").PerformClick();
                });
                // The expected text puts the day first, the form these boxes show under the
                // current culture; the test does not set the culture itself.
                Assert.Equal(new[] { "02/01/2030", "04/03/2030" }, new[] { Field<TextBox>(tools, "Start").Text, Field<TextBox>(tools, "End").Text });
            }
        }

        /// <summary>A property in the first row of each location list (made when missing), as a surveyed property has them.</summary>
        int Located(string uprn)
        {
            var addresses = new Lifespan.Data_Access_Objects.AddressDao();
            // Only the first eight values of the list enum are used; eight codes are set on the
            // address below, the same count as lists taken here.
            foreach (Utilities.LocationDescription location in Enum.GetValues(typeof(Utilities.LocationDescription)).Cast<Utilities.LocationDescription>().Take(8))
                if (addresses.SelectMultipleLocationCategory(location, server).Count == 0)
                    addresses.CreateLocationCategory(location, new Lifespan.Transfer_Objects.LocationCategory { Name = location + " one" }, server);
            // Each list code is 1, which the summary above takes as the first row of each list.
            addresses.CreateAddress(new Lifespan.Transfer_Objects.Address { UPRN = uprn, Address1 = uprn + " Mill Lane", DistrictCode = 1, EstateCode = 1, BlockCode = 1, ArchetypeCode = 1,
                Analysis1Code = 1, Analysis2Code = 1, Analysis3Code = 1, Analysis4Code = 1 }, server);
            return addresses.GetPropertyCode(uprn, server);
        }

        /// <summary>
        /// The Lifesurvey transfer service stand-in on a free loopback port with company user boss and surveyor sam,
        /// the program's setting pointed at it; returns its data folder.
        /// </summary>
        static string TransferService(out Lifespan.LifesurveyTransferService.TransferService service)
        {
            var free = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            free.Start();
            int port = ((System.Net.IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            // A fresh data folder per call, so runs do not share service files.
            string data = Path.Combine(Path.GetTempPath(), "svc" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(data, "Lifesurvey"));
            Directory.CreateDirectory(Path.Combine(data, "local"));
            File.WriteAllText(Path.Combine(data, "Lifesurvey", "users.txt"), "company\tAcme\tboss\tpw\ndea\tAcme\tsam\tspw\n");
            new System.Threading.Thread(() => services::LifespanServices.Program.Main(new[] { port.ToString(), data, "" })) { IsBackground = true }.Start();
            Lifespan.Properties.Settings.Default["Lifespan_LifesurveyTransferService_TransferService"] = "http://localhost:" + port + "/LifesurveyTransferService";
            var proxy = new Lifespan.LifesurveyTransferService.TransferService();
            // Retries authentication until the service answers; a WebException means it is not
            // listening yet, and a false answer also keeps waiting.
            WaitFor(() => { try { return proxy.AuthenticateCompanyUser("boss", "pw"); } catch (System.Net.WebException) { return false; } });
            service = proxy;
            return data;
        }

        /// <summary>Fills in a send or receive window for company user boss and presses Start; waits for the transfer to finish.</summary>
        static void Transfer(FormSendSurveys form, string local, Func<bool> done)
        {
            form.Show();
            Field<TextBox>(form, "textLocal").Text = local;
            Field<TextBox>(form, "textUser").Text = "boss";
            Field<TextBox>(form, "textPassword").Text = "pw";
            Field<TextBox>(form, "textDevice").Text = "sam";
            // The chained assignment ticks both boxes.
            Field<CheckBox>(form, "checkFirst").Checked = Field<CheckBox>(form, "checkSecond").Checked = true;
            Answering("OK", () =>
            {
                // The click and the wait both run inside Answering, so messages shown while the
                // transfer runs are answered too.
                Field<Button>(form, "buttonStart").PerformClick();
                // The transfer is done when the caller's check holds and Start is enabled again.
                WaitFor(() => done() && Field<Button>(form, "buttonStart").Enabled);
            }, transfer => { });
        }

        [Fact]
        public void SendViaServiceUploadsTheSurveysToTheSurveyor()
        {
            Lifespan.LifesurveyTransferService.TransferService service;
            string data = TransferService(out service);
            // WS-1 is the only selected property for the user, so its surveys are what is sent.
            new Lifespan.Data_Access_Objects.SelectedPropertiesDao().UpdateSelected(true, Property(server, "WS-1"), server);
            using (var form = new FormSendSurveysViaService())
                Transfer(form, Path.Combine(data, "local"), () => service.SurveyorRequestAllOutstandingUploads("sam", "spw").Length == 2);
            // The two uploads, sorted by name, must be the two survey database files.
            Assert.Equal(new[] { "lsEPC.sdf", "surveys.sdf" }, service.SurveyorRequestAllOutstandingUploads("sam", "spw").OrderBy(f => f));
        }

        [Fact]
        public void ReceiveViaServiceImportsTheSurveysTheSurveyorSent()
        {
            Lifespan.LifesurveyTransferService.TransferService service;
            string data = TransferService(out service), sent = Path.Combine(data, "Lifesurvey", "ToCompany", "Acme");
            var addresses = new Lifespan.Data_Access_Objects.AddressDao();
            int code = Located("WR-1");
            new Lifespan.Data_Access_Objects.SelectedPropertiesDao().UpdateSelected(true, code, server);
            // Flags the ticked property for resurvey, so the export below includes it.
            FormSendSurveys.FlagTickedProperties(CheckMode.Resurvey, server);
            // The export writes its files straight into the sent folder, as a surveyor's device
            // would leave them.
            var provider = new Lifespan.Data_Access_Objects.LifesurveyDataProvider { LocalPath = sent, FinishSilently = true, ExportOutOfLifespan = true };
            provider.FinishedEvent += silent => { };
            Directory.CreateDirectory(sent);
            // Builds the survey database files in the sent folder from the program's data.
            provider.ExportSQLToSDF();
            using (var surveys = new SQLCeServer("Data Source=" + Path.Combine(sent, "surveys.sdf")))
                surveys.Execute("update [lsSurveysAddresses] set [Address1] = '1 Mill Lane (rear)', [Updated] = 1 where [UPRN] = 'WR-1'");
            using (var form = new FormReceiveSurveysViaService())
                Transfer(form, Path.Combine(data, "local"), () => service.LifespanRequestAllOutstandingUploads("boss", "pw").Length == 0);
            // The property's saved address must now hold the changed first line.
            Assert.Equal("1 Mill Lane (rear)", addresses.SelectAddress("WR-1", server).Address1);
        }

        [Fact]
        public void FilterManagerLoadsTheChosenSavedFilterIntoTheList()
        {
            Property(server, "FM-A");
            Property(server, "FM-B");
            // A saved design for the logged-on user, holding one condition on FM-B.
            var design = new Lifespan.Transfer_Objects.CustomFilterDesign { Name = "Only FM-B", UserName = "admin" };
            var container = new Lifespan.Transfer_Objects.CustomFilterContainer();
            container.CustomFilters.Add(UprnFilter("FM-B"));
            // The container is serialised to the XML the manager later loads.
            design.FilterDesignXml = design.SerialiseCustomFilterContainer(container);
            new Lifespan.Data_Access_Objects.CustomFilterDesignDao().CreateCustomFilterDesign(design, server);
            using (PropertyAssets window = Shown())
            {
                Answering("OK", () => Run(window, "openFilterManagerToolStripMenuItem_Click"), manager =>
                {
                    // Single throws unless exactly one saved filter in the manager's list has this
                    // name.
                    Field<ListView>(manager, "listFilters").Items.Cast<ListViewItem>().Single(i => i.Text == "Only FM-B").Selected = true;
                    Field<Button>(manager, "buttonLoad").PerformClick();
                });
                Loaded(window);
                Assert.Equal(new[] { "FM-B" }, Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text).Where(t => t.StartsWith("FM-")));
            }
        }

        [Fact]
        public void EditedFilterConditionTakesTheNewValue()
        {
            ShellJobTests.PropertyList(server, new int[0]);
            var town = new Lifespan.Business_Objects.DataDictionary.SurveyModuleItem(Lifespan.Business_Objects.DataDictionary.LifespanDataSets.PropertyAddress);
            // A free-text condition on the town field, the same kind the condition dialog makes,
            // so the edit dialog opens with its value.
            Utilities.PropertyFilter.CustomFilters.Add(new Lifespan.Business_Objects.ConventionalFilter(Lifespan.Business_Objects.DataDictionary.And, town, town.GetFieldItem("Town"), Lifespan.Business_Objects.DataDictionary.EqualTo, new Lifespan.Business_Objects.DataDictionary.FieldValue("Whitby", "Whitby")) { IsFreeTextValue = true });
            using (var form = new CustomFilters())
            {
                form.Show();
                ListView conditions = Field<ListView>(form, "FilterList");
                conditions.Items[0].Selected = true;
                // Answering's messages are kept to show in the assertion's failure text.
                var messages = Answering("OK", () => Run(form, "MenuItemEdit_Click"), dialog =>
                {
                    Field<TextBox>(dialog, "FilterValueTextBox").Text = "Selby";
                    Field<Button>(dialog, "Ok").PerformClick();
                    // The dialog is closed after OK so the handler returns even if it stays open.
                    dialog.Close();
                });
                string shown = string.Join(" ", conditions.Items[0].SubItems.Cast<ListViewItem.ListViewSubItem>().Select(i => i.Text));
                // The row must show the new town and no longer the old one.
                Assert.True(shown.Contains("Selby") && !shown.Contains("Whitby"), shown + string.Join("; ", messages));
            }
        }

        [Fact]
        public void EditHomeFinderTemplateOpensTheTemplateBesideTheProgram()
        {
            // Process.Start with a ProcessStartInfo is patched, so the document is not opened; the
            // first argument caught is that ProcessStartInfo, whose FileName is compared.
            using (PropertyAssets window = MainWindow())
                Assert.Equal(Path.Combine(Utilities.GetApplicationDirectory(), "Home Finder Template.doc"), ((System.Diagnostics.ProcessStartInfo)Asked(typeof(System.Diagnostics.Process).GetMethod("Start",
                    new[] { typeof(System.Diagnostics.ProcessStartInfo) }), () => Answering("OK", () => Run(window, "editHomeFinderTemplateToolStripMenuItem_Click")))[0]).FileName);
        }

        [Fact]
        public void ImportCompletedWorksCompletesTheVisitDoneInProjectManagement()
        {
            int code = Property(server, "PI-1");
            // A visit row with header 0, not yet completed; @@IDENTITY returns its new code.
            int visit = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Cyclical Data] ([MaintenanceHeaderCode], [PropertyCode], [Cost], [ScheduledDate], [IsCompleted], [ContractorID]) values (0, " + code + ", 50, '2030-01-10', 0, 0); select @@IDENTITY"));
            string url;
            var stand = ProjectManagement(out url);
            try
            {
                // The work as project management keeps it once the contractor has done it.
                var done = new HttpWrapperRequest(HttpMethod.POST);
                // The reference is the same form the package tests expect the program to send for
                // a visit, so the import can find the visit by it.
                done.AddBody(new Lifespan.Transfer_Objects.ProgrammeCollection { new Lifespan.Transfer_Objects.Programme { UPRN = "PI-1", Work = "Gutters", ExternalReference = "CM0^" + visit,
                    StartDate = new DateTime(2030, 1, 10), InstallationDate = new DateTime(2030, 1, 20), ActualCost = 65 } });
                done.SetCredentials("pm", "pw");
                // Posts the completed work to project 3, as the contractor's side would.
                new HttpWrapper().Send(done, url + "/Programme/3");
                using (var form = new CustomReports_ProjectManagement { IsEmpty = true })
                {
                    form.Show();
                    PickProject(form);
                    Answering("OK", () => Run(form, "importCompletedToolStripMenuItem_Click"), import =>
                    {
                        // Ticks every work listed so the posted one is imported.
                        foreach (ListViewItem work in Field<ListView>(import, "listWorks").Items) work.Checked = true;
                        Field<Button>(import, "buttonImport").PerformClick();
                        import.Close();
                    });
                }
            }
            finally { stand.Kill(); }
            var completed = new Lifespan.Data_Access_Objects.CyclicalDataDao().SelectCyclicalData(visit, server);
            // The visit must be completed, take the installation date as its completed date and
            // the actual cost of 65 instead of the scheduled 50.
            Assert.Equal(new object[] { true, new DateTime(2030, 1, 20), 65.0 }, new object[] { completed.IsCompleted, completed.CompletedDate, completed.Cost });
        }

        /// <summary>
        /// The project-management service stand-in on a free loopback port with user pm (project 3, "Roofs 2027"),
        /// the program's settings pointed at it.
        /// </summary>
        static System.Diagnostics.Process ProjectManagement(out string url)
        {
            var free = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            free.Start();
            int port = ((System.Net.IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            string data = Path.Combine(Path.GetTempPath(), "pm-" + Guid.NewGuid().ToString("N"));
            url = "http://localhost:" + port + "/ProjectManagement";
            Directory.CreateDirectory(data);
            // One user whose UserID of 7 also names the projects file written next.
            File.WriteAllText(Path.Combine(data, "users.xml"), "<Users><User><Name>pm</Name><Password>pw</Password><UserID>7</UserID></User></Users>");
            File.WriteAllText(Path.Combine(data, "projects-7.xml"), "<ProjectCollection><Project><ProjectID>3</ProjectID><Name>Roofs 2027</Name></Project></ProjectCollection>");
            var dir = new DirectoryInfo(Path.GetDirectoryName(typeof(StandInServer).Assembly.Location));
            while (!Directory.Exists(Path.Combine(dir.FullName, "stubs"))) dir = dir.Parent;
            var stand = System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo("mono", "\"" + Path.Combine(dir.FullName, "stubs/ProjectManagementService/bin/Debug/net48/ProjectManagementService.exe") + "\" " + port + " \"" + data + "\"") { UseShellExecute = false, RedirectStandardOutput = true });
            WaitFor(() => { try { new System.Net.Sockets.TcpClient("127.0.0.1", port).Close(); return true; } catch (System.Net.Sockets.SocketException) { return false; } });
            Lifespan.Properties.Settings.Default["Lifespan_ProjectManagement_Service"] = url;
            SystemSettings.ProjectManagementUserName = "pm";
            SystemSettings.ProjectManagementPassword = "pw";
            return stand;
        }

        /// <summary>Waits for the project list of a shown project-management window and picks the project.</summary>
        static void PickProject(CustomReports_ProjectManagement form)
        {
            ComboBox projects = Field<ComboBox>(form, "ProjectList");
            // The list fills and is enabled only after the service answers, so both are awaited
            // before picking.
            WaitFor(() => projects.Items.Count > 0 && projects.Enabled);
            // Throws if the wait timed out with no projects listed.
            projects.SelectedIndex = 0;
        }

        /// <summary>
        /// A cyclical project-management package over one property with a visit due in the year (the rates item made);
        /// returns the report as the wizard leaves it, with its visit's code.
        /// </summary>
        Lifespan.Business_Objects.ProjectManagementPackageReport Package(string uprn, int year, out int visit)
        {
            // Located gives the property the list codes a package needs.
            int code = Located(uprn);
            // The rates type, group and item are chained, each row pointing at the one made before
            // it; the type's name carries the UPRN so tests can pick it by text.
            int type = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Types] ([Type], [MenuOrder]) values ('Servicing " + uprn + "', 9); select @@IDENTITY"));
            int group = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Groups] ([Group], [RatesTypeCode]) values ('Rainwater', " + type + "); select @@IDENTITY"));
            int item = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Items] ([Item], [RatesGroupCode]) values ('Gutters', " + group + "); select @@IDENTITY"));
            // The header links the property to the new rates item.
            int header = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Header] ([PropertyCode], [RatesItemCode], [MaintenanceGroupCode]) values (" + code + ", " + item + ", 0); select @@IDENTITY"));
            // A visit due in the given year with a cost of 80, which the package tests expect as
            // the programme cost.
            visit = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Cyclical Data] ([MaintenanceHeaderCode], [PropertyCode], [Cost], [ScheduledDate], [IsCompleted], [ContractorID]) values (" + header + ", " + code + ", 80, '" + year + "-03-10', 0, 0); select @@IDENTITY"));
            // A cyclical report over that one year and that one UPRN.
            var report = new Lifespan.Business_Objects.ProjectManagementPackageReport { IsCyclical = true, StartYear = year, EndYear = year, SelectedUPRNs = new System.Collections.Generic.List<string> { uprn } };
            // Default groupings first, so a test can add one more on top of them.
            report.ReportGroupings = report.GetDefaultCustomGroupings();
            // The UPRN filter keeps other properties in the shipped database out of the report.
            report.ReportFilters.Add(UprnFilter(uprn));
            return report;
        }

        // A package grouped also by postcode, one of the address fields its programmes carry, still builds them.
        [Fact]
        public void PackageGroupedByPostcodeBuildsItsProgrammes()
        {
            int visit;
            var report = Package("PG-1", 2034, out visit);
            var address = new Lifespan.Business_Objects.DataDictionary.SurveyModuleItem(Lifespan.Business_Objects.DataDictionary.LifespanDataSets.PropertyAddress);
            report.ReportGroupings.Add(new Lifespan.Business_Objects.ConventionalGrouping(address, address.GetFieldItem("Postcode")));
            // The query runs before programmes are taken from its results.
            report.RunReportQuery();
            var works = report.GetProgrammes(new System.Collections.Generic.List<string> { "PG-1" });
            // The first programme must carry the UPRN, the reference built from the visit's code
            // and the visit's cost of 80.
            Assert.Equal(new object[] { "PG-1", "CM0^" + visit, 80.0 }, new object[] { works[0].UPRN, works[0].ExternalReference, works[0].Cost });
        }

        [Fact]
        public void SendPackagePostsTheTickedPropertysWorksToTheProject()
        {
            int visit;
            var report = Package("PS-1", 2031, out visit);
            string url;
            var stand = ProjectManagement(out url);
            try
            {
                using (var form = new CustomReports_ProjectManagement())
                {
                    // LoadFormData hands the form the report before it is shown, so showing it
                    // runs that report.
                    form.LoadFormData(report, new Lifespan.Transfer_Objects.CustomReportDesign());
                    form.Show();
                    PickProject(form);
                    // Waits for the report rows and for the project list to be enabled again.
                    WaitFor(() => report.ReportTable.Rows.Count > 1 && Field<ComboBox>(form, "ProjectList").Enabled);
                    // The send is confirmed with Yes.
                    Answering("Yes", () => Run(form, "sendToolStripMenuItem_Click"));
                }
                var sent = new HttpWrapperRequest(HttpMethod.GET);
                sent.SetCredentials("pm", "pw");
                var works = new HttpWrapper { UseNamespaces = true }.Send<Lifespan.Transfer_Objects.ProgrammeCollection>(sent, url + "/Programme/3").Result;
                Assert.Equal(new object[] { "PS-1", "CM0^" + visit, 80.0 }, new object[] { works[0].UPRN, works[0].ExternalReference, works[0].Cost });
            }
            finally { stand.Kill(); }
        }

        [Fact]
        public void ReportManagerReopensASavedPackage()
        {
            int visit;
            var report = Package("RM-1", 2032, out visit);
            report.ReportName = "Saved package";
            // The design is stored with its type and serialised XML, as a save would leave it.
            new Lifespan.Data_Access_Objects.CustomReportDesignDao().CreateCustomReport(new Lifespan.Transfer_Objects.CustomReportDesign { ReportName = "Saved package", ReportType = report.ReportType, ReportDesignXml = report.SerialiseCustomReport(report) }, server);
            using (var form = new CustomReports_ProjectManagement { IsEmpty = true })
            {
                form.Show();
                Answering("OK", () => Run(form, "reportManagerToolStripMenuItem_Click"), manager =>
                {
                    // Single throws unless exactly one saved report has this name.
                    Field<ListView>(manager, "listReports").Items.Cast<ListViewItem>().Single(i => i.Text == "Saved package").Selected = true;
                    Field<Button>(manager, "buttonOpen").PerformClick();
                });
                Func<System.Data.DataTable> shown = () => Field<Lifespan.Business_Objects.AbstractReport>(form, "CurrentReport").ReportTable;
                // Waits for rows; row 1, column 1 holds the UPRN checked below.
                WaitFor(() => shown().Rows.Count > 1);
                Assert.Equal("RM-1", shown().Rows[1][1]);
            }
        }

        [Fact]
        public void ReportWizardRunsThePackageItDesigns()
        {
            int visit;
            var report = Package("RW-1", 2033, out visit);
            using (var form = new CustomReports_ProjectManagement { IsEmpty = true })
            {
                form.LoadFormData(report, new Lifespan.Transfer_Objects.CustomReportDesign());
                form.Show();
                Answering("OK", () => Run(form, "reportWizardToolStripMenuItem_Click"), wizard =>
                {
                    Field<TextBox>(wizard, "textReportName").Text = "Gutters 2033";
                    CheckedListBox components = Field<CheckedListBox>(wizard, "listComponents");
                    // Ticks the component whose text starts with the rates type made by Package
                    // for this UPRN; FindIndex gives -1 when missing, and ticking -1 throws.
                    components.SetItemChecked(components.Items.Cast<ListItem>().ToList().FindIndex(i => i.Text.StartsWith("Servicing RW-1")), true);
                    Field<Button>(wizard, "buttonOK").PerformClick();
                });
                Func<Lifespan.Business_Objects.AbstractReport> shown = () => Field<Lifespan.Business_Objects.AbstractReport>(form, "CurrentReport");
                // Waits for the report the wizard produced to fill.
                WaitFor(() => shown().ReportTable.Rows.Count > 1);
                // The report must take the wizard's name and list this test's property.
                Assert.Equal(new object[] { "Gutters 2033", "RW-1" }, new object[] { shown().ReportName, shown().ReportTable.Rows[1][1] });
            }
        }

        // A click on the tick column's header leaves the package's rows as they are.
        [Fact]
        public void PackageHeaderClickOnTheTickColumnLeavesTheRowsAsTheyAre()
        {
            int visit;
            var report = Package("HC-1", 2034, out visit);
            using (var form = new CustomReports_ProjectManagement())
            {
                form.LoadFormData(report, new Lifespan.Transfer_Objects.CustomReportDesign());
                form.Show();
                // Waits for the rows so the snapshot below is taken after they fill.
                WaitFor(() => report.ReportTable.Rows.Count > 1);
                // Snapshot of column 0 across all rows, joined with bars.
                string before = string.Join("|", report.ReportTable.Rows.Cast<System.Data.DataRow>().Select(r => r[0]));
                // Column 0 and row -1 is the header cell of the first column.
                Run(form, "ReportGridView_CellContentClick", Field<DataGridView>(form, "ReportGridView"), new DataGridViewCellEventArgs(0, -1));
                Assert.Equal(before, string.Join("|", report.ReportTable.Rows.Cast<System.Data.DataRow>().Select(r => r[0])));
            }
        }

        [Fact]
        public void PackageNamesThePropertyWithWorksItsEstateJoinLeavesOut()
        {
            int visit;
            var report = Package("PL-1", 2034, out visit);
            // The UPRN filter is dropped so other properties can enter the report.
            report.ReportFilters.Clear();
            // A second property left without the codes Located sets.
            var code = new System.Data.SqlClient.SqlParameter("@code", Property(server, "PL-2"));  // no district, estate or block
            // Gives PL-2 a header with the same rates item as the first visit's header.
            server.Execute("insert into [Surveys - Maintenance - Header] ([PropertyCode], [RatesItemCode], [MaintenanceGroupCode]) select @code, [RatesItemCode], 0 from [Surveys - Maintenance - Header] " +
                "where [MaintenanceHeaderCode] = (select [MaintenanceHeaderCode] from [Surveys - Maintenance - Cyclical Data] where [CyclicalDataCode] = @visit)", code, new System.Data.SqlClient.SqlParameter("@visit", visit));
            // The new visit takes the highest header code, which is the header just made for PL-2.
            // A fresh parameter carries the same code, since one SqlParameter cannot belong to two
            // commands' parameter collections.
            server.Execute("insert into [Surveys - Maintenance - Cyclical Data] ([MaintenanceHeaderCode], [PropertyCode], [Cost], [ScheduledDate], [IsCompleted], [ContractorID]) " +
                "select max([MaintenanceHeaderCode]), @code, 80, '2034-03-10', 0, 0 from [Surveys - Maintenance - Header]", new System.Data.SqlClient.SqlParameter("@code", code.Value));
            using (var form = new CustomReports_ProjectManagement())
            {
                form.LoadFormData(report, new Lifespan.Transfer_Objects.CustomReportDesign());
                // Showing the form runs the report; of the messages answered, exactly one may
                // contain the words left out.
                string warning = Answering("OK", () => { form.Show(); WaitFor(() => Field<DataGridView>(form, "ReportGridView").RowCount > 1); }).Single(m => m.Contains("left out"));
                // The warning must end with a blank line and then the UPRN of the property left
                // out.
                Assert.EndsWith(Environment.NewLine + Environment.NewLine + "PL-2", warning);
            }
        }

        [Fact]
        public void PastedUprnsAreTickedForTheUser()
        {
            int[] codes = { Property(server, "PU-1"), Property(server, "PU-2"), Property(server, "PU-3") };
            using (PropertyAssets window = Shown())
            {
                Answering("OK", () => Run(window, "PasteUprnsToolStripMenuItem_Click"), paste =>
                {
                    // Two UPRNs separated by CRLF; PU-2 is left out.
                    Field<TextBox>(paste, "uprns").Text = "PU-1\r\nPU-3";
                    Field<Button>(paste, "buttonOk").PerformClick();
                });
                // Pasting may start a list load, awaited before the window is disposed.
                Loaded(window);
            }
            // Only the first and third codes may be selected for the user, read back in code
            // order.
            Assert.Equal(new[] { codes[0], codes[2] }, server.GetDataTable("select [PropertyCode] from [Property Details - Selected Properties - List] where [UserName] = 'admin' and [PropertyCode] in (" + string.Join(",", codes) + ") order by [PropertyCode]").Rows.Cast<System.Data.DataRow>().Select(r => ConvertAdapter.ToInt32(r[0])));
        }
    }
}
