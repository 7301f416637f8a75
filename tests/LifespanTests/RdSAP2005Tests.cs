/*
 * Exercises the RdSAP rules at three depths. Static heating and number checks need no database.
 * The RdSAP 2009 edit form reacts to a change of its second main heating once its private heating
 * objects are seeded by reflection. Forms and the SQL interface read and write the shipped
 * database held by the ShippedDatabase fixture, each test seeding its own rows under a fixed
 * property code or UPRN and checking both what the form shows and what the table stores.
 */
using System.Linq;
using Lifespan;
using Xunit;

namespace LifespanTests
{
    /// <summary>
    /// Needs no fixture, because every call here is a static helper that takes strings and returns
    /// a result.
    /// </summary>
    public class RdSAP2005Tests
    {
        [Fact]
        public void HeatingRulesComeFromTheRdSAP983LibraryAndIgnoreCase()
        {
            // Lower-case "community scheme" still counts as community, which is the
            // case-insensitive match the test name refers to.
            Assert.True(SAP2005.IsCommunity("community scheme - CHP"));
            Assert.False(SAP2005.IsCommunity("Individual heating system"));
            Assert.True(SAP2005.IsFlat("Maisonette"));
            // With off-peak electricity given for the secondary system and Electricity as the
            // other argument, the expected secondary fuel is the on-peak name.
            Assert.Equal("Electricity (7-hour on-peak)", SAP2005.GetSecondaryFuelType("Electricity (7-hour off-peak)", "Electricity"));
            Assert.Equal("Wood pellets (main heating)", SAP2005.GetPrimaryFuelType("Wood pellets"));
        }

        [Fact]
        public void IsValidNumberChecksCharactersZeroAndRange()
        {
            // Zero fails by default and passes once the second argument is true, so that flag is
            // what admits zero; a negative number fails as called here.
            Assert.False(SAP2005General.IsValidNumber("0"));
            Assert.True(SAP2005General.IsValidNumber("0", true));
            Assert.False(SAP2005General.IsValidNumber("-3"));
            // The two strings act as lower and upper bounds: 0.5 lies between 0.01 and 0.99 and
            // passes, while 1.5 lies above and fails.
            Assert.True(SAP2005General.IsValidNumber("0.5", "0.01", "0.99"));
            Assert.False(SAP2005General.IsValidNumber("1.5", "0.01", "0.99"));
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
                // objSAP is private; its calculator builds the heating objects in the shape the
                // form uses them.
                var sap = (RdSAP2009.RdSAP2009Calculations)typeof(FormRdSAP2009_Modify).GetField("objSAP", flags).GetValue(form);
                // InitHeatingValues(2) sizes the values for two main heating systems, which the
                // second-system handler writes to.
                typeof(FormRdSAP2009_Modify).GetField("objHeatingValues", flags).SetValue(form, sap.InitHeatingValues(2));
                typeof(FormRdSAP2009_Modify).GetField("objHeatingControls", flags).SetValue(form, sap.InitHeatingControls());
                // FillListPA fills the combo by reference, so "Room Sealed" is one of its entries
                // before it is chosen.
                SAP2005General.FillListPA(ref form.FlueType, "Open", "Room Sealed");
                form.FlueType.Text = "Room Sealed";
                // Setting Text raises the second system's change handler; the first system's flue
                // must come through unchanged while the second's becomes NotApplicable.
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
            // The edit form opens its own connection from SystemSettings, so the server and
            // database names are copied there from the fixture's connection string.
            var builder = new System.Data.SqlClient.SqlConnectionStringBuilder(database.ConnectionString);
            SystemSettings.SQLServer = builder.DataSource;
            SystemSettings.SQLDatabase = builder.InitialCatalog;
            using (var server = new Lifespan.Common.SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2005_Edit())
            {
                // The fixed property code 900001 keeps this row apart from the other test's
                // 900002.
                server.Execute("insert into [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] ([PropertyCode], [NoOfRooms]) values (900001, 3)");
                int updated = 0;
                // The handler captures the property code the form reports after saving; it stays 0
                // until then.
                form.UpdateParentControl += code => updated = code;
                // The second argument is a control name; the form shows the column it maps to,
                // here NoOfRooms, together with that column's stored value.
                form.LoadFormData(900001, "textBoxNoOfRooms");
                form.Show();
                Assert.Equal("NoOfRooms", form.Controls[0].Text);
                Assert.Equal("3", form.Controls["Value"].Text);
                // 7 replaces the stored 3; the save click then writes it and raises
                // UpdateParentControl.
                form.Controls["Value"].Text = "7";
                ((System.Windows.Forms.Button)form.Controls["buttonSave"]).PerformClick();
                Assert.Equal(900001, updated);
                // Reading the row back shows the write reached the table and not just the control.
                Assert.Equal(7, Lifespan.Common.ConvertAdapter.ToInt32(server.ExecuteScalar("select [NoOfRooms] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = 900001")));
            }
        }

