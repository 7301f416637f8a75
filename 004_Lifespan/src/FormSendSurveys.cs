using System;
using System.Threading;
using System.Windows.Forms;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;

namespace Lifespan
{
    /// <summary>
    /// Sends surveys to Lifesurvey: exports the database into the local surveys/lsEPC .sdf files
    /// and/or copies them to the mobile device, on a worker thread, showing both progress bars.
    /// </summary>
    public class FormSendSurveys : Form
    {
        protected LifesurveyDataProvider provider = new LifesurveyDataProvider();
        protected CheckBox checkFirst, checkSecond, checkThird;
        protected TextBox textLocal, textDevice;
        protected ProgressBar progressOverall, progress;
        protected Label labelOverall, labelProgress;
        protected Button buttonStart, buttonClose;

        public FormSendSurveys()
        {
            InitializeComponent();
            Text = "Send Surveys to Lifesurvey";
            checkFirst.Text = "Export surveys out of Lifespan";
            checkSecond.Text = "Copy the databases to the mobile device";
            checkThird.Text = "Keep the updated flags of the exported surveys";
        }

        private void InitializeComponent()
        {
            TableLayoutPanel table = new TableLayoutPanel();
            checkFirst = new CheckBox();
            checkSecond = new CheckBox();
            checkThird = new CheckBox();
            textLocal = new TextBox();
            textDevice = new TextBox();
            labelOverall = new Label();
            progressOverall = new ProgressBar();
            labelProgress = new Label();
            progress = new ProgressBar();
            buttonStart = new Button();
            buttonClose = new Button();
            FlowLayoutPanel buttons = new FlowLayoutPanel();
            SuspendLayout();
            table.Dock = DockStyle.Fill;
            table.ColumnCount = 2;
            table.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            checkFirst.Checked = checkSecond.Checked = true;
            checkFirst.AutoSize = checkSecond.AutoSize = checkThird.AutoSize = true;
            table.Controls.Add(checkFirst, 0, 0);
            table.SetColumnSpan(checkFirst, 2);
            table.Controls.Add(checkSecond, 0, 1);
            table.SetColumnSpan(checkSecond, 2);
            table.Controls.Add(checkThird, 0, 2);
            table.SetColumnSpan(checkThird, 2);
            table.Controls.Add(new Label { Text = "Local folder:", AutoSize = true }, 0, 3);
            textLocal.Dock = DockStyle.Fill;
            table.Controls.Add(textLocal, 1, 3);
            table.Controls.Add(new Label { Text = "Device folder:", AutoSize = true }, 0, 4);
            textDevice.Dock = DockStyle.Fill;
            table.Controls.Add(textDevice, 1, 4);
            labelOverall.AutoSize = labelProgress.AutoSize = true;
            progressOverall.Dock = progress.Dock = DockStyle.Fill;
            table.Controls.Add(labelOverall, 0, 5);
            table.SetColumnSpan(labelOverall, 2);
            table.Controls.Add(progressOverall, 0, 6);
            table.SetColumnSpan(progressOverall, 2);
            table.Controls.Add(labelProgress, 0, 7);
            table.SetColumnSpan(labelProgress, 2);
            table.Controls.Add(progress, 0, 8);
            table.SetColumnSpan(progress, 2);
            buttonStart.Text = "&Start";
            buttonStart.Click += buttonStart_Click;
            buttonClose.Text = "&Close";
            buttonClose.Click += buttonClose_Click;
            buttons.Dock = DockStyle.Bottom;
            buttons.FlowDirection = FlowDirection.RightToLeft;
            buttons.Height = 34;
            buttons.Controls.AddRange(new Control[] { buttonClose, buttonStart });
            Controls.Add(table);
            Controls.Add(buttons);
            ClientSize = new System.Drawing.Size(480, 300);
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Load += Form_Load;
            ResumeLayout(false);
        }

        private void Form_Load(object sender, EventArgs e)
        {
            textLocal.Text = provider.LocalPath;
            textDevice.Text = provider.DevicePath ?? "";
            provider.ResetProgressEvent += (maximum, step) => OnUi(() => { progress.Value = 0; progress.Maximum = Math.Max(1, maximum); progress.Step = step; });
            provider.UpdateProgressEvent += (text, perform) => OnUi(() => { labelProgress.Text = text; if (perform && progress.Value < progress.Maximum) progress.PerformStep(); });
            provider.ResetOverallProgressEvent += (maximum, step) => OnUi(() => { progressOverall.Value = 0; progressOverall.Maximum = Math.Max(1, maximum); progressOverall.Step = step; });
            provider.UpdateOverallProgressEvent += (text, perform) => OnUi(() => { labelOverall.Text = text; if (perform && progressOverall.Value < progressOverall.Maximum) progressOverall.PerformStep(); });
            provider.FinishedEvent += silent => OnUi(() => Finished(silent));
        }

        private void OnUi(MethodInvoker call)
        {
            if (InvokeRequired)
                BeginInvoke(call);
            else
                call();
        }

        private void Finished(bool silent)
        {
            buttonStart.Enabled = buttonClose.Enabled = true;
            if (!silent)
                MessageBox.Show("The transfer has finished.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        /// <summary>Copies the options into the provider and runs the transfer.</summary>
        protected virtual void Run()
        {
            provider.ExportOutOfLifespan = checkFirst.Checked;
            provider.CopyToDevice = checkSecond.Checked;
            provider.PreserveSurveysUpdatedOnExport = checkThird.Checked;
            provider.ExportSQLToSDF();
        }

        private void buttonStart_Click(object sender, EventArgs e)
        {
            provider.LocalPath = textLocal.Text.Trim();
            provider.DevicePath = textDevice.Text.Trim();
            buttonStart.Enabled = buttonClose.Enabled = false;
            Thread worker = new Thread(() =>
            {
                try
                {
                    Run();
                }
                catch (Exception ex)
                {
                    OnUi(() => { buttonStart.Enabled = buttonClose.Enabled = true; Utilities.HandleException("The transfer failed.", ex); });
                }
            });
            worker.IsBackground = true;
            worker.Start();
        }

        private void buttonClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
