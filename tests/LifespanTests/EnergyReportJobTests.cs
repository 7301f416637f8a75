using System;
using System.Data.SqlClient;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Xunit;
using static LifespanTests.ModuleScreenTests;

namespace LifespanTests
{
    /// <summary>The RdSAP 2009 edit form's floor copy, the CiHA actual assessment, reports and charts, and the RdSAP 9.91 custom
    /// report, run through their handlers on the shipped database (helpers of ModuleScreenTests, EnergyScreenMoreTests and ScreenMoreJobTests).</summary>
    public class EnergyReportJobTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        readonly ScreenMoreJobTests screens;

        public EnergyReportJobTests(ShippedDatabase database)
        {
            this.database = database;
            screens = new ScreenMoreJobTests(database);
        }

        /// <summary>Runs a CiHA report handler with the program's folder in a folder of its own; returns the file it wrote there.</summary>
        static string Written(FormRdSAP2009_ALTAZO form, string handler, string file)
        {
            string folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "e2-" + Guid.NewGuid().ToString("N"))).FullName, previous = Environment.CurrentDirectory;
            Environment.CurrentDirectory = folder;
            // The program then opens the file with the desktop's program, which Mono refuses (see the README).
            try { Record.Exception(() => Click(form, handler)); }
            finally { Environment.CurrentDirectory = previous; }
            return Directory.GetFiles(folder, file, SearchOption.AllDirectories).Single();
        }

        /// <summary>The text that pdftotext reads from the file.</summary>
        internal static string Text(string pdf)
        {
            using (var process = System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo("pdftotext", "\"" + pdf + "\" -") { UseShellExecute = false, RedirectStandardOutput = true }))
                return process.StandardOutput.ReadToEnd();
        }

        // Copy Ground Floor copies the ground floor's area, height and perimeter into each upper storey of the dwelling.
        [Fact]
        public void RdSAP2009GroundFloorIsCopiedToTheUpperStoreys()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = screens.RdSAP2009Form("E2-1E", server, out int code))
            {
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
                form.NoOfStoreys.Text = "3";
                form.GroundFloorArea.Text = "45";
                form.GroundFloorHeight.Text = "2.5";
                form.GroundFloorPerimeter.Text = "27";
                Click(form, "CopyGroundFloor_Click");
                Assert.Equal(new[] { "45", "2.5", "27", "45", "2.5", "27", "0" }, new[] { form.FirstFloorArea.Text, form.FirstFloorHeight.Text, form.FirstFloorPerimeter.Text,
                    form.SecondFloorArea.Text, form.SecondFloorHeight.Text, form.SecondFloorPerimeter.Text, form.ThirdFloorArea.Text });
            }
        }

        // Copy Ground Floor of the second extension with a storey count that is not a whole number shows the form's message and copies nothing.
        [Fact]
        public void RdSAP2009ExtensionFloorCopyStopsAtAStoreyCountThatIsNotWhole()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = screens.RdSAP2009Form("E2-1EX", server, out int code))
            {
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
                form.NoOfStoreysExtension2.Text = "2.5";
                form.GroundFloorAreaExtension2.Text = "20";
                form.GroundFloorHeightExtension2.Text = "2.4";
                form.GroundFloorPerimeterExtension2.Text = "18";
                string before = form.FirstFloorAreaExtension2.Text;
                var shown = ShellJobTests.Answering("OK", () => Click(form, "CopyGroundFloorExtension2_Click"));
                Assert.Equal(new[] { "Invalid No of Floors", before }, new[] { string.Join("|", shown), form.FirstFloorAreaExtension2.Text });
            }
        }

        [Fact]
        public void RdSAP2009CommentsMenuInsertsTheStandardPhraseAtTheCaret()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = screens.RdSAP2009Form("E2-1T", server, out int code))
            {
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
                form.Comments.Text = "Survey notes.";
                form.Comments.SelectionStart = 0;
                ((ToolStripMenuItem)form.Comments.ContextMenuStrip.Items.Cast<ToolStripItem>().First(item => item.Text == "Unusual Glazing")).DropDownItems[1].PerformClick();
                Assert.Equal("Very Large Conservatories." + Environment.NewLine + "  Survey notes.", form.Comments.Text);
            }
        }

        // Calculate Actual counts the dwellings where a chosen measure recommended by their first survey is now installed, and saves the actual dataset.
        [Fact]
        public void CiHAActualAssessmentCountsTheMeasuresSinceInstalled()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_ALTAZO())
            {
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
                int code = ScreenMoreJobTests.Property("E2-1HA", server);
                int district = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Districts] ([DistrictName]) values ('E2-1HA District'); select @@IDENTITY"));
                server.Execute("update [Surveys - Properties] set [DistrictCode] = @district where [PropertyCode] = @code", new SqlParameter("@district", district), new SqlParameter("@code", code));
                // The survey as first saved (the reference copy), with no low-energy lights, and as saved since, all its lights low-energy.
                var survey = ScreenMoreJobTests.GasSemi(code);
                var sap = new RdSAP2009.RdSAP2009Calculations();
                server.Execute("insert into [P_Data_RdSAP_Reference] (" + sap.FormatReducedEnergyFieldNames() + ") values (" + sap.FormatReducedEnergyFieldValues(survey) + ")");
                survey.LELPercentage = 100;
                server.Execute("insert into [P_Data_RdSAP] (" + sap.FormatReducedEnergyFieldNames() + ") values (" + sap.FormatReducedEnergyFieldValues(survey) + ")");
                form.Show();
                Field<ComboBox>(form, "AssessmentName").Text = "E2-1HA Estate";
                Field<ComboBox>(form, "AssessmentType").SelectedItem = "Actual Assessment";
                Field<ComboBox>(form, "SubsetType").SelectedItem = "District Name";
                Field<ComboBox>(form, "SubsetName").Text = "E2-1HA District";
                Field<CheckBox>(form, "E_Selected").Checked = true;
                EnergyScreenMoreTests.Answer(() => Click(form, "btnCalculateReference_Click"), "OK", "Yes");
                Field<ComboBox>(form, "DatasetName").Text = "Actual Data, May";
                EnergyScreenMoreTests.Answer(() => Click(form, "btnCalculateNotional_Click"), "OK", "Yes");
                RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(null);
                System.Data.DataRow saved = server.GetDataRow("select r.[TotalCount], r.[E_AffectedCount], r.[Current_PrimaryEnergy], r.[Potential_PrimaryEnergy], r.[Potential_PEreduction], r.[Enhanced_PEreduction] from [P_CarbonInHomes_Def] d inner join [P_CarbonInHomes_Results] r on r.[ProjectCode] = d.[ProjectCode] where d.[AssessmentName] = 'E2-1HA Estate' and r.[DatasetType] = 'Actual Data'");
                Assert.Equal(new[] { 1, 1 }, new[] { ConvertAdapter.ToInt32(saved["TotalCount"]), ConvertAdapter.ToInt32(saved["E_AffectedCount"]) });
                // The primary energy the chosen measure saved since installed comes off the potential and the enhanced figures.
                double reduction = ConvertAdapter.ToDouble(saved["Potential_PEreduction"]);
                Assert.Equal(new[] { true, true, true }, new[] { reduction > 0, Math.Abs(ConvertAdapter.ToDouble(saved["Current_PrimaryEnergy"]) - reduction - ConvertAdapter.ToDouble(saved["Potential_PrimaryEnergy"])) < 0.001, ConvertAdapter.ToDouble(saved["Enhanced_PEreduction"]) == reduction });
            }
        }

        // Reports > CO2 Reduction writes the assessment's carbon tracker (PDF) with its measures and which were chosen.
        [Fact]
        public void CiHACarbonTrackerIsWritten()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_ALTAZO())
            {
                screens.CalculatedCiHA("E2-1HC", server, form);
                string text = Text(Written(form, "miCO2reduction_Click", "CiHA_AnalysisCO2.pdf"));
                Assert.Equal(new[] { true, true }, new[] { text.Contains("E2-1HC Estate"), text.Contains("Increase Loft Insulation to 270mm") });
            }
        }

        // The count of a measure's dwellings writes the list of those dwellings (PDF).
        [Fact]
        public void CiHADwellingsAffectedAreListed()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_ALTAZO())
            {
                screens.CalculatedCiHA("E2-1HD", server, form);
                string text = Text(Written(form, "A_Count_Click", "CiHA_PropertyListA.pdf"));
                Assert.Equal(new[] { true, true }, new[] { text.Contains("E2-1HD"), text.Contains("5 Mill Lane, York") });
            }
        }

        /// <summary>Opens the charts of a calculated CiHA assessment, runs the step on them and closes them.</summary>
        void OnCharts(string prefix, Action<FormRdSAP2009_ALTAZO_Charts> step)
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_ALTAZO())
            {
                screens.CalculatedCiHA(prefix, server, form);
                using (var timer = new Timer { Interval = 100 })
                {
                    timer.Tick += (s, e) =>
                    {
                        var charts = Application.OpenForms.OfType<FormRdSAP2009_ALTAZO_Charts>().FirstOrDefault(f => f.Visible);
                        if (charts == null) return;
                        timer.Stop();
                        try { step(charts); }
                        finally { charts.Close(); }
                    };
                    timer.Start();
                    Click(form, "btnViewChart_Click");
                }
            }
        }

        // Clicking the SAP chart marks it and shows the SAP change and SAP value pages only.
        [Fact]
        public void CiHAChartsSwitchToTheClickedFigure()
        {
            object[] seen = null;
            OnCharts("E2-1IS", charts =>
            {
                Click(charts, "chartSAPValue_Click");
                seen = new object[] { Field<TabControl>(charts, "tcMain").TabPages.Count, Field<dotnetCHARTING.WinForms.Chart>(charts, "chartSAPValue").Background.Color == Field<Color>(charts, "objSelectedColor"),
                    Field<dotnetCHARTING.WinForms.Chart>(charts, "chartCO2Emissions").Background.Color == Field<Color>(charts, "objSelectedColor") };
            });
            Assert.Equal(new object[] { 2, true, false }, seen);
        }

        // The bright palette and colouring by payback recolour the measures' bars and their legend.
        [Fact]
        public void CiHAChartOptionsRecolourTheBars()
        {
            object[] seen = null;
            OnCharts("E2-1IO", charts =>
            {
                Field<CheckBox>(charts, "ChartBright").Checked = true;
                charts.ChartColorsBy.SelectedIndex = 1;
                var bar = Field<dotnetCHARTING.WinForms.Chart>(charts, "chartSaved").SeriesCollection.SelectMany(series => series.Elements).First();
                seen = new object[] { Field<Label>(charts, "lblLow").Text, Field<Label>(charts, "lblLegendLow").BackColor, bar.Color };
            });
            Assert.Equal(new object[] { "Short (less than 3 years)", Color.LimeGreen, Color.LimeGreen }, seen);
        }

        // The SAP and EI pies each show the assessment's current, potential and enhanced figures, a slice each, sized by its share of the three,
        // and each slice's label whole: the first crosses the pie's top edge, where the last slice ends (1 if a dark pixel lies just left of that edge above the centre).
        [Fact]
        public void CiHAPiesShowCurrentPotentialAndEnhanced()
        {
            double[] seen = null;
            OnCharts("E2-1IP", charts =>
            {
                int[] colours = { Field<Color>(charts, "objRed").ToArgb(), Field<Color>(charts, "objOrange").ToArgb(), Field<Color>(charts, "objGreen").ToArgb() };
                seen = new[] { "chartSAPValue", "chartEIValue" }.SelectMany(name =>
                {
                    using (Bitmap picture = Field<dotnetCHARTING.WinForms.Chart>(charts, name).GetChartBitmap())
                    {
                        var pixels = Enumerable.Range(0, picture.Width * picture.Height).Select(i => picture.GetPixel(i % picture.Width, i / picture.Width).ToArgb()).ToList();
                        double[] counts = colours.Select(c => (double)pixels.Count(p => p == c)).ToArray();
                        double whole = Enumerable.Range(0, picture.Height / 2).Any(y => Enumerable.Range(picture.Width / 2 - 3, 3).Any(x => picture.GetPixel(x, y).GetBrightness() < 0.2)) ? 1 : 0;
                        return counts.Select(n => n / counts.Sum()).Concat(new[] { whole }).ToArray();
                    }
                }).ToArray();
            });
            using (var server = new SQLServer(database.ConnectionString))
            {
                System.Data.DataRow saved = server.GetDataRow("select r.* from [P_CarbonInHomes_Def] d inner join [P_CarbonInHomes_Results] r on r.[ProjectCode] = d.[ProjectCode] where d.[AssessmentName] = 'E2-1IP Estate'");
                double[] expected = new[] { "SAPvalue", "EIvalue" }.SelectMany(figure =>
                {
                    double[] values = { Convert.ToDouble(saved["Current_" + figure]), Convert.ToDouble(saved["Potential_" + figure]), Convert.ToDouble(saved["Enhanced_" + figure]) };
                    return values.Select(v => v / values.Sum()).Concat(new[] { 1.0 }).ToArray();
                }).ToArray();
                Assert.True(expected.Zip(seen, (e, s) => Math.Abs(e - s)).Max() < 0.02, string.Join(" ", expected) + " / " + string.Join(" ", seen));
            }
        }

        // The RdSAP 9.91 custom report lists the rated properties' current and potential ratings by group, their averages first.
        [Fact]
        public void RdSAP991CustomReportAveragesTheRatings()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                foreach (var rated in new[] { Tuple.Create("E2-1K-1", 50, 70), Tuple.Create("E2-1K-2", 60, 80) })
                    server.Execute("insert into [991 RdSAP2009-P_Improvements_RDSAP] ([PropertyCode],[Current_SAPvalue],[Potential_SAPvalue],[Current_EIvalue],[Potential_EIvalue]) values (@code, @current, @potential, @current, @potential)",
                        new SqlParameter("@code", ScreenMoreJobTests.Property(rated.Item1, server)), new SqlParameter("@current", rated.Item2), new SqlParameter("@potential", rated.Item3));
                ScreenMoreJobTests.Property("E2-1K-3", server);
                AbstractReport report = CustomReportFactory.CreateCustomReport(CustomReportFactory.ReportType.RdSAP2009_991);
                var address = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
                report.ReportGroupings.Add(new ConventionalGrouping(address, address.GetFieldItem("UPRN")));
                report.ReportFilters.Add(new ConventionalFilter(address, "[Surveys - Properties].[UPRN] like 'E2-1K-%'", "E2-1K-"));
                report.RunReportQuery();
                Assert.Equal(new[] { "Averages|55|75|55|75", "E2-1K-1|50|70|50|70", "E2-1K-2|60|80|60|80" }, report.ReportTable.Rows.Cast<System.Data.DataRow>().Select(row => string.Join("|", row.ItemArray)));
            }
        }
    }
}