        // The field read from the found record reaches the caller.
        [Fact]
        public void FindFieldGivesBackTheValueOfTheFoundRecord()
        {
            // sqlFindField2 is given no connection, so the fixture's log-on runs first.
            database.LogOn();
            using (var server = new Lifespan.Common.SQLServer(database.ConnectionString))
                server.Execute("insert into [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] ([PropertyCode], [NoOfRooms]) values (900002, 4)");
            object rooms = null;
            // The arguments are the table, the bracketed column, the ref slot that receives the
            // value, the where clause and an empty last string; true means a record was found.
            Assert.True(new SAP2005SqlInterface().sqlFindField2("983 RdSAP2005-Surveys - Energy Survey - Data Reduced", "[NoOfRooms]", ref rooms, "PropertyCode = 900002", ""));
            Assert.Equal(4, Lifespan.Common.ConvertAdapter.ToInt32(rooms));
        }

        // RdSAP 2005 > Edit (the form as the panel opens it): floors past a storey count of 1 are 0 and locked, a flat extension roof loses
        // its access and offers flat-roof insulation, and a roof age band of Not Applicable makes the room-in-roof area 0.
        [Fact]
        public void EditFormFollowsTheStoreysAndTheRoofs()
        {
            using (var server = ShellJobTests.LogOn(database))
            using (var form = new FormRdSAP2005_Modify())
            {
                // Surveyed gives the code of a property with an RdSAP 2005 survey under UPRN R5-1.
                int code = EnergyScreenMoreTests.Surveyed("R5-1", server);
                // The extension gets a pitched roof with access, and the roof gets age band B with
                // 18 of room-in-roof area, so each change below has a value to clear.
                server.Execute("update [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] set [AgeBandExtension] = 'D', [RoofConstructionExtension] = 'Pitched (Slates or Tiles)', [RoofAccessExtension] = 1, " +
                    "[AgeBandRoof] = 'B', [RoofFloorArea] = 18 where [PropertyCode] = @code", new System.Data.SqlClient.SqlParameter("@code", code));
                form.LoadFormData(code, Lifespan.Core.Utilities.EditMode.Update);
                // Any dialog raised while the loaded form is shown is answered with OK.
                ShellJobTests.Answering("OK", form.Show);
                // c reaches a private control field by name, since the controls checked here are
                // not public.
                System.Func<string, System.Windows.Forms.Control> c = name => ShellJobTests.Field<System.Windows.Forms.Control>(form, name);
                // Taken before any change: "18 True" is the room-in-roof area and the ticked
                // extension roof access.
                string before = c("RoofFloorArea").Text + " " + ((System.Windows.Forms.CheckBox)c("RoofAccessExtension")).Checked;
                ((System.Windows.Forms.ComboBox)c("NoOfStoreys")).SelectedItem = "1";
                ((System.Windows.Forms.ComboBox)c("RoofConstructionExtension")).SelectedItem = "Flat";
                ((System.Windows.Forms.ComboBox)c("AgeBandRoof")).SelectedItem = "Not Applicable";
                // After one storey, the ground floor keeps 40 and stays enabled while the first
                // floor drops to 0 and is disabled; the flat extension roof unticks its access and
                // lists None, Flat Roof Insulation and Unknown; a Not Applicable roof age sets the
                // room area to 0 and disables it.
                Assert.Equal(new[] { "18 True", "40 True", "0 False", "False", "None|Flat Roof Insulation|Unknown", "0 False" }, new[] { before,
                    c("GroundFloorArea").Text + " " + c("GroundFloorArea").Enabled, c("FirstFloorArea").Text + " " + c("FirstFloorArea").Enabled,
                    ((System.Windows.Forms.CheckBox)c("RoofAccessExtension")).Checked.ToString(),
                    string.Join("|", ((System.Windows.Forms.ComboBox)c("RoofInsulationTypeExtension")).Items.Cast<object>()), c("RoofFloorArea").Text + " " + c("RoofFloorArea").Enabled });
            }
        }
    }
}
