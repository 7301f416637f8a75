using System.IO;
using System.Linq;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Core;
using Xunit;

namespace LifespanTests
{
    /// <summary>The RdSAP 2005 and 2009 screens against the shipped database.</summary>
    public class EnergyScreenTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        public EnergyScreenTests(ShippedDatabase database)
        {
            this.database = database;
            database.LogOn();
            RdSAP2009.SAP2009sqlInterface.sqlCloseConnection();  // 001 keeps its connection open: one to an earlier class's database is not reused
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
        }

        static int NewProperty(SQLServer server, string uprn)
        {
            new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = "3 Mill Lane", Town = "York", Postcode = "YO1 1AA" }, server);
            return new AddressDao().SelectAddress(uprn, server).PropertyCode;
        }

        // A 1930s gas semi saved as the RdSAP 2009 form saves it.
        static RdSAP2009.SAP2009.RdSAP2009Data GasSemi(int code)
        {
            var r = new RdSAP2009.SAP2009.RdSAP2009Data();
            foreach (var f in typeof(RdSAP2009.SAP2009.RdSAP2009Data).GetFields().Where(f => f.FieldType == typeof(string)))
                f.SetValueDirect(__makeref(r), "Not Applicable");
            r.PropertyCode = code; r.SurveyDate = new System.DateTime(2010, 3, 1); r.TransactionType = "Rental (Social)"; r.RPD = 1;
            r.Region = "England and Wales"; r.DwellingType1 = "House"; r.DwellingType2 = "Semi-Detached"; r.AgeBandMain = "C] 1930-1949"; r.DimensionType = "Internal";
            r.NoOfRooms = 5; r.NoOfHeatedRooms = 5; r.NoOfStoreys = 2; r.VentilationType = "Natural"; r.ConservatoryType = "No Conservatory";
            r.GroundFloorArea = 40; r.FirstFloorArea = 40; r.GroundFloorPerimeter = 26; r.FirstFloorPerimeter = 26; r.GroundFloorHeight = 2.4; r.FirstFloorHeight = 2.4;
            r.WallConstructionMain = "Cavity"; r.WallInsulationMain = "As Built"; r.RoofConstructionMain = "Pitched (Slates or Tiles)"; r.RoofInsulationTypeMain = "Between Joists";
            r.RoofInsulationThicknessMain = "100mm"; r.GroundFloorType = "Ground Floor"; r.GroundFloorConstruction = "Suspended Timber"; r.GroundFloorInsulation = "As Built";
            r.WindowAreaMain = "Typical"; r.DoubleGlazingTypeMain = "Double"; r.DoubleGlazingInstalledMain = "B] 2002 or Later"; r.DoubleGlazingPercentageMain = 100;
            r.PrimaryHeatingType1 = "Individual heating system"; r.PrimaryHeatingType2 = "Gas"; r.PrimaryHeatingType3 = "Gas boilers post 1998"; r.PrimaryHeatingType4 = "Condensing, auto ignition";
            r.HeatingCodePrimary = 102; r.PrimaryHeatingGroup = 1; r.BoilerSelect = "SAP 2009 Table 4b"; r.PrimaryHeatingControlType = "Programmer, room thermostat and TRVs";
            r.PrimaryHeatingEmitterType = "Radiators"; r.PrimaryHeatingType1_2 = "None"; r.SecondaryHeatingType1 = "None"; r.MeterType = "Single"; r.MainsGasAvailable = true;
            r.WaterHeatingType = "From main heating system"; r.WaterHeatingFuel = "Gas"; r.CylinderSize = "Normal (90-130 litres)"; r.CylinderStatPresent = true;
            r.CylinderInsulationType = "Foam"; r.CylinderInsulationThickness = "25mm"; r.NoOfLights = 8; r.NoOfLEL = 4;
            return r;
        }

        // The gas semi saved on a new property, as Edit on the RdSAP 2009 panel finds it.
        static int Surveyed(SQLServer server, string uprn)
        {
            SystemSettings.TempPath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "e2-" + System.Guid.NewGuid().ToString("N"))).FullName;
            int code = NewProperty(server, uprn);
            var sap = new RdSAP2009.RdSAP2009Calculations();
            server.Execute("insert into [P_Data_RDSAP] (" + sap.FormatReducedEnergyFieldNames() + ") values (" + sap.FormatReducedEnergyFieldValues(GasSemi(code)) + ")");
            return code;
        }

        // Edit on the panel: the form opens the survey, the user changes it, ticks Save Reports, presses Calculate and Save.
        static void CalculateAndSave(int code, System.Action<FormRdSAP2009_Modify> change)
        {
            using (var form = new FormRdSAP2009_Modify())
            {
                form.SetMode_Normal();
                form.LoadData(code, false);
                form.Show();
                change(form);
                ((CheckBox)form.Controls.Find("SaveReports", true)[0]).Checked = true;
                ((Button)form.Controls.Find("btnCalculate", true)[0]).PerformClick();
                ((Button)form.Controls.Find("btnSave", true)[0]).PerformClick();
            }
        }

        static string Outputs(int code) { return Path.Combine(SystemSettings.TempPath, "RdSAP2009Outputs", "pID_" + code); }

        // Saving an RdSAP 2009 survey with 2 of 10 low-energy outlets stores 20%, 001's version, and the certificate the Output Documents menu opens.
        [Fact]
        public void RdSAP2009SaveStoresTheLightingShareAndWritesTheCertificate()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                int code = Surveyed(server, "E2-1");
                CalculateAndSave(code, form => { form.NoOfLights.Text = "10"; form.NoOfLEL.Text = "2"; });
                var row = server.GetDataRow("select [LELPercentage], [SAPversion] from [P_Data_RDSAP] where [PropertyCode] = " + code);
                Assert.Equal(20, ConvertAdapter.ToInt32(row["LELPercentage"]));
                Assert.Equal(RdSAP2009.SAP2009Calculations.SAP_VERSION, row["SAPversion"]);
                Assert.True(File.Exists(Path.Combine(Outputs(code), "EPC.pdf")));
            }
        }

        // With Welsh EPC ticked the certificate is written, its related party disclosure and its summary rows' elements in Welsh.
        [Fact]
        public void RdSAP2009SaveWritesTheWelshCertificate()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                int code = Surveyed(server, "E2-W");
                CalculateAndSave(code, form => ((CheckBox)form.Controls.Find("WelshEPC", true)[0]).Checked = true);
                string text = EnergyReportJobTests.Text(Path.Combine(Outputs(code), "EPC.pdf"));
                Assert.Contains("Dim parti cysylltiedig", text);
                Assert.Contains("Prif ddull o wresogi", text);
            }
        }

        // A dwelling with mechanical extract ventilation is saved with its ten output documents, and saved again as the same one survey.
        [Fact]
        public void RdSAP2009SaveWithMechanicalExtractWritesTheTenDocuments()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                int code = Surveyed(server, "E2-M");
                for (int i = 0; i < 2; i++)
                    CalculateAndSave(code, form => form.Controls.Find("VentilationType", true)[0].Text = "Mechanical extract (centralised)");
                Assert.Equal(10, Directory.GetFiles(Outputs(code), "*.pdf").Length);
                Assert.Equal(1, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [P_Data_RDSAP] where [PropertyCode] = @code", new System.Data.SqlClient.SqlParameter("@code", code))));
            }
        }

        // RdSAP 2009 form: two addenda ticked in the list are saved and print on the certificate.
        [Fact]
        public void RdSAP2009TickedAddendaAreSavedAndPrinted()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                int code = Surveyed(server, "E2-7");
                CalculateAndSave(code, form =>
                {
                    // A click on the check boxes of the first and third addenda, as the window system sends it to the list's items.
                    var items = (Control)typeof(ListView).GetField("item_control", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).GetValue(form.Addenda);
                    foreach (int i in new[] { 0, 2 })
                        foreach (int message in new[] { 0x0201, 0x0202 })
                            typeof(Control).GetMethod("WndProc", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(items, new object[] { Message.Create(items.Handle, message, new System.IntPtr(1), new System.IntPtr((form.Addenda.Items[i].Bounds.Top + 8 << 16) + 8)) });
                });
                var row = server.GetDataRow("select [Addenda1], [Addenda2] from [P_Data_RDSAP] where [PropertyCode] = " + code);
                Assert.Equal(new[] { 1, 3 }, new[] { ConvertAdapter.ToInt32(row["Addenda1"]), ConvertAdapter.ToInt32(row["Addenda2"]) });
                string text = EnergyReportJobTests.Text(Path.Combine(Outputs(code), "EPC.pdf"));
                Assert.Contains("has stone walls", text);
                Assert.Contains("walls of the dwelling are narrow", text);
            }
        }

        // RdSAP 2005 > Filter By Selection on a survey's wall construction reloads the main window's list with the properties whose walls match.
        [Fact]
        public void RdSAP2005FilterBySelectionKeepsThePropertiesWithTheClickedValue()
        {
            using (SQLServer server = ShellJobTests.LogOn(database))
            using (PropertyAssets window = ShellMoreJobTests.Shown())
            {
                int cavity = NewProperty(server, "E2-5C"), solid = NewProperty(server, "E2-5S");
                server.Execute("insert into [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] ([PropertyCode], [WallConstructionMain], [NoOfRooms]) values (" + cavity + ", 'Cavity', 5), (" + solid + ", 'Solid Brick', 4)");
                ShellMoreJobTests.Run(window, "toolStripEnergyEfficiency_Click");
                var tab = (UserControlRdSAP2005)ShellJobTests.Field<SplitContainer>(window, "splitContainer1").Panel2.Controls[0];
                tab.LoadFormData(cavity);
                Control field = tab.Controls.Find("WallConstructionMain", true)[0];
                // The right-click's message, as the window system sends it to the field.
                typeof(Control).GetMethod("WndProc", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(field, new object[] { Message.Create(field.Handle, 0x007B, field.Handle, new System.IntPtr(-1)) });
                field.ContextMenuStrip.Items.Cast<ToolStripItem>().First(item => item.Text == "Filter By Selection").PerformClick();
                ShellMoreJobTests.Loaded(window);
                Assert.Equal(new[] { "E2-5C" }, Utilities.PropertyFilter.AddressItemArray.Select(item => item.SubItems[0].Text).Where(uprn => uprn.StartsWith("E2-5")));
            }
        }

        // Calculate, the lighting changed, Calculate again and Save on a survey with no saved measures, as a new one has none, save the second rating and its certificate.
        [Fact]
        public void RdSAP2009SecondCalculateIsSavedWithTheCertificate()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                int code = Surveyed(server, "E2-2C");
                string first = null;
                CalculateAndSave(code, form =>
                {
                    form.NoOfLights.Text = "10"; form.NoOfLEL.Text = "0";
                    ((Button)form.Controls.Find("btnCalculate", true)[0]).PerformClick();
                    first = form.SAPrating.Text;
                    form.NoOfLEL.Text = "7";
                });
                var row = server.GetDataRow("select [SAPband], [SAPrating] from [P_Data_RDSAP] where [PropertyCode] = " + code);
                string text = EnergyReportJobTests.Text(Path.Combine(Outputs(code), "EPC.pdf"));
                Assert.NotEqual(first, row["SAPband"] + ConvertAdapter.ToString(row["SAPrating"]));
                Assert.Contains("Low energy lighting in 70% of fixed outlets", text);
            }
        }

        // After Calculate the LEL percentage box shows the share of low-energy outlets the rating used.
        [Fact]
        public void RdSAP2009CalculateShowsTheLightingShare()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_Modify())
            {
                form.SetMode_Normal();
                form.LoadData(Surveyed(server, "E2-6"), false);
                form.Show();
                form.NoOfLights.Text = "10"; form.NoOfLEL.Text = "4";
                ((Button)form.Controls.Find("btnCalculate", true)[0]).PerformClick();
                Assert.Equal("40", form.LELPercentage.Text);
            }
        }

        // RdSAP 2009 Save writes the lodgement XML, which the panel offers, with the Scottish dwelling's potential ratings the form saved; a Save without reports removes it and its folder.
        [Fact]
        public void RdSAP2009SaveWritesTheLodgementXmlThatASaveWithoutReportsRemoves()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                int code = Surveyed(server, "E2-X");
                CalculateAndSave(code, form => form.Controls.Find("RegionTextBox", true)[0].Text = "Scotland");
                using (var panel = new UserControlRdSAP2009())
                {
                    panel.LoadFormData(code);
                    Assert.True(ModuleScreenTests.Field<ToolStripMenuItem>(panel, "miXML").Enabled);
                }
                string xml = File.ReadAllText(Path.Combine(Outputs(code), "LodgeData.xml"));
                Assert.Equal(new[] { "S_Potential_SAPrating", "S_Potential_EIrating" }.Select(c => ConvertAdapter.ToString(server.ExecuteScalar("select [" + c + "] from [P_Improvements_RDSAP] where [PropertyCode] = @code", new System.Data.SqlClient.SqlParameter("@code", code)))),
                    new[] { "Energy-Rating-Potential", "Environmental-Impact-Potential" }.Select(n => System.Text.RegularExpressions.Regex.Match(xml, n + @">(\d+)<").Groups[1].Value));
                using (var form = new FormRdSAP2009_Modify())
                {
                    form.SetMode_Normal();
                    form.LoadData(code, false);
                    form.Show();
                    ((CheckBox)form.Controls.Find("SaveReports", true)[0]).Checked = false;
                    ((Button)form.Controls.Find("btnSave", true)[0]).PerformClick();
                }
                Assert.False(Directory.Exists(Outputs(code)));
            }
        }
    }
}
