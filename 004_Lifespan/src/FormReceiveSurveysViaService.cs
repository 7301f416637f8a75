using System.IO;
using Lifespan.LifesurveyTransferService;

namespace Lifespan
{
    /// <summary>
    /// Receives surveys through the Lifesurvey transfer service: downloads every file the
    /// company's surveyors have sent (the surveys/lsEPC .sdf files) into the local folder, then
    /// imports them into the database.
    /// </summary>
    public class FormReceiveSurveysViaService : FormSendSurveysViaService
    {
        public FormReceiveSurveysViaService()
        {
            Text = "Receive Surveys via the Lifesurvey Service";
            checkFirst.Text = "Import surveys into Lifespan";
            checkSecond.Text = "Download the databases sent by the surveyors";
            checkThird.Text = "Import all surveys, not only the updated ones";
            checkThird.Checked = false;
            labelDevice.Visible = textDevice.Visible = false;
            labelMode.Visible = comboMode.Visible = false;
            provider.StartOnCompletionEvent -= Upload;
        }

        protected override void Run()
        {
            string user = textUser.Text.Trim();
            TransferService service = Connect();
            if (checkSecond.Checked)
            {
                int chunk = service.GetMaxRequestLength() / 2;
                foreach (string name in service.LifespanRequestAllOutstandingUploads(user, textPassword.Text))
                {
                    OnUi(() => labelProgress.Text = "Receiving " + name);
                    string id = service.LifespanDownloadRequest(user, textPassword.Text, name);
                    long size = service.GetFileSize(id);
                    using (FileStream stream = File.Create(Path.Combine(provider.LocalPath, Path.GetFileName(name))))
                    {
                        while (stream.Length < size)
                        {
                            byte[] buffer = service.DownloadChunk(id, stream.Length, chunk);
                            if (buffer == null || buffer.Length == 0)
                                throw new IOException("The Lifesurvey service sent " + name + " short.");
                            stream.Write(buffer, 0, buffer.Length);
                        }
                    }
                    // Only a complete copy is acknowledged; the service then drops the file.
                    service.DownloadComplete(id);
                }
            }
            if (!checkFirst.Checked)
            {
                OnUi(() => Finished(false));
                return;
            }
            provider.ImportIntoLifespan = true;
            provider.CopyFromDevice = false;
            provider.ImportAllSurveys = checkThird.Checked;
            provider.ImportSDFToSQL();
        }
    }
}
