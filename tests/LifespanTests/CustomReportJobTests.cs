using System;
using System.Data.SqlClient;
using Lifespan;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>Custom reports with their default groupings on the shipped database.</summary>
    public class CustomReportJobTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        public CustomReportJobTests(ShippedDatabase database) { this.database = database; }

        [Fact]
        public void GroupedReportCountsThePropertyWithLocationsAndNamesTheOneWithout()
        {
            var builder = new SqlConnectionStringBuilder(database.ConnectionString);
            SystemSettings.SQLServer = builder.DataSource;
            SystemSettings.SQLDatabase = builder.InitialCatalog;
            SystemSettings.OrganisationSettings = new SystemOrganisationSettings();
            using (var server = new SQLServer(database.ConnectionString))
            {
                var addresses = new AddressDao();
                foreach (Utilities.LocationDescription location in new[] { Utilities.LocationDescription.District, Utilities.LocationDescription.Estate,
                    Utilities.LocationDescription.Block, Utilities.LocationDescription.Archetype })
                    addresses.CreateLocationCategory(location, new LocationCategory { Name = location + " one" }, server);
                addresses.CreateAddress(new Address { UPRN = "CR-1", Address1 = "1 Mill Lane", DistrictCode = 1, EstateCode = 1, BlockCode = 1, ArchetypeCode = 1 }, server);
                addresses.CreateAddress(new Address { UPRN = "CR-2", Address1 = "2 Mill Lane" }, server);

                AbstractReport report = CustomReportFactory.CreateCustomReport(CustomReportFactory.ReportType.PropertyCount);
                report.ReportGroupings = report.GetDefaultCustomGroupings();
                report.RunReportQuery();

                // The totals row and one grouped row, of the one property with its locations.
                Assert.Equal(2, report.ReportTable.Rows.Count);
                Assert.Equal(1.0, ConvertAdapter.ToDouble(report.ReportTable.Rows[0]["Properties"]));
                Assert.Equal(new[] { "CR-2" }, report.PropertiesLeftOutByGroupings(server));
            }
        }
    }
}
