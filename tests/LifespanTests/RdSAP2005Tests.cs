using Lifespan;
using Xunit;

namespace LifespanTests
{
    public class RdSAP2005Tests
    {
        [Fact]
        public void TwoLogsOfOneNameCanBothWrite()
        {
            // Saving a survey opens the web service log while the edit form's own copy of it is open.
            using (var first = new Lifespan.Core.LogFile("SAP2005WSTest"))
            using (var second = new Lifespan.Core.LogFile("SAP2005WSTest"))
            {
                first.WriteToLog("one");
                second.WriteToLog("two");
                Assert.Contains("two", System.IO.File.ReadAllText(second.FilePath));
            }
        }

        [Fact]
        public void HeatingRulesComeFromTheRdSAP983LibraryAndIgnoreCase()
        {
            Assert.True(SAP2005.IsCommunity("community scheme - CHP"));
            Assert.False(SAP2005.IsCommunity("Individual heating system"));
            Assert.True(SAP2005.IsFlat("Maisonette"));
            Assert.Equal("Electricity (7-hour on-peak)", SAP2005.GetSecondaryFuelType("Electricity (7-hour off-peak)", "Electricity"));
            Assert.Equal("Wood pellets (main heating)", SAP2005.GetPrimaryFuelType("Wood pellets"));
        }

        [Fact]
        public void IsValidNumberChecksCharactersZeroAndRange()
        {
            Assert.False(SAP2005General.IsValidNumber("0"));
            Assert.True(SAP2005General.IsValidNumber("0", true));
            Assert.False(SAP2005General.IsValidNumber("-3"));
            Assert.True(SAP2005General.IsValidNumber("0.5", "0.01", "0.99"));
            Assert.False(SAP2005General.IsValidNumber("1.5", "0.01", "0.99"));
        }

        [Fact]
        public void FloorsBeyondTheStoreyCountAreZeroAndLocked()
        {
            var storeys = new System.Windows.Forms.ComboBox { Text = "1" };
            var floors = new System.Windows.Forms.Control[6];
            for (int i = 0; i < 6; i++) floors[i] = new System.Windows.Forms.TextBox { Text = "5" };
            FormRdSAP2005_Modify.EnableStoreys(storeys, floors);
            Assert.True(floors[2].Enabled);
            Assert.Equal("5", floors[2].Text);
            Assert.False(floors[3].Enabled);
            Assert.Equal("0", floors[3].Text);
        }

        [Fact]
        public void ExtensionRoofListsFollowConstructionAndAgeBand()
        {
            var construction = new System.Windows.Forms.ComboBox { Text = "Flat" };
            var access = new System.Windows.Forms.CheckBox { Checked = true };
            var type = new System.Windows.Forms.ComboBox();
            FormRdSAP2005_Modify.RoofConstructionChanged(construction, access, type);
            Assert.False(access.Checked);
            Assert.Equal(new object[] { "None", "Flat Roof Insulation", "Unknown" }, new System.Collections.ArrayList(type.Items).ToArray());

            var ageBand = new System.Windows.Forms.ComboBox { Text = "Not Applicable" };
            var rirType = new System.Windows.Forms.ComboBox(); var rirThickness = new System.Windows.Forms.ComboBox(); var rirEvidence = new System.Windows.Forms.ComboBox();
            var roofFloorArea = new System.Windows.Forms.TextBox { Text = "20" };
            FormRdSAP2005_Modify.AgeBandRoofChanged(ageBand, rirType, rirThickness, rirEvidence, roofFloorArea);
            Assert.Equal("0", roofFloorArea.Text);
            Assert.False(rirType.Enabled);
        }

        [Fact]
        public void AddressMatchingSplitsTheHouseNumberFromTheStreet()
        {
            Assert.Equal(new[] { "12a", "High Street" }, FormAddress_Lookup.SplitNumber(" 12a High Street"));
            Assert.Equal(new[] { "", "Rose Cottage" }, FormAddress_Lookup.SplitNumber("Rose Cottage"));
        }
    }

    public class RdSAP2009ModifyTests
    {
        [Fact]
        public void SecondMainHeatingSetToNoneKeepsTheFirstSystemsFlue()
        {
            // Loading a survey sets the second system to None after the first system's values.
            using (var form = new FormRdSAP2009_Modify())
            {
                // As LoadData does before it reads the survey.
                var flags = System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance;
                var sap = (RdSAP2009.RdSAP2009Calculations)typeof(FormRdSAP2009_Modify).GetField("objSAP", flags).GetValue(form);
                typeof(FormRdSAP2009_Modify).GetField("objHeatingValues", flags).SetValue(form, sap.InitHeatingValues(2));
                typeof(FormRdSAP2009_Modify).GetField("objHeatingControls", flags).SetValue(form, sap.InitHeatingControls());
                SAP2005General.FillListPA(ref form.FlueType, "Open", "Room Sealed");
                form.FlueType.Text = "Room Sealed";
                form.PrimaryHeatingType1_2.Text = "None";
                Assert.Equal("Room Sealed", form.FlueType.Text);
                Assert.Equal(SAP2005General.NotApplicable, form.FlueType_2.Text);
            }
        }
    }

    public class RdSAP2005DatabaseTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        public RdSAP2005DatabaseTests(ShippedDatabase database) { this.database = database; }

        [Fact]
        public void SurveyFieldIsEditedByTheNameOfTheClickedControl()
        {
            var builder = new System.Data.SqlClient.SqlConnectionStringBuilder(database.ConnectionString);
            SystemSettings.SQLServer = builder.DataSource;
            SystemSettings.SQLDatabase = builder.InitialCatalog;
            using (var server = new Lifespan.Common.SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2005_Edit())
            {
                server.Execute("insert into [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] ([PropertyCode], [NoOfRooms]) values (900001, 3)");
                int updated = 0;
                form.UpdateParentControl += code => updated = code;
                form.LoadFormData(900001, "textBoxNoOfRooms");
                form.Show();
                Assert.Equal("NoOfRooms", form.Controls[0].Text);
                Assert.Equal("3", form.Controls["Value"].Text);
                form.Controls["Value"].Text = "7";
                ((System.Windows.Forms.Button)form.Controls["buttonSave"]).PerformClick();
                Assert.Equal(900001, updated);
                Assert.Equal(7, Lifespan.Common.ConvertAdapter.ToInt32(server.ExecuteScalar("select [NoOfRooms] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = 900001")));
            }
        }
    }
}
