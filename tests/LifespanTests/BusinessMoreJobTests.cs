/*
 * Drives business jobs of the Lifespan Windows Forms program against one shared database, mostly
 * through the private event handlers a user's click would reach. Helpers seed rows by plain SQL
 * and DAO calls (Works, Located) and invoke handlers by reflection (Click). They pump the message
 * loop while polling (Wait) and fill in modal file dialogs from a timer (ChoosingFile).
 * Cost-modelling tests set the window's CurrentModel and then run a refresh, import, command, undo
 * or drill-down. RunModels waits until the enhanced grid gets a column, after which each test
 * reads a "year:Total" cell. Export tests tick one property, run the Generic Interface for a
 * numbered file type and check the start of that property's line.
 */
using System;
using System.Collections.Generic;
using System.Data;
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
using static LifespanTests.ShellJobTests;

namespace LifespanTests
{
    /// <summary>
    /// More business jobs (cost-model drill-down and design import, the property ranking, the project-management
    /// check at start), each run through the handler that reaches it, against the stand-in with the shipped schema.
    /// </summary>
    public class BusinessMoreJobTests : IClassFixture<ShippedDatabase>
    {
        /// <summary>
        /// Set by the constructor for every test. The database fixture is shared by the whole
        /// class, so rows one test inserts stay visible to the others; that is why tests look rows
        /// up by UPRN or filter by prefix instead of counting.
        /// </summary>
        readonly SQLServer server;

        /// <summary>
        /// xUnit builds a new instance for each test, so LogOn runs once per test against the same
        /// fixture.
        /// </summary>
        public BusinessMoreJobTests(ShippedDatabase database) { server = LogOn(database); }

