using System;
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>
    /// The user name and password sent to the project-management service; OK stores them in the
    /// organisation's settings.
    /// </summary>
    public class FormSettingsProjectManagement : Form
    {
        private TextBox textUserName;
        private TextBox textPassword;
        private Button buttonOK;
        private Button buttonCancel;

        public FormSettingsProjectManagement()
        {
            InitializeComponent();
            textUserName.Text = SystemSettings.ProjectManagementUserName;
            textPassword.Text = SystemSettings.ProjectManagementPassword;
        }

        private void buttonOK_Click(object sender, EventArgs e)
        {
            SystemSettings.ProjectManagementUserName = textUserName.Text.Trim();
            SystemSettings.ProjectManagementPassword = textPassword.Text;
            DialogResult = DialogResult.OK;
        }

        private void InitializeComponent()
        {
            this.textUserName = new TextBox() { Width = 220 };
            this.textPassword = new TextBox() { Width = 220, UseSystemPasswordChar = true };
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
            table.Controls.Add(buttons, 1, 2);

            this.AcceptButton = this.buttonOK;
            this.CancelButton = this.buttonCancel;
            this.ClientSize = new System.Drawing.Size(340, 120);
            this.Controls.Add(table);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Project Management Settings";
        }
    }
}
