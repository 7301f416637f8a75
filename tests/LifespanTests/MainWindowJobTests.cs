/*
 * Drives main-window controls against the shared shipped database and checks what is stored or
 * shown afterwards: the address panel, the summary window, the property list's Paste UPRNs menu
 * and its subset search. Each test first seeds rows through the data access objects or plain SQL.
 * It then works the controls by clicking them or calling their handlers, reaching private controls
 * by name through reflection. Finally it reads the result back from the database, from a control
 * or from the captured dialog text. The fixture's rows persist between tests, so each test uses
 * UPRNs with its own prefix.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Drawing;
using System.Globalization;
using System.Linq;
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
    /// <summary>Jobs of the main window on the shipped database.</summary>
    public class MainWindowJobTests : IClassFixture<ShippedDatabase>
    {
        /// <summary>
        /// The fixture is created once for the class and shared by every test, so rows inserted by
        /// one test are still there for the next.
        /// </summary>
        readonly ShippedDatabase database;
        public MainWindowJobTests(ShippedDatabase database) { this.database = database; }

        /// <summary>
        /// Reads a private instance field by name from the owner's runtime type. A private field
        /// declared on a base class is not found, and an unknown name leaves GetField null, so the
        /// call then throws a NullReferenceException.
        /// </summary>
        static T Field<T>(object owner, string name)
        {
            return (T)owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
        }

        /// <summary>
        /// Logs the fixture on before opening the connection the test uses. The caller owns the
        /// returned server and disposes it.
        /// </summary>
        SQLServer PointSettings()
        {
            database.LogOn();
            return new SQLServer(database.ConnectionString);
        }

        [Fact]
        public void AddressPanelSavesTheChosenLocationsAndSurveyDateOfANewProperty()
        {
            // Keeps the thread's culture so that the finally block can restore it for later tests
            // on this thread.
            CultureInfo culture = Thread.CurrentThread.CurrentCulture;
            // Under en-GB the typed date "03/02/2024" reads day first, as 3 February 2024, which
            // is the value asserted below.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("en-GB");
            try
            {
                using (SQLServer server = PointSettings())
                using (var form = new Form())
                {
                    var addresses = new AddressDao();
                    // Two districts are created so the district list offers a real choice; the
                    // test picks the second one.
                    foreach (string name in new[] { "North", "South" })
                        addresses.CreateLocationCategory(Utilities.LocationDescription.District, new LocationCategory { Name = name }, server);
                    // This is the only estate category the test creates, and the save is expected
                    // to store it although the test never chooses an estate.
                    addresses.CreateLocationCategory(Utilities.LocationDescription.Estate, new LocationCategory { Name = "Hill Estate" }, server);
                    var panel = new UserControlAddress();
                    form.Controls.Add(panel);
                    form.Show();
                    // New is pressed before any box is filled, so that Save stores a new property
                    // rather than changing an existing one.
                    Field<Button>(panel, "buttonNew").PerformClick();
                    // The panel keeps its input boxes and drop-down lists in arrays by position.
                    // The test fills the UPRN at index 0, the first address line at 1 and the
                    // survey date at 16.
                    Control[] values = Field<Control[]>(panel, "values");
                    ComboBox[] lists = Field<ComboBox[]>(panel, "lists");
                    values[0].Text = "AP-1";
                    values[1].Text = "1 High Street";
                    values[16].Text = "03/02/2024";
                    // Selects the list's own LocationCategory object whose name is "South". Single
                    // throws if the list does not hold exactly one such item.
                    lists[0].SelectedItem = lists[0].Items.Cast<LocationCategory>().Single(c => c.Name == "South");
                    Field<Button>(panel, "buttonSave").PerformClick();

                    // The property is read back by the UPRN typed into the first box.
                    Address saved = addresses.SelectAddress("AP-1", server);
                    Assert.Equal("South", saved.DistrictName);
                    Assert.Equal("Hill Estate", saved.EstateName);
                    Assert.Equal(new DateTime(2024, 2, 3), saved.SurveyDate);
                }
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
            }
        }

        // The summary window beside the property list: its last group totals the planned works of the listed properties.
        [Fact]
        public void SummaryWindowTotalsThePlannedWorksOfTheListedProperties()
        {
            using (SQLServer server = ShellJobTests.LogOn(database))
            {
                // Each entry is a UPRN, an action type and a cost. Repair 150 and Replace 2500
                // should total 2650.
                foreach (object[] work in new[] { new object[] { "SW-1", "Repair", 150 }, new object[] { "SW-2", "Replace", 2500 } })
                {
                    int code = ShellJobTests.Property(server, (string)work[0]);
                    // A header row is inserted first, because the data row takes its header code
                    // from the newest header.
                    server.Execute("insert into [Surveys - Maintenance - Header] ([PropertyCode]) values (@code)", new SqlParameter("@code", code));
                    // max(MaintenanceHeaderCode) picks the header inserted just above. The work is
                    // dated this year and left not completed, with no scaffold cost.
                    server.Execute("insert into [Surveys - Maintenance - Data] ([MaintenanceHeaderCode],[PropertyCode],[ActionYear],[ActionType],[Completed],[Cost],[ScaffoldCost]) " +
                        "select max([MaintenanceHeaderCode]), @code, @year, @type, 0, @cost, 0 from [Surveys - Maintenance - Header]",
                        new SqlParameter("@code", code), new SqlParameter("@year", DateTime.Now.Year), new SqlParameter("@type", work[1]), new SqlParameter("@cost", work[2]));
                }
                // The window is set to show its summary before it opens, because the totals are
                // read from that panel.
                SystemSettings.SummaryWindowHidden = false;
                using (PropertyAssets window = ShellMoreJobTests.Shown())
                {
                    // Waits for the summary panel to become visible before the totals are read.
                    ShellMoreJobTests.WaitFor(() => Field<TableLayoutPanel>(window, "SummaryPanel").Visible);
                    // Worked example: £150 of repair plus £2,500 of replacement gives a total of
                    // £2,650, shown with a pound sign and a thousands separator.
                    Assert.Equal(new[] { "£150", "£2,500", "£2,650" }, new[] { "PMRepairCost2", "PMReplaceCost2", "PMTotalCost2" }.Select(name => Field<TextBox>(window, name).Text));
                }
            }
        }

        // Paste UPRNs (property list menu): the UPRNs pasted a line each are ticked, and the one no property has is named.
        [Fact]
        public void PasteUprnsTicksThePastedPropertiesAndNamesTheUnknownOne()
        {
            using (SQLServer server = ShellJobTests.LogOn(database))
            {
                ShellJobTests.Property(server, "PU-1");
                ShellJobTests.Property(server, "PU-2");
                using (PropertyAssets window = ShellMoreJobTests.Shown())
                {
                    // OK answers the message shown at the end, and the returned list holds that
                    // message's text. The callback fills the paste dialog and confirms it.
                    List<string> said = ShellJobTests.Answering("OK", () => Field<ToolStripMenuItem>(window, "PasteUprnsToolStripMenuItem").PerformClick(), dialog =>
                    {
                        // The pasted text uses CR LF line ends, one UPRN to a line; PU-9 belongs
                        // to no property.
                        Field<TextBox>(dialog, "uprns").Text = "PU-1\r\nPU-2\r\nPU-9";  // as pasted, a line each
                        ShellJobTests.Field<Button>(dialog, "buttonOk").PerformClick();
                    });
                    // Waits for the property list to reload after the paste before its ticks are
                    // read.
                    ShellMoreJobTests.Loaded(window);
                    // Only items starting "PU-" are checked, so properties from other tests are
                    // ignored. The ticked texts are sorted so that list order does not matter.
                    Assert.Equal(new[] { "PU-1", "PU-2" }, Utilities.PropertyFilter.AddressItemArray.Where(i => i.Checked && i.Text.StartsWith("PU-")).Select(i => i.Text).OrderBy(t => t));
                    // The fixed part of the message uses \n, while the list of unknown UPRNs ends
                    // with Environment.NewLine.
                    Assert.Equal("2 properties ticked.\n\nNo property has these UPRNs:\nPU-9" + Environment.NewLine, said.Single());
                }
            }
        }

        // The property list's subset box, Reference typed and Enter pressed: Smart Search offers each search again, once, newest first.
        [Fact]
        public void SubsetReferenceSearchIsOfferedAgainNewestFirst()
        {
            using (ShellJobTests.LogOn(database))
            using (PropertyAssets window = ShellMoreJobTests.Shown())
            {
                Field<ComboBox>(window, "SubsetType").SelectedIndex = 5;
                // "Mill" is searched twice, so the history must hold it once and at the front.
                foreach (string search in new[] { "Mill", "High", "Mill" })
                {
                    Field<ComboBox>(window, "SubsetList").Text = search;
                    // Enter's KeyUp handler is called directly with the box as sender to start the
                    // search.
                    ShellMoreJobTests.Run(window, "SubsetList_KeyUp", window, new KeyEventArgs(Keys.Enter));
                    ShellMoreJobTests.Loaded(window);
                    // Just over a second passes between searches, so that each search falls later
                    // than the one before.
                    Thread.Sleep(1100);
                }
                using (var smart = new SmartSearch())
                {
                    smart.Show();
                    // Find searches every nested control, and [0] throws if no control is named
                    // SearchString.
                    ComboBox offered = (ComboBox)smart.Controls.Find("SearchString", true)[0];
                    // Worked example: the searches Mill, High, Mill give, newest first and without
                    // repeats, Mill then High.
                    Assert.Equal(new[] { "Mill", "High" }, offered.Items.Cast<string>());
                }
            }
        }
    }
}
