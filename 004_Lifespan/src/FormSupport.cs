using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
    /// <summary>
    /// Asks for the e-mail address the support site knows the user by and keeps it in the user's
    /// settings; the caller reads it back after OK.
    /// </summary>
    public class FormSupport : FormSettingsFields
    {
        private TextBox email;

        public FormSupport()
        {
            Text = "IT Data Support";
            email = AddField("Your e-mail address:", "");
        }

        protected override bool SaveFields()
        {
            if (!Required(email, "e-mail address"))
                return false;
            SystemUserSettings settings = new SystemUserSettings();
            settings.SupportEmail = email.Text.Trim();
            return true;
        }
    }
}
