/*
 * Builds a fixed dialog with one button per ReviewBusObj.ReviewReportType value. Each button
 * generates that review report when clicked. A check box below the buttons mirrors the
 * ShowReviewNotificationsOnStartup setting. LoadFormData copies the setting into the box without
 * writing it back, and raises FinishedEvent only when the setting is on and a handler is attached.
 * After that, each tick or untick is saved to the setting straight away.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Business_Objects;

namespace Lifespan
{
    /// <summary>
    /// The 30 day review reminder shown after start up: one button per review report, and the
    /// user's choice whether to see it again. LoadFormData may run on a worker thread; it raises
    /// FinishedEvent when the reminder is to be shown, and the subscriber shows it.
    /// </summary>
    public class FormReviewNotification : Form
    {
        public delegate void FinishedEventDelegate();
        /// <summary>
        /// Raised with no arguments. Subscribe before calling LoadFormData, because the event is
        /// only checked there.
        /// </summary>
        public event FinishedEventDelegate FinishedEvent;

        private FlowLayoutPanel panelReports;
        private CheckBox checkShowOnStartup;
        private Button buttonClose;

        public FormReviewNotification()
        {
            panelReports = new FlowLayoutPanel();
            checkShowOnStartup = new CheckBox();
            buttonClose = new Button();
            SuspendLayout();
            panelReports.Dock = DockStyle.Fill;
            panelReports.FlowDirection = FlowDirection.TopDown;
            panelReports.Padding = new Padding(8);
            // Enum.GetValues returns the values in ascending numeric order, so the buttons follow
            // the enum. A new report type gets its own button with no change here.
            foreach (ReviewBusObj.ReviewReportType type in Enum.GetValues(typeof(ReviewBusObj.ReviewReportType)))
            {
                Button report = new Button();
                // The regex inserts a space wherever a lowercase letter is followed by an
                // uppercase one, so "AbcDef" becomes "Abc Def". Digits and runs of capitals are
                // not split.
                report.Text = System.Text.RegularExpressions.Regex.Replace(type.ToString(), "(?<=[a-z])(?=[A-Z])", " ");
                // The Tag holds the enum value, which report_Click casts back to pick the report.
                report.Tag = type;
                report.Width = 260;
                report.Click += report_Click;
                panelReports.Controls.Add(report);
            }
            checkShowOnStartup.Text = "Show this reminder when Lifespan starts";
            checkShowOnStartup.AutoSize = true;
            checkShowOnStartup.CheckedChanged += checkShowOnStartup_CheckedChanged;
            buttonClose.Text = "Close";
            buttonClose.Click += delegate { Close(); };
            FlowLayoutPanel bottom = new FlowLayoutPanel();
            bottom.Dock = DockStyle.Bottom;
            bottom.Height = 36;
            bottom.Controls.Add(checkShowOnStartup);
            bottom.Controls.Add(buttonClose);
            Controls.Add(panelReports);
            Controls.Add(bottom);
            ClientSize = new Size(420, 300);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            StartPosition = FormStartPosition.CenterScreen;
            Text = "30 Day Review";
            Icon = Lifespan.Properties.Resources.LifespanHousing;
            // ResumeLayout(false) resumes layout without forcing an immediate layout pass.
            ResumeLayout(false);
        }

        public void LoadFormData()
        {
            bool show = SystemSettings.ShowReviewNotificationsOnStartup;
            // The handler is detached while the stored value is copied in. Without this, loading
            // would fire checkShowOnStartup_CheckedChanged and write the same setting straight
            // back.
            checkShowOnStartup.CheckedChanged -= checkShowOnStartup_CheckedChanged;
            checkShowOnStartup.Checked = show;
            checkShowOnStartup.CheckedChanged += checkShowOnStartup_CheckedChanged;
            // With the setting off, or with no subscriber, nothing is raised and the reminder is
            // not shown.
            if (show && FinishedEvent != null) FinishedEvent();
        }

        private void report_Click(object sender, EventArgs e)
        {
            // A new ReviewBusObj is created on each click. The cast holds because the constructor
            // sets every button's Tag to a ReviewReportType.
            new ReviewBusObj().GenerateReviewReport((ReviewBusObj.ReviewReportType)((Button)sender).Tag);
        }

        private void checkShowOnStartup_CheckedChanged(object sender, EventArgs e)
        {
            // The setting is saved on every change, not on close, so the choice sticks however the
            // dialog is dismissed.
            SystemSettings.ShowReviewNotificationsOnStartup = checkShowOnStartup.Checked;
        }
    }
}
