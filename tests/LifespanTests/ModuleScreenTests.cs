/*
 * Provides the reflection helpers shared by the module screen tests, and tests the appliances,
 * specialist survey, Decent Homes, WHQS, HHSRS, water, fire hazard and cyclical maintenance
 * screens along with the lookup settings forms. Call and Field look up a name on the object's
 * runtime type first, then on each base class in turn, because DeclaredOnly limits each lookup to
 * a single level. Answering and Pressing run a handler that opens a modal dialog: a timer waits
 * for the dialog, fills the named controls, presses a button, and any control it could not find is
 * asserted only after the handler returns. Some tests set static state, such as the property
 * filter, the Decent Homes version or the thread's culture.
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
    /// <summary>The module screens' jobs, each run through its handler on the shipped database as
    /// the main window runs it, the dialog it opens answered as a user would.</summary>
    public class ModuleScreenTests : IClassFixture<ShippedDatabase>
    {
        /// <summary>
        /// The one database fixture that xUnit shares across all tests of this class.
        /// </summary>
        readonly ShippedDatabase database;

        public ModuleScreenTests(ShippedDatabase database)
        {
            this.database = database;
            // xUnit creates a new instance for every test, so the log-on runs before each of them.
            database.LogOn();
        }

        /// <summary>Enters a property; returns its code.</summary>
        int Property(string uprn, SQLServer server)
        {
            // The PropertyCode is read back by UPRN, so every test uses a UPRN that no other test
            // uses.
            new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = "1 Mill Lane", Town = "York", Postcode = "YO1 1AA" }, server);
            return new AddressDao().SelectAddress(uprn, server).PropertyCode;
        }

        /// <summary>Calls a handler or step of a screen by its name.</summary>
        internal static object Call(object screen, string name, params object[] args)
        {
            // Public and private instance methods are searched, one class level at a time. If two
            // overloads share the name at one level, GetMethod throws AmbiguousMatchException.
            return Member(screen.GetType(), t => t.GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Public | BindingFlags.DeclaredOnly)).Invoke(screen, args);
        }

        /// <summary>A member of the screen's class or of the class it is built on.</summary>
        static T Member<T>(Type type, Func<Type, T> find) where T : class
        {
            // Tries the given type, then its base type, and so on; once the search passes object,
            // the type is null and the result is null.
            return type == null ? null : find(type) ?? Member(type.BaseType, find);
        }

        /// <summary>
        /// Passes a null sender and EventArgs.Empty, the two arguments of an ordinary event
        /// handler.
        /// </summary>
        internal static void Click(object screen, string handler) { Call(screen, handler, null, EventArgs.Empty); }

        internal static IEnumerable<Control> FindAll(Control parent)
        {
            // Depth first: each child comes before its own descendants, and the parent itself is
            // left out.
            return parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(FindAll(c)));
        }

        /// <summary>Runs a handler that opens a dialog: the dialog's named boxes take the values given and its OK is pressed.</summary>
        internal static void Answering(Action handler, params string[] namesAndValues) { Pressing("OK", handler, namesAndValues); }

        internal static void Pressing(string button, Action handler, params string[] namesAndValues)
        {
            // Set inside Tick and asserted after the handler, so a missing control fails the test
            // once the dialog has closed.
            string missing = null;
            using (var timer = new Timer { Interval = 50 })
            {
                timer.Tick += (s, e) =>
                {
                    Form dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal && f.Visible);
                    // Ticks that find no dialog return at once, and the timer keeps polling.
                    if (dialog == null) return;
                    // Stopped once a dialog is found, so only this first dialog is answered.
                    timer.Stop();
                    // The arguments come in pairs of name and value; "ServiceCost", "65", for
                    // example, sets the control named ServiceCost to "65".
                    for (int i = 0; i < namesAndValues.Length; i += 2)
                    {
                        FieldInfo field = Member(dialog.GetType(), t => t.GetField(namesAndValues[i], BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.DeclaredOnly));
                        // Looks first for a control with that Name anywhere in the dialog's tree,
                        // then for a private instance field of that name on the dialog's class or
                        // its bases.
                        Control box = dialog.Controls.Find(namesAndValues[i], true).FirstOrDefault() ?? (field == null ? null : field.GetValue(dialog) as Control);
                        // Cancelling closes the dialog, so the handler returns and the missing
                        // name is reported by the assertion below.
                        if (box == null) { missing = dialog.Text + " has no " + namesAndValues[i]; dialog.DialogResult = DialogResult.Cancel; return; }
                        // A CheckBox takes "True" or "False" through bool.Parse; any other control
                        // has the value set as its Text.
                        if (box is CheckBox) ((CheckBox)box).Checked = bool.Parse(namesAndValues[i + 1]);
                        else box.Text = namesAndValues[i + 1];
                    }
                    // Ampersands are stripped before comparing, so a button captioned "&OK"
                    // matches "OK".
                    FindAll(dialog).OfType<Button>().First(b => b.Text.Replace("&", "") == button).PerformClick();
                };
                // Started before the handler, because the handler blocks in the dialog's modal
                // loop until a button closes it.
                timer.Start();
                handler();
            }
            Assert.Null(missing);
        }

        internal static T Field<T>(object screen, string name)
        {
            // Reads a private instance field, searching base classes the same way Call does, and
            // casts its value to T.
            return (T)Member(screen.GetType(), t => t.GetField(name, BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.DeclaredOnly)).GetValue(screen);
        }

        // A new appliance is numbered, saved and listed by type.
        [Fact]
        public void NewApplianceIsNumberedSavedAndListed()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlAppliances())
            {
                int code = Property("M-31", server);
                Call(screen, "LoadFormData", code);
                Answering(() => Click(screen, "ToolStripMenuItemNew_Click"), "ApplianceType", "Gas boiler", "BrandName", "Acme", "ServiceCost", "65");
                ListViewItem row = Field<ListView>(screen, "listViewAppliances").Items[0];
                // The type and brand are read from columns 1 and 5. The subset combo is expected
                // to list "All" followed by the one type now present.
                Assert.Equal(new object[] { "Gas boiler", "Acme", 65.0, "All|Gas boiler" }, new object[] { row.SubItems[1].Text, row.SubItems[5].Text, ((Appliance)row.Tag).ServiceCost,
                    string.Join("|", Field<ComboBox>(screen, "SubsetType").Items.Cast<string>()) });
                // The row's text holds the number the screen assigned; the test checks only that
                // it is not empty.
                Assert.False(string.IsNullOrEmpty(row.Text));
            }
        }

        // A new specialist survey is saved with its specialist and cost and listed.
        [Fact]
        public void NewSpecialistSurveyIsSavedAndListed()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlSpecialistSurveys())
            {
                int code = Property("M-34", server);
                Call(screen, "LoadFormData", code);
                Answering(() => Click(screen, "toolStripMenuItemNew_Click"), "Specialist", "(Undefined)", "Description", "Rising damp in hall", "Cost", "1200");
                SpecialistSurvey saved = (SpecialistSurvey)Field<ListView>(screen, "listViewSurveys").Items[0].Tag;
                // The saved survey is taken from the list row's Tag, and the cost is expected back
                // as the number 1200.
                Assert.Equal(new object[] { code, "(Undefined)", "Rising damp in hall", 1200.0 }, new object[] { saved.PropertyCode, saved.Specialist, saved.Description, saved.Cost });
            }
        }

        // The Decent Homes panel shows the property's saved assessment.
        [Fact]
        public void DecentHomesPanelShowsTheSavedAssessment()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlDecentHomes())
            {
                int code = Property("M-1", server);
                var dh = new DecentHomes { PropertyCode = code, DwellingType = "House or Bungalow", DH2KeyAge6 = "Old", DH2KeyPoor6 = true, DH4_1 = "No Efficient Heating" };
                // The calculation fills TotalCost and the other derived fields before the row is
                // saved, so the panel has a cost to show.
                new Lifespan.Business_Objects.DecentHomesBusObj().CalculateDecentHomes(dh, server, false);
                new DecentHomesDao().CreateDecentHomes(dh, server);
                Call(screen, "LoadFormData", code);
                // TotalCost is expected in "0.00" format under the current culture, with the
                // Compliant box unticked.
                Assert.Equal(new object[] { "House or Bungalow", dh.TotalCost.ToString("0.00"), false }, new object[] { Field<Control>(screen, "DwellingType").Text, Field<Control>(screen, "TotalCost").Text, Field<CheckBox>(screen, "Compliant").Checked });
                // Guards the comparison above against passing only because both sides show a zero
                // cost.
                Assert.True(dh.TotalCost > 0);
            }
        }

        // A new WHQS assessment (the dialog the WHQS screen's New opens) is calculated, saved and shown.
        [Fact]
        public void NewWhqsAssessmentIsCalculatedAndSaved()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormWHQS_Modify())
            {
                int code = Property("M-6", server), shown = 0;
                // The form raises this event with the property code after saving, and the test
                // records that code.
                form.UpdateParentControl += property => shown = property;
                form.LoadFormData(code, Lifespan.Core.Utilities.EditMode.Create);
                // ShowDialog is the handler here, so the timer answers the form itself.
                Answering(() => form.ShowDialog(), "SurveyorName", "W Surveyor", "Comments", "First visit");
                Whqs saved = new WHQSDao().SelectWhqs(code, server);
                // No item is failed, so the new assessment is expected to be saved as compliant.
                Assert.Equal(new object[] { code, "W Surveyor", "First visit", true }, new object[] { shown, saved.SurveyorName, saved.Comments, saved.Compliant });
            }
        }

        // A water measure description is added to its group.
        [Fact]
        public void WaterDescriptionIsAddedToItsGroup()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormSettingsWaterDescription())
            {
                // ListAdd is a helper from ShellJobTests, and its result is expected to include
                // the new entry.
                Assert.Contains("Flush little-used outlets weekly", ShellJobTests.ListAdd(form, -1, "Flush little-used outlets weekly"));
                // The description is expected to be stored under whatever group the form's combo
                // shows.
                Assert.Equal(Field<ComboBox>(form, "comboGroup").Text, ConvertAdapter.ToString(server.ExecuteScalar("select [GroupDescription] from [Lookup - Water Measures] where [Description] = 'Flush little-used outlets weekly'")));
            }
        }

        // A condition is added to the lookup the modules choose from.
        [Fact]
        public void ConditionIsAddedToTheLookup()
        {
            using (var form = new FormSettingsConditions())
            {
                Assert.Contains("Fair - monitor", ShellJobTests.ListAdd(form, -1, "Fair - monitor"));
                Assert.Contains(new LookupConditionDao().SelectMultipleLookupCondition().Cast<LookupCondition>(), c => c.Condition == "Fair - monitor");
            }
        }

        // A property attribute is added to those the attributes screen offers.
        [Fact]
        public void PropertyAttributeIsAddedToTheLookup()
        {
            using (var form = new FormSettingsPropertyAttributes())
            {
                Assert.Contains("Tenure", ShellJobTests.ListAdd(form, -1, "Tenure"));
                // The new attribute must also be given a MenuOrder above zero.
                Assert.Contains(new LookupPropertyAttributeDao().SelectMultipleLookupPropertyAttribute().Cast<LookupPropertyAttribute>(), a => a.Attribute == "Tenure" && a.MenuOrder > 0);
            }
        }

        // An item failed in the WHQS item editor, its cost entered over the lookup's, fails the assessment.
        [Fact]
        public void WhqsItemFailedWithItsCostFailsTheAssessment()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormWHQS_Edit())
            {
                int code = Property("M-7", server);
                new WHQSDao().CreateWhqs(new Whqs { PropertyCode = code, SurveyDate = DateTime.Today, SurveyorName = "W", Comments = "", CompliantOverrideReason = "" }, server);
                // Opens the item editor on item R1_2 of the saved assessment.
                form.LoadFormData(new WHQSDao().SelectWhqs(code, server), "R1_2");
                Answering(() => form.ShowDialog(), "R1_2Class", "Fail", "R1_2Override", "True", "R1_2Cost", "1500");
                Whqs saved = new WHQSDao().SelectWhqs(code, server);
                // The item cost is kept as the text "1500" and also summed into R1Cost as 1500,
                // and the failed item makes the assessment non-compliant.
                Assert.Equal(new object[] { "Fail", "1500", false, 1500.0 }, new object[] { saved.R1_2Class, saved.R1_2Cost, saved.Compliant, saved.R1Cost });
            }
        }

        // WHQS > Copy writes the assessment to the ticked properties only.
        [Fact]
        public void WhqsAssessmentIsCopiedToTheTickedProperties()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormCopyComponents())
            {
                // An organisation working to WHQS.
                SystemSettings.DecentHomesVersion = SystemSettings.ApplicationMode.WHQS;
                // Three properties under the prefix; the first holds the assessment to copy.
                int[] codes = { Property("M-8-1", server), Property("M-8-2", server), Property("M-8-3", server) };
                new WHQSDao().CreateWhqs(new Whqs { PropertyCode = codes[0], SurveyDate = DateTime.Today, SurveyorName = "W Copy", Comments = "", CompliantOverrideReason = "" }, server);
                ListViewItem[] list = null;
                Lifespan.Core.Utilities.PropertyFilter = new PropertyListFilter(server, ref list);
                Lifespan.Core.Utilities.PropertyFilter.CustomFilters.Add(new Lifespan.Business_Objects.ConventionalFilter(new Lifespan.Business_Objects.DataDictionary.SurveyModuleItem(
                    Lifespan.Business_Objects.DataDictionary.LifespanDataSets.PropertyAddress), "[Surveys - Properties].[UPRN] like 'M-8-%'", "M-8-"));
                Lifespan.Core.Utilities.PropertyFilter.GetProperties();
                // Of the filtered properties, only M-8-2 is ticked, so it should be the only copy
                // target.
                Lifespan.Core.Utilities.PropertyFilter.AddressItemArray.First(item => item.Text == "M-8-2").Checked = true;
                form.LoadFormData(codes[0], new FormCopyComponents.CopyOptions(false) { CopyWHQS = true });
                // SaveFields is called directly and must return true; the confirmation it asks is
                // answered with "Yes".
                Pressing("Yes", () => Assert.True((bool)Call(form, "SaveFields")));
                // M-8-2 gets the copied surveyor name, while M-8-3, left unticked, still has no
                // assessment, so the lookup gives null.
                Assert.Equal(new[] { "W Copy", null }, codes.Skip(1).Select(code => { Whqs w = new WHQSDao().SelectWhqs(code, server); return w == null ? null : w.SurveyorName; }));
            }
        }

        // A new HHSRS survey is scored from the risk bands and saved with its compliance and cost.
        [Fact]
        public void NewHhsrsSurveyIsScoredAndSaved()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlHHSRS())
            {
                int code = Property("M-11", server);
                Call(screen, "LoadFormData", code);
                // The test expects the chosen risk band to score the item 1000 and to leave both
                // the item and the survey non-compliant.
                Answering(() => Click(screen, "toolStripMenuItemNew_Click"), "SurveyorName", "A Surveyor", "R1_1Risk", "5 - Severe", "R1_1Cost", "750");
                Hhsrs saved = new HhsrsDao().SelectHhsrs(code, server);
                Assert.Equal(new object[] { "A Surveyor", 1000, false, false, 750.0 }, new object[] { saved.SurveyorName, saved.R1_1Score, saved.R1_1Compliant, saved.Compliant, saved.Cost });
            }
        }

        // The HHSRS survey form captions each hazard with the data dictionary's name of it.
        [Fact]
        public void HhsrsSurveyFormCaptionsTheHazardsByName()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlHHSRS())
            {
                Call(screen, "LoadFormData", Property("M-11C", server));
                string caption = null;
                ShellJobTests.Answering("OK", () => Click(screen, "toolStripMenuItemNew_Click"), form =>
                {
                    Control risk = form.Controls.Find("R1_1Risk", true)[0];
                    // The caption is taken to be the control placed just before the risk box in
                    // its parent's Controls collection.
                    caption = risk.Parent.Controls[risk.Parent.Controls.IndexOf(risk) - 1].Text;
                    // Cancelling closes the form without saving once the caption has been read.
                    form.DialogResult = DialogResult.Cancel;
                });
                Assert.Equal("Damp and Mould Growth", caption);
            }
        }

        // A cost that is not a number keeps the HHSRS survey form open, its message naming the field by the caption beside it.
        [Fact]
        public void HhsrsCostNotANumberIsNamedByItsCaption()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlHHSRS())
            {
                Call(screen, "LoadFormData", Property("M-11N", server));
                // This ShellJobTests helper returns the messages shown while the form was open.
                List<string> shown = ShellJobTests.Answering("OK", () => Click(screen, "toolStripMenuItemNew_Click"), form =>
                {
                    form.Controls.Find("R1_1Cost", true)[0].Text = "ten";
                    // The OK click meets the bad cost, shows the message and leaves the form open,
                    // so it is then cancelled to close it.
                    FindAll(form).OfType<Button>().First(b => b.Text == "OK").PerformClick();
                    form.DialogResult = DialogResult.Cancel;
                });
                Assert.Equal(new[] { "Damp and Mould Growth (Cost) must be a number." }, shown);
            }
        }

        // A water risk assessment and a sample taken under it are saved and listed.
        [Fact]
        public void WaterAssessmentAndItsSampleAreSavedAndListed()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlWaterRisk())
            {
                int code = Property("M-32", server);
                Call(screen, "LoadFormData", code);
                // The assessment is saved first, because the sample is taken under it.
                Answering(() => Click(screen, "toolStripMenuItemEditAssessment_Click"), "SurveyorName", "W Tester", "SummaryOfResults", "Tank clean");
                ((TabControl)screen.GetType().GetField("tabControlWater", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(screen)).SelectedIndex = 2;
                // The samples tab is selected before New, and the test relies on New then creating
                // a sample rather than another assessment.
                Answering(() => Click(screen, "toolStripMenuItemNew_Click"), "Source", "Cold tank", "isLegionellaDetected", "True");
                // Unlike Field, this GetField searches only the runtime type of the screen.
                ListView samples = (ListView)screen.GetType().GetField("listViewSamples", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(screen);
                WaterSample sample = (WaterSample)samples.Items[0].Tag;
                Assert.Equal(new object[] { 1, "Cold tank", true }, new object[] { samples.Items.Count, sample.Source, sample.isLegionellaDetected });
                Assert.Equal("Tank clean", ConvertAdapter.ToString(server.ExecuteScalar("select [SummaryOfResults] from [Surveys - Water - Assessments] where [PropertyCode] = " + code)));
            }
        }

        // A hazard description is added to the chosen assessment type and group.
        [Fact]
        public void FireHazardDescriptionIsAddedToItsTypeAndGroup()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormFire_Hazards())
            {
                // Gives the form an assessment type for the new hazard to be filed under.
                server.Execute("insert into [Lookup - Fire - Types] ([MenuOrder],[Type]) values (1, 'Block of flats')");
                form.Show();
                // The test expects index 1 of the group combo to be "Source of Fuel".
                Field<ComboBox>(form, "cboGroups").SelectedIndex = 1;
                Pressing("Ok", () => Click(form, "btnNew_Click"), "txtHazard", "Stored rubbish");
                System.Data.DataRow row = server.GetDataTable("select [DescriptionGroup], [Type], [OrderAppearsOnForm] from [Lookup - Fire Descriptions] where [Description] = 'Stored rubbish'").Rows[0];
                // The new hazard should be first in its group, so its order is 1 and it is the
                // only entry in lstHazards.
                Assert.Equal(new object[] { "Source of Fuel", "Hazard", 1, "Stored rubbish" }, new object[] { ConvertAdapter.ToString(row[0]), ConvertAdapter.ToString(row[1]), ConvertAdapter.ToInt32(row[2]),
                    string.Join("|", Field<ListBox>(form, "lstHazards").Items.Cast<string>()) });
            }
        }

        // A visit entered under a cyclical component is saved with its cost.
        [Fact]
        public void CyclicalVisitIsSavedUnderItsComponent()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlCyclicalMaintenance())
            {
                int code = Property("M-30", server);
                // A maintenance header row supplies the single component listed on the screen.
                server.Execute("insert into [Surveys - Maintenance - Header] ([PropertyCode],[AssetID],[Description1]) values (" + code + ", 'GAS-1', 'Gas boiler service')");
                Call(screen, "LoadFormData", code);
                ListView components = (ListView)screen.GetType().GetField("listViewComponents", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(screen);
                // The handle is created before the selection so that the new visit is entered
                // under the selected component.
                IntPtr handle = components.Handle;
                components.Items[0].Selected = true;
                // The cost text "85.5" is parsed under the current culture and expected back as
                // 85.5.
                Answering(() => Click(screen, "toolStripMenuItemNewVisit_Click"), "Cost", "85.5", "IsCompleted", "True");
                System.Data.DataRow visit = server.GetDataTable("select [Cost], [IsCompleted] from [Surveys - Maintenance - Cyclical Data] where [PropertyCode] = " + code).Rows[0];
                Assert.Equal(new object[] { 85.5, true }, new object[] { ConvertAdapter.ToDouble(visit["Cost"]), ConvertAdapter.ToBoolean(visit["IsCompleted"]) });
            }
        }

        // A new visit gives back the key of the row it wrote.
        [Fact]
        public void NewCyclicalVisitGivesTheKeyOfItsRow()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                int code = Property("M-31", server);
                // The returned key must identify the row just written, so reading by it gives back
                // the same property.
                int key = new CyclicalDataDao().CreateCyclicalData(new CyclicalData { PropertyCode = code, Cost = 42, AttachedDocument = "", AttachedPhotograph = "" }, server);
                // The null-conditional read makes a missing row fail the comparison instead of
                // throwing.
                Assert.Equal(code, new CyclicalDataDao().SelectCyclicalData(key, server)?.PropertyCode);
            }
        }

        // A visit saved and changed on a host whose culture writes a decimal comma keeps its cost.
        [Fact]
        public void CyclicalVisitSavedUnderADecimalCommaCultureKeepsItsCost()
        {
            var culture = System.Threading.Thread.CurrentThread.CurrentCulture;
            // The German culture writes 42.5 as "42,5", which tests how the cost is sent to the
            // database on both create and update.
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
            try
            {
                using (var server = new SQLServer(database.ConnectionString))
                {
                    var visit = new CyclicalData { PropertyCode = Property("M-31C", server), Cost = 42.5, AttachedDocument = "", AttachedPhotograph = "" };
                    // The new key is stored on the object, so the update below changes the same
                    // row.
                    visit.CyclicalDataCode = new CyclicalDataDao().CreateCyclicalData(visit, server);
                    double created = new CyclicalDataDao().SelectCyclicalData(visit.CyclicalDataCode, server).Cost;
                    visit.Cost = 7.25;
                    new CyclicalDataDao().UpdateCyclicalData(visit, server);
                    // Both the created cost and the updated cost must survive unchanged, 42.5 and
                    // then 7.25.
                    Assert.Equal(new[] { 42.5, 7.25 }, new[] { created, new CyclicalDataDao().SelectCyclicalData(visit.CyclicalDataCode, server).Cost });
                }
            }
            finally { System.Threading.Thread.CurrentThread.CurrentCulture = culture; }
        }

        // Copy a Property writes the property under the new UPRN with its surveys.
    }
}
