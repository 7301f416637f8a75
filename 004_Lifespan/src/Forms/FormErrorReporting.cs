/*
 * Builds in code a dialog that shows a caught exception: its message in a label docked at the top,
 * its full text in a read-only scrolling box, and Copy, Send and Close buttons in a strip at the
 * bottom. Callers construct it, pass the exception to LoadFormData, then show it. The Copy and
 * Send handlers read back the text LoadFormData put into the controls, so LoadFormData must run
 * first for them to carry anything.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Lifespan.Forms
{
    /// <summary>
    /// Shows an error that the program caught: the message on top, the full details (inner
    /// exceptions and stack) below, which the user can copy for support.
    /// </summary>
    public class FormErrorReporting : Form
    {
        private Label labelMessage;
        private TextBox textDetails;
        private Button buttonCopy;
        private Button buttonSend;
        private Button buttonClose;

        public FormErrorReporting()
        {
            labelMessage = new Label();
            textDetails = new TextBox();
            buttonCopy = new Button();
            buttonSend = new Button();
            buttonClose = new Button();
            SuspendLayout();
            labelMessage.Dock = DockStyle.Top;
            labelMessage.Height = 48;
            labelMessage.Padding = new Padding(8);
            textDetails.Dock = DockStyle.Fill;
            textDetails.Multiline = true;
            textDetails.ReadOnly = true;
            textDetails.ScrollBars = ScrollBars.Both;
            textDetails.WordWrap = false;
            FlowLayoutPanel buttons = new FlowLayoutPanel();
            buttons.Dock = DockStyle.Bottom;
            buttons.FlowDirection = FlowDirection.RightToLeft;
            buttons.Height = 36;
            buttonClose.Text = "Close";
            buttonClose.DialogResult = DialogResult.OK;
            buttonCopy.Text = "Copy";
            buttonCopy.Click += buttonCopy_Click;
            buttonSend.Text = "Send";
            buttonSend.Click += buttonSend_Click;
            // With right-to-left flow the first control added sits at the far right, so the
            // buttons read Copy, Send, Close from left to right.
            buttons.Controls.Add(buttonClose);
            buttons.Controls.Add(buttonSend);
            buttons.Controls.Add(buttonCopy);
            // Docking is laid out from the last-added control back, so the bottom strip and the
            // top label are placed first and the Fill box takes only the space they leave.
            Controls.Add(textDetails);
            Controls.Add(labelMessage);
            Controls.Add(buttons);
            AcceptButton = buttonClose;
            ClientSize = new Size(560, 320);
            StartPosition = FormStartPosition.CenterParent;
            Text = "Lifespan - an error has occurred";
            Icon = Lifespan.Properties.Resources.LifespanHousing;
            ResumeLayout(false);
        }

        public void LoadFormData(Exception ex)
        {
            labelMessage.Text = ex.Message;
            // A multiline TextBox breaks lines only on the platform newline. Folding "\r\n" to
            // "\n" first and then every "\n" to Environment.NewLine avoids doubling "\r":
            // "a\r\nb\nc" becomes "a\nb\nc", then "a\r\nb\r\nc".
            textDetails.Text = ex.ToString().Replace("\r\n", "\n").Replace("\n", Environment.NewLine);
        }

        private void buttonCopy_Click(object sender, EventArgs e)
        {
            // If the clipboard cannot be set, for instance when another program holds it, all the
            // text is selected instead so the user can copy it by hand.
            try { Clipboard.SetText(textDetails.Text); }
            catch (Exception) { textDetails.SelectAll(); }
        }

        // Files the report with the error-reporting service (address from its setting).
        private void buttonSend_Click(object sender, EventArgs e)
        {
            try
            {
                // Uses the application user when someone is signed in, otherwise the Windows
                // account name.
                string user = SystemSettings.CurrentUser == null ? Environment.UserName : SystemSettings.CurrentUser.UserName;
                Lifespan.BrireRelErrorReporting.ErrorReporting service = new Lifespan.BrireRelErrorReporting.ErrorReporting();
                service.Proxy = Lifespan.Core.Utilities.SetupProxyAccessAsRequired(service.Url);
                int job = service.ApplicationPostJob(Application.ProductName, Application.ProductVersion, user, string.Empty, labelMessage.Text, textDetails.Text);
                // Disabled only after a successful post, so a failed send can be tried again but a
                // sent report cannot be posted twice from this dialog.
                buttonSend.Enabled = false;
                MessageBox.Show(this, "The error report was sent as job " + job + ".", Text);
            }
            catch (Exception ex) { MessageBox.Show(this, "The error report could not be sent: " + ex.Message, Text); }
        }
    }
}
