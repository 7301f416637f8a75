using System;
using System.IO;
using System.Windows.Forms;
using Lifespan.LifesurveyTransferService;

namespace Lifespan
{
    /// <summary>
    /// Sends surveys to a surveyor through the Lifesurvey transfer service: exports the database
    /// into the local surveys/lsEPC .sdf files, then uploads them in chunks to the surveyor.
    /// </summary>
    public class FormSendSurveysViaService : FormSendSurveys
    {
        protected TextBox textUser, textPassword;
        protected Label labelDevice;

        public FormSendSurveysViaService()
        {
            Text = "Send Surveys via the Lifesurvey Service";
            checkSecond.Text = "Send the databases to the surveyor through the service";
            TableLayoutPanel table = (TableLayoutPanel)textDevice.Parent;
            labelDevice = (Label)table.GetControlFromPosition(0, table.GetRow(textDevice));
            labelDevice.Text = "Surveyor:";
            textUser = new TextBox();
            textPassword = new TextBox();
            textPassword.UseSystemPasswordChar = true;
            TableLayoutPanel login = new TableLayoutPanel();
            login.ColumnCount = 4;
            login.Dock = DockStyle.Top;
            login.Height = 30;
            login.Controls.Add(new Label { Text = "User name:", AutoSize = true }, 0, 0);
            login.Controls.Add(textUser, 1, 0);
            login.Controls.Add(new Label { Text = "Password:", AutoSize = true }, 2, 0);
            login.Controls.Add(textPassword, 3, 0);
            Controls.Add(login);
            ClientSize = new System.Drawing.Size(ClientSize.Width, ClientSize.Height + 30);
            provider.StartOnCompletionEvent += Upload;
        }

        /// <summary>A proxy for the service; the user must be a company user of it.</summary>
        protected TransferService Connect()
        {
            TransferService service = new TransferService();
            if (!service.AuthenticateCompanyUser(textUser.Text.Trim(), textPassword.Text))
                throw new UnauthorizedAccessException("The Lifesurvey service refused the user name or password.");
            return service;
        }

        protected override void Run()
        {
            if (checkSecond.Checked && textDevice.Text.Trim().Length == 0)
                throw new ArgumentException("Enter the surveyor to send the surveys to.");
            provider.ExportOutOfLifespan = checkFirst.Checked;
            provider.CopyToDevice = false;
            provider.PreserveSurveysUpdatedOnExport = checkThird.Checked;
            provider.ExportSQLToSDF();
        }

        /// <summary>
        /// Runs once the export is done (before the provider reports it finished): uploads each
        /// local database in pieces small enough for the service's request limit.
        /// </summary>
        protected void Upload()
        {
            if (!checkSecond.Checked)
                return;
            TransferService service = Connect();
            // Base64 in a SOAP envelope takes a third more than the bytes sent.
            int chunk = Math.Max(1024, service.GetMaxRequestLength() / 2);
            foreach (string name in new[] { "surveys.sdf", "lsEPC.sdf" })
            {
                string path = Path.Combine(provider.LocalPath, name);
                if (!File.Exists(path))
                    continue;
                OnUi(() => labelProgress.Text = "Sending " + name);
                using (FileStream stream = File.OpenRead(path))
                {
                    long offset = 0;
                    do
                    {
                        byte[] buffer = new byte[Math.Min(chunk, stream.Length - offset)];
                        int read = 0;
                        while (read < buffer.Length)
                            read += stream.Read(buffer, read, buffer.Length - read);
                        if (!service.LifespanUploadRequest(textUser.Text.Trim(), textPassword.Text, textDevice.Text.Trim(), name, buffer, offset))
                            throw new IOException("The Lifesurvey service did not accept " + name + ".");
                        offset += buffer.Length;
                    } while (offset < stream.Length);
                }
            }
        }
    }
}
