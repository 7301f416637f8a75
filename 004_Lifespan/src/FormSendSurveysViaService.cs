using System;
using System.IO;
using System.Windows.Forms;
using Lifespan.Core;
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
            if (checkFirst.Checked)
                FlagTickedProperties(SelectedMode, Utilities.CreateSqlServer());
            provider.ExportOutOfLifespan = checkFirst.Checked;
            provider.CopyToDevice = false;
            provider.PreserveSurveysUpdatedOnExport = checkThird.Checked;
            provider.ExportSQLToSDF();
        }

        /// <summary>
        /// Runs once the export is done (before the provider reports it finished): queues each
        /// local database for upload to the surveyor and sends them in the file transfer window,
        /// which passes each chunk to the service.
        /// </summary>
        protected void Upload()
        {
            if (!checkSecond.Checked)
                return;
            TransferService service = Connect();
            string user = textUser.Text.Trim(), password = textPassword.Text, surveyor = textDevice.Text.Trim();
            FormFileTransfer.FileTransfer queue = new FormFileTransfer.FileTransfer();
            foreach (string name in new[] { "surveys.sdf", "lsEPC.sdf" })
            {
                string path = Path.Combine(provider.LocalPath, name);
                if (File.Exists(path))
                    queue.AppendUpload(delegate(string file, byte[] buffer, long offset)
                    {
                        if (!service.LifespanUploadRequest(user, password, surveyor, file, buffer, offset))
                            throw new IOException("The Lifesurvey service did not accept " + file + ".");
                    }, path);
            }
            if (queue.Count > 0)
                Invoke((MethodInvoker)delegate
                {
                    FormFileTransfer transfer = new FormFileTransfer();
                    transfer.LoadFormData("Sending surveys to " + surveyor, queue, true);
                    transfer.ShowDialog(this);
                });
        }
    }
}
