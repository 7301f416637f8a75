using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization;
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

        /// <summary>The embedded template, found as Utilities.GetManifestResource finds it in the program's assembly.</summary>
        static Stream Template(string name)
        {
            Assembly program = typeof(Utilities).Assembly;
            return program.GetManifestResourceStream(program.GetManifestResourceNames().Last(n => n.EndsWith(name)));
        }

        /// <summary>A merge handler nested privately in a module's control, made as the handler makes it.</summary>
        static Aspose.Words.Reporting.IFieldMergingCallback Handler(Type control)
        {
            return (Aspose.Words.Reporting.IFieldMergingCallback)Activator.CreateInstance(control.GetNestedType("HandleMergeField", BindingFlags.NonPublic), true);
        }

        /// <summary>Runs a job that ends in a message box, closing each dialog it opens; returns the dialogs' texts.</summary>
        static string Dismissing(Action job)
        {
            var seen = new List<string>();
            using (var timer = new Timer { Interval = 100 })
            {
                timer.Tick += (s, e) =>
                {
                    foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList())
                    {
                        seen.Add(f.Text + ": " + string.Join(" ", f.Controls.Cast<Control>().Select(c => c.Text)));
                        f.Close();
                    }
                };
                timer.Start();
                job();
            }
            return string.Join("\n", seen);
        }

        /// <summary>The text of a written Word file, one line per paragraph (table cells included).</summary>
        static string WordText(string file)
        {
            using (var doc = WordprocessingDocument.Open(file, false))
                return string.Join("\n", doc.MainDocumentPart.Document.Body.Descendants<DocumentFormat.OpenXml.Wordprocessing.Paragraph>().Select(p => p.InnerText));
        }

        // UserControlWHQS report and classification menu items, after their licence lines.
        [Theory]
        [InlineData("WHQS Assessment.docx", "Yes", "No")]
        [InlineData("WHQS Assessment Classification.docx", "Acceptable Fail", "Pass")]
        public void WhqsDocumentMergesEachProperty(string template, string firstItem, string secondItem)
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                string prefix = template.Contains("Classification") ? "WC" : "WA";
                string codes = TwoProperties(prefix, server, out int first, out int second);
                string insert = "insert into [Surveys - WHQS] ([PropertyCode], [SurveyorName], [Compliant], [R1_1], [R1_1Class], [R1_1Cost], [R1Cost]) values (@code, 'A Surveyor', 0, @flag, @class, @cost, @cost)";
                server.Execute(insert, new SqlParameter("@code", first), new SqlParameter("@flag", true), new SqlParameter("@class", "Acceptable Fail"), new SqlParameter("@cost", 1234.5));
                server.Execute(insert, new SqlParameter("@code", second), new SqlParameter("@flag", false), new SqlParameter("@class", "Pass"), new SqlParameter("@cost", 80.0));
                string query = "select [UPRN],dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) AS Address, [Surveys - WHQS].* from [Surveys - Properties] inner join [Surveys - WHQS] on [Surveys - Properties].[PropertyCode] = [Surveys - WHQS].[PropertyCode] ";
                query += " where [Surveys - Properties].[PropertyCode] IN " + codes;
                query += " order by [UPRN]";

                var wrapper = new AsposeWordsWrapper(new Aspose.Words.Document(Template(template)), query, null, string.Empty, true,
                    Handler(typeof(UserControlWHQS)), false, Aspose.Words.SaveFormat.Doc);
                wrapper.CustomReportName = Path.Combine(folder, prefix + ".doc");
                string dialogs = Dismissing(wrapper.GenerateWordDocument);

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

        // UserControlFireAssesment2 fire assessment report (all chosen properties), after its licence line.
        [Fact]
        public void FireReportMergesAssessmentsAndTheirHazardRegions()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                string codes = TwoProperties("FR", server, out int first, out int second);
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
                string DataQuery = @"SELECT [Surveys - Fire - Assessments].FireAssessmentCode, [Surveys - Properties].PropertyCode, [Surveys - Properties].UPRN, dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) AS Address,(SELECT TOP 1 [Filename] FROM [Surveys - Photographs] WHERE [Surveys - Photographs].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [MainPhotograph] = 1) as FileName,[Lookup - Fire - Types].Type, [Surveys - Fire - Assessments].FloorNumber, [Surveys - Fire - Assessments].RoomLocation,[Surveys - Fire - Assessments].AssessmentDate,[Surveys - Fire - Assessments].SurveyorName, [Surveys - Fire - Assessments].ConsultantName FROM [Surveys - Fire - Assessments] inner JOIN [Surveys - Properties] ON [Surveys - Fire - Assessments].PropertyCode = [Surveys - Properties].PropertyCode INNER JOIN [Lookup - Fire - Types] ON [Surveys - Fire - Assessments].AssessmentTypeCode = [Lookup - Fire - Types].AssessmentTypeCode "
                    + "WHERE [Surveys - Properties].[PropertyCode] IN " + codes;
                string Hazards = @"SELECT [Lookup - Fire Descriptions].Description, [Surveys - Fire - Hazards].FireAssessmentCode,[Surveys - Fire - Hazards].IsPresent, [Surveys - Fire - Hazards].IsPATTested, [Lookup - Fire Descriptions].OrderAppearsOnForm FROM [Lookup - Fire Descriptions] INNER JOIN [Surveys - Fire - Hazards] ON [Lookup - Fire Descriptions].FireDescriptionCode = [Surveys - Fire - Hazards].FireDescriptionCode "
                    + "WHERE( [Surveys - Fire - Hazards].FireAssessmentCode in (select FireAssessmentCode from [Surveys - Fire - Assessments] where [Surveys - Fire - Assessments].PropertyCode IN " + codes + ") and [Lookup - Fire Descriptions].[DescriptionGroup] = '{0}') order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";
                var regions = new List<AsposeWordsWrapper.RegionQuery>
                {
                    new AsposeWordsWrapper.RegionQuery(server.GetDataTable(string.Format(Hazards, "Source of Ignition")), "FireAssessmentCode", "OrderAppearsOnForm", "Ignition"),
                    new AsposeWordsWrapper.RegionQuery(server.GetDataTable(string.Format(Hazards, "Source of Fuel")), "FireAssessmentCode", "OrderAppearsOnForm", "Fuel"),
                    new AsposeWordsWrapper.RegionQuery(server.GetDataTable(string.Format(Hazards, "Source of Oxygen")), "FireAssessmentCode", "OrderAppearsOnForm", "Oxygen"),
                };

                var wrapper = new AsposeWordsWrapper(new Aspose.Words.Document(Template("Fire Risk Assessment Report.docx")), DataQuery, regions, string.Empty, true,
                    Handler(typeof(UserControlFireAssesment2)), false, Aspose.Words.SaveFormat.Doc);
                wrapper.CustomReportName = Path.Combine(folder, "fire.doc");
                string dialogs = Dismissing(wrapper.GenerateWordDocument);

                string[] lines = WordText(Path.Combine(folder, "fire.doc")).Split('\n');
                int one = Array.IndexOf(lines, "FR-1"), two = Array.IndexOf(lines, "FR-2");
                Assert.True(one >= 0 && two > one, dialogs);
                Assert.Equal(new[] { "Stairwell", "Portable heaters", "Yes", "No", "Stored rubbish", "Yes" },
                    lines.Skip(one).Where(l => l == "Stairwell" || l == "Portable heaters" || l == "Stored rubbish" || l == "Yes" || l == "No").Take(6));
                Assert.Equal(new[] { "Bin store", "Portable heaters", "No", "No", "Stored rubbish", "Yes" },
                    lines.Skip(two).Where(l => l == "Bin store" || l == "Portable heaters" || l == "Stored rubbish" || l == "Yes" || l == "No").Take(6));
            }
        }

        // UserControlRdSAP2005 assessment report, after its licence line.
        [Fact]
        public void RdSAP2005AssessmentMergesEachSurvey()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                string codes = TwoProperties("RS", server, out int first, out int second);
                foreach (int code in new[] { first, second })
                    server.Execute("insert into [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] ([PropertyCode], [SAPrating], [SAPband], [BasementPresent], [MainsGasAvailable], [CylinderStatPresent], [SolarHeatingPresent], [PVpresent], [ConservatoryPresent], [ConservatoryDoubleGlazed], [FanAssistedPresent]) values (@p, @rating, @band, 0, @gas, 1, 0, 0, 0, 0, 0)",
                        new SqlParameter("@p", code), new SqlParameter("@rating", code == first ? 62 : 38), new SqlParameter("@band", code == first ? "D" : "F"), new SqlParameter("@gas", code == first));
                string sql = @"select [UPRN], Address1, Postcode, dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) AS Address, (SELECT TOP 1 [FileName] FROM [Surveys - Photographs] WHERE [Surveys - Photographs].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [MainPhotograph] = 1) As PhotographFilename, [BasementPresent],[ConservatoryDoubleGlazed],[ConservatoryPresent],[CylinderStatPresent],[MainsGasAvailable],[SAPrating],[SAPband],[SolarHeatingPresent],[FanAssistedPresent],[PVpresent],Convert(varchar, [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[SurveyDate], 103) as SurveyDate from [Surveys - Properties] inner join [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] on [Surveys - Properties].[PropertyCode] = [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[PropertyCode] where [Surveys - Properties].[PropertyCode] IN " + codes + @" order by [UPRN]";

                var wrapper = new AsposeWordsWrapper(new Aspose.Words.Document(Template("RdSAP2005 Assessment.docx")), sql, null, "PhotographFilename", true,
                    Handler(typeof(UserControlRdSAP2005)), false, Aspose.Words.SaveFormat.Doc);
                wrapper.CustomReportName = Path.Combine(folder, "rdsap.doc");
                string dialogs = Dismissing(wrapper.GenerateWordDocument);

                string[] lines = WordText(Path.Combine(folder, "rdsap.doc")).Split('\n');
                int one = Array.IndexOf(lines, "RS-1"), two = Array.IndexOf(lines, "RS-2");
                Assert.True(one >= 0 && two > one, dialogs);
                string Value(int from, string field) => lines[Array.IndexOf(lines, field, from) + 1];
                Assert.Equal(new[] { "62", "D", "Yes", "No" }, new[] { "SAPrating", "SAPband", "MainsGasAvailable", "BasementPresent" }.Select(f => Value(one, f)));
                Assert.Equal(new[] { "38", "F", "No", "No" }, new[] { "SAPrating", "SAPband", "MainsGasAvailable", "BasementPresent" }.Select(f => Value(two, f)));
            }
        }

        // PropertyAssets RdSAP 2005 / SAP 2001 relationship: the rows as the handler fills them, then its steps after the licence line.
        [Fact]
        public void Sap2001RelationshipListsEachRatedProperty()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                TwoProperties("SR", server, out int first, out int second);
                foreach (int code in new[] { first, second })
                    server.Execute("insert into [Surveys - Energy Survey - Improvements] ([PropertyCode], [SAPvalue], [PrimaryHeatingFuel]) values (@p, @sap, @fuel)",
                        new SqlParameter("@p", code), new SqlParameter("@sap", code == first ? 57.86 : 40.0), new SqlParameter("@fuel", code == first ? "Gas" : "Electricity (standard)"));
                string strSql = "select [UPRN], dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) AS Address, ROUND([SAPvalue],2), [PrimaryHeatingFuel], '' As Sap2005Rating from [Surveys - Properties] inner join [Surveys - Energy Survey - Improvements] ON [Surveys - Energy Survey - Improvements].[PropertyCode] = [Surveys - Properties].[PropertyCode] where [SAPvalue]>0";
                DataTable dt = server.GetDataTable(strSql);
                SAP2001BusObj boSap2001 = new SAP2001BusObj();
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    SAP2001BusObj.PrimaryHeatingFuel eFuel = boSap2001.HeatingFuel(dt.Rows[i][3].ToString());
                    dt.Rows[i][3] = eFuel.ToString();
                    dt.Rows[i][4] = boSap2001.SAP2001Relationships(eFuel, (int)ConvertAdapter.ToDouble(dt.Rows[i][2])).ToString();
                }

                var doc = new Aspose.Words.Document(Template("SAP2001Relationship.docx"));
                doc.MailMerge.ExecuteWithRegions(dt);
                string strPath = Path.Combine(folder, DateTime.Now.Ticks + ".doc");
                doc.Save(strPath, Aspose.Words.SaveFormat.Doc);

                string[] lines = WordText(strPath).Split('\n');
                int one = Array.IndexOf(lines, "SR-1");
                Assert.Equal(new[] { "SR-1", "1 Mill Lane, York, YO1 1AA", "57.86", "MainsGas", dt.Rows[0][4].ToString(), "SR-2", "2 Castle Street, Cardiff, CF1 2BB", "40", "Electricity", dt.Rows[1][4].ToString() },
                    lines.Skip(one).Take(10));
            }
        }

        // PropertyAssets Home Finder report, its steps after the licence line (no photographs).
        [Fact]
        public void HomeFinderPlacesEachReferencedProperty()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                string codes = TwoProperties("HF", server, out int first, out int second);
                foreach (int code in new[] { first, second })
                    foreach (var attribute in new[] { "HFReference", "HFDescription1", "HFAvailableDate" })
                        server.Execute("insert into [Surveys - Property Attributes] ([PropertyCode], [Attribute], [Value]) values (@p, @a, @v)",
                            new SqlParameter("@p", code), new SqlParameter("@a", attribute), new SqlParameter("@v", attribute == "HFReference" ? "REF" + code : attribute == "HFDescription1" ? (code == first ? "Two bedroom house" : "Ground floor flat") : "01/02/2027"));
                string strSql = "select Address1, Town, (SELECT TOP 1 [FileName] FROM [Surveys - Photographs] WHERE [Surveys - Photographs].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [MainPhotograph] = 1) As PhotographFilename, (SELECT TOP 1 [Value] FROM [Surveys - Property Attributes] WHERE [Surveys - Property Attributes].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [Attribute] = 'HFDescription1') As HFDescription1, (SELECT TOP 1 [Value] FROM [Surveys - Property Attributes] WHERE [Surveys - Property Attributes].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [Attribute] = 'HFDescription2') As HFDescription2, (SELECT TOP 1 [Value] FROM [Surveys - Property Attributes] WHERE [Surveys - Property Attributes].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [Attribute] = 'HFAvailableDate') As HFAvailableDate, (SELECT TOP 1 [Value] FROM [Surveys - Property Attributes] WHERE [Surveys - Property Attributes].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [Attribute] = 'HFReference') As HFReference from [Surveys - Properties] where PropertyCode IN " + codes;

                AsposeWordsWrapper oAW = new AsposeWordsWrapper();
                var doc = new Aspose.Words.Document(Path.Combine(Utilities.GetApplicationDirectory(), "Home Finder Template.doc"));
                var docOutput = doc.Clone();
                docOutput.Sections.Clear();
                DataTable dtHomeFinder = server.GetDataTable(strSql);
                string innerHtml = new StreamReader(Template("Home Finder InnerHtml.html")).ReadToEnd();
                var alHTML = new ArrayList();
                for (int j = 0; j < dtHomeFinder.Rows.Count; j++)
                {
                    string html = innerHtml;
                    foreach (string field in new[] { "Address1", "Town", "HFDescription1", "HFDescription2", "HFAvailableDate", "HFReference" })
                        html = html.Replace("_" + field + "_", ConvertAdapter.ToString(dtHomeFinder.Rows[j][field]));
                    alHTML.Add(html.Replace("_Photo_", "No Photo"));
                }
                var docA = doc.Clone();
                var builder = new Aspose.Words.DocumentBuilder(docA);
                builder.MoveToBookmark("InsertHtml");
                builder.InsertHtml("<table cellpadding=5 style\"width:1000;\"><tr>" + string.Concat(alHTML.Cast<string>().Select(h => "<td align=center valign=top style\"width:250;height:250;\">" + h + "</td>")) + "</tr></table>");
                oAW.AppendToDocument(docOutput, docA);
                oAW.CustomReportName = Path.Combine(folder, "homefinder.html");
                string strFileName = oAW.SaveDocument(docOutput, Aspose.Words.SaveFormat.Html);

                string written = File.ReadAllText(strFileName);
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
