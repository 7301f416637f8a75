namespace Lifespan
{
    /// <summary>
    /// Receives surveys from Lifesurvey: copies the .sdf files back from the mobile device and/or
    /// imports them into the database (the send window with the import options).
    /// </summary>
    public class FormReceiveSurveys : FormSendSurveys
    {
        public FormReceiveSurveys()
        {
            Text = "Receive Surveys from Lifesurvey";
            checkFirst.Text = "Import surveys into Lifespan";
            checkSecond.Text = "Copy the databases from the mobile device";
            checkThird.Text = "Import all surveys, not only the updated ones";
            checkThird.Checked = false;
            labelMode.Visible = comboMode.Visible = false;
        }

        protected override void Run()
        {
            provider.ImportIntoLifespan = checkFirst.Checked;
            provider.CopyFromDevice = checkSecond.Checked;
            provider.ImportAllSurveys = checkThird.Checked;
            provider.ImportSDFToSQL();
        }
    }
}
