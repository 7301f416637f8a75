/*
 * Edits the RdSAP account name and password, loaded from SystemSettings and written back only when
 * both boxes hold text.
 */
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>The organisation's account on the RdSAP calculation service.</summary>
    public class FormSettingsRdSAP2005Login : FormSettingsFields
    {
        private TextBox username, password;

        public FormSettingsRdSAP2005Login()
        {
            Text = "RdSAP Account";
            username = AddField("Username:", SystemSettings.RdSap2005Username);
            password = AddField("Password:", SystemSettings.RdSap2005Password);
            password.UseSystemPasswordChar = true;
        }

        protected override bool SaveFields()
        {
            // Short-circuits, so only the first empty box is reported and focused. Required checks
            // the trimmed text, so a password of only spaces is refused, yet a password that
            // passes is stored untrimmed.
            if (!Required(username, "username") || !Required(password, "password"))
                return false;
            SystemSettings.RdSap2005Username = username.Text.Trim();
            SystemSettings.RdSap2005Password = password.Text;
            return true;
        }
    }
}