        /// <summary>A property with open replacement works in a district, "year, cost" each; returns its code.</summary>
        internal int Works(string uprn, string district, params string[] works)
        {
            // Creates the district if needed, then the address and its code, then a fresh chain of
            // rates and maintenance rows that every works line below points to.
            var addresses = new AddressDao();
            // The district is looked up by name first, and a result of 0 is taken to mean it does
            // not exist yet.
            int code = ConvertAdapter.ToInt32(server.ExecuteScalar("select [DistrictCode] from [Surveys - Districts] where [DistrictName] = @name", new System.Data.SqlClient.SqlParameter("@name", district)));
            if (code == 0)
            {
                // Creating and then re-reading by name means later calls with the same district,
                // such as the three "Ranked" properties, reuse one district code.
                addresses.CreateLocationCategory(Utilities.LocationDescription.District, new LocationCategory { Name = district }, server);
                code = ConvertAdapter.ToInt32(server.ExecuteScalar("select [DistrictCode] from [Surveys - Districts] where [DistrictName] = @name", new System.Data.SqlClient.SqlParameter("@name", district)));
            }
            addresses.CreateAddress(new Address { UPRN = uprn, Address1 = uprn + " Mill Lane", DistrictCode = code }, server);
            // The property code is read back by UPRN because CreateAddress does not hand it back
            // here.
            int property = addresses.GetPropertyCode(uprn, server);
            // Each call inserts its own group, item, material header, maintenance header,
            // condition and rate, even when the names repeat. Each insert ends in select
            // @@IDENTITY so the new key can feed the next row.
            int group = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Groups] ([Group]) values ('Roofs'); select @@IDENTITY"));
            int component = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Items] ([Item], [RatesGroupCode]) values ('Pitched roof', " + group + "); select @@IDENTITY"));
            int material = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Header] ([Material], [RatesItemCode]) values ('Slate', " + component + "); select @@IDENTITY"));
            // Ties the property to the slate material header; the works rows below hang off this
            // header.
            int header = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Header] ([PropertyCode], [RatesHeaderCode]) values (" + property + ", " + material + "); select @@IDENTITY"));
            int condition = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Condition Codes] ([Condition]) values ('CM'); select @@IDENTITY"));
            // The rate row carries cost 10 and life 25; the works rows below store their own Cost,
            // which is what the model totals read.
            int rate = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Data] ([RatesHeaderCode], [Cost], [Life], [ActionType]) values (" + material + ", 10, 25, 'Replace'); select @@IDENTITY"));
            // Each works string is spliced in as the last two values, ActionYear and Cost. For
            // example, "2061, 80" gives an open (Completed 0) replace of quantity 1 in 2061
            // costing 80, with no scaffold cost.
            foreach (string item in works)
                server.Execute("insert into [Surveys - Maintenance - Data] ([MaintenanceHeaderCode], [PropertyCode], [RatesHeaderCode], [ConditionCode], [RatesDataCode], [Completed], [Quantity], [ActionType], [ScaffoldCost], [ActionYear], [Cost]) values (" +
                    header + ", " + property + ", " + material + ", " + condition + ", " + rate + ", 0, 1, 'Replace', 0, " + item + ")");
            return property;
        }

        /// <summary>
        /// Finds a non-public instance method by name and calls it as an event handler with
        /// EventArgs.Empty, passing the form as sender unless one is given. A misspelt name makes
        /// GetMethod return null, so the call throws.
        /// </summary>
        internal static void Click(object form, string handler, object sender = null)
        {
            form.GetType().GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { sender ?? form, EventArgs.Empty });
        }

        /// <summary>
        /// Polls up to 400 times with a 50 ms sleep, about 20 seconds. It returns quietly on
        /// timeout, so the assertion that follows is what reports a hang. DoEvents lets marshalled
        /// callbacks and timer ticks run on this thread while it waits.
        /// </summary>
        internal static void Wait(Func<bool> done)
        {
            for (int wait = 0; !done() && wait < 400; wait++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
        }

        /// <summary>Runs a job of the cost-modelling window and waits for its standard and then enhanced runs (the enhanced grid gets its columns last).</summary>
        internal static void RunModels(CostModelling form, Action job)
        {
            // Captured flag that the ColumnAdded handler flips; it stays false until the enhanced
            // grid gains a column.
            bool loaded = false;
            // Subscribed before the job runs, so a column added synchronously inside the job is
            // still caught. The handler is never removed.
            Field<DataGridView>(form, "EnhancedGridView").ColumnAdded += (s, e) => loaded = true;
            job();
            Wait(() => loaded);
        }

        /// <summary>Runs a job that opens a file dialog, typing the path into the dialog and pressing its Open or Save.</summary>
        static void ChoosingFile(string path, Action job)
        {
            // A Windows Forms timer ticks on the UI thread, and a modal dialog runs its own
            // message loop. Its ticks therefore still fire while job is blocked inside the dialog.
            using (var timer = new Timer { Interval = 100 })
            {
                // HashSet.Add returns false for a dialog already seen, so each dialog is filled
                // and confirmed only once even if it stays open across ticks.
                var handled = new HashSet<Form>();
                timer.Tick += (s, e) =>
                {
                    // ToList takes a snapshot, because pressing the button changes
                    // Application.OpenForms while it is being looped over.
                    foreach (Form dialog in Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.Visible && handled.Add(f)).ToList())
                    {
                        var all = new List<Control>();
                        // Breadth-first walk over every nested control, since the file-name box
                        // and buttons sit inside child containers of the dialog.
                        for (var next = new Queue<Control>(dialog.Controls.Cast<Control>()); next.Count > 0;)
                        {
                            Control control = next.Dequeue();
                            all.Add(control);
                            foreach (Control child in control.Controls) next.Enqueue(child);
                        }
                        // The editable combo box, the one not in DropDownList style, is taken as
                        // the file-name field. First throws if there is none.
                        all.OfType<ComboBox>().First(c => c.DropDownStyle != ComboBoxStyle.DropDownList).Text = path;
                        // Ampersands are stripped so mnemonic captions such as "&Open" still
                        // match.
                        Button press = all.OfType<Button>().First(b => b.Text.Replace("&", "") == "Open" || b.Text.Replace("&", "") == "Save");
                        // BeginInvoke defers the click until this tick handler returns, so the
                        // dialog closes from its own message loop rather than from inside the
                        // tick.
                        dialog.BeginInvoke((Action)press.PerformClick);
                    }
                };
                // Started before job, because job does not return until the dialog has been
                // answered.
                timer.Start();
                job();
            }
        }

        [Fact]
        public void ImportedDesignFileBringsBackTheExportedModelAndRunsIt()
        {
            // One open works of 80 in 2061 for the only property handed to PropertyList.
            PropertyList(server, new[] { Works("DF-1", "North", "2061, 80") });
            // The "N" format gives 32 hex digits with no dashes, so each run writes its own design
            // file.
            string path = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "design-" + Guid.NewGuid().ToString("N") + ".xml");
            // The first window only names the model and exports it; it is disposed before the
            // second window opens.
            using (var form = new CostModelling())
            {
                form.Show();
                var model = Field<CostModel>(form, "CurrentModel");
                model.ModelName = "Exported design";
                model.StartYear = 2061;
                model.EndYear = 2061;
                ChoosingFile(path, () => Click(form, "MenuItemExportDesignFile_Click"));
            }
            // A fresh window starts from its own CurrentModel, so the name can only come from the
            // imported file.
            using (var form = new CostModelling())
            {
                form.Show();
                // Wrapped in RunModels because the import must also run the model before the
                // tables can be read.
                RunModels(form, () => ChoosingFile(path, () => Click(form, "MenuItemImportDesignFile_Click")));
                var model = Field<CostModel>(form, "CurrentModel");
                Assert.Equal("Exported design", model.ModelName);
                // With one works line of 80 in 2061 selected, the last row's 2061 total must be
                // 80.
                Assert.Equal(80.0, ConvertAdapter.ToDouble(model.StandardTable.Rows[model.StandardTable.Rows.Count - 1]["2061:Total"]));
            }
        }

        /// <summary>Shows the window and runs its standard model for one year, grouped by district.</summary>
        internal static void RunByDistrict(CostModelling form, int year)
        {
            // The one-year range keeps the standard table to one "year:Total" column, such as
            // "2062:Total".
            form.Show();
            var model = Field<CostModel>(form, "CurrentModel");
            model.StartYear = year;
            model.EndYear = year;
            var module = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            // Groups rows by the DistrictCode field of the property address module, so each
            // standard row is a district.
            model.ReportGroupings.Add(new ConventionalGrouping(module, module.GetFieldItem("DistrictCode")));
            RunModels(form, () => Click(form, "MenuItemRefresh_Click"));
        }

        [Fact]
        public void DrillDownOpensTheClickedDistrictInANewWindowGroupedByUprn()
        {
            // Two districts with different costs, Upper 100 and Lower 900, so a drill-down that
            // wrongly kept both would show 1000 in its total.
            PropertyList(server, new[] { Works("DD-1", "Upper", "2062, 100"), Works("DD-2", "Lower", "2062, 900") });
            using (var form = new CostModelling())
            {
                RunByDistrict(form, 2062);
                DataGridView grid = Field<DataGridView>(form, "StandardGridView");
                // Single asserts there is exactly one Upper row; selecting its total cell names
                // the district the drill-down opens.
                grid.Rows.Cast<DataGridViewRow>().Single(r => Equals(r.Cells[0].Value, "Upper")).Cells["2062:Total"].Selected = true;
                var menu = Field<ContextMenuStrip>(form, "GridContextMenu");
                // A right click on the grid names it the menu's source control, then shows the menu.
                typeof(ContextMenuStrip).GetMethod("SetSourceControl", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(menu, new object[] { grid });
                // The menu is shown so its items are built for this grid; the "UPRN" item picks
                // the drill-down's grouping level.
                menu.Show(grid, System.Drawing.Point.Empty);
                ToolStripItem estate = menu.Items.Cast<ToolStripItem>().Single(i => i.Text == "UPRN");
                // Closed before the click so the item runs as it would after a real menu choice.
                menu.Close();
                estate.PerformClick();
                // The drill-down opens as a second CostModelling window, found as the only open
                // one that is not the original.
                CostModelling drill = Application.OpenForms.OfType<CostModelling>().Single(f => f != form);
                // Uses the same signal as RunModels, the enhanced grid getting a column, on the
                // new window.
                Wait(() => Field<DataGridView>(drill, "EnhancedGridView").ColumnCount > 0);
                DataTable table = Field<CostModel>(drill, "CurrentModel").StandardTable;
                drill.Close();
                // The total row shows 100 only, so Lower's 900 is filtered out, and the data row
                // carries Upper's district, the UPRN DD-1 and its 100.
                Assert.Equal(new[] { "Total Costs||100", "Upper|DD-1|100" }, table.Rows.Cast<DataRow>().Select(r => r[0] + "|" + r[1] + "|" + r["2062:Total"]));
            }
        }

        [Fact]
        public void PropertyRankingPutsTheLeastInvestmentFirst()
        {
            // The works are dated in the current year.
            int year = DateTime.Now.Year;
            // Costs 400, 1000 and 700 in one district. The names say which is expected to rank
            // first, third and second.
            int low = Works("RK-1", "Ranked", year + ", 400"), high = Works("RK-2", "Ranked", year + ", 1000"), middle = Works("RK-3", "Ranked", year + ", 700");
            ModuleScreenJobTests.FilterTo("RK-", server);
            // Replaces the whole UserSettings object with one that only switches investment
            // ranking on.
            SystemSettings.UserSettings = new SystemUserSettings { PropertyAppraisalInvestmentRanking = true };
            // A concurrent dictionary is used because the update event may be raised off the test
            // thread.
            var ranks = new System.Collections.Concurrent.ConcurrentDictionary<int, uint>();
            // Captured before the thread starts, because the ranking keys index into this array
            // and each item's Tag holds a property code.
            ListViewItem[] items = Utilities.PropertyFilter.AddressItemArray;
            // Maps each property code to its OverallRanking, so the check below does not depend on
            // list order.
            Utilities.PropertyFilter.UpdateAddressListEvent += (s, e) => { foreach (var ranked in e.PropertyRankings) ranks[Convert.ToInt32(items[ranked.Key].Tag)] = ranked.Value.OverallRanking; };
            Utilities.PropertyFilter.StartPropertyRatingsThread(1, Utilities.PropertyFilter.QueryFilter, false, true);
            Wait(() => ranks.Count == 3);
            // The least investment ranks first: 400 gives 1, 700 gives 2 and 1000 gives 3.
            Assert.Equal(new uint[] { 1, 2, 3 }, new[] { ranks[low], ranks[middle], ranks[high] });
        }

        /// <summary>The project-management stand-in on a free loopback port over the data folder, with user pm (7) and project 3, the program's setting pointed at it.</summary>
        static System.Diagnostics.Process ProjectManagementService(string data)
        {
            // Port 0 asks the system for any free loopback port; the listener is stopped straight
            // away so the service process can bind that port.
            var free = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            free.Start();
            int port = ((System.Net.IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            System.IO.Directory.CreateDirectory(data);
            // User pm with password pw and id 7; the projects file name carries the same id 7,
            // listing project 3.
            System.IO.File.WriteAllText(System.IO.Path.Combine(data, "users.xml"), "<Users><User><Name>pm</Name><Password>pw</Password><UserID>7</UserID></User></Users>");
            System.IO.File.WriteAllText(System.IO.Path.Combine(data, "projects-7.xml"), "<ProjectCollection><Project><ProjectID>3</ProjectID><Name>Roofs 2027</Name></Project></ProjectCollection>");
            // Climbs from the test assembly's folder until a parent holds a "stubs" folder, where
            // the service build lives.
            var dir = new System.IO.DirectoryInfo(System.IO.Path.GetDirectoryName(typeof(StandInServer).Assembly.Location));
            while (!System.IO.Directory.Exists(System.IO.Path.Combine(dir.FullName, "stubs"))) dir = dir.Parent;
            // Runs the service under mono with the port and data folder as arguments; the quotes
            // keep paths with spaces whole. Standard output is redirected.
            var stand = System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo("mono", "\"" + System.IO.Path.Combine(dir.FullName, "stubs/ProjectManagementService/bin/Debug/net48/ProjectManagementService.exe") + "\" " + port + " \"" + data + "\"") { UseShellExecute = false, RedirectStandardOutput = true });
            // Polls until a TCP connection succeeds. A SocketException means the service is not
            // listening yet.
            Wait(() => { try { new System.Net.Sockets.TcpClient("127.0.0.1", port).Close(); return true; } catch (System.Net.Sockets.SocketException) { return false; } });
            // Points the program's service URL at the chosen port. The user name and password
            // below match users.xml.
            Lifespan.Properties.Settings.Default["Lifespan_ProjectManagement_Service"] = "http://localhost:" + port + "/ProjectManagement";
            SystemSettings.ProjectManagementUserName = "pm";
            SystemSettings.ProjectManagementPassword = "pw";
            return stand;
        }

        [Fact]
        public void StartupCheckListsTheWorksTheServiceReportsCompleted()
        {
            // Each run gets its own data folder, so programme files from earlier runs cannot be
            // read.
            string data = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "pm-" + Guid.NewGuid().ToString("N"));
            System.IO.Directory.CreateDirectory(System.IO.Path.Combine(data, "programmes", "3"));
            // Programme file 1 of project 3 holds two works. PC-1 has an installation date and an
            // actual cost of 4200; PC-2 has neither.
            System.IO.File.WriteAllText(System.IO.Path.Combine(data, "programmes", "3", "1.xml"), "<ArrayOfProgramme>" +
                "<Programme><UPRN>PC-1</UPRN><Work>Slate roof</Work><InstallationDate>2026-05-01T00:00:00</InstallationDate><ActualCost>4200</ActualCost></Programme>" +
                "<Programme><UPRN>PC-2</UPRN><Work>Slate roof</Work></Programme></ArrayOfProgramme>");
            var stand = ProjectManagementService(data);
            try
            {
                // The nonPublic flag lets Activator use a constructor that is not public.
                using (var window = (PropertyAssets)Activator.CreateInstance(typeof(PropertyAssets), true))
                {
                    // Reading Handle creates the window's handle, so calls marshalled onto the
                    // window have one to post to.
                    IntPtr handle = window.Handle;
                    // The main window's Shown steps when the check at start is on.
                    var worker = new ProjectManagementProgrammeWorker(new ProjectManagementProgramme(), window, (ProjectManagementProgrammeWorker.ProgrammesRetrievedDelegate)
                        Delegate.CreateDelegate(typeof(ProjectManagementProgrammeWorker.ProgrammesRetrievedDelegate), window, "ProgrammesRetrievedCallback"));
                    // A background thread does not keep the test process alive if the worker never
                    // finishes. The credentials go in as the thread's start argument.
                    new System.Threading.Thread(worker.GetCompletedWorks) { IsBackground = true }.Start(new ProjectManagementCredentials { Username = "pm", Password = "pw" });
                    // The import window opening is the sign that the worker's callback has run.
                    Wait(() => Application.OpenForms.OfType<FormProjectManagementImport>().Any());
                    using (FormProjectManagementImport import = Application.OpenForms.OfType<FormProjectManagementImport>().Single())
                        Assert.Equal(new[] { "PC-1 Slate roof 4,200.00" }, Field<ListView>(import, "listWorks").Items.Cast<ListViewItem>().Select(i => i.Text + " " + i.SubItems[2].Text + " " + i.SubItems[4].Text));
                }
            }
            finally { stand.Kill(); }
        }

        [Fact]
        public void ModelFilterSentToThePropertyListListsItsProperties()
        {
            // Both properties share one district and have 2064 works. Only the filter decides
            // which one reaches the list.
            Works("SF-1", "Sent", "2064, 50");
            Works("SF-2", "Sent", "2064, 60");
            // The list starts out empty, so any address found afterwards came from the sent
            // filter.
            PropertyList(server, new int[0]);
            using (var window = (PropertyAssets)Activator.CreateInstance(typeof(PropertyAssets), true))
            using (var form = new CostModelling())
            {
                // As the main window's Cost Modelling item opens the window.
                form.SearchNow += (CostModelling.ReloadSearchResults)Delegate.CreateDelegate(typeof(CostModelling.ReloadSearchResults), window, "LoadPropertyAddressList");
                form.Show();
                // A condition on UPRN that only SF-2 meets, with "SF-2" as its shown text.
                Field<CostModel>(form, "CurrentModel").ReportFilters.Add(new ConventionalFilter(new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress), "[Surveys - Properties].[UPRN] = 'SF-2'", "SF-2"));
                Click(form, "MenuItemSendFilterToPropertyAssets_Click");
                // The window loads its address list on a thread kept in PropertyAddressList; the
                // wait lasts until that thread has ended.
                Wait(() => !Field<System.Threading.Thread>(window, "PropertyAddressList").IsAlive);
                Assert.Equal(new[] { "SF-2" }, Utilities.PropertyFilter.AddressItemArray.Select(i => i.Text));
            }
        }

        [Fact]
        public void RateChangeMadeInTheCommandsWizardRecostsTheEnhancedModel()
        {
            PropertyList(server, new[] { Works("CW-1", "Commands", "2065, 10") });
            using (var form = new CostModelling())
            {
                form.Show();
                var model = Field<CostModel>(form, "CurrentModel");
                model.StartYear = 2065;
                model.EndYear = 2065;
                // A first run gives the model its tables before the command changes a rate.
                RunModels(form, () => Click(form, "MenuItemRefresh_Click"));
                RunModels(form, () => Answering("OK", () => Click(form, "NewCommandItem_Clicked"), wizard =>
                {
                    // Choosing the command type fills ListViewRates, which is a virtual list
                    // loaded after the choice, hence the wait on VirtualListSize.
                    Field<ComboBox>(wizard, "CommandType").SelectedItem = "Change a Rate";
                    ListView rates = Field<ListView>(wizard, "ListViewRates");
                    Wait(() => rates.VirtualListSize > 0);
                    rates.Items[0].Selected = true;
                    Field<TextBox>(wizard, "NewCost").Text = "25";
                    Field<Button>(wizard, "Ok").PerformClick();
                }));
                // The works line of quantity 1 stored at cost 10 is recosted at the new rate of 25
                // in the enhanced run.
                Assert.Equal(25.0, ConvertAdapter.ToDouble(model.EnhancedTable.Rows[model.EnhancedTable.Rows.Count - 1]["2065:Total"]));
            }
        }

        // The rates list keeps each rate's code when a grouping was picked for moving works first.
        [Fact]
        public void RatesListKeepsTheRateCodesWhenAGroupingWasPickedForMovingWorks()
        {
            PropertyList(server, new[] { Works("CG-1", "Grouped", "2067, 10") });
            // The highest rate code is the one Works just inserted, since it was the last rate
            // added.
            int rate = ConvertAdapter.ToInt32(server.ExecuteScalar("select max([RatesDataCode]) from [Lookup - Rates Data]"));
            object listed = null;
            using (var form = new CostModelling())
            {
                form.Show();
                var model = Field<CostModel>(form, "CurrentModel");
                model.StartYear = 2067;
                model.EndYear = 2067;
                RunModels(form, () => Click(form, "MenuItemRefresh_Click"));
                Answering("OK", () => Click(form, "NewCommandItem_Clicked"), wizard =>
                {
                    // Picks Move Works, then a grouping level, then switches back to Change a
                    // Rate. That order is what the test guards.
                    Field<ComboBox>(wizard, "CommandType").SelectedItem = "Move Works";
                    Field<ComboBox>(wizard, "GroupingLevels").SelectedIndex = 1;
                    Field<ComboBox>(wizard, "CommandType").SelectedItem = "Change a Rate";
                    ListView rates = Field<ListView>(wizard, "ListViewRates");
                    Wait(() => rates.VirtualListSize > 0);
                    listed = rates.Items[0].Tag;
                    // Cancel, so the wizard leaves the model unchanged.
                    Field<Button>(wizard, "Cancel").PerformClick();
                });
            }
            // Assert.Equal compares the boxed values, so Tag must hold an int equal to the code; a
            // long or a string would fail.
            Assert.Equal(rate, listed);
        }

        [Fact]
        public void ModelOpenedFromTheModelManagerIsRun()
        {
            PropertyList(server, new[] { Works("MO-1", "Opened", "2066, 35") });
            // The model is saved with a name and years only; its code is used below to find it in
            // the manager's list.
            int code = new CostModelDao().CreateCostModel(new CostModel { ModelName = "Opened model", StartYear = 2066, EndYear = 2066 }, server);
            using (var form = new CostModelling())
            {
                form.Show();
                RunModels(form, () => Answering("OK", () => Click(form, "MenuItemModelManager_Click"), manager =>
                {
                    // Items are matched on their Tag, cast to int, so the list must tag each model
                    // with its code.
                    Field<ListView>(manager, "ListViewModels").Items.Cast<ListViewItem>().Single(i => (int)i.Tag == code).Selected = true;
                    Field<Button>(manager, "LoadModel").PerformClick();
                }));
                var model = Field<CostModel>(form, "CurrentModel");
                // Opening from the manager must both replace the model, giving its name, and run
                // it, giving the 35 of MO-1's works.
                Assert.Equal(new object[] { "Opened model", 35.0 }, new object[] { model.ModelName, ConvertAdapter.ToDouble(model.StandardTable.Rows[model.StandardTable.Rows.Count - 1]["2066:Total"]) });
            }
        }

        [Fact]
        public void ArchouseSettingsKeepTheFourFolders()
        {
            using (var form = new Lifespan.arcHouseInterface.Configuration())
            {
                // Each of the four folder boxes gets a distinct path, so a mix-up between them
                // would fail the comparison.
                form.Show();
                Field<TextBox>(form, "ArchousePropertyImportFolder").Text = "/tmp/arc-properties";
                Field<TextBox>(form, "ArchouseRatesExportFolder").Text = "/tmp/arc-rates";
                Field<TextBox>(form, "ArchouseMaintenanceExportFolder").Text = "/tmp/arc-out";
                Field<TextBox>(form, "ArchouseMaintenanceImportFolder").Text = "/tmp/arc-in";
                Field<Button>(form, "Save").PerformClick();
            }
            // A fresh settings object is compared, so the values must come back from where Save
            // stored them, not from the closed form.
            var saved = new SystemOrganisationSettings();
            Assert.Equal(new[] { "/tmp/arc-properties", "/tmp/arc-rates", "/tmp/arc-out", "/tmp/arc-in" },
                new[] { saved.ArchousePropertyImportFolder, saved.ArchouseRatesExportFolder, saved.ArchouseMaintenanceExportFolder, saved.ArchouseMaintenanceImportFolder });
        }

        [Fact]
        public void EditedSurveyTypeIsSavedUnderItsNewName()
        {
            server.Execute("insert into [Lookup - Rates Types] ([Type], [MenuOrder]) values ('Stock survey', 1)");
            using (var form = new FormRatesTypes())
            {
                form.Show();
                ListBox list = Field<ListBox>(form, "AttributeList");
                // FindIndex gives -1 if the type is missing, which leaves nothing selected for
                // Edit.
                list.SelectedIndex = list.Items.Cast<RatesType>().ToList().FindIndex(t => t.Type == "Stock survey");
                Answering("OK", () => Field<Button>(form, "Edit").PerformClick(), dialog =>
                {
                    Field<TextBox>(dialog, "textType").Text = "Stock condition survey";
                    Field<Button>(dialog, "buttonOK").PerformClick();
                });
            }
            // Exactly one row matches 'Stock%', so the edit renamed the type rather than adding a
            // second one.
            Assert.Equal(new[] { "Stock condition survey" }, server.GetDataTable("select [Type] from [Lookup - Rates Types] where [Type] like 'Stock%'").Rows.Cast<DataRow>().Select(r => (string)r[0]));
        }

        /// <summary>Tools > Generic Interface's export of the file type for the ticked property; returns the file's lines.</summary>
        string[] Exported(int fileType, int property)
        {
            // Ticks one property and exports the numbered file type to a temp file. RunInterface
            // is called with false here and with true where a file of lines is read in.
            PropertyList(server, new[] { property }, property);
            new SelectedPropertiesDao().UpdateSelected(true, property, server);
            string path = System.IO.Path.GetTempFileName();
            BusinessFunctionTests.RunInterface(fileType, false, path);
            return System.IO.File.ReadAllLines(path);
        }

        /// <summary>
        /// Writes the lines to a new temp file and returns its path, for the import runs below.
        /// </summary>
        static string Lines(params string[] lines)
        {
            string path = System.IO.Path.GetTempFileName();
            System.IO.File.WriteAllLines(path, lines);
            return path;
        }

        [Fact]
        public void ApplianceExportWritesTheTickedPropertysAppliance()
        {
            int property = Property(server, "XA-1");
            server.Execute("insert into [Surveys - Appliances] ([PropertyCode], [ApplianceID], [FuelType], [Appliance]) values (" + property + ", 'B-9', 'Gas', 'Boiler')");
            string[] lines = Exported(1, property);
            Assert.StartsWith("XA-1,B-9,Gas,Boiler,", lines.Single(l => l.StartsWith("XA-1,")));
        }

        [Fact]
        public void AsbestosExportWritesTheTickedPropertysSample()
        {
            int property = Property(server, "XS-1");
            server.Execute("insert into [Surveys - Asbestos - Header] ([PropertyCode], [SampleID]) values (" + property + ", 'XS-1-S-1')");
            string[] lines = Exported(2, property);
            // The two empty fields sit between the UPRN and the sample id.
            Assert.StartsWith("XS-1,,,XS-1-S-1,", lines.Single(l => l.StartsWith("XS-1,")));
        }

        [Fact]
        public void DecentHomesExportWritesTheTickedPropertysAssessment()
        {
            int property = Property(server, "XD-1");
            new DecentHomesDao().CreateDecentHomes(new DecentHomes { PropertyCode = property, DwellingType = "Flat", Comments = "Exported" }, server);
            string[] lines = Exported(3, property);
            Assert.StartsWith("XD-1,Flat,,Exported,", lines.Single(l => l.StartsWith("XD-1,")));
        }

        [Fact]
        public void PlannedMaintenanceExportWritesTheTickedPropertysWorks()
        {
            int property = Property(server, "XM-1");
            // The works line imported below names condition C3 and priority P3, so both lookups
            // must exist first.
            server.Execute("insert into [Lookup - Condition Codes] ([Condition]) values ('C3')");
            server.Execute("insert into [Lookup - Priority Codes] ([Priority]) values ('P3')");
            // File type 6 imports the rate "Exported, Gutters, Pitched roof, Slate" at a unit cost
            // of 40.
            BusinessFunctionTests.RunInterface(6, true, Lines("Exported,Gutters,Pitched roof,Slate,Replace,False,Replace,,40,m2,60,,,,"));
            // File type 4 imports a 2067 works line for XM-1 with quantity 10, costed as quantity
            // times unit cost.
            BusinessFunctionTests.RunInterface(4, true, Lines("XM-1,Exported,Gutters,Pitched roof,Slate,Slate,Replace,C3,P3,2067,10,Quantity multiplied by Unit Cost,,,,,,,,,"));
            string[] lines = Exported(4, property);
            // The exported cost is 400, that is 10 times the imported rate of 40.
            Assert.StartsWith("XM-1,Exported,Gutters,Pitched roof,Slate,Slate,Replace,C3,P3,2067,10,400,", lines.Single(l => l.StartsWith("XM-1,")));
        }

        [Fact]
        public void PropertyAttributeExportWritesTheTickedPropertysValues()
        {
            int property = Property(server, "XT-1");
            server.Execute("insert into [Surveys - Property Attributes] ([PropertyCode], [Attribute], [Value]) values (" + property + ", 'Heating', 'Gas combi')");
            string[] lines = Exported(5, property);
            Assert.StartsWith("XT-1,Heating,Gas combi", lines.Single(l => l.StartsWith("XT-1,")));
        }

        [Fact]
        public void ScheduleOfRatesExportWritesEachRate()
        {
            BusinessFunctionTests.RunInterface(6, true, Lines("Round trip,Roofs,Pitched roof,Slate,Replace,False,Replace,,45.5,m2,60,,,,"));
            string[] lines = Exported(6, Property(server, "XR-1"));
            // The empty field in the imported rate comes back as "Not Applicable", and the 45.5
            // cost and unit stay as given.
            Assert.StartsWith("Round trip,Roofs,Pitched roof,Slate,Replace,False,Replace,Not Applicable,45.5,m2,60,", lines.Single(l => l.StartsWith("Round trip,")));
        }

        [Fact]
        public void WhqsExportWritesTheTickedPropertysAssessment()
        {
            int property = Property(server, "XW-1");
            server.Execute("insert into [Surveys - WHQS] ([PropertyCode], [Comments]) values (" + property + ", 'Exported')");
            string[] lines = Exported(7, property);
            Assert.StartsWith("XW-1,,Exported,", lines.Single(l => l.StartsWith("XW-1,")));
        }

        // The WHQS export writes each cost in the column where the WHQS import reads it, so its file can be imported again.
        [Fact]
        public void WhqsExportWritesEachCostInTheImportsColumn()
        {
            int property = Property(server, "XW-2");
            // Costs 280 and 410 in two WHQS columns, so each can be found by its column's position
            // in the line.
            server.Execute("insert into [Surveys - WHQS] ([PropertyCode], [R2_8Cost], [R4_1Cost]) values (" + property + ", '280', '410')");
            string[] fields = Exported(7, property).Single(l => l.StartsWith("XW-2,")).Split(',');
            // The import's row schema for WHQS gives the column order. IndexOf returns -1 for a
            // missing name, and indexing the fields with it throws.
            var columns = new Lifespan.Generic_Interface.RowSchema(Utilities.SurveyComponent.WHQS).columnSchemas.Cast<Lifespan.Generic_Interface.ColumnSchema>().Select(c => c.Name).ToList();
            Assert.Equal(new[] { "280", "410" }, new[] { fields[columns.IndexOf("R2_8Cost")], fields[columns.IndexOf("R4_1Cost")] });
        }

        /// <summary>A property with a district, estate, block and archetype of its own, each named by the prefix; returns its code.</summary>
        int Located(string uprn, string prefix)
        {
            var addresses = new AddressDao();
            var codes = new List<int>();
            // One new category for each of the four levels, named by the prefix and the level,
            // such as "Window District".
            foreach (Utilities.LocationDescription location in new[] { Utilities.LocationDescription.District, Utilities.LocationDescription.Estate,
                Utilities.LocationDescription.Block, Utilities.LocationDescription.Archetype })
            {
                addresses.CreateLocationCategory(location, new LocationCategory { Name = prefix + location }, server);
                // The highest code in each category table is taken as the one just created; the
                // column name is built from the level, such as DistrictCode.
                codes.Add(ConvertAdapter.ToInt32(server.ExecuteScalar("select max([" + location + "Code]) from " + addresses.GetTableName(location))));
            }
            addresses.CreateAddress(new Address { UPRN = uprn, Address1 = "1 Report Row", DistrictCode = codes[0], EstateCode = codes[1], BlockCode = codes[2], ArchetypeCode = codes[3] }, server);
            return addresses.GetPropertyCode(uprn, server);
        }

        [Fact]
        public void CustomReportWindowRunsTheReportMadeInItsWizard()
        {
            Located("CW-1", "Window ");
            using (var form = new CustomReports())
            {
                // Showing the window opens its wizard, and the wait lasts until GridViewTable is
                // filled.
                Answering("OK", () => { form.Show(); Wait(() => Field<DataTable>(form, "GridViewTable") != null); }, wizard =>
                {
                    // The wizard's combo box and text boxes sit in its first child container.
                    var controls = wizard.Controls[0].Controls;
                    controls.OfType<ComboBox>().Single().SelectedItem = CustomReportFactory.GetHumanReportType(CustomReportFactory.ReportType.PropertyCount);
                    controls.OfType<TextBox>().First().Text = "Window count";
                    // The OK handler is invoked directly, with a null sender.
                    wizard.GetType().GetMethod("buttonOK_Click", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(wizard, new object[] { null, EventArgs.Empty });
                });
                DataTable table = Field<DataTable>(form, "GridViewTable");
                DataRow row = table.Rows.Cast<DataRow>().Single(r => Equals(r["_Surveys___Properties_UPRN"], "CW-1"));
                // Column 0 is the district and column 3 the archetype. The count of 1 shows CW-1
                // was the only property in its own location.
                Assert.Equal("Window District|Window Archetype|1", row[0] + "|" + row[3] + "|" + row["Properties"]);
            }
        }

        [Fact]
        public void RedoGoesForwardToTheLaterModelAfterAnUndo()
        {
            using (var form = new CostModelling())
            {
                form.Show();
                // The window's undo history is reached by reflection, and two models are pushed
                // through its Add method.
                object states = Field<object>(form, "UndoRedo");
                foreach (var state in new[] { new CostModel { ModelName = "Earlier", StartYear = 2069, EndYear = 2069 }, new CostModel { ModelName = "Later", StartYear = 2070, EndYear = 2070 } })
                    states.GetType().GetMethod("Add").Invoke(states, new object[] { state });
                // Undo steps back to Earlier and Redo forward to Later; each step runs the model,
                // so both use RunModels.
                RunModels(form, () => Click(form, "MenuItemUndo_Click"));
                RunModels(form, () => Click(form, "MenuItemRedo_Click"));
                Assert.Equal("Later", Field<CostModel>(form, "CurrentModel").ModelName);
                // The 2070 column shows the grid was rebuilt for Later's year, not just renamed.
                Assert.Contains("2070:Total", Field<DataGridView>(form, "StandardGridView").Columns.Cast<DataGridViewColumn>().Select(c => c.Name));
            }
        }

        // Survey Types > Print Preview: the handler's steps after the wrapper's licence line.
        [Fact]
        public void SurveyTypesSpreadsheetListsTheTypesInMenuOrder()
        {
            // Inserted out of order, with MenuOrder 902 before 901, so the sheet's order must come
            // from the query's ordering.
            server.Execute("insert into [Lookup - Rates Types] ([Type], [MenuOrder]) values ('Zz second', 902)");
            server.Execute("insert into [Lookup - Rates Types] ([Type], [MenuOrder]) values ('Zz first', 901)");
            // GetUninitializedObject creates the wrapper without running its constructor.
            var wrapper = (AsposeCellsWrapper)System.Runtime.Serialization.FormatterServices.GetUninitializedObject(typeof(AsposeCellsWrapper));
            var book = new Aspose.Cells.Workbook();
            // The workbook's default sheet is removed so the sheet ExcelTable adds is index 0.
            book.Worksheets.RemoveAt(0);
            wrapper.ExcelTable(book, "select [Type] from [Lookup - Rates Types] order by [MenuOrder];", "Survey Types");
            string file = System.IO.Path.Combine(System.IO.Path.GetTempPath(), DateTime.Now.Ticks + ".xls");
            // Saved and reopened so the check reads what was actually written to the file.
            book.Save(file, Aspose.Cells.SaveFormat.Excel97To2003);
            var sheet = new Aspose.Cells.Workbook(file).Worksheets[0];
            // Scans the first 200 rows of column A for the two inserted types.
            var texts = Enumerable.Range(0, 200).Select(r => Convert.ToString(sheet.Cells[r, 0].Value)).Where(t => t.StartsWith("Zz")).ToArray();
            Assert.Equal(new[] { "Zz first", "Zz second" }, texts);
        }

        [Fact]
        public void CyclicalMaintenanceReportTotalsTheOutstandingVisitsOfTheComponent()
        {
            int property = Property(server, "CY-1");
            BusinessFunctionTests.RunInterface(6, true, Lines("Servicing,Heating,Gas boiler,Combi,Replace,False,Replace,,70,nr,1,,,,"));
            // The Gas boiler item is looked up under the Heating group that the imported rate
            // created.
            RatesItem boiler = new RatesItemDao().SelectRatesItem(ConvertAdapter.ToInt32(server.ExecuteScalar("select [RatesGroupCode] from [Lookup - Rates Groups] where [Group] = 'Heating'")), "Gas boiler", server);
            int header = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Header] ([PropertyCode], [RatesItemCode]) values (" + property + ", " + boiler.RatesItemCode + "); select @@IDENTITY"));
            // Three visits: open ones of 70 in March 2071 and 75 in March 2072, and a completed
            // one of 500 in September 2071.
            foreach (string visit in new[] { "'2071-03-01', 70, 0", "'2072-03-01', 75, 0", "'2071-09-01', 500, 1" })
                server.Execute("insert into [Surveys - Maintenance - Cyclical Data] ([MaintenanceHeaderCode], [PropertyCode], [ContractorID], [ScheduledDate], [Cost], [IsCompleted]) values (" + header + ", " + property + ", 0, " + visit + ")");
            // The factory's TotalMaintenance report is cast to the cyclical component report.
            var report = (CyclicalMaintenanceComponentReport)CustomReportFactory.CreateCustomReport(CustomReportFactory.ReportType.TotalMaintenance);
            report.StartYear = 2071;
            report.EndYear = 2072;
            report.RatesItems.Add(boiler);
            var module = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            report.ReportGroupings.Add(new ConventionalGrouping(module, module.GetFieldItem("UPRN")));
            // Over 2071 to 2072 the open visits total 70 + 75 = 145, both for CY-1 and on the
            // totals row. The column name joins the rate's group, item and material with ":
            // Cyclical".
            report.RunReportQuery();
            // The completed visit is left out.
            Assert.Equal(new[] { "Totals|145", "CY-1|145" }, report.ReportTable.Rows.Cast<DataRow>().Select(r => r[0] + "|" + r["Servicing - Heating - Gas boiler : Cyclical"]));
        }
    }
}
