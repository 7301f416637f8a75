/*
 * Tests Lifesurvey send and receive against the shipped database. Each test seeds two ticked
 * properties under its own UPRN prefix and flags them for resurvey. It then exports them into
 * surveys.sdf in a new temp folder. The receive test edits that file, imports it back, and checks
 * that one edit arrives and the other property is reported as not imported. A last check covers
 * how a received photograph's file name is built.
 */
using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>Lifesurvey send and receive on the shipped database, with two properties that have their locations.</summary>
    public class LifesurveyJobTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        public LifesurveyJobTests(ShippedDatabase database) { this.database = database; }

        /// <summary>The program's settings pointed at the stand-in; each location list given one row; two ticked properties in them.</summary>
        SQLServer TwoTickedProperties(string prefix)
        {
            // Logs on before seeding, because every step below writes through the program's
            // settings.
            database.LogOn();
            var server = new SQLServer(database.ConnectionString);
            var addresses = new AddressDao();
            // Only the first eight location descriptions are used. A category is created only when
            // that list is empty, so repeated runs do not add more rows.
            foreach (Utilities.LocationDescription location in Enum.GetValues(typeof(Utilities.LocationDescription)).Cast<Utilities.LocationDescription>().Take(8))
                if (addresses.SelectMultipleLocationCategory(location, server).Count == 0)
                    addresses.CreateLocationCategory(location, new LocationCategory { Name = location + " one" }, server);
            // Empties the selected-properties list, so only the two properties ticked below are
            // exported.
            server.Execute("delete from [Property Details - Selected Properties - List]");
            foreach (string uprn in new[] { prefix + "1", prefix + "2" })
            {
                // Every location code on the address is set to 1.
                addresses.CreateAddress(new Address { UPRN = uprn, Address1 = uprn + " Mill Lane", DistrictCode = 1, EstateCode = 1, BlockCode = 1, ArchetypeCode = 1,
                    Analysis1Code = 1, Analysis2Code = 1, Analysis3Code = 1, Analysis4Code = 1 }, server);
                // Ticks each new property, looked up by its UPRN.
                new SelectedPropertiesDao().UpdateSelected(true, addresses.GetPropertyCode(uprn, server), server);
            }
            return server;
        }

        /// <summary>
        /// Creates the folder if needed. The do-nothing FinishedEvent handler gives the provider a
        /// listener when it finishes.
        /// </summary>
        static LifesurveyDataProvider Provider(string folder)
        {
            Directory.CreateDirectory(folder);
            var provider = new LifesurveyDataProvider { LocalPath = folder, FinishSilently = true };
            provider.FinishedEvent += silent => { };
            return provider;
        }

        [Fact]
        public void TickedPropertiesGoToTheHandheldAsResurveys()
        {
            string folder = Path.Combine(Path.GetTempPath(), "send-" + Guid.NewGuid().ToString("N"));
            using (SQLServer server = TwoTickedProperties("LS-"))
            {
                // Flags the ticked properties for resurvey before the export reads them.
                FormSendSurveys.FlagTickedProperties(CheckMode.Resurvey, server);
                LifesurveyDataProvider provider = Provider(folder);
                // The export flag is set before ExportSQLToSDF is called.
                provider.ExportOutOfLifespan = true;
                provider.ExportSQLToSDF();
                using (var surveys = new SQLCeServer("Data Source=" + Path.Combine(folder, "surveys.sdf")))
                    Assert.Equal(new[] { "LS-1", "LS-2" }, surveys.GetDataTable("select [UPRN] from [lsSurveysAddresses] order by [UPRN]").Rows.Cast<System.Data.DataRow>().Select(r => r[0].ToString()));
            }
            Directory.Delete(folder, true);
        }

        [Fact]
        public void ReceivedPropertyWithoutLocationsIsNamedAndTheOtherTakesItsEdit()
        {
            string folder = Path.Combine(Path.GetTempPath(), "receive-" + Guid.NewGuid().ToString("N"));
            using (SQLServer server = TwoTickedProperties("LR-"))
            {
                FormSendSurveys.FlagTickedProperties(CheckMode.Resurvey, server);
                LifesurveyDataProvider provider = Provider(folder);
                provider.ExportOutOfLifespan = true;
                provider.ExportSQLToSDF();
                using (var surveys = new SQLCeServer("Data Source=" + Path.Combine(folder, "surveys.sdf")))
                {
                    // LR-1 gets a new first address line. Each edit also sets [Updated] to 1 next
                    // to the changed column.
                    surveys.Execute("update [lsSurveysAddresses] set [Address1] = '1 Mill Lane (rear)', [Updated] = 1 where [UPRN] = 'LR-1'");
                    // LR-2 gets a district code of 0; the test expects this property to be held
                    // back on import.
                    surveys.Execute("update [lsSurveysAddresses] set [DistrictCode] = 0, [Updated] = 1 where [UPRN] = 'LR-2'");
                }
                // A new provider is used for the import, with only the import flag set.
                provider = Provider(folder);
                provider.ImportIntoLifespan = true;
                provider.ImportSDFToSQL();
                Assert.Equal("1 Mill Lane (rear)", new AddressDao().SelectAddress("LR-1", server).Address1);
                // The trimmed list of addresses not imported is exactly LR-2.
                Assert.Equal("LR-2", provider.AddressesNotImported.Trim());
            }
            Directory.Delete(folder, true);
        }

        // A received photograph is named from its UPRN and description with the original's extension, which it may lack.
        [Fact]
        public void ReceivedPhotographWithoutAnExtensionKeepsItsName()
        {
            // Path.GetExtension returns an empty string for a name with no dot, so nothing is
            // appended. The space is expected to become an underscore.
            Assert.Equal("1001-Front_door", Utilities.RemoveIllegalFilenameCharacters("1001-Front door" + Path.GetExtension("IMG0001")));
        }
    }
}
