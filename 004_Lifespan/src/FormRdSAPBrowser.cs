using System;
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>
    /// Shows the remote RdSAP editor for one editing session (Session/{variant}/{session id} of the
    /// RdSAPDataTransfer service). The caller reloads the survey when this window closes.
    /// </summary>
    public class FormRdSAPBrowser : Form
    {
        private WebBrowser browser;
        private readonly string url;

        public FormRdSAPBrowser(Guid sessionId, int propertyCode, string variant)
        {
            url = string.Format("{0}Session/{1}/{2}", Lifespan.Properties.Settings.Default.Lifespan_RdSAPDataTransfer_Service, variant, sessionId);
            this.Text = "RdSAP " + variant + " - property " + propertyCode;
            this.ClientSize = new System.Drawing.Size(1000, 700);
            this.StartPosition = FormStartPosition.CenterParent;
            this.Load += new EventHandler(this.FormRdSAPBrowser_Load);
        }

        private void FormRdSAPBrowser_Load(object sender, EventArgs e)
        {
            try
            {
                browser = new WebBrowser();
                browser.Dock = DockStyle.Fill;
                this.Controls.Add(browser);
                browser.Navigate(url);
            }
            catch (Exception)
            {
                // No browser engine in this process: open the session in the system's browser and
                // keep this window as the "editing in progress" marker until the user closes it.
                Label note = new Label();
                note.Dock = DockStyle.Fill;
                note.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
                note.Text = "The editor is open in your web browser:\n" + url + "\n\nClose this window when you have finished editing.";
                this.Controls.Add(note);
                System.Diagnostics.Process.Start(url);
            }
        }
    }
}
