using System;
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
        readonly ShippedDatabase database;

        public ScreenMoreJobTests(ShippedDatabase database)
        {
            this.database = database;
            database.LogOn();
        }

        static int Property(string uprn, SQLServer server)
        {
            new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = "5 Mill Lane", Town = "York", Postcode = "YO1 1AA" }, server);
            return new AddressDao().SelectAddress(uprn, server).PropertyCode;
        }

        // Modules job 24: New on the Ecohomes panel saves the assessment entered in its form and lists it.
        [Fact]
        public void EcohomesAssessmentIsSavedFromThePanelAndListed()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlEcohomes())
            {
                int code = Property("S-24", server);
                Call(screen, "LoadFormData", code);
                Pressing("Save", () => Click(screen, "toolStripMenuItemNew_Click"), "SiteReference", "Estate A", "HouseType", "Semi-detached", "AgeBand", "1990s", "Man1aCompliant", "True");
                Ecohomes saved = new EcohomesDao().SelectEcohomes(code, server);
                var listed = Field<ListView>(screen, "listViewEcohomes").Items.Cast<ListViewItem>().ToDictionary(i => i.Text, i => i.SubItems[1].Text);
                Assert.Equal(new object[] { new Lifespan.Business_Objects.EcohomesBusObj().GetAvailableCredits("Man1a"), saved.Man1a.ToString() },
                    new object[] { saved.Man1a, listed["Man1a"] });
            }
        }

        // Modules job 8: WHQS > Delete removes the property's assessment once confirmed.
        [Fact]
        public void WhqsDeleteRemovesTheAssessment()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlWHQS())
            {
                int code = Property("S-8D", server), other = Property("S-8D2", server);
                foreach (int property in new[] { code, other })
                    new WHQSDao().CreateWhqs(new Whqs { PropertyCode = property, SurveyDate = DateTime.Today, SurveyorName = "W", Comments = "", CompliantOverrideReason = "" }, server);
                screen.LoadFormData(code);
                Pressing("Yes", () => Click(screen, "ToolStripMenuItemDelete_Click"));
                Assert.Equal(new[] { false, true }, new[] { code, other }.Select(p => new WHQSDao().SelectWhqs(p, server) != null));
            }
        }

        // Modules job 8: WHQS > Recalculate rates the stored assessment again and saves it.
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
                Utilities.PropertyFilter = new PropertyListFilter(server, ref list);
                screen.LoadFormData(code);
                EnergyScreenMoreTests.Answer(() => Click(screen, "ToolStripMenuItemCalculate_Click"), "Recalculate", "OK");
                Whqs saved = new WHQSDao().SelectWhqs(code, server);
                Assert.Equal(new object[] { false, 1500.0 }, new object[] { saved.Compliant, saved.R1Cost });
            }
        }

        /// <summary>A property with a fire summary; returns its code.</summary>
        static int WithFireSummary(string uprn, SQLServer server, out int summary)
        {
            int code = Property(uprn, server);
            new FireDAO().CreateFireSummary(new FireSummary { PropertyCode = code, ResponsiblePerson = "J Warden" }, server);
            summary = new FireDAO().SelectFireSummary(code, server).FireSummaryCode;
            return code;
        }

        // Modules job 19: Delete Event removes the chosen event of the fire summary and the list shows the rest.
        [Fact]
        public void FireSummaryEventIsDeletedFromThePanel()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlFireAssesment2())
            {
                int code = WithFireSummary("S-19", server, out int summary);
                var events = new FireDAO.FireSummaryEventDao();
                foreach (string comment in new[] { "Drill held", "Alarm tested" })
                    events.CreateFireSummaryEvent(new FireSummaryEvent { PropertyCode = code, FireSummaryCode = summary, Comments = comment, ConsultantName = "C", EventDate = DateTime.Today }, server);
                Call(screen, "LoadFormData", code);
                ListView list = Field<ListView>(screen, "listViewEvents");
                IntPtr handle = list.Handle;
                list.Items.Cast<ListViewItem>().First(i => i.SubItems.Cast<ListViewItem.ListViewSubItem>().Any(s => s.Text == "Drill held")).Selected = true;
                Pressing("Yes", () => Click(screen, "toolStripMenuItemDeleteEvent_Click"));
                Assert.Equal(new object[] { 1, "Alarm tested" }, new object[] { list.Items.Count, events.SelectMultipleFireSummaryEvent(summary, server).Single().Comments });
            }
        }

        // Modules job 18: Delete Attachment removes the chosen attachment of the fire summary from its list.
        [Fact]
        public void FireSummaryAttachmentIsDeletedFromThePanel()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlFireAssesment2())
            {
                int code = WithFireSummary("S-18", server, out int summary);
                server.Execute("insert into [Surveys - Documents] ([PropertyCode], [Description], [Filename], [FileType], [SpecialistCode]) values (@p, 'Evacuation plan', 's18.txt', 'Fire', @s)",
                    new System.Data.SqlClient.SqlParameter("@p", code), new System.Data.SqlClient.SqlParameter("@s", summary));
                Call(screen, "LoadFormData", code);
                DataGridView grid = Field<DataGridView>(screen, "dataGridViewAttachments");
                IntPtr handle = grid.Handle;
                grid.Rows[0].Selected = true;
                Pressing("Yes", () => Click(screen, "deleteAttachmentToolStripMenuItem_Click"));
                Assert.Equal(new[] { 0, 0 }, new[] { grid.Rows.Count, new FireDAO().GetAttachedDocuments(summary, server).Count });
            }
        }

        // Modules job 20: Delete on the fire assessment types removes the chosen type once confirmed.
        [Fact]
        public void FireAssessmentTypeIsDeleted()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                server.Execute("insert into [Lookup - Fire - Types] ([MenuOrder],[Type]) values (90, 'Warehouse')");
                using (var form = new FormFire_AssessmentTypes())
                {
                    form.Show();
                    ListBox list = Field<ListBox>(form, "ListAssessmentTypes");
                    list.SelectedItem = "Warehouse";
                    Pressing("Yes", () => Click(form, "Delete_Click"));
                    Assert.Equal(new object[] { 0, false }, new object[] { ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Fire - Types] where [Type] = 'Warehouse'")),
                        list.Items.Contains("Warehouse") });
                }
            }
        }

        // Modules job 37: New on the plans panel stores the chosen drawing in the drawing folder, records and lists it.
        [Fact]
        public void PlanIsStoredInTheDrawingFolderAndListed()
        {
            string folder = Path.Combine(Path.GetTempPath(), "plans-" + Guid.NewGuid().ToString("N")), source = Path.Combine(folder, "in", "ground floor.pdf");
            Directory.CreateDirectory(Path.GetDirectoryName(source));
            File.WriteAllText(source, "%PDF-1.4 plan");
            SystemSettings.DrawingPath = folder;
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlPlans())
            {
                int code = Property("S-37", server);
                Call(screen, "LoadFormData", code);
                screen.CreateControl(); Application.DoEvents();  // as when the page is first shown (its Load reports that this test has no main window)
                Answering(() => Click(screen, "ToolStripMenuItemNew_Click"), "Description", "Ground floor", "Filename", source, "Specialist", "(Undefined)");
                Drawing saved = (Drawing)new DrawingDao().SelectMultipleDrawing(code, server)[0];
                Assert.Equal(new object[] { "Ground floor", "%PDF-1.4 plan", "Ground floor" }, new object[] { saved.Description, File.ReadAllText(Path.Combine(folder, saved.Filename)),
                    Field<ListView>(screen, "listViewPlans").Items[0].Text });
            }
            Directory.Delete(folder, true);
        }
    }
}
