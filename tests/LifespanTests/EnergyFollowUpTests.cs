/*
 * Tests run follow-up cases for the RdSAP 9.91 tab and the RdSAP 2009 edit form on the shipped
 * database, checking which menu items and list entries the forms offer after data is seeded. The
 * constructor sets the application's static server settings, the RdSAP2009 SQL interface and the
 * current user before any form is created. Controls are reached by name through ModuleScreenTests'
 * reflection helpers or Controls.Find. Each test seeds its own address under a distinct UPRN,
 * because the fixture's database is shared.
 */
using System.ComponentModel;
using System.Data.SqlClient;
using System.Linq;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>Follow-ups of the energy jobs, run through their handlers on the shipped database
    /// (helpers of ModuleScreenTests).</summary>
    public class EnergyFollowUpTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;

        public EnergyFollowUpTests(ShippedDatabase database)
        {
            this.database = database;
            // The connection string is split into data source and catalog for SystemSettings,
            // while the RdSAP2009 interface is given the whole string.
            var builder = new SqlConnectionStringBuilder(database.ConnectionString);
            SystemSettings.SQLServer = builder.DataSource;
            SystemSettings.SQLDatabase = builder.InitialCatalog;
            RdSAP2009.SAP2009sqlInterface.sqlSetConnectionString(database.ConnectionString);
            SystemSettings.OrganisationSettings = new SystemOrganisationSettings();
            // The admin account is read from the shipped database and made the current user.
            using (var server = new SQLServer(database.ConnectionString))
                SystemSettings.CurrentUser = new UserAccountDao().SelectUserAccount("admin", server);
        }

        // RdSAP 9.91: once a session has saved the property's survey, the tab's menu offers Edit
        // (and no longer New).
        [Fact]
        public void RdSAP991MenuOffersEditOnceASurveyIsSaved()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var tab = new UserControlRdSAP2009_991())
            {
                new AddressDao().CreateAddress(new Address { UPRN = "E-991E", Address1 = "4 Quarry Row", Town = "Keswick", Postcode = "CA12 4AB" }, server);
                int code = new AddressDao().SelectAddress("E-991E", server).PropertyCode;
                // The tab is loaded before the three 991 tables get a row for the property. The
                // Opening handler is then called directly with a fresh CancelEventArgs, and it has
                // to see those rows.
                tab.LoadFormData(code);
                foreach (string table in new[] { "991 RdSAP2009-P_Data_RDSAP_991_1", "991 RdSAP2009-P_Data_RDSAP_991_2", "991 RdSAP2009-P_Data_RDSAP_991_3" })
                    server.Execute("insert into [" + table + "] ([PropertyCode]) values (" + code + ")");
                ModuleScreenTests.Call(tab, "menuRdSAP2009_991_Opening", null, new CancelEventArgs());
                // The expected pair is Edit enabled and New disabled.
                Assert.Equal(new[] { true, false }, new[] { ModuleScreenTests.Field<ToolStripMenuItem>(tab, "ToolStripMenuItemEdit").Enabled,
                    ModuleScreenTests.Field<ToolStripMenuItem>(tab, "ToolStripMenuItemNew").Enabled });
            }
        }

        // RdSAP 2009 form, new survey: Electricity and modern off-peak storage heaters offer the Dual
        // meter but not Single, and the storage heaters' charge controls; the secondary heater kinds stay offered.
        [Fact]
        public void RdSAP2009StorageHeatersOfferTheDualMeterAndChargeControls()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_Modify())
            {
                new AddressDao().CreateAddress(new Address { UPRN = "E-SH", Address1 = "5 Heol Fawr", Town = "Aberystwyth", Postcode = "SY23 1AA" }, server);
                // SetMode_Normal comes before LoadData, and the true argument loads the property
                // as a new survey.
                form.SetMode_Normal();
                form.LoadData(new AddressDao().SelectAddress("E-SH", server).PropertyCode, true);
                form.Show();
                // Before any primary heating is chosen, the second secondary-heating list holds
                // just these two kinds.
                Assert.Equal(new[] { "Portable electric htrs", "Panel, conv or radiant emitters" }, form.SecondaryHeatingType2.Items.Cast<object>().Select(i => i.ToString()));
                // Each entry is "control=text", and the controls are set from the first heating
                // level down to the fourth, so every list is set after the one it depends on.
                foreach (var choice in new[] { "PrimaryHeatingType1=Individual heating system", "PrimaryHeatingType2=Electricity", "BoilerSelect=SAP 2009 Table 4b", "PrimaryHeatingType3=Storage rads off peak", "PrimaryHeatingType4=Modern storage htrs" })
                    form.Controls.Find(choice.Split('=')[0], true)[0].Text = choice.Split('=')[1];
                // Electric storage heaters leave Unknown and Dual in the meter list, and Single is
                // dropped.
                Assert.Equal(new[] { "Unknown", "Dual" }, form.MeterType.Items.Cast<object>().Select(i => i.ToString()));
                Assert.Contains("Celect-type controls", form.PrimaryHeatingControlType.Items.Cast<object>().Select(i => i.ToString()));
            }
        }

        // RdSAP 2009 form, new survey: a Table 4b boiler flagged as a storage combi heats the water as a storage combi.
        [Fact]
        public void RdSAP2009StorageCombiFromTheTableHeatsWaterAsAStorageCombi()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_Modify())
            {
                // A Table 4b gas boiler row with StorageCombi set to 1 is seeded, so the fourth
                // heating list can offer "Storage combi, auto ignition".
                server.Execute("insert into [SAP_HeatingSystems] ([PrimaryHeatingType],[PrimaryHeatingFuel],[BoilerType],[BoilerOptions],[HeatingCode],[Group],[EfficiencyWinter],[Condensing],[Combi],[AutoFanAssisted],[FanAssisted],[AutoCombi],[StorageCombi],[WarmAir],[Flue],[FlueType],[ExcludeRDSAP]) "
                    + "values ('Individual heating system', 'Gas', 'Gas boilers post 1998', 'Storage combi, auto ignition', 104, 1, 82, 1, 1, 1, 1, 1, 1, 0, 1, 'Balanced', 0)");
                new AddressDao().CreateAddress(new Address { UPRN = "E-SC", Address1 = "6 Heol Fawr", Town = "Aberystwyth", Postcode = "SY23 1AA" }, server);
                form.SetMode_Normal();
                form.LoadData(new AddressDao().SelectAddress("E-SC", server).PropertyCode, true);
                form.Show();
                foreach (var choice in new[] { "PrimaryHeatingType1=Individual heating system", "PrimaryHeatingType2=Gas", "BoilerSelect=SAP 2009 Table 4b", "PrimaryHeatingType3=Gas boilers post 1998", "PrimaryHeatingType4=Storage combi, auto ignition" })
                    form.Controls.Find(choice.Split('=')[0], true)[0].Text = choice.Split('=')[1];
                // Choosing that boiler sets the water heating to the storage combi entry.
                Assert.Equal("From storage combi boiler", form.WaterHeatingType.Text);
            }
        }
    }
}
