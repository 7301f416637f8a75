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
            // Mono's WebBrowser has no engine here: it shows nothing and raises nothing, so the
            // session's document is shown as the service returns it.
            if (Type.GetType("Mono.Runtime") != null)
            {
                TextBox page = new TextBox();
                page.Multiline = true;
                page.ReadOnly = true;
                page.WordWrap = false;
                page.ScrollBars = ScrollBars.Both;
                page.Dock = DockStyle.Fill;
                try
                {
                    using (System.Net.WebClient client = new System.Net.WebClient())
                        page.Text = client.DownloadString(url);
                }
                catch (System.Net.WebException ex)
                {
                    page.Text = ex.Message;
                }
                Label title = new Label();
                title.Dock = DockStyle.Top;
                title.Text = url + "  (close this window when you have finished editing)";
                Button close = new Button();
                close.Text = "Close";
                close.Dock = DockStyle.Bottom;
                close.DialogResult = DialogResult.Cancel;
                this.CancelButton = close;
                this.Controls.Add(page);
                this.Controls.Add(title);
                this.Controls.Add(close);
                return;
            }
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
