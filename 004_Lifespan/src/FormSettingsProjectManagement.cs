/*
 * Edits the project-management account and two import switches in a form of its own, not the
 * shared settings dialog. The constructor loads the four SystemSettings values into the controls,
 * and the OK handler writes them back.
 */
using System;
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>
    /// The user name and password sent to the project-management service, whether completed works
    /// are looked for at startup and whether importing a cyclical visit moves the later ones; OK
    /// stores them in the organisation's settings.
    /// </summary>
    public class FormSettingsProjectManagement : Form
    {
        private TextBox textUserName;
        private TextBox textPassword;
        private CheckBox checkStartupImport;
        private CheckBox checkCyclicalUpdate;
        private Button buttonOK;
        private Button buttonCancel;

        public FormSettingsProjectManagement()
        {
            InitializeComponent();
            textUserName.Text = SystemSettings.ProjectManagementUserName;
            textPassword.Text = SystemSettings.ProjectManagementPassword;
            checkStartupImport.Checked = SystemSettings.ProjectManagementStartupImportCheck;
            checkCyclicalUpdate.Checked = SystemSettings.ProjectManagementCyclicalFutureWorkUpdate;
        }

        private void buttonOK_Click(object sender, EventArgs e)
        {
            // The user name is trimmed; the password is kept exactly as typed.
            SystemSettings.ProjectManagementUserName = textUserName.Text.Trim();
            SystemSettings.ProjectManagementPassword = textPassword.Text;
            SystemSettings.ProjectManagementStartupImportCheck = checkStartupImport.Checked;
            SystemSettings.ProjectManagementCyclicalFutureWorkUpdate = checkCyclicalUpdate.Checked;
            // When the form is shown with ShowDialog, setting DialogResult closes it. The Cancel
            // button closes through its own DialogResult without saving anything.
            DialogResult = DialogResult.OK;
        }

        private void InitializeComponent()
        {
            this.textUserName = new TextBox() { Width = 220 };
            this.textPassword = new TextBox() { Width = 220, UseSystemPasswordChar = true };
            this.checkStartupImport = new CheckBox() { Text = "Check for completed works at startup", AutoSize = true };
            this.checkCyclicalUpdate = new CheckBox() { Text = "Move later cyclical visits when a completed visit is imported", AutoSize = true };
            this.buttonOK = new Button() { Text = "OK" };
            this.buttonCancel = new Button() { Text = "Cancel", DialogResult = DialogResult.Cancel };
            this.buttonOK.Click += new EventHandler(this.buttonOK_Click);

            TableLayoutPanel table = new TableLayoutPanel() { Dock = DockStyle.Fill, ColumnCount = 2 };
            table.Controls.Add(new Label() { Text = "User name", AutoSize = true }, 0, 0);
            table.Controls.Add(this.textUserName, 1, 0);
            table.Controls.Add(new Label() { Text = "Password", AutoSize = true }, 0, 1);
            table.Controls.Add(this.textPassword, 1, 1);
            FlowLayoutPanel buttons = new FlowLayoutPanel() { AutoSize = true };
            buttons.Controls.Add(this.buttonOK);
            buttons.Controls.Add(this.buttonCancel);
            table.Controls.Add(this.checkStartupImport, 1, 2);
            table.Controls.Add(this.checkCyclicalUpdate, 1, 3);
            table.Controls.Add(buttons, 1, 4);

            this.AcceptButton = this.buttonOK;
            this.CancelButton = this.buttonCancel;
            this.ClientSize = new System.Drawing.Size(440, 180);
            this.Controls.Add(table);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Project Management Settings";
        }
    }
}
