/*
 * A small fixed dialog with a label and a bar that shows the progress of work on another thread.
 * Its public methods post themselves to the UI thread when called from elsewhere, and do nothing
 * once the window is disposed. After LoadFormData picks a job other than ProgressBarOnly, showing
 * the window starts that job on a background thread.
 */
using System;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>
    /// Progress window for long jobs that run on a worker thread. The worker reports through
    /// ResetProgress, UpdateProgress / UpdateProgressBar, and ends it with Cancelled, which closes
    /// the window; every call may come from another thread. With an operation other than
    /// ProgressBarOnly the window runs that job itself (PropertyAssetsProgressBar.Jobs.cs) on its
    /// own worker thread once shown.
    /// </summary>
    public partial class PropertyAssetsProgressBar : Form
    {
        /// <summary>
        /// ProgressBarOnly leaves the work to the caller; each other value selects one job in
        /// RunOperation.
        /// </summary>
        public enum OperationType
        {
            ProgressBarOnly,
            RescheduleOutstandingWorks,
            RescheduleDecentHomesAssessments,
            ArchiveDecentHomesAssessments,
            UpdateBoilerDatabase,
            ConvertRdSAP982Data
        }

        private ProgressBar progressBar;
        private Label labelProgress;
        private OperationType operation = OperationType.ProgressBarOnly;

        public PropertyAssetsProgressBar()
        {
            progressBar = new ProgressBar();
            labelProgress = new Label();
            SuspendLayout();
            labelProgress.Location = new Point(12, 12);
            labelProgress.Size = new Size(360, 20);
            labelProgress.Text = "Please wait...";
            progressBar.Location = new Point(12, 40);
            progressBar.Size = new Size(360, 23);
            progressBar.Style = ProgressBarStyle.Continuous;
            ClientSize = new Size(384, 78);
            Controls.Add(labelProgress);
            Controls.Add(progressBar);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            Text = "Progress";
            Icon = Lifespan.Properties.Resources.LifespanHousing;
            ResumeLayout(false);
        }

        public bool IsTopMost
        {
            get { return TopMost; }
            set { TopMost = value; }
        }

        /// <summary>
        /// This must run before the window is shown, since OnShown reads operation only once.
        /// </summary>
        public void LoadFormData(OperationType operationType)
        {
            operation = operationType;
        }

        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            if (operation != OperationType.ProgressBarOnly)
            {
                Thread worker = new Thread(RunOperationThread);
                worker.Name = operation.ToString();
                // A background thread does not keep the process alive if the application exits
                // while the job is running.
                worker.IsBackground = true;
                worker.Start();
            }
        }

        public void ResetProgress(int maximum, int step)
        {
            if (IsDisposed) return;
            // BeginInvoke queues the call and returns at once, so the worker never waits for the
            // UI; queued calls run in the order they were posted.
            if (InvokeRequired) { BeginInvoke(new Action<int, int>(ResetProgress), maximum, step); return; }
            progressBar.Minimum = 0;
            // The maximum is held to at least 1, so a job with no rows still gives a valid, empty
            // bar.
            progressBar.Maximum = Math.Max(maximum, 1);
            progressBar.Step = Math.Max(step, 1);
            progressBar.Value = 0;
        }

        public void UpdateProgress(string progressText, bool performAStep)
        {
            if (IsDisposed) return;
            if (InvokeRequired) { BeginInvoke(new Action<string, bool>(UpdateProgress), progressText, performAStep); return; }
            labelProgress.Text = progressText;
            // A step that would pass the maximum is dropped. With maximum 3 and step 1, a fourth
            // step leaves the bar at 3.
            if (performAStep && progressBar.Value + progressBar.Step <= progressBar.Maximum) progressBar.PerformStep();
        }

        public void UpdateProgressBar(int progressValue, string progressText)
        {
            if (IsDisposed) return;
            if (InvokeRequired) { BeginInvoke(new Action<int, string>(UpdateProgressBar), progressValue, progressText); return; }
            labelProgress.Text = progressText;
            // Out-of-range values are clamped: -5 shows as 0, and 150 on a bar of 100 shows as
            // 100.
            progressBar.Value = Math.Max(progressBar.Minimum, Math.Min(progressValue, progressBar.Maximum));
        }

        public void Cancelled()
        {
            if (IsDisposed) return;
            if (InvokeRequired) { BeginInvoke(new Action(Cancelled)); return; }
            // The window ends with OK; RunOperationThread calls this after a job succeeds.
            DialogResult = DialogResult.OK;
            Close();
        }
    }
}
