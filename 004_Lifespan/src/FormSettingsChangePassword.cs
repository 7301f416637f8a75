/*
 * Checks and stores a password change over one SQL connection, which is disposed at the end. The
 * account is looked up by the current user's name. UserAccountBusObj.ChangePassword returns either
 * an error message or null. On null, the account's Password is written with UpdatePassword and
 * copied to SystemSettings.CurrentUser, so the in-memory user keeps matching the stored row.
 */
using System;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// Changes the logged-in user's password: the current password, then the new one twice. The
    /// account is read again from [User Accounts], so the check is against the stored password.
    /// </summary>
    public class FormSettingsChangePassword : FormSettingsFields
    {
        private TextBox textCurrent, textNew, textConfirm;

        public FormSettingsChangePassword()
        {
            Text = "Change Password";
            textCurrent = AddField("Current password:", string.Empty);
            textNew = AddField("New password:", string.Empty);
            textConfirm = AddField("Confirm new password:", string.Empty);
            // All three boxes mask their input.
            textCurrent.UseSystemPasswordChar = textNew.UseSystemPasswordChar = textConfirm.UseSystemPasswordChar = true;
        }

        protected override bool SaveFields()
        {
            using (SQLServer server = Utilities.CreateSqlServer())
            {
                UserAccountDao dao = new UserAccountDao();
                // No logged-in user and no matching account row both lead to the same message.
                UserAccount account = SystemSettings.CurrentUser == null ? null : dao.SelectUserAccount(SystemSettings.CurrentUser.UserName, server);
                if (account == null)
                {
                    MessageBox.Show("The account you are logged in with was not found.", "Change Password", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return false;
                }
                string error = new UserAccountBusObj(account).ChangePassword(textCurrent.Text, textNew.Text, textConfirm.Text);
                // A non-null result is the message to show, and the form stays open.
                if (error != null)
                {
                    MessageBox.Show(error, "Change Password", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return false;
                }
                // The Password written here is the account's value after ChangePassword has run on
                // it.
                dao.UpdatePassword(account.Code, account.Password, server);
                // Updating the session copy lets later checks against CurrentUser see the new
                // password.
                SystemSettings.CurrentUser.Password = account.Password;
            }
            // Shown after the using block, once the connection has been disposed.
            MessageBox.Show("Your password has been changed.", "Change Password", MessageBoxButtons.OK, MessageBoxIcon.Information);
            return true;
        }
    }
}
