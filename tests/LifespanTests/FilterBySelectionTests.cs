/*
 * Checks that Filter By Selection on the WHQS, RdSAP 2009 and RdSAP 9.91 panels narrows the shared
 * property list to the properties that share the clicked field's value. Each test seeds two
 * properties that differ only in that field, builds a new property list filter on its connection,
 * and loads the panel with the first property. It then sends the field the context-menu message
 * through the control's own window procedure and clicks the filter item. The listed UPRNs are cut
 * to the test's own prefix, so rows that other tests leave in the shared database do not count.
 */
using System;
using System.Data.SqlClient;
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
    /// <summary>Filter By Selection on the WHQS, RdSAP 2009 and RdSAP 9.91 panels: the right-click's message sent to a
    /// field, the menu's item chosen, the property list filtered (as EnergyScreenTests does it on the RdSAP 2005 panel).</summary>
    public class FilterBySelectionTests : IClassFixture<ShippedDatabase>
    {
        /// <summary>
        /// Shared by every test in the class; xUnit builds a new class instance for each test, so
        /// the constructor logs on once per test.
        /// </summary>
        readonly ShippedDatabase database;

        public FilterBySelectionTests(ShippedDatabase database)
        {
            this.database = database;
            database.LogOn();
            RdSAP2009.SAP2009sqlInterface.sqlCloseConnection();  // 001 keeps its connection open: one to another database is not reused
        }

        /// <summary>
        /// Creates an address and reads its generated property code back by UPRN. Callers give each
        /// property a UPRN unique to the test, so the lookup finds the row just made.
        /// </summary>
        static int Property(string uprn, SQLServer server)
        {
            new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = "7 Mill Lane", Town = "York", Postcode = "YO1 1AA" }, server);
            return new AddressDao().SelectAddress(uprn, server).PropertyCode;
        }

        /// <summary>Right-clicks the panel's field as the window system does, chooses Filter By Selection and returns the
        /// listed properties whose UPRN starts with the prefix.</summary>
        static string[] FilterBySelection(UserControl panel, string field, string prefix)
        {
            // Searches child controls at every depth; if no control has that name, indexing the
            // empty result throws.
            Control box = panel.Controls.Find(field, true)[0];
            // WndProc is protected on Control, so reflection calls it directly. The message then
            // goes through the control's own handling as a window message would. Reading
            // box.Handle creates the window handle if it does not exist yet.
            typeof(Control).GetMethod("WndProc", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(box, new object[] { Message.Create(box.Handle, 0x007B, box.Handle, new IntPtr(-1)) });
            // The item is matched with or without the mnemonic ampersand. First throws if neither
            // label is on the menu.
            box.ContextMenuStrip.Items.Cast<ToolStripItem>().First(item => new[] { "Filter By Selection", "&Filter By Selection" }.Contains(item.Text)).PerformClick();
            // Re-queries the filter so AddressItemArray holds the rows after the click's filter.
            Utilities.PropertyFilter.GetProperties();
            // The first sub-item is the UPRN. For example, prefix "FS-8" keeps FS-8F and FS-8P but
            // drops any other test's properties.
            return Utilities.PropertyFilter.AddressItemArray.Select(item => item.SubItems[0].Text).Where(uprn => uprn.StartsWith(prefix)).ToArray();
        }

        /// <summary>
        /// The panels filter through Utilities.PropertyFilter, so each test replaces it with one
        /// built on its own connection before it clicks.
        /// </summary>
        static void NewPropertyList(SQLServer server)
        {
            ListViewItem[] list = null;
            Utilities.PropertyFilter = new PropertyListFilter(server, ref list);
        }

        // WHQS > Filter By Selection on an item's classification keeps the properties classed alike.
        [Fact]
        public void WhqsFilterBySelectionKeepsThePropertiesWithTheClickedValue()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlWHQS())
            {
                // FS-8F gets a failing R1_2Class and FS-8P a passing one. Every other field is the
                // same, so only that field can split them.
                int fail = Property("FS-8F", server), pass = Property("FS-8P", server);
                foreach (var assessment in new[] { new { code = fail, item = "Fail" }, new { code = pass, item = "Pass" } })
                    new WHQSDao().CreateWhqs(new Whqs { PropertyCode = assessment.code, SurveyDate = DateTime.Today, SurveyorName = "W", Comments = "", CompliantOverrideReason = "", R1_2Class = assessment.item }, server);
                NewPropertyList(server);
                screen.ReloadAddressList += () => { };
                // Loads the failing property, so the clicked field holds "Fail" and only FS-8F
                // should stay listed.
                screen.LoadFormData(fail);
                Assert.Equal(new[] { "FS-8F" }, FilterBySelection(screen, "R1_2Class", "FS-8"));
            }
        }

        // RdSAP 2009 > Filter By Selection on the main wall keeps the properties whose walls match.
        [Fact]
        public void RdSAP2009FilterBySelectionKeepsThePropertiesWithTheClickedValue()
        {
            // Points the panel's static RdSAP 2009 SQL interface at the test database before the
            // panel is built and loaded.
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2009())
            {
                int cavity = Property("FS-9C", server), solid = Property("FS-9S", server);
                var sap = new RdSAP2009.RdSAP2009Calculations();
                foreach (var survey in new[] { new { code = cavity, wall = "Cavity" }, new { code = solid, wall = "Solid Brick" } })
                    server.Execute("insert into [P_Data_RdSAP] (" + sap.FormatReducedEnergyFieldNames() + ") values (" + sap.FormatReducedEnergyFieldValues(
                        new RdSAP2009.SAP2009.RdSAP2009Data { PropertyCode = survey.code, DwellingType1 = "House", WallConstructionMain = survey.wall }) + ")");
                NewPropertyList(server);
                screen.ReloadAddressList += () => { };
                screen.LoadFormData(cavity);
                // Clears the static connection string once the panel has loaded, so the filtering
                // step runs with it unset.
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
                // The loaded property has a cavity wall, so only FS-9C should match.
                Assert.Equal(new[] { "FS-9C" }, FilterBySelection(screen, "WallConstructionMain", "FS-9"));
            }
        }

        // RdSAP 9.91 > Filter By Selection on a measure's status keeps the properties whose measure has that status.
        [Fact]
        public void RdSAP991FilterBySelectionKeepsThePropertiesWithTheClickedValue()
        {
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2009_991())
            {
                int recommended = Property("FS-1GR", server), cancelled = Property("FS-1GC", server);
                var calc = new RdSAP2009.RdSAP2009Calculations();
                foreach (var survey in new[] { new { code = recommended, status = "Recommended" }, new { code = cancelled, status = "Recommendation Cancelled" } })
                {
                    // The 9.91 survey is split over three segment tables. Each property gets one
                    // row in each table, with that segment's own field names and values.
                    for (int segment = 1; segment <= 3; segment++)
                        server.Execute("insert into [991 RdSAP2009-P_Data_RDSAP_991_" + segment + "] (" + calc.FormatReducedEnergyFieldNames(segment) + ") values (" + calc.FormatReducedEnergyFieldValues(
                            new RdSAP2009.SAP2009.RdSAP2009Data { PropertyCode = survey.code, DwellingType1 = "House" }, segment) + ")");
                    // The measure status is passed as a parameter. It is the value the A_Status
                    // field shows for the loaded property.
                    server.Execute("insert into [991 RdSAP2009-P_Improvements_RdSAP] ([PropertyCode], [A_Status]) values (@code, @status)",
                        new SqlParameter("@code", survey.code), new SqlParameter("@status", survey.status));
                }
                NewPropertyList(server);
                // This panel keeps its reload callback in the private field "cd", so reflection
                // sets a do-nothing delegate there in place of an event handler.
                typeof(UserControlRdSAP2009_991).GetField("cd", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).SetValue(screen, new UserControlRdSAP2009_991.ReloadAddressListDelegate(() => { }));
                screen.LoadFormData(recommended);
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
                // The loaded property's measure is "Recommended", so only FS-1GR should stay
                // listed.
                Assert.Equal(new[] { "FS-1GR" }, FilterBySelection(screen, "A_Status", "FS-1G"));
            }
        }
    }
}
