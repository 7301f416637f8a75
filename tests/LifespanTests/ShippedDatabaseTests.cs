using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>The stand-in with the database the program ships (004_Lifespan/src/Database/Lifespan.sql).</summary>
    public sealed class ShippedDatabase : StandInServer
    {
        public ShippedDatabase() : base("004_Lifespan/src/Database/Lifespan.sql") { }
    }

    public class ShippedDatabaseTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        public ShippedDatabaseTests(ShippedDatabase database) { this.database = database; }

        [Fact]
        public void UpgradeStepFindsTheShippedDatabaseUpToDate()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                new UpdateDatabase().Run(server);
                new UpdateDatabase().Run(server);
                Assert.Equal(8, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Water Measures]")));
            }
        }

        [Fact]
        public void FirstLoginAccountTakesItsPasswordOnly()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                UserAccount admin = new UserAccountDao().SelectUserAccount("admin", server);
                var accounts = new UserAccountBusObj();
                Assert.True(accounts.DoesPasswordMatch(admin.Password, "admin"));
                Assert.False(accounts.DoesPasswordMatch(admin.Password, "wrong"));
                Assert.Null(new UserAccountDao().SelectUserAccount("nobody", server));
            }
        }

        [Fact]
        public void AddressIsCreatedReadChangedAndDeletedThroughItsDao()
        {
            using (var server = new SQLServer(database.ConnectionString))
            {
                var dao = new AddressDao();
                dao.CreateAddress(new Address { UPRN = "T-1", Address1 = "1 O'Neill Street", Town = "Cardiff", Postcode = "CF1 1AA" }, server);
                Address stored = dao.SelectAddress("T-1", server);
                Assert.Equal("1 O'Neill Street", stored.Address1);
                stored.Town = "Newport";
                dao.UpdateAddress(stored, server);
                Assert.Equal("Newport", dao.SelectAddress(stored.PropertyCode, server).Town);
                dao.DeleteAddress(stored.PropertyCode, server);
                Assert.Equal(0, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Surveys - Properties] where UPRN = 'T-1'")));
            }
        }
    }
}
