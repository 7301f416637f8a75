using Lifespan.Business_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    public class UserAccountTests
    {
        [Fact]
        public void PasswordChangeNeedsTheCurrentPasswordAndTheSameNewOneTwice()
        {
            UserAccount account = new UserAccount();
            UserAccountBusObj bo = new UserAccountBusObj(account);
            account.Password = bo.encode("old");
            string stored = account.Password;

            Assert.NotNull(bo.ChangePassword("wrong", "new1", "new1"));
            Assert.NotNull(bo.ChangePassword("old", "new1", "new2"));
            Assert.NotNull(bo.ChangePassword("old", "", ""));
            Assert.Equal(stored, account.Password);

            Assert.Null(bo.ChangePassword("old", "new1", "new1"));
            Assert.True(bo.DoesPasswordMatch(account.Password, "new1"));
            Assert.False(bo.DoesPasswordMatch(account.Password, "old"));
        }
    }
}
