extern alias services;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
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
    /// The business functions (survey types, cost modelling, the file interfaces, Omniledger, the business objects),
    /// each run through the code its window or caller runs, against the stand-in with the shipped schema.
    /// </summary>
    public class BusinessFunctionTests : IClassFixture<ShippedDatabase>
    {
        readonly SQLServer server;

        public BusinessFunctionTests(ShippedDatabase database) { server = LogOn(database); }

        /// <summary>A survey type with one collection, component and rate, and one maintenance row of a property; returns the type's code.</summary>
        int SurveyType(string type, int property)
        {
            int code = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Types] ([Type], [MenuOrder]) values ('" + type + "', 1); select @@IDENTITY"));
            int group = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Groups] ([Group], [RatesTypeCode]) values ('Roofs', " + code + "); select @@IDENTITY"));
            int item = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Items] ([Item], [RatesGroupCode]) values ('Slate', " + group + "); select @@IDENTITY"));
            int header = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Header] ([PropertyCode], [RatesItemCode]) values (" + property + ", " + item + "); select @@IDENTITY"));
            server.Execute("insert into [Surveys - Maintenance - Data] ([MaintenanceHeaderCode], [PropertyCode], [RatesItemCode]) values (" + header + ", " + property + ", " + item + ")");
            return code;
        }


        /// <summary>Tools > Generic Interface: the file type, direction and file chosen, Run pressed, every message answered OK.</summary>
        internal static List<string> RunInterface(int fileType, bool import, string path)
        {
            using (var form = new Lifespan.Generic_Interface.FormInterface())
            {
                form.Show();
                Field<ComboBox>(form, "comboFileType").SelectedIndex = fileType;
                Field<RadioButton>(form, import ? "radioImport" : "radioExport").Checked = true;
                Field<TextBox>(form, "textFilePath").Text = path;
                Field<TextBox>(form, "textSeparator").Text = ",";
                Field<CheckBox>(form, "checkHeaders").Checked = false;
                return Answering("OK", () => Field<Button>(form, "buttonRun").PerformClick(), dialog => dialog.DialogResult = DialogResult.OK);
            }
        }

        static string File(params string[] lines)
        {
            string path = System.IO.Path.GetTempFileName();
            System.IO.File.WriteAllLines(path, lines);
            return path;
        }

        [Fact]
        public void AddressImportAddsThePropertyAndItsNewDistrict()
        {
            RunInterface(0, true, File("Riverside,Quay,Block A,Terrace,A1,A2,A3,A4,GI-1,1 Quay Street,,Bristol,,BS1 1AA,,,,,,,,,,,,,,Append"));
            Address added = new AddressDao().SelectAddress("GI-1", server);
            Assert.Equal(new[] { "1 Quay Street", "Bristol", "Riverside" }, new[] { added.Address1, added.Town, added.DistrictName });
        }

        [Fact]
        public void AddressExportWritesTheTickedProperties()
        {
            int ticked = Property(server, "GX-1"), other = Property(server, "GX-2");
            PropertyList(server, new[] { ticked, other }, ticked);
            new SelectedPropertiesDao().UpdateSelected(true, ticked, server);
            string path = System.IO.Path.GetTempFileName();
            RunInterface(0, false, path);
            string[] lines = System.IO.File.ReadAllLines(path);
            Assert.Single(lines.Where(l => l.Contains("GX-")));
            Assert.Contains("GX-1,GX-1 Mill Lane", lines.Single(l => l.Contains("GX-")));
        }

        [Fact]
        public void PropertyAttributeImportStoresTheValueOfTheProperty()
        {
            int property = Property(server, "GA-1");
            server.Execute("insert into [Lookup - Property - Attributes] ([Attribute], [MenuOrder]) values ('Heating', 1)");
            RunInterface(5, true, File("GA-1,Heating,Gas combi"));
            Assert.Equal("Gas combi", server.ExecuteScalar("select [Value] from [Surveys - Property Attributes] where [PropertyCode] = " + property));
        }

        // Schedule of rates import: a new rate takes its cost and life, and the DETR component marked as the default.
        [Fact]
        public void ScheduleOfRatesImportBuildsTypeCollectionComponentAndRate()
        {
            server.Execute("insert into [Lookup - DETR Components] ([Component],[Default],[Order]) values ('Roof', 0, 1)");
            int marked = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - DETR Components] ([Component],[Default],[Order]) values ('Windows', 1, 2); select @@IDENTITY"));
            RunInterface(6, true, File("Imported,Roofs,Pitched roof,Slate,Replace,False,Replace,,45.5,m2,60,,,,"));
            var rate = server.GetDataRow("select d.[Cost], d.[Life], d.[DetrComponentCode] from [Lookup - Rates Data] d inner join [Lookup - Rates Header] h on h.[RatesHeaderCode] = d.[RatesHeaderCode] inner join [Lookup - Rates Items] i on i.[RatesItemCode] = h.[RatesItemCode] inner join [Lookup - Rates Groups] g on g.[RatesGroupCode] = i.[RatesGroupCode] inner join [Lookup - Rates Types] t on t.[RatesTypeCode] = g.[RatesTypeCode] where t.[Type] = 'Imported' and g.[Group] = 'Roofs' and i.[Item] = 'Pitched roof'");
            Assert.Equal(new[] { 45.5, 60, marked }, new[] { ConvertAdapter.ToDouble(rate["Cost"]), ConvertAdapter.ToDouble(rate["Life"]), ConvertAdapter.ToDouble(rate["DetrComponentCode"]) });
        }


        /// <summary>A file line of count fields: the given leading ones, the rest empty.</summary>
        static string Line(int count, params string[] leading)
        {
            return string.Join(",", leading.Concat(Enumerable.Repeat("", count - leading.Length)));
        }

        [Fact]
        public void DecentHomesImportStoresTheAssessmentOfTheProperty()
        {
            int property = Property(server, "GD-1");
            string ages = string.Join(",", Enumerable.Repeat("Not Applicable", 14));
            RunInterface(3, true, File("GD-1,Flat,,Imported" + new string(',', 12) + ages + new string(',', 21) + "Gas or Oil Central Heating,Solid Wall,50mm or More" + new string(',', 64)));
            Assert.Equal("Imported", new DecentHomesDao().SelectDecentHomes(property, server).Comments);
        }

        [Fact]
        public void ApplianceImportAddsTheApplianceToTheProperty()
        {
            int property = Property(server, "GP-1");
            RunInterface(1, true, File(Line(59, "GP-1", "B-7", "Gas", "Boiler")));
            Assert.Equal("Boiler", server.ExecuteScalar("select [Appliance] from [Surveys - Appliances] where [PropertyCode] = " + property));
        }

        [Fact]
        public void AsbestosImportAddsTheSampleToTheProperty()
        {
            int property = Property(server, "GS-1");
            RunInterface(2, true, File(Line(34, "GS-1", "Management", "No Suspect Material", "GS-1-S-1", "Negative", "Internal", "Kitchen", "Wall")));
            Assert.Equal("GS-1-S-1", server.ExecuteScalar("select [SampleID] from [Surveys - Asbestos - Header] where [PropertyCode] = " + property));
        }

        [Fact]
        public void WhqsImportStoresTheAssessmentOfTheProperty()
        {
            int property = Property(server, "GW-1");
            RunInterface(7, true, File(Line(141, "GW-1", "", "Imported")));
            Assert.Equal("Imported", server.ExecuteScalar("select [Comments] from [Surveys - WHQS] where [PropertyCode] = " + property));
        }

        [Fact]
        public void PlannedMaintenanceImportAddsTheWorksAtTheRatesCost()
        {
            int property = Property(server, "GM-1");
            server.Execute("insert into [Lookup - Condition Codes] ([Condition]) values ('C1')");
            server.Execute("insert into [Lookup - Priority Codes] ([Priority]) values ('P1')");
            RunInterface(6, true, File("Planned,Roofs,Pitched roof,Slate,Replace,False,Replace,,40,m2,60,,,,"));
            RunInterface(4, true, File(Line(21, "GM-1", "Planned", "Roofs", "Pitched roof", "Slate", "Slate", "Replace", "C1", "P1", "2030", "10", "Quantity multiplied by Unit Cost")));
            var works = server.GetDataRow("select [ActionYear], [Cost] from [Surveys - Maintenance - Data] where [PropertyCode] = " + property + " order by [ActionYear]");
            Assert.Equal(new[] { 2030.0, 400.0 }, new[] { ConvertAdapter.ToDouble(works["ActionYear"]), ConvertAdapter.ToDouble(works["Cost"]) });
        }


        [Fact]
        public void OmniledgerSettingsKeepTheFolders()
        {
            using (var form = new Lifespan.OmniledgerInterface.Configuration())
            {
                form.Show();
                Field<TextBox>(form, "OmniledgerImportFolder").Text = "/tmp/omni-in";
                Field<TextBox>(form, "OmniledgerExportFolder").Text = "/tmp/omni-out";
                Field<Button>(form, "Save").PerformClick();
            }
            Assert.Equal(new[] { "/tmp/omni-in", "/tmp/omni-out" }, new[] { new SystemOrganisationSettings().OmniledgerImportFolder, new SystemOrganisationSettings().OmniledgerExportFolder });
        }

        // Omniledger > Configuration: an export option cleared and saved stays cleared when the settings are opened and saved again.
        [Fact]
        public void OmniledgerSettingsKeepAClearedExportOption()
        {
            for (int i = 0; i < 2; i++)
                using (var form = new Lifespan.OmniledgerInterface.Configuration())
                {
                    form.Show();
                    if (i == 0) Field<CheckBox>(form, "chkExportSAPScore").Checked = false;
                    Field<Button>(form, "Save").PerformClick();
                }
            Assert.False(new SystemOrganisationSettings().OmniledgerExportSAPScore);
        }

        [Fact]
        public void OmniledgerImportAddsThePropertiesOfTheNewestFile()
        {
            foreach (Utilities.LocationDescription level in Enum.GetValues(typeof(Utilities.LocationDescription)).Cast<Utilities.LocationDescription>().Take(8))
                new AddressDao().CreateLocationCategory(level, new LocationCategory { Name = "Undefined" }, server);
            string folder = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "omni-" + Guid.NewGuid().ToString("N"));
            System.IO.Directory.CreateDirectory(folder);
            System.IO.File.WriteAllText(System.IO.Path.Combine(folder, "200101prop.xml"), "<Props><Prop><UPRN>OM-1</UPRN><Addr1>Old</Addr1></Prop></Props>");
            System.IO.File.WriteAllText(System.IO.Path.Combine(folder, "260101prop.xml"), "<Props><Prop><UPRN>OM-1</UPRN><Addr1>1 Ledger Row</Addr1><Addr2/><Addr3>Leeds</Addr3><Addr4/><PCode>LS1 1AA</PCode><LastSurvDate/></Prop></Props>");
            using (var form = new Lifespan.OmniledgerInterface.Configuration())
            {
                form.Show();
                Field<TextBox>(form, "OmniledgerImportFolder").Text = folder;
                Answering("Yes", () => Field<Button>(form, "RunImport").PerformClick());
            }
            Address imported = new AddressDao().SelectAddress("OM-1", server);
            Assert.Equal(new[] { "1 Ledger Row", "Leeds", "LS1 1AA", "Undefined" }, new[] { imported.Address1, imported.Town, imported.Postcode, imported.DistrictName });
        }


        static void Click(object form, string handler)
        {
            form.GetType().GetMethod(handler, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(form, new object[] { form, EventArgs.Empty });
        }

        [Fact]
        public void SavedCostModelComesBackWithItsDesign()
        {
            using (var form = new CostModelling())
            {
                form.Show();
                var model = Field<CostModel>(form, "CurrentModel");
                model.ModelName = "Roofs to 2040";
                model.StartYear = 2031;
                model.EndYear = 2040;
                model.AnnualBudget = 250000;
                Answering("OK", () => Click(form, "MenuItemSave_Click"));
            }
            int code = ConvertAdapter.ToInt32(server.ExecuteScalar("select [ModelCode] from [Cost Models] where [ModelName] = 'Roofs to 2040'"));
            CostModel saved = new CostModelDao().SelectCostModel(code, server);
            Assert.Equal(new[] { 2031, 2040, 250000 }, new[] { saved.StartYear, saved.EndYear, saved.AnnualBudget });
        }

        [Fact]
        public void ModelManagerDeletesTheChosenModel()
        {
            int code = new CostModelDao().CreateCostModel(new CostModel { ModelName = "Old model" }, server);
            using (var form = new CostModelling_Manage())
            {
                form.LoadFormData(0);
                form.Show();
                ListView list = Field<ListView>(form, "ListViewModels");
                list.Items.Cast<ListViewItem>().Single(i => (int)i.Tag == code).Selected = true;
                Answering("Yes", () => Field<Button>(form, "DeleteModel").PerformClick());
            }
            Assert.Equal(0, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Cost Models] where [ModelCode] = " + code)));
        }



        /// <summary>A property with open works of one rate (10 a unit, quantity 20), each "'ActionType', year, cost"; returns its code.</summary>
        int Works(string uprn, params string[] works)
        {
            int property = Property(server, uprn);
            int header = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Header] ([PropertyCode]) values (" + property + "); select @@IDENTITY"));
            int condition = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Condition Codes] ([Condition]) values ('CM'); select @@IDENTITY"));
            rate = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Data] ([Cost], [Life], [ActionType]) values (10, 25, 'Replace'); select @@IDENTITY"));
            foreach (string item in works)
                server.Execute("insert into [Surveys - Maintenance - Data] ([MaintenanceHeaderCode], [PropertyCode], [ConditionCode], [RatesDataCode], [Completed], [Quantity], [ActionType], [ActionYear], [Cost]) values (" +
                    header + ", " + property + ", " + condition + ", " + rate + ", 0, 20, " + item + ")");
            return property;
        }

        int rate;

        /// <summary>Runs a job of the cost-modelling window and waits for its standard and then enhanced runs (the enhanced grid gets its columns last).</summary>
        static void RunModels(CostModelling form, Action job)
        {
            bool loaded = false;
            Field<DataGridView>(form, "EnhancedGridView").ColumnAdded += (s, e) => loaded = true;
            job();
            Wait(() => loaded);
        }

        static void Wait(Func<bool> done)
        {
            for (int wait = 0; !done() && wait < 400; wait++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
        }

        [Fact]
        public void ApplyingARateChangeRecostsTheRealWorksAndTheRate()
        {
            int property = Works("AP-1", "'Replace', 2041, 200");
            var model = new CostModel { StartYear = 2041, EndYear = 2042 };
            model.ModellingCommands.Add(new ModellingCommandContainer { CommandType = ModellingCommandContainer.CommandTypes.RateChange, RateCommand = new ChangeRateCommand(rate, 10, 15, 25, 25) });
            bool done = false;
            model.ApplyModelCompleteEvent += () => done = true;
            model.RunApplyEnhancedModel();
            Wait(() => done);
            Assert.Equal(new[] { 300.0, 15.0 }, new[] { ConvertAdapter.ToDouble(server.ExecuteScalar("select [Cost] from [Surveys - Maintenance - Data] where [PropertyCode] = " + property)),
                ConvertAdapter.ToDouble(server.ExecuteScalar("select [Cost] from [Lookup - Rates Data] where [RatesDataCode] = " + rate)) });
        }

        // Apply: the last section of the works belongs to a property outside the model (its works fall after the model's years), so a move of its rate leaves it alone.
        [Fact]
        public void ApplyingAMoveLeavesTheLastSectionOutsideTheModelAlone()
        {
            int property = Works("AM-1", "'Replace', 2060, 200");
            var model = new CostModel { StartYear = 2058, EndYear = 2059 };
            var command = new ModellingCommandContainer { CommandType = ModellingCommandContainer.CommandTypes.MoveWorks };
            command.MoveWorksCommands.Add(new MoveWorksCommand { RatesDataCode = rate, OriginalYearRangeStart = 2060, OriginalYearRangeEnd = 2060, NewYear = 2062 });
            model.ModellingCommands.Add(command);
            bool done = false;
            model.ApplyModelCompleteEvent += () => done = true;
            model.RunApplyEnhancedModel();
            Wait(() => done);
            Assert.Equal(2060, ConvertAdapter.ToInt32(server.ExecuteScalar("select [ActionYear] from [Surveys - Maintenance - Data] where [PropertyCode] = " + property)));
        }


        [Fact]
        public void EnhancedModelShowsTheWorksAtTheChangedRate()
        {
            int property = Works("EN-1", "'Replace', 2043, 200");
            PropertyList(server, new[] { property });
            var model = new CostModel { StartYear = 2043, EndYear = 2044 };
            bool standard = false, enhanced = false;
            model.StandardModelCompleteEvent += () => standard = true;
            model.EnhancedModelCompleteEvent += () => enhanced = true;
            model.RunStandardCostModel();
            Wait(() => standard);
            model.ModellingCommands.Add(new ModellingCommandContainer { CommandType = ModellingCommandContainer.CommandTypes.RateChange, RateCommand = new ChangeRateCommand(rate, 10, 15, 25, 25) });
            model.RunEnhancedCostModel();
            Wait(() => enhanced);
            Func<DataTable, double> total2043 = table => ConvertAdapter.ToDouble(table.Rows[table.Rows.Count - 1]["2043:Total"]);
            Assert.Equal(new[] { 200.0, 300.0 }, new[] { total2043(model.StandardTable), total2043(model.EnhancedTable) });
        }


        [Fact]
        public void CostSmoothingSpreadsTheCostliestGroupsOverTheYears()
        {
            var smoothing = new CostSmoothingCommand(2030, 2032);
            foreach (var cost in new[] { 100.0, 300.0, 200.0 })
                smoothing.Add(new SmoothingGroup { Works = { new SmoothingWorks(null, (int)cost, cost) { OriginalYear = 2030 } } });
            Assert.Equal(new[] { "200>2031", "100>2032" }, smoothing.Smooth().Select(m => m.RatesDataCode + ">" + m.NewYear));
        }


        [Fact]
        public void UndoGoesBackToTheEarlierModelAndRunsIt()
        {
            using (var form = new CostModelling())
            {
                form.Show();
                object states = Field<object>(form, "UndoRedo");
                foreach (var state in new[] { new CostModel { ModelName = "First", StartYear = 2045, EndYear = 2046 }, new CostModel { ModelName = "Second", StartYear = 2047, EndYear = 2048 } })
                    states.GetType().GetMethod("Add").Invoke(states, new object[] { state });
                RunModels(form, () => Click(form, "MenuItemUndo_Click"));
                Assert.Equal("First", Field<CostModel>(form, "CurrentModel").ModelName);
                Assert.Contains("2045:Total", Field<DataGridView>(form, "StandardGridView").Columns.Cast<DataGridViewColumn>().Select(c => c.Name));
            }
        }


        [Fact]
        public void EcohomesAssessmentScoresTheManagementCredits()
        {
            var eco = new Ecohomes { PropertyCode = Property(server, "EC-1"), Man1a = 1, Man1bOption2 = 1, Man2a = 1, Man4aOption1a = 1, Man4aOption1b = 1 };
            eco = new EcohomesBusObj().CalculateEcohomesAssessment(eco, server);
            Assert.Equal(new[] { 2, 1, 2, 5 }, new[] { (int)eco.Man1, (int)eco.Man2, (int)eco.Man4, (int)eco.ManTotal });
        }

        [Fact]
        public void CostModelTakesThePropertyListsFilter()
        {
            int kept = Works("TF-1", "'Replace', 2049, 60"), other = Works("TF-2", "'Replace', 2049, 900");
            PropertyList(server, new[] { kept, other });
            Utilities.PropertyFilter.CustomFilters.Add(new ConventionalFilter(new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress), "[Surveys - Properties].[UPRN] = 'TF-1'", "TF-1"));
            using (var form = new CostModelling())
            {
                form.Show();
                var model = Field<CostModel>(form, "CurrentModel");
                model.StartYear = 2049;
                model.EndYear = 2049;
                RunModels(form, () => Click(form, "MenuItemUsePropertyAssetsFilter_Click"));
                DataTable table = Field<CostModel>(form, "CurrentModel").StandardTable;
                Assert.Equal(60.0, ConvertAdapter.ToDouble(table.Rows[table.Rows.Count - 1]["2049:Total"]));
            }
        }


        [Fact]
        public void CostModelRunsOnASavedFilterChosenFromTheFilterManager()
        {
            int kept = Works("MF-1", "'Replace', 2050, 70"), other = Works("MF-2", "'Replace', 2050, 800");
            var design = new CustomFilterDesign { Name = "Only MF-1", UserName = "admin" };
            var container = new CustomFilterContainer();
            container.CustomFilters.Add(new ConventionalFilter(new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress), "[Surveys - Properties].[UPRN] = 'MF-1'", "MF-1"));
            design.FilterDesignXml = design.SerialiseCustomFilterContainer(container);
            new CustomFilterDesignDao().CreateCustomFilterDesign(design, server);
            PropertyList(server, new[] { kept, other });
            using (var form = new CostModelling())
            {
                form.Show();
                var model = Field<CostModel>(form, "CurrentModel");
                model.StartYear = 2050;
                model.EndYear = 2050;
                RunModels(form, () => Answering("OK", () => Click(form, "MenuItemManageFilters_Click"), manager =>
                {
                    Field<ListView>(manager, "listFilters").Items.Cast<ListViewItem>().Single(i => i.Text == "Only MF-1").Selected = true;
                    Field<Button>(manager, "buttonLoad").PerformClick();
                }));
                DataTable table = Field<CostModel>(form, "CurrentModel").StandardTable;
                Assert.Equal(70.0, ConvertAdapter.ToDouble(table.Rows[table.Rows.Count - 1]["2050:Total"]));
            }
        }


        [Fact]
        public void ModelWizardNamesTheModelAndRunsItOverItsYears()
        {
            int property = Works("WZ-1", "'Replace', 2052, 45");
            PropertyList(server, new[] { property });
            using (var form = new CostModelling())
            {
                form.Show();
                RunModels(form, () => Answering("OK", () => Click(form, "MenuItemEdit_Click"), wizard =>
                {
                    Field<TextBox>(wizard, "textModelName").Text = "Twenty fifties";
                    Field<NumericUpDown>(wizard, "numericEndYear").Value = 2053;
                    Field<NumericUpDown>(wizard, "numericStartYear").Value = 2052;
                    Field<Button>(wizard, "buttonOK").PerformClick();
                }));
                var model = Field<CostModel>(form, "CurrentModel");
                Assert.Equal("Twenty fifties", model.ModelName);
                Assert.Equal(45.0, ConvertAdapter.ToDouble(model.StandardTable.Rows[model.StandardTable.Rows.Count - 1]["2052:Total"]));
            }
        }

        [Fact]
        public void SwitchingACommandOffRunsTheEnhancedModelWithoutIt()
        {
            int property = Works("SW-1", "'Replace', 2054, 200");
            PropertyList(server, new[] { property });
            using (var form = new CostModelling())
            {
                form.Show();
                var model = Field<CostModel>(form, "CurrentModel");
                model.StartYear = 2054;
                model.EndYear = 2054;
                var command = new ModellingCommandContainer { CommandType = ModellingCommandContainer.CommandTypes.RateChange, RateCommand = new ChangeRateCommand(rate, 10, 15, 25, 25) };
                model.ModellingCommands.Add(command);
                RunModels(form, () => Click(form, "MenuItemRefresh_Click"));
                double on = ConvertAdapter.ToDouble(model.EnhancedTable.Rows[model.EnhancedTable.Rows.Count - 1]["2054:Total"]);
                var item = new ToolStripMenuItem { Tag = command, Checked = false };
                RunModels(form, () => typeof(CostModelling).GetMethod("CommandItem_CheckedChanged", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(form, new object[] { item, EventArgs.Empty }));
                Assert.Equal(new[] { 300.0, 200.0 }, new[] { on, ConvertAdapter.ToDouble(model.EnhancedTable.Rows[model.EnhancedTable.Rows.Count - 1]["2054:Total"]) });
            }
        }

        [Fact]
        public void StandardModelTotalsTheReplacementsOfEachYear()
        {
            int property = Works("CM-1", "'Replace', 2036, 400", "'Replace', 2036, 100", "'Repair', 2036, 50", "'Replace', 2037, 70");
            PropertyList(server, new[] { property });
            var model = new CostModel { StartYear = 2036, EndYear = 2037 };
            bool done = false;
            model.StandardModelCompleteEvent += () => done = true;
            model.RunStandardCostModel();
            Wait(() => done);
            DataRow totals = model.StandardTable.Rows[model.StandardTable.Rows.Count - 1];
            Assert.Equal(new[] { 500.0, 70.0 }, new[] { ConvertAdapter.ToDouble(totals["2036:Total"]), ConvertAdapter.ToDouble(totals["2037:Total"]) });
        }


        // The SAP 2001 relationship: a rating on a table point gives that point's rating, one between points lies between them.
        [Fact]
        public void Sap2001RelationshipKeepsTheTablePointsOfMainsGas()
        {
            Assert.Equal(new[] { 50, 54 }, new[] { 50, 55 }.Select(rating => new SAP2001BusObj().SAP2001Relationships(SAP2001BusObj.PrimaryHeatingFuel.MainsGas, rating)));
        }

        [Fact]
        public void WhqsAssessmentFailsTheCategoryAndPricesTheFailedAttribute()
        {
            server.Execute("insert into [WHQS - COSTS] ([AttributeFieldName], [Cost]) values ('R1_2', 1500)");
            var whqs = new WhqsBusObj().CalculateWhqsAssessment(new Whqs { R1_2Class = "Fail", R2_1Class = "AF - Cost" }, server, false);
            Assert.Equal(new object[] { false, 1500.0, true, 1 }, new object[] { whqs.R1Compliant, whqs.R1Cost, whqs.R2Compliant, whqs.TotalNonCompliantCategories });
        }

        [Fact]
        public void HhsrsScoresComeFromTheShippedRiskBandsAndSevereFails()
        {
            var hhsrs = new HhsrsBusObj(new Hhsrs { R1_1Risk = "5 - Severe", R1_2Risk = "3 - Moderate" }).CompleteScoresAndComplianceFromLookup(new HhsrsDao().GetRisksLookupTable(server));
            Assert.Equal(new object[] { 1000, false, 200, true }, new object[] { hhsrs.R1_1Score, hhsrs.R1_1Compliant, hhsrs.R1_2Score, hhsrs.R1_2Compliant });
        }

        [Fact]
        public void AnnualisedCostSpreadsTheWorksOverTheYearsWithoutADiscountRate()
        {
            SystemSettings.DiscountRate = 0;
            var totals = new System.Collections.Hashtable { { (short)2030, 1000.0 }, { (short)2031, 500.0 }, { (short)2040, 999.0 } };
            Assert.Equal(300.0, new MaintenanceBusObj().AnnualisedCost(totals, 2030, 2034));
        }


        [Fact]
        public void ErrorReportIsFiledWithTheReportingService()
        {
            var free = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            free.Start();
            int port = ((System.Net.IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            string data = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "err-" + Guid.NewGuid().ToString("N"));
            new System.Threading.Thread(() => services::LifespanServices.Program.Main(new[] { port.ToString(), data, "" })) { IsBackground = true }.Start();
            Lifespan.Properties.Settings.Default["Lifespan_BrireRelErrorReporting_ErrorReporting"] = "http://localhost:" + port + "/ErrorReporting";
            Wait(() => { try { new System.Net.Sockets.TcpClient("127.0.0.1", port).Close(); return true; } catch (System.Net.Sockets.SocketException) { return false; } });
            using (var form = new Lifespan.Forms.FormErrorReporting())
            {
                form.LoadFormData(new Exception("Disk full"));
                form.Show();
                Answering("OK", () => Field<Button>(form, "buttonSend").PerformClick());
            }
            Assert.Contains("Summary: Disk full", System.IO.File.ReadAllText(System.IO.Path.Combine(data, "ErrorReports", "1.txt")));
        }


        [Fact]
        public void ProjectManagementWindowListsTheUsersProjects()
        {
            var free = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            free.Start();
            int port = ((System.Net.IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            string data = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "pm-" + Guid.NewGuid().ToString("N"));
            System.IO.Directory.CreateDirectory(data);
            System.IO.File.WriteAllText(System.IO.Path.Combine(data, "users.xml"), "<Users><User><Name>pm</Name><Password>pw</Password><UserID>7</UserID></User></Users>");
            System.IO.File.WriteAllText(System.IO.Path.Combine(data, "projects-7.xml"), "<ProjectCollection><Project><ProjectID>3</ProjectID><Name>Roofs 2027</Name></Project></ProjectCollection>");
            var dir = new System.IO.DirectoryInfo(System.IO.Path.GetDirectoryName(typeof(StandInServer).Assembly.Location));
            while (!System.IO.Directory.Exists(System.IO.Path.Combine(dir.FullName, "stubs"))) dir = dir.Parent;
            var stand = System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo("mono", "\"" + System.IO.Path.Combine(dir.FullName, "stubs/ProjectManagementService/bin/Debug/net48/ProjectManagementService.exe") + "\" " + port + " \"" + data + "\"") { UseShellExecute = false, RedirectStandardOutput = true });
            try
            {
                Wait(() => { try { new System.Net.Sockets.TcpClient("127.0.0.1", port).Close(); return true; } catch (System.Net.Sockets.SocketException) { return false; } });
                Lifespan.Properties.Settings.Default["Lifespan_ProjectManagement_Service"] = "http://localhost:" + port + "/ProjectManagement";
                SystemSettings.ProjectManagementUserName = "pm";
                SystemSettings.ProjectManagementPassword = "pw";
                using (var form = new CustomReports_ProjectManagement { IsEmpty = true })
                {
                    form.Show();
                    ComboBox projects = Field<ComboBox>(form, "ProjectList");
                    Wait(() => projects.Items.Count > 0);
                    Assert.Equal(new[] { "Roofs 2027" }, projects.Items.Cast<object>().Select(projects.GetItemText));
                }
            }
            finally { stand.Kill(); }
        }

        [Fact]
        public void DeletingASurveyTypeDeletesItsMaintenanceRecords()
        {
            int property = Property(server, "RT-1");
            SurveyType("Stock condition", property);
            using (var form = new FormRatesTypes())
            {
                form.Show();
                ListBox list = Field<ListBox>(form, "AttributeList");
                list.SelectedIndex = list.Items.Cast<RatesType>().ToList().FindIndex(t => t.Type == "Stock condition");
                Answering("Yes", () => Field<Button>(form, "Delete").PerformClick());
            }
            Assert.Equal(0, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Rates Types] where [Type] = 'Stock condition'")));
            Assert.Equal(0, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Surveys - Maintenance - Data] where [PropertyCode] = " + property)));
        }

        [Fact]
        public void NewSurveyTypeIsSavedFromItsDialog()
        {
            using (var form = new FormRatesTypes())
            {
                form.Show();
                Answering("OK", () => Field<Button>(form, "New").PerformClick(), dialog =>
                {
                    Field<TextBox>(dialog, "textType").Text = "Gas servicing";
                    Field<Button>(dialog, "buttonOK").PerformClick();
                });
                Assert.Contains("Gas servicing", Field<ListBox>(form, "AttributeList").Items.Cast<RatesType>().Select(t => t.Type));
            }
            Assert.Equal(1, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Rates Types] where [Type] = 'Gas servicing'")));
        }
    }
}
