/*
 * Tests the program's data jobs against one catalog built from the shipped SQL script, plus one
 * test that reads two compact database files written to a temporary folder. ShippedDatabase sets
 * the program's global SystemSettings the way the log-on does. xUnit gives one ShippedDatabase
 * instance to every test in ShippedDatabaseTests, so rows a test adds stay for later tests, and
 * each test uses its own UPRNs or property code. SystemSettings and Utilities.PropertyFilter are
 * static, so whatever the last test set carries over into the next one.
 */
using System.Linq;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>The stand-in with the database the program ships (004_Lifespan/src/Database/Lifespan.sql).</summary>
    public sealed class ShippedDatabase : StandInServer
    {
        /// <summary>
        /// The base class is handed the path of the SQL script that the catalog is built from.
        /// </summary>
        public ShippedDatabase() : base("004_Lifespan/src/Database/Lifespan.sql") { }

        /// <summary>Points the program's settings at this catalog as the log-on does, with the admin account as the current user.</summary>
        public void LogOn()
        {
            // The connection string is split into server and catalog because SystemSettings holds
            // the two separately.
            var builder = new System.Data.SqlClient.SqlConnectionStringBuilder(ConnectionString);
            Lifespan.SystemSettings.SQLServer = builder.DataSource;
            Lifespan.SystemSettings.SQLDatabase = builder.InitialCatalog;
            Lifespan.SystemSettings.OrganisationSettings = new SystemOrganisationSettings();
            // The connection is used only for the account lookup and is disposed afterwards.
            // CurrentUser keeps the account that was returned, which is null if no "admin" row
            // exists (see the "nobody" lookup below).
            using (var server = new SQLServer(ConnectionString))
                Lifespan.SystemSettings.CurrentUser = new UserAccountDao().SelectUserAccount("admin", server);
        }
    }

    /// <summary>
    /// IClassFixture makes xUnit build one ShippedDatabase and pass that same instance to each
    /// test's constructor.
    /// </summary>
    public class ShippedDatabaseTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        public ShippedDatabaseTests(ShippedDatabase database) { this.database = database; }

        [Fact]
        public void UpgradeStepFindsTheShippedDatabaseUpToDate()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                // The upgrade runs twice, so the second run meets an already-upgraded catalog. The
                // count of 8 checks that neither run added duplicate lookup rows.
                new UpdateDatabase().Run(server);
                new UpdateDatabase().Run(server);
                Assert.Equal(8, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Water Measures]")));
            }
        }

        [Fact]
        public void SmartSearchMarksTheModuleTagOfTheMatchingProperty()
        {
            // These lines repeat LogOn's server and catalog settings but set no current user.
            var builder = new System.Data.SqlClient.SqlConnectionStringBuilder(database.ConnectionString);
            Lifespan.SystemSettings.SQLServer = builder.DataSource;
            Lifespan.SystemSettings.SQLDatabase = builder.InitialCatalog;
            using (var server = new SQLServer(database.ConnectionString))
            {
                Lifespan.SystemSettings.OrganisationSettings = new SystemOrganisationSettings();
                // Only S-1 has comments containing "damp", so only S-1 should match the search
                // below.
                new AddressDao().CreateAddress(new Address { UPRN = "S-1", Address1 = "1 Mill Lane", Town = "York", Postcode = "YO1 1AA", Comments = "damp in kitchen" }, server);
                new AddressDao().CreateAddress(new Address { UPRN = "S-2", Address1 = "2 Mill Lane", Town = "York" }, server);
                System.Windows.Forms.ListViewItem[] list = null;
                // The list is passed by ref and is then read back from AddressItemArray once
                // GetProperties has filled it.
                Utilities.PropertyFilter = new Lifespan.PropertyListFilter(server, ref list);
                // The UPRN filter keeps out addresses made by the other tests, so the list holds
                // just S-1 and S-2 in that order.
                Utilities.PropertyFilter.CustomFilters.Add(new ConventionalFilter(new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress), "[Surveys - Properties].[UPRN] like 'S-%'", "S-"));
                Utilities.PropertyFilter.GetProperties();
                list = Utilities.PropertyFilter.AddressItemArray;
                // Column 2 holds the module tags. Before the search, S-1 shows "Ad SN" with no
                // marker.
                Assert.Equal(new[] { "S-1", "YO1 1AA", "Ad SN", "1 Mill Lane, York", "" }, new[] { 0, 1, 2, 3, 4 }.Select(i => list[0].SubItems[i].Text));
                using (var search = new Lifespan.SmartSearch())
                {
                    search.Show();
                    // Controls.Find with true also searches nested containers, so the text box is
                    // found wherever it sits on the form.
                    search.Controls.Find("SearchString", true)[0].Text = "damp";
                    ((System.Windows.Forms.Button)search.Controls.Find("buttonSearch", true)[0]).PerformClick();
                }
                // The search changes the same ListViewItem objects in place. S-1's tag gains an
                // asterisk and S-2's stays plain "Ad".
                Assert.Equal(new[] { "Ad SN*", "Ad" }, list.Select(item => item.SubItems[2].Text));
            }
        }

        [Fact]
        public void FirstLoginAccountTakesItsPasswordOnly()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                UserAccount admin = new UserAccountDao().SelectUserAccount("admin", server);
                var accounts = new UserAccountBusObj();
                // The stored password is compared with the typed text. The right text matches and
                // any other does not.
                Assert.True(accounts.DoesPasswordMatch(admin.Password, "admin"));
                Assert.False(accounts.DoesPasswordMatch(admin.Password, "wrong"));
                // An unknown user name gives null rather than an exception.
                Assert.Null(new UserAccountDao().SelectUserAccount("nobody", server));
            }
        }

        // Attributes and Notes > Edit Notes: the notes typed in the window are saved and the panel shows them again.
        [Fact]
        public void EditedNotesAreSavedAndShownOnThePanel()
        {
            // LogOn sets the current user and the catalog before the panel is built.
            database.LogOn();
            using (var server = new SQLServer(database.ConnectionString))
            {
                var panel = new Lifespan.UserControlAttributesAndNotes();  // not disposed: on Mono that would end the next dialog at once
                new AddressDao().CreateAddress(new Address { UPRN = "T-2", Address1 = "2 High Street" }, server);
                // The panel is loaded by the property code the database gave the new address, not
                // by its UPRN.
                panel.LoadFormData(new AddressDao().SelectAddress("T-2", server).PropertyCode);
                panel.CreateControl(); System.Windows.Forms.Application.DoEvents();  // as when the panel is first shown
                ModuleScreenTests.Answering(() => ModuleScreenTests.Click(panel, "editNotesToolStripMenuItem_Click"), "PropertyNotes", "Key with neighbour", "Comments", "Loft not 'accessible'");
                // The comment text contains single quotes, so this checks that text with quote
                // characters is saved and shown unchanged.
                Assert.Equal(new[] { "Key with neighbour", "Loft not 'accessible'" }, new[] { ModuleScreenTests.Field<System.Windows.Forms.Control>(panel, "PropertyNotes").Text, ModuleScreenTests.Field<System.Windows.Forms.Control>(panel, "Comments").Text });
            }
        }

        [Fact]
        public void AsbestosSampleOnTheShippedLookupsIsScoredValidAndStaysActiveWhenLabelled()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                new AddressDao().CreateAddress(new Address { UPRN = "T-3", Address1 = "3 Mill Lane" }, server);
                var biz = new Lifespan.AsbestosModule.AsbestosBiz();
                var a = new Lifespan.AsbestosModule.Asbestos { PropertyCode = new AddressDao().SelectAddress("T-3", server).PropertyCode, AssessmentDate = System.DateTime.Today,
                    SurveyType = "Management", SurveyorName = "S", ConsultantName = "C", ElementType = "Wall", Location1 = "Internal", Location2 = "Kitchen", SampleType = "Sampled" };
                // The sample-type change runs in Create mode before results are set, as a new
                // record would go through it. The expected SampleID checked at the end begins with
                // this property's UPRN.
                biz.SampleType_Changed(a, server, EditMode.Create);
                a.SampleResults = "Positive";
                biz.SampleResults_Changed(a, server);
                // Every description takes the longest text its list offers.
                foreach (string list in new[] { "MADescription1", "MADescription2", "MADescription3", "MADescription4", "PADescription1", "PADescription2", "PADescription3",
                    "PADescription4", "PADescription5", "PADescription6", "PADescription7", "PADescription8", "PADescription9" })
                {
                    // For each description, its public "<name>List" field is read by reflection
                    // and the first of the longest texts is kept. If a list is empty, the property
                    // is set to "".
                    string longest = "";
                    foreach (ListItem item in (System.Collections.Generic.List<ListItem>)biz.GetType().GetField(list + "List").GetValue(biz))
                        if (item.Text.Length > longest.Length) longest = item.Text;
                    a.GetType().GetProperty(list).SetValue(a, longest);
                }
                a.ActionRequired = "Monitor condition";
                a.ActionTaken = "Label";
                a.Quantity = 3;
                // The state change recalculates the totals and the Active flag from every field
                // set above.
                biz.State_Changed(a, server);
                Assert.True(a.Active);
                // The risk total must equal the material total plus the priority total, and must
                // be above zero.
                Assert.Equal(a.MATotal + a.PATotal, a.RATotal);
                Assert.True(a.RATotal > 0);
                Assert.True(biz.Validate(a), biz.ValidationMessage);
                Assert.Equal("T-3-S-1", a.SampleID);
            }
        }

        [Fact]
        public void DecentHomesFailsOldPoorComponentAndInefficientHeatingAndKeepsAnOverride()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                // Property code 901 has no address row; only the Decent Homes record is stored
                // under it. Key component 6 is old and poor, key component 1 is only old, and
                // there is no efficient heating. Every DH1 and DH3 item is ticked.
                var dh = new DecentHomes { PropertyCode = 901, DwellingType = "House or Bungalow", DH2KeyAge6 = "Old", DH2KeyPoor6 = true, DH2KeyAge1 = "Old", DH4_1 = "No Efficient Heating",
                    DH1_1 = true, DH1_2 = true, DH1_3 = true, DH1_4 = true, DH1_5 = true, DH1_6 = true, DH1_7 = true, DH1_8 = true, DH1_9 = true,
                    DH3_1 = true, DH3_2 = true, DH3_3 = true, DH3_4 = true, DH3_5 = true, DH3_6 = true };
                var busObj = new DecentHomesBusObj();
                busObj.CalculateDecentHomes(dh, server, false);
                // Component 6 fails because it is old and poor. Component 1 is old but not poor,
                // so it still passes.
                Assert.False(dh.DH2Key6);
                Assert.True(dh.DH2Key1);
                Assert.False(dh.Compliant);
                // The unadjusted cost is 7000 across two failing categories.
                Assert.Equal(7000.0, dh.TotalCost);
                Assert.Equal(2, dh.TotalNonCompliantCategories);
                dh.DH2Key6Override = true;
                dh.DH2Key6Cost = 2000;
                // The second calculation passes true once the override flag and cost are set.
                busObj.CalculateDecentHomes(dh, server, true);
                new DecentHomesDao().CreateDecentHomes(dh, server);
                // The record is read back so the override is checked as stored. The 2000 entered
                // is returned as DH2Key6MinimumCost.
                DecentHomes stored = new DecentHomesDao().SelectDecentHomes(901, server);
                Assert.True(stored.DH2Key6Override);
                Assert.Equal(2000.0, stored.DH2Key6MinimumCost);
                // The total falls by 1500, from 7000 to 5500, after the override cost of 2000.
                Assert.Equal(5500.0, stored.TotalCost);
            }
        }
    }
}

