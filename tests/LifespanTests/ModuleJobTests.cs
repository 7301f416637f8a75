/*
 * Opens the survey modules' edit and settings forms on the shipped database, works them as a user
 * would and asserts on their boxes, on the rows they store and on the dialogs they raise.
 * NewProperty gives each test a fresh property code. All walks a form's whole control tree, so
 * boxes can be found by type or position. Run calls a private click handler by name. Dialogs wraps
 * a job and closes, while recording, any modal dialog it opens. Other test classes reuse Dialogs
 * for the same purpose.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>The survey modules' jobs, run through their forms against the shipped database.</summary>
    public class ModuleJobTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;

        /// <summary>
        /// xUnit builds a new instance for each test, so the fixture is logged on before every test
        /// in this class.
        /// </summary>
        public ModuleJobTests(ShippedDatabase database)
        {
            this.database = database;
            database.LogOn();
        }

        /// <summary>
        /// Creates an address whose UPRN the caller chooses, then reads it back by that UPRN to
        /// learn the property code the database assigned. Each test passes its own UPRN.
        /// </summary>
        static int NewProperty(SQLServer server, string uprn)
        {
            new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = uprn + " Mill Lane", Town = "York", SurveyorName = "S" }, server);
            return new AddressDao().SelectAddress(uprn, server).PropertyCode;
        }

        /// <summary>
        /// Walks the tree depth first and yields each control before its children. The walk is
        /// lazy, so it reads the tree as it stands when enumerated.
        /// </summary>
        static IEnumerable<Control> All(Control parent)
        {
            foreach (Control child in parent.Controls)
            {
                yield return child;
                foreach (Control inner in All(child)) yield return inner;
            }
        }

        /// <summary>
        /// Climbs the base types until one declares the handler, since GetMethod on a derived type
        /// does not return private methods of its bases. The handler receives a null sender and
        /// EventArgs.Empty. An exception it throws comes back wrapped in a
        /// TargetInvocationException.
        /// </summary>
        static void Run(object form, string handler)
        {
            Type type = form.GetType();
            while (type.GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance) == null) type = type.BaseType;
            type.GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { null, EventArgs.Empty });
        }

        /// <summary>Runs the job, closing every dialog it opens (other than keep) and giving their types and texts.</summary>
        internal static List<string> Dialogs(Action job, Form keep = null)
        {
            // Each entry is the dialog's type name, its caption and the texts of all its nested
            // controls, joined by " / ".
            var seen = new List<string>();
            // A Windows Forms timer ticks only while messages are pumped, which happens inside a
            // dialog's modal loop. Each 300 ms tick sweeps whatever dialogs are open at that
            // moment.
            var timer = new Timer { Interval = 300 };
            timer.Tick += (s, e) =>
            {
                // The open forms are copied with ToList first, because closing a dialog changes
                // Application.OpenForms during the loop. The form passed as keep is left alone, so
                // a job can show that form modally itself.
                foreach (Form dialog in Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.Visible && f != keep).ToList())
                {
                    seen.Add(dialog.GetType().Name + ": " + dialog.Text + " " + string.Join(" / ", All(dialog).Select(c => c.Text)));
                    // Setting DialogResult ends the dialog's modal loop, as pressing Cancel would.
                    dialog.DialogResult = DialogResult.Cancel;
                }
            };
            timer.Start();
            // The timer is stopped even when the job throws, so it cannot answer dialogs of a
            // later job.
            try { job(); }
            finally { timer.Stop(); }
            return seen;
        }

        [Fact]
        public void EcohomesComplianceTickGivesTheCreditItsAvailableFigure()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormEcohomes_Modify())
            {
                // The form opens in create mode for a new property, so no Ecohomes record exists
                // for it yet.
                form.LoadFormData(NewProperty(server, "E-1"), Utilities.EditMode.Create);
                form.Show();
                // The water credit's box, ticked on the tab where the user sees it.
                var box = (CheckBox)form.Controls.Find("Wat1aCompliant", true)[0];
                var tabs = (TabControl)form.Controls.Find("tabControl1", true)[0];
                // If the box's grandparent is a tab page, that page is selected; otherwise the
                // current tab stays.
                tabs.SelectedTab = box.Parent.Parent as TabPage ?? tabs.SelectedTab;
                box.Checked = true;
                // The box beside the tick must show the credit's available figure as the business
                // object reports it.
                Assert.Equal(new Lifespan.Business_Objects.EcohomesBusObj().GetAvailableCredits("Wat1a").ToString(), form.Controls.Find("Wat1a", true)[0].Text);
                // The figure must not be "0", so the test cannot pass with both sides at zero.
                Assert.NotEqual("0", form.Controls.Find("Wat1a", true)[0].Text);
            }
        }

        [Fact]
        public void PlannedMaintenanceOkOnAnEmptyNewFormAsksForTheComponentAndSavesNothing()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormPlannedMaintenance_Modify())
            {
                int code = NewProperty(server, "PM-1");
                form.LoadFormData(code);
                form.Show();
                // Exactly one dialog must appear, asking for the component, and no header row may
                // be written for the property.
                List<string> dialogs = Dialogs(() => Run(form, "Ok_Click"));
                Assert.Single(dialogs);
                Assert.Equal(0, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Surveys - Maintenance - Header] where PropertyCode = " + code)));
            }
        }

        // Planned maintenance: a scaffold quantity typed as 2.5 (not a whole number) leaves the scaffold cost as it was.
        [Fact]
        public void PlannedMaintenanceScaffoldQuantityNotWholeLeavesTheScaffoldCost()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormPlannedMaintenance_Modify())
            {
                form.LoadFormData(NewProperty(server, "PM-2"));
                form.Show();
                // "2.5" is not a whole number, so the scaffold cost must keep the "0" it was
                // loaded with.
                ModuleScreenTests.Field<TextBox>(form, "ReplaceScaffoldQuantity").Text = "2.5";
                Assert.Equal("0", ModuleScreenTests.Field<TextBox>(form, "ReplaceScaffoldCost").Text);
            }
        }

        [Fact]
        public void ScheduleOfRatesKeepsACyclicalFrequencyOfOne()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                // The rates header refers to the newest rates item, which is this 'Boiler' row.
                server.Execute("insert into [Lookup - Rates Items] ([Item]) values ('Boiler')");
                var header = new RatesHeader { RatesItemCode = ConvertAdapter.ToInt32(server.ExecuteScalar("select max(RatesItemCode) from [Lookup - Rates Items]")), ActionType = "Replace Only" };
                // Details is a private class nested in the rates form. Activator builds it from
                // its constructor that takes the header.
                Type details = typeof(FormRatesHeadersDetails).GetNestedType("Details", BindingFlags.NonPublic);
                using (var form = (Form)Activator.CreateInstance(details, header))
                {
                    // The first text box takes the material "Combi" before the form is shown. The
                    // query below finds the saved row by that name.
                    All(form).OfType<TextBox>().First().Text = "Combi";
                    form.Show();
                    // The frequency is the replace rate's fourth figure (cost, life, cyclical cost, frequency), typed as one key.
                    All(form).OfType<NumericUpDown>().ElementAt(7).Text = "1";
                    // SaveFields returns true when the save goes through, and the stored frequency
                    // is then checked in the database.
                    Assert.True((bool)details.GetMethod("SaveFields", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, null));
                }
                Assert.Equal(1.0, server.ExecuteScalar("select d.CyclicalFrequency from [Lookup - Rates Data] d inner join [Lookup - Rates Header] h on h.RatesHeaderCode = d.RatesHeaderCode where h.Material = 'Combi'"));
            }
        }

        [Fact]
        public void FireSummaryEventSavedClosesWithoutTheUnsavedChangesPrompt()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormFireSummaryEvent_Modify())
            {
                int code = NewProperty(server, "F-1");
                form.LoadFormData(code, 0, 0, EditMode.Create);
                // An empty handler is subscribed because no parent screen listens in this test.
                form.UpdateParentControl += () => { };
                // The fields are filled and Save is run only once the form is on screen inside
                // ShowDialog.
                form.Shown += (s, e) =>
                {
                    form.Controls.Find("Comments", true)[0].Text = "Extinguishers serviced";
                    form.Controls.Find("ConsultantName", true)[0].Text = "C";
                    Run(form, "Save_Click");
                };
                // The form itself is passed as keep, so only other dialogs, such as an
                // unsaved-changes prompt, are closed and recorded.
                List<string> dialogs = Dialogs(() => form.ShowDialog(), form);
                Assert.Empty(dialogs);
                // The save closes the form with OK, and exactly one event row exists for the
                // property.
                Assert.Equal(DialogResult.OK, form.DialogResult);
                Assert.Equal(1, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Surveys - Fire - Summary Events] where PropertyCode = " + code)));
            }
        }

        [Fact]
        public void NewFireAssessmentSavesItsRiskProtectorsWithThePropertyCode()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                int code = NewProperty(server, "F-2");
                // The same batch inserts the type and returns its identity, and the descriptions
                // below are tied to that number.
                int type = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire - Types] ([MenuOrder],[Type]) values (1, 'Flats'); select @@IDENTITY"));
                // One hazard is added to each of the three ignition, fuel and oxygen groups, and
                // one risk protection item is added below.
                foreach (string group in new[] { "Source of Ignition", "Source of Fuel", "Source of Oxygen" })
                    server.Execute("insert into [Lookup - Fire Descriptions] ([AssessmentTypeCode],[Description],[DescriptionGroup],[OrderAppearsOnForm],[Type]) values (" + type + ", 'Hazard of " + group + "', '" + group + "', 1, 'Hazard')");
                server.Execute("insert into [Lookup - Fire Descriptions] ([AssessmentTypeCode],[Description],[DescriptionGroup],[OrderAppearsOnForm],[Type]) values (" + type + ", 'Fire doors', 'Doors', 1, 'Risk Protection')");
                using (var form = new FormFireAssessment_Modify(type, code))
                {
                    form.LoadFormData();
                    form.UpdateParentControl += () => { };
                    form.Show();
                    // The combo boxes that offer "N\A" are taken as compliance choices and set to
                    // No.
                    foreach (ComboBox compliant in All(form).OfType<ComboBox>().Where(c => c.Items.Contains("N\\A")))
                        compliant.SelectedItem = "No";
                    // The combo boxes that offer both A and C are taken as priorities and set to
                    // A.
                    foreach (ComboBox priority in All(form).OfType<ComboBox>().Where(c => c.Items.Contains("A") && c.Items.Contains("C")))
                        priority.SelectedItem = "A";
                    List<string> dialogs = Dialogs(() => Run(form, "btnSaveFireAssesment_Click"), form);
                    Assert.Empty(dialogs);
                }
                // The saved risk protector must carry the property's code as well as its
                // assessment's code.
                Assert.Equal(code, server.ExecuteScalar("select p.PropertyCode from [Surveys - Fire - Risk Protectors] p inner join [Surveys - Fire - Assessments] a on a.FireAssessmentCode = p.FireAssessmentCode where a.PropertyCode = " + code));
            }
        }

        [Fact]
        public void FireAssessmentThatCannotBeReadIsReportedAndItsFormCloses()
        {
            using (var form = new FormFireAssessment_Modify(0, 0))
            {
                // Code -1 matches no assessment, so loading it must raise exactly one dialog.
                List<string> dialogs = Dialogs(() => form.LoadFormData(-1));
                form.UpdateParentControl += () => { };
                // Showing the form afterwards must not throw, and the form must end up no longer
                // visible.
                Assert.Null(Record.Exception(() => Dialogs(() => { form.Show(); Application.DoEvents(); })));
                Assert.Equal(new object[] { 1, false }, new object[] { dialogs.Count, form.Visible });
            }
        }

        [Fact]
        public void DecentHomesCostOverrideWritesTheStoredValuesBeforeTheNew()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                int code = NewProperty(server, "DH-1");
                // A house component aged 10 with a stored cost of 1000 is the record that the
                // override changes.
                new DecentHomesDao().CreateDecentHomes(new DecentHomes { PropertyCode = code, DwellingType = "House or Bungalow", DH2KeyAge6 = "10", DH2Key6Cost = 1000 }, server);
                ListViewItem[] list = null;
                // A property filter is built and filled here, as it is for the form when it runs
                // in the application.
                Utilities.PropertyFilter = new PropertyListFilter(server, ref list);
                Utilities.PropertyFilter.GetProperties();
                using (var form = new FormDecentHomes_ModifyCostOverride())
                {
                    // The form is loaded to edit the same key, with the stored cost of 1000 passed
                    // in.
                    form.LoadFormData(code, "DH2Key6", "DH2Key6", FormDecentHomes_ModifyCostOverride.FormType.Edit_DH2, false, false, true, 1000);
                    form.FindAge("House or Bungalow", true, "10");
                    form.UpdateParentControl += property => { };
                    form.Show();
                    // OK must save without raising any dialog other than the form itself.
                    Assert.Empty(Dialogs(() => Run(form, "buttonOk_Click"), form));
                }
                var row = server.GetDataRow("select [DataBeforeChange], [DataAfterChange] from [History Data] where [TableName] = 'Surveys - Decent Homes 2'");
                // The component, 10 years old and not poor, is now compliant and needs no expenditure.
                Assert.Contains("DH2Key6: False\nDH2Key6Cost: 1000\n", row["DataBeforeChange"].ToString().Replace("\r", ""));
                Assert.Contains("DH2Key6: True\nDH2Key6Cost: 0\n", row["DataAfterChange"].ToString().Replace("\r", ""));
            }
        }

        [Fact]
        public void SpecialistProblemsAreKeptBesideTheSpecialistsAndOfferedToTheSurvey()
        {
            using (var form = new FormSettingsSpecialist())
            {
                form.Show();
                // Single throws unless the form has exactly one combo box and, below, exactly one
                // text box.
                var groups = All(form).OfType<ComboBox>().Single();
                groups.SelectedItem = "Problems";
                All(form).OfType<TextBox>().Single().Text = "Rising damp";
                Run(form, "buttonSave_Click");
            }
            // A new DAO reads the lookup after the form has closed, so the problem must have
            // reached the database.
            Assert.Contains("Rising damp", new SpecialistSurveyDao().SelectMultipleLookupProblem().Cast<LookupProblem>().Select(p => p.Problem));
        }
    }
}
