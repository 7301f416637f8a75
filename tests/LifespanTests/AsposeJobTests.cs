using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using DocumentFormat.OpenXml.Packaging;
using Lifespan;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>The jobs that stop at the Aspose licence check in the running program, each begun
    /// behind it: after the SetLicense line, or with the wrapper made without its constructor.</summary>
    public class AsposeJobTests : IClassFixture<ShippedDatabase>, IDisposable
    {
        readonly ShippedDatabase database;
        readonly string folder = Path.Combine(Path.GetTempPath(), "aspose-" + Guid.NewGuid().ToString("N"));

        public AsposeJobTests(ShippedDatabase database)
        {
            this.database = database;
            Directory.CreateDirectory(folder);
            database.LogOn();
        }

        public void Dispose() { Directory.Delete(folder, true); }

        /// <summary>Enters two properties with the given UPRN prefix; returns their codes as the IN list the handlers build.</summary>
        string TwoProperties(string prefix, SQLServer server, out int first, out int second)
        {
            var dao = new AddressDao();
            dao.CreateAddress(new Address { UPRN = prefix + "-1", Address1 = "1 Mill Lane", Town = "York", Postcode = "YO1 1AA" }, server);
            dao.CreateAddress(new Address { UPRN = prefix + "-2", Address1 = "2 Castle Street", Town = "Cardiff", Postcode = "CF1 2BB" }, server);
            first = dao.SelectAddress(prefix + "-1", server).PropertyCode;
            second = dao.SelectAddress(prefix + "-2", server).PropertyCode;
            return "(" + first + "," + second + ")";
        }

        /// <summary>
        /// Runs a report handler behind its licence line: its options dialog answered with the ticked properties, the format
        /// at the given place in its list, the given file and no opening; waits for the document (its progress window closed);
        /// returns the boxes it showed.
        /// </summary>
        static string Report(object owner, string handler, string file, int format = 0)
        {
            MethodInfo method = owner.GetType().GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance);
            List<string> shown = null;
            var open = Application.OpenForms.OfType<PropertyAssetsProgressBar>().ToList();  // not one an earlier test left open
            BehindTheLicence.Run(() => shown = ShellJobTests.Answering("OK", () =>
            {
                method.Invoke(owner, new[] { owner, EventArgs.Empty });
                ShellMoreJobTests.WaitFor(() => !Application.OpenForms.OfType<PropertyAssetsProgressBar>().Except(open).Any());
            }, dialog =>
            {
                ShellJobTests.Field<TextBox>(dialog, "textFilePath").Text = file;
                ShellJobTests.Field<ComboBox>(dialog, "comboFormat").SelectedIndex = format;
                ShellJobTests.Field<CheckBox>(dialog, "checkLaunch").Checked = false;
                ShellJobTests.Field<Button>(dialog, "buttonOK").PerformClick();
            }), method);
            return string.Join("\n", shown);
        }

        /// <summary>The text of a written Word file, one line per paragraph (table cells included).</summary>
        static string WordText(string file)
        {
            using (var doc = WordprocessingDocument.Open(file, false))
                return string.Join("\n", doc.MainDocumentPart.Document.Body.Descendants<DocumentFormat.OpenXml.Wordprocessing.Paragraph>().Select(p => p.InnerText));
        }

        // UserControlWHQS report and classification menu items, behind their licence lines.
        [Theory]
        [InlineData("toolStripMenuItemReport_Click", "Yes", "No")]
        [InlineData("toolStripMenuItem2_Click", "Acceptable Fail", "Pass")]
        public void WhqsDocumentMergesEachProperty(string handler, string firstItem, string secondItem)
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var whqs = new UserControlWHQS())
            {
                string prefix = handler == "toolStripMenuItem2_Click" ? "WC" : "WA";
                TwoProperties(prefix, server, out int first, out int second);
                string insert = "insert into [Surveys - WHQS] ([PropertyCode], [SurveyorName], [Compliant], [R1_1], [R1_1Class], [R1_1Cost], [R1Cost]) values (@code, 'A Surveyor', 0, @flag, @class, @cost, @cost)";
                server.Execute(insert, new SqlParameter("@code", first), new SqlParameter("@flag", true), new SqlParameter("@class", "Acceptable Fail"), new SqlParameter("@cost", 1234.5));
                server.Execute(insert, new SqlParameter("@code", second), new SqlParameter("@flag", false), new SqlParameter("@class", "Pass"), new SqlParameter("@cost", 80.0));
                ShellJobTests.PropertyList(server, new[] { first, second }, first, second);
                string dialogs = Report(whqs, handler, Path.Combine(folder, prefix + ".doc"));

                string[] lines = WordText(Path.Combine(folder, prefix + ".doc")).Split('\n');
                int one = Array.IndexOf(lines, prefix + "-1"), two = Array.IndexOf(lines, prefix + "-2");
                Assert.True(one >= 0 && two > one, dialogs);
                Assert.Contains("1 Mill Lane, York, YO1 1AA", lines[one + 2]);
                Assert.Equal(new[] { "1.1", firstItem }, lines.Skip(one).SkipWhile(l => l != "1.1").Take(2));
                Assert.Equal(new[] { "1.1", secondItem }, lines.Skip(two).SkipWhile(l => l != "1.1").Take(2));
                Assert.Contains("£1,234.50", lines.Skip(one).Take(two - one));
                Assert.Contains("£80.00", lines.Skip(two));
            }
        }

        // UserControlFireAssesment2 fire assessment report (all chosen properties), behind its licence line.
        [Fact]
        public void FireReportMergesAssessmentsAndTheirHazardRegions()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var fire = new UserControlFireAssesment2())
            {
                TwoProperties("FR", server, out int first, out int second);
                int type = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire - Types] ([Type]) values ('Communal area'); select @@IDENTITY"));
                int ignition = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire Descriptions] ([Description], [DescriptionGroup], [OrderAppearsOnForm]) values ('Portable heaters', 'Source of Ignition', 1); select @@IDENTITY"));
                int fuel = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire Descriptions] ([Description], [DescriptionGroup], [OrderAppearsOnForm]) values ('Stored rubbish', 'Source of Fuel', 1); select @@IDENTITY"));
                foreach (int code in new[] { first, second })
                {
                    int assessment = Convert.ToInt32(server.ExecuteScalar("insert into [Surveys - Fire - Assessments] ([PropertyCode], [AssessmentTypeCode], [RoomLocation], [SurveyorName]) values (@p, @t, @room, 'F Officer'); select @@IDENTITY",
                        new SqlParameter("@p", code), new SqlParameter("@t", type), new SqlParameter("@room", code == first ? "Stairwell" : "Bin store")));
                    server.Execute("insert into [Surveys - Fire - Hazards] ([FireAssessmentCode], [FireDescriptionCode], [IsPresent], [IsPATTested]) values (@a, @d, @present, 0)",
                        new SqlParameter("@a", assessment), new SqlParameter("@d", ignition), new SqlParameter("@present", code == first));
                    server.Execute("insert into [Surveys - Fire - Hazards] ([FireAssessmentCode], [FireDescriptionCode], [IsPresent], [IsPATTested]) values (@a, @d, 1, 0)",
                        new SqlParameter("@a", assessment), new SqlParameter("@d", fuel));
                }
                ShellJobTests.PropertyList(server, new[] { first, second }, first, second);
                string dialogs = Report(fire, "fireAssessmentToolStripMenuItem_Click", Path.Combine(folder, "fire.doc"));

                string[] lines = WordText(Path.Combine(folder, "fire.doc")).Split('\n');
                int one = Array.IndexOf(lines, "FR-1"), two = Array.IndexOf(lines, "FR-2");
                Assert.True(one >= 0 && two > one, dialogs);
                Assert.Equal(new[] { "Stairwell", "Portable heaters", "Yes", "No", "Stored rubbish", "Yes" },
                    lines.Skip(one).Where(l => l == "Stairwell" || l == "Portable heaters" || l == "Stored rubbish" || l == "Yes" || l == "No").Take(6));
                Assert.Equal(new[] { "Bin store", "Portable heaters", "No", "No", "Stored rubbish", "Yes" },
                    lines.Skip(two).Where(l => l == "Bin store" || l == "Portable heaters" || l == "Stored rubbish" || l == "Yes" || l == "No").Take(6));
            }
        }

        // UserControlFireAssesment2 fire report of the highlighted assessment alone: its risk protectors are listed.
        [Fact]
        public void FireReportOfTheHighlightedAssessmentListsItsProtectors()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var fire = new UserControlFireAssesment2())
            {
                TwoProperties("FP", server, out int first, out int second);
                int type = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire - Types] ([Type]) values ('Stairs'); select @@IDENTITY"));
                int doors = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Fire Descriptions] ([Description], [DescriptionGroup], [Type], [OrderAppearsOnForm]) values ('Fire doors', 'Doors', 'Risk Protection', 1); select @@IDENTITY"));
                int assessment;
                do  // one assessment, its code apart from the property's
                {
                    assessment = Convert.ToInt32(server.ExecuteScalar("insert into [Surveys - Fire - Assessments] ([PropertyCode], [AssessmentTypeCode], [RoomLocation], [SurveyorName]) values (@p, @t, 'Stairwell', 'F Officer'); select @@IDENTITY",
                        new SqlParameter("@p", first), new SqlParameter("@t", type)));
                    if (assessment == first) server.Execute("delete from [Surveys - Fire - Assessments] where [FireAssessmentCode] = @a", new SqlParameter("@a", assessment));
                } while (assessment == first);
                server.Execute("insert into [Surveys - Fire - Risk Protectors] ([PropertyCode], [FireAssessmentCode], [FireDescriptionCode], [Compliant], [Priority], [Action], [Cost], [Completed]) values (@p, @a, @d, 'No', 'High', 'Fit self-closer', 250, 0)",
                    new SqlParameter("@p", first), new SqlParameter("@a", assessment), new SqlParameter("@d", doors));
                ShellJobTests.PropertyList(server, new[] { first }, first);
                ModuleScreenTests.Call(fire, "LoadFormData", first);
                ListView list = ShellJobTests.Field<ListView>(fire, "listViewFireAssesments");
                IntPtr handle = list.Handle;
                list.Items[0].Selected = true;
                string file = Path.Combine(folder, "fire item.doc");
                MethodInfo method = typeof(UserControlFireAssesment2).GetMethod("fireAssessmentToolStripMenuItem_Click", BindingFlags.NonPublic | BindingFlags.Instance);
                List<string> shown = null;
                var open = Application.OpenForms.OfType<PropertyAssetsProgressBar>().ToList();
                BehindTheLicence.Run(() => shown = ShellJobTests.Answering("OK", () =>
                {
                    method.Invoke(fire, new object[] { fire, EventArgs.Empty });
                    ShellMoreJobTests.WaitFor(() => !Application.OpenForms.OfType<PropertyAssetsProgressBar>().Except(open).Any());
                }, dialog =>
                {
                    ShellJobTests.Field<RadioButton>(dialog, "radioHighlightedItem").Checked = true;
                    ShellJobTests.Field<TextBox>(dialog, "textFilePath").Text = file;
                    ShellJobTests.Field<CheckBox>(dialog, "checkLaunch").Checked = false;
                    ShellJobTests.Field<Button>(dialog, "buttonOK").PerformClick();
                }), method);

                string[] lines = WordText(file).Split('\n');
                Assert.True(Array.IndexOf(lines, "FP-1") >= 0, string.Join("\n", shown));
                Assert.Contains("Fire doors", lines);
                Assert.Contains("Fit self-closer", lines);
            }
        }

        // UserControlRdSAP2005 assessment report, behind its licence line.
        [Fact]
        public void RdSAP2005AssessmentMergesEachSurvey()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2005())
            {
                TwoProperties("RS", server, out int first, out int second);
                foreach (int code in new[] { first, second })
                    server.Execute("insert into [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] ([PropertyCode], [SAPrating], [SAPband], [BasementPresent], [MainsGasAvailable], [CylinderStatPresent], [SolarHeatingPresent], [PVpresent], [ConservatoryPresent], [ConservatoryDoubleGlazed], [FanAssistedPresent]) values (@p, @rating, @band, 0, @gas, 1, 0, 0, 0, 0, 0)",
                        new SqlParameter("@p", code), new SqlParameter("@rating", code == first ? 62 : 38), new SqlParameter("@band", code == first ? "D" : "F"), new SqlParameter("@gas", code == first));
                ShellJobTests.PropertyList(server, new[] { first, second }, first, second);
                string dialogs = Report(screen, "rdSAP2005AssessmentToolStripMenuItem_Click", Path.Combine(folder, "rdsap.doc"));

                string[] lines = WordText(Path.Combine(folder, "rdsap.doc")).Split('\n');
                int one = Array.IndexOf(lines, "RS-1"), two = Array.IndexOf(lines, "RS-2");
                Assert.True(one >= 0 && two > one, dialogs);
                string Value(int from, string field) => lines[Array.IndexOf(lines, field, from) + 1];
                Assert.Equal(new[] { "62", "D", "Yes", "No" }, new[] { "SAPrating", "SAPband", "MainsGasAvailable", "BasementPresent" }.Select(f => Value(one, f)));
                Assert.Equal(new[] { "38", "F", "No", "No" }, new[] { "SAPrating", "SAPband", "MainsGasAvailable", "BasementPresent" }.Select(f => Value(two, f)));
            }
        }

        // UserControlRdSAP2005 assessment report: the rooflight flags print as Yes or No, an unset one as nothing.
        [Fact]
        public void RdSAP2005AssessmentPrintsRooflightsAsYesOrNo()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2005())
            {
                TwoProperties("RL", server, out int first, out int second);
                server.Execute("insert into [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] ([PropertyCode], [BasementPresent], [MainsGasAvailable], [CylinderStatPresent], [SolarHeatingPresent], [PVpresent], [ConservatoryPresent], [ConservatoryDoubleGlazed], [FanAssistedPresent], [Rooflight1], [Rooflight2]) values (@p, 0, 1, 1, 0, 0, 0, 0, 0, 1, 0)",
                    new SqlParameter("@p", first));
                ShellJobTests.PropertyList(server, new[] { first }, first);
                string dialogs = Report(screen, "rdSAP2005AssessmentToolStripMenuItem_Click", Path.Combine(folder, "rooflights.doc"));

                string[] lines = WordText(Path.Combine(folder, "rooflights.doc")).Split('\n');
                int one = Array.IndexOf(lines, "RL-1");
                Assert.True(one >= 0, dialogs);
                Assert.Equal(new[] { "Yes", "No", "" }, new[] { "Rooflight1", "Rooflight2", "Rooflight3" }.Select(f => lines[Array.IndexOf(lines, f, one) + 1]));
            }
        }

        // PropertyAssets RdSAP 2005 / SAP 2001 relationship, behind its licence line: the file goes to the Recent folder,
        // which Mono gives as none (the working directory).
        [Fact]
        public void Sap2001RelationshipListsEachRatedProperty()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var window = (PropertyAssets)Activator.CreateInstance(typeof(PropertyAssets), true))
            {
                TwoProperties("SR", server, out int first, out int second);
                foreach (int code in new[] { first, second })
                    server.Execute("insert into [Surveys - Energy Survey - Improvements] ([PropertyCode], [SAPvalue], [PrimaryHeatingFuel]) values (@p, @sap, @fuel)",
                        new SqlParameter("@p", code), new SqlParameter("@sap", code == first ? 57.86 : 40.0), new SqlParameter("@fuel", code == first ? "Gas" : "Electricity (standard)"));
                string directory = Environment.CurrentDirectory, dialogs;
                Environment.CurrentDirectory = folder;
                try { dialogs = Report(window, "rdSAP2005RdSAP2001RelationshipToolStripMenuItem_Click", null); }
                finally { Environment.CurrentDirectory = directory; }

                string[] written = Directory.GetFiles(Path.Combine(folder, Environment.GetFolderPath(Environment.SpecialFolder.Recent)), "*.doc");
                Assert.True(written.Length == 1, dialogs);
                string[] lines = WordText(written[0]).Split('\n');
                Assert.Equal(new[] { "SR-1", "1 Mill Lane, York, YO1 1AA", "57.86", "MainsGas", "55", "SR-2", "2 Castle Street, Cardiff, CF1 2BB", "40", "Electricity", "41" },
                    lines.Skip(Array.IndexOf(lines, "SR-1")).Take(10));
            }
        }

        // PropertyAssets Home Finder report as a web page, behind its licence line (no photographs).
        [Fact]
        public void HomeFinderPlacesEachReferencedProperty()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var window = (PropertyAssets)Activator.CreateInstance(typeof(PropertyAssets), true))
            {
                TwoProperties("HF", server, out int first, out int second);
                foreach (int code in new[] { first, second })
                    foreach (var attribute in new[] { "HFReference", "HFDescription1", "HFAvailableDate" })
                        server.Execute("insert into [Surveys - Property Attributes] ([PropertyCode], [Attribute], [Value]) values (@p, @a, @v)",
                            new SqlParameter("@p", code), new SqlParameter("@a", attribute), new SqlParameter("@v", attribute == "HFReference" ? "REF" + code : attribute == "HFDescription1" ? (code == first ? "Two bedroom house" : "Ground floor flat") : "01/02/2027"));
                ShellJobTests.PropertyList(server, new[] { first, second }, first, second);
                string dialogs = Report(window, "homeFinderToolStripMenuItem_Click", Path.Combine(folder, "homefinder.html"), 3);

                Assert.True(File.Exists(Path.Combine(folder, "homefinder.html")), dialogs);
                string written = File.ReadAllText(Path.Combine(folder, "homefinder.html"));
                var at = new[] { "Home Finder", "1 Mill Lane, York", "Two bedroom house", "Reference: REF" + first, "2 Castle Street, Cardiff", "Ground floor flat", "Reference: REF" + second }.Select(s => written.IndexOf(s)).ToList();
                Assert.True(at.All(i => i >= 0) && at.SequenceEqual(at.OrderBy(i => i)), written);
            }
        }

        // arcHouse rates export (levels.csv): ExportRates, its ExportCsv begun after its licence lines.
        [Fact]
        public void ArchouseRatesExportWritesALevelPerGroupAndItem()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                int type = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Types] ([Type], [MenuOrder]) values ('Stock condition', 1); select @@IDENTITY"));
                int group = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Groups] ([RatesTypeCode], [RatesGroup]) values (@t, 'External'); select @@IDENTITY", new SqlParameter("@t", type)));
                int maintenance = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Maintenance Groups] ([MaintenanceGroup], [RatesGroupCode]) values ('Roofs', @g); select @@IDENTITY", new SqlParameter("@g", group)));
                int item = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Items] ([Item], [RatesGroupCode]) values ('Slate roof', @g); select @@IDENTITY", new SqlParameter("@g", group)));
                SystemSettings.ArchouseRatesExportFolder = folder;
                string Levelsfilepath = Path.Combine(SystemSettings.ArchouseRatesExportFolder, "levels.csv");
                BehindTheLicence.Run(new Lifespan.arcHouseInterface.ArchouseLink().ExportRates, typeof(Lifespan.arcHouseInterface.ArchouseLink).GetMethod("ExportCsv", BindingFlags.NonPublic | BindingFlags.Instance));

                Assert.Equal(new[] { "Stock condition,LS" + maintenance + ",Roofs,,No", "Stock condition,LSLEAF" + item + ",Slate roof,LS" + maintenance + ",Yes" },
                    File.ReadAllLines(Levelsfilepath).Where(l => l.StartsWith("Stock condition,")));
            }
        }

        // arcHouse maintenance import (datain.csv): ImportPlannedMaintenance, its ReadMaintenanceImportFile begun after its licence lines.
        [Fact]
        public void ArchouseMaintenanceImportReschedulesEachPropertysRenewal()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                TwoProperties("MI", server, out int first, out int second);
                int type = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Types] ([Type], [MenuOrder]) values ('Planned', 2); select @@IDENTITY"));
                int group = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Groups] ([RatesTypeCode], [RatesGroup]) values (@t, 'Internal'); select @@IDENTITY", new SqlParameter("@t", type)));
                int maintenance = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Maintenance Groups] ([MaintenanceGroup], [RatesGroupCode]) values ('Kitchens', @g); select @@IDENTITY", new SqlParameter("@g", group)));
                int item = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Items] ([Item], [RatesGroupCode]) values ('Kitchen', @g); select @@IDENTITY", new SqlParameter("@g", group)));
                server.Execute("insert into [Lookup - Condition Codes] ([Condition], [Default], [MenuOrder]) values ('Good', 1, 1)");
                server.Execute("insert into [Lookup - Priority Codes] ([Priority], [MenuOrder]) values ('Routine', 1)");
                int material = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Header] ([RatesItemCode], [Material]) values (@i, 'Standard'); select @@IDENTITY", new SqlParameter("@i", item)));
                int rates = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Data] ([RatesHeaderCode], [Life], [Cost]) values (@m, 20, 3000); select @@IDENTITY", new SqlParameter("@m", material)));
                foreach (int code in new[] { first, second })
                {
                    int header = Convert.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Header] ([PropertyCode], [MaintenanceGroupCode], [RatesItemCode], [RatesHeaderCode]) values (@p, @g, @i, @m); select @@IDENTITY",
                        new SqlParameter("@p", code), new SqlParameter("@g", maintenance), new SqlParameter("@i", item), new SqlParameter("@m", material)));
                    server.Execute("insert into [Surveys - Maintenance - Data] ([PropertyCode], [MaintenanceHeaderCode], [RatesItemCode], [RatesHeaderCode], [RatesDataCode], [ConditionCode], [PriorityCode], [ActionYear], [Completed], [Cost]) values (@p, @h, @i, @m, @r, @c, @pr, 2030, 0, 3000)",
                        new SqlParameter("@p", code), new SqlParameter("@h", header), new SqlParameter("@i", item), new SqlParameter("@m", material), new SqlParameter("@r", rates),
                        new SqlParameter("@c", new RatesDao().GetDefaultConditionCode(server)), new SqlParameter("@pr", new RatesDao().GetFirstPriorityCode(server)));
                }
                SystemSettings.ArchouseMaintenanceImportFolder = folder;
                File.WriteAllLines(Path.Combine(folder, "datain.csv"), new[] { "MI-1,LSLEAF" + item + "RENEWAL,2035", "MI-2,LSLEAF" + item + "RENEWAL,2040" });

                BehindTheLicence.Run(new Lifespan.arcHouseInterface.ArchouseLink().ImportPlannedMaintenance, typeof(Lifespan.arcHouseInterface.ArchouseLink).GetMethod("ReadMaintenanceImportFile", BindingFlags.NonPublic | BindingFlags.Instance));

                string Schedule(int code) => string.Join(" ", server.GetDataTable("select [ActionYear], [Completed] from [Surveys - Maintenance - Data] where [PropertyCode] = " + code + " order by [ActionYear]").Rows.Cast<DataRow>().Select(r => r[0] + (Convert.ToBoolean(r[1]) ? "done" : "")));
                int year = DateTime.Now.Year;
                Assert.Equal(year + "done " + string.Join(" ", Enumerable.Range(0, 5).Select(k => 2035 + 20 * k).Where(y => y < year + 50)), Schedule(first));
                Assert.Equal(year + "done " + string.Join(" ", Enumerable.Range(0, 5).Select(k => 2040 + 20 * k).Where(y => y < year + 50)), Schedule(second));
            }
        }
    }
}