namespace LifespanTests
{
    using System;
    using System.IO;
    using System.Reflection;

    public class CompactDatabaseTests
    {
        [Fact]
        public void StaffToolsListsTheSurveysOfEachHandheldFile()
        {
            // A fresh folder name for each run keeps these files apart from earlier runs and other
            // tests.
            string folder = Path.Combine(Path.GetTempPath(), "sdf-" + Guid.NewGuid().ToString("N"));
            // The files sit one level down, in a device folder, while the search below is given
            // the parent folder.
            string device = Path.Combine(folder, "device1");
            Directory.CreateDirectory(device);
            using (var surveys = new SQLCeServer("Data Source=" + Path.Combine(device, "surveys.sdf")))
            {
                surveys.Execute("create table [lsSurveysAddresses] ([PropertyCode] int, [UPRN] nvarchar(20), [SurveyTemplate] bit, [address1] nvarchar(50), [address2] nvarchar(50))");
                surveys.Execute("insert into [lsSurveysAddresses] values (7, 'U7', 0, '7 High St', 'Town')");
                surveys.Execute("insert into [lsSurveysAddresses] values (8, 'U8', 0, '8 High St', 'Town')");
            }
            // lsEPC.sdf holds property 8 only, so the sixth field reads True for U8 and False for
            // U7.
            using (var epc = new SQLCeServer("Data Source=" + Path.Combine(device, "lsEPC.sdf")))
            {
                epc.Execute("create table [Surveys - Properties] ([PropertyCode] int)");
                epc.Execute("insert into [Surveys - Properties] values (8)");
            }
            using (var tools = new Lifespan.StaffTools())
            {
                // SDFDirSearch is private, so it is called through reflection with the parent
                // folder.
                typeof(Lifespan.StaffTools).GetMethod("SDFDirSearch", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(tools, new object[] { folder });
                // SDFExportList is a private field. Its text, trimmed and split on '\n', gives one
                // line per survey address.
                string[] lines = typeof(Lifespan.StaffTools).GetField("SDFExportList", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(tools).ToString().Trim().Split('\n');
                Assert.Equal(2, lines.Length);
                Assert.StartsWith("False\tU7\t7\t7 High St\tTown\tFalse\t", lines[0]);
                Assert.StartsWith("False\tU8\t8\t8 High St\tTown\tTrue\t", lines[1]);
            }
            // Deleting recursively removes both .sdf files and the device folder together.
            Directory.Delete(folder, true);
        }
    }
}
