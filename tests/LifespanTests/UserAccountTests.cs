/*
 * Checks the password-change form against the shipped database. An account is stored with an
 * encoded password and made the current user, then three sets of passwords are typed into a fresh
 * form and submitted. The test compares the messages shown with the expected ones and checks which
 * password ends up stored.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;
using static LifespanTests.ShellJobTests;

namespace LifespanTests
{
    public class UserAccountTests : IClassFixture<ShippedDatabase>
    {
        readonly SQLServer server;

        public UserAccountTests(ShippedDatabase database) { server = LogOn(database); }

        // Change Password: refused with a wrong current password or two different new ones; then the new one is stored for the logged-on user.
        [Fact]
        public void PasswordChangeNeedsTheCurrentPasswordAndTheSameNewOneTwice()
        {
            var dao = new UserAccountDao();
            // The password is stored encoded, since DoesPasswordMatch later compares the stored
            // value with plain text.
            dao.InsertUserAccount(new UserAccount { UserName = "pw", Password = new UserAccountBusObj().encode("old"), Active = true }, server);
            // The account is read back so the current user is the stored record.
            SystemSettings.CurrentUser = dao.SelectUserAccount("pw", server);
            var said = new List<string>();
            // The two refused attempts come first: if either changed the password, the last
            // attempt's current password "old" would fail.
            foreach (string[] typed in new[] { new[] { "wrong", "new1", "new1" }, new[] { "old", "new1", "new2" }, new[] { "old", "new1", "new1" } })
                using (var form = new FormSettingsChangePassword())
                {
                    form.Show();
                    Field<TextBox>(form, "textCurrent").Text = typed[0]; Field<TextBox>(form, "textNew").Text = typed[1]; Field<TextBox>(form, "textConfirm").Text = typed[2];
                    said.AddRange(Answering("OK", () => Field<Button>(form, "buttonOk").PerformClick()));
                }
            Assert.Equal(new[] { "The current password is not correct.", "The new password and its confirmation do not match.", "Your password has been changed." }, said);
            Assert.True(new UserAccountBusObj().DoesPasswordMatch(dao.SelectUserAccount("pw", server).Password, "new1"));
        }
    }
}
