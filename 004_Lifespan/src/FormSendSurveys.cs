/*
 * Lets the user pick which transfer stages run, then runs them on a background thread through a
 * LifesurveyDataProvider. Form_Load fills the path boxes from the provider and subscribes to its
 * progress and finish events. Each event handler reaches the controls through OnUi. Start copies
 * the trimmed paths into the provider, disables both buttons and calls Run on the worker thread.
 * Finished, or the failure handler, turns the buttons back on. When exporting, Run first resets
 * the user's list flags from the ticked properties, then calls ExportSQLToSDF.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Threading;
using System.Windows.Forms;
using Lifespan.Common;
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
        /// <summary>
        /// Shared between the UI thread and the worker thread, and used by the derived service
        /// form.
        /// </summary>
        protected LifesurveyDataProvider provider = new LifesurveyDataProvider();
        protected CheckBox checkFirst, checkSecond, checkThird;
        // What the ticked properties go out as: the user's address list, resurvey or survey template list, or the lists as they stand.
        protected ComboBox comboMode;
        protected Label labelMode;
        /// <summary>
        /// Indexed by comboMode.SelectedIndex, so this order must match the combo items added in
        /// InitializeComponent. Index 1, the default, selects Resurvey.
        /// </summary>
        private static readonly CheckMode[] modes = { CheckMode.AddressList, CheckMode.Resurvey, CheckMode.TemplateSurvey, CheckMode.None };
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

        /// <summary>
        /// Lays out a two-column table. The three check boxes fill rows 0 to 2 across both columns.
        /// Mode, local folder and device folder sit in rows 3 to 5 beside their captions. The
        /// progress labels and bars take rows 6 to 9. Export and copy start ticked. The service
        /// form finds the device caption by its table cell, so moving rows affects it.
        /// </summary>
        private void InitializeComponent()
        {
            TableLayoutPanel table = new TableLayoutPanel();
            checkFirst = new CheckBox();
            checkSecond = new CheckBox();
            checkThird = new CheckBox();
            comboMode = new ComboBox();
            labelMode = new Label { Text = "Send the ticked properties as:", AutoSize = true };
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
            comboMode.DropDownStyle = ComboBoxStyle.DropDownList;
            comboMode.Items.AddRange(new object[] { "Address list (new surveys)", "Resurvey", "Survey template", "The lists as they stand" });
            comboMode.SelectedIndex = 1;
            comboMode.Dock = DockStyle.Fill;
            table.Controls.Add(labelMode, 0, 3);
            table.Controls.Add(comboMode, 1, 3);
            table.Controls.Add(new Label { Text = "Local folder:", AutoSize = true }, 0, 4);
            textLocal.Dock = DockStyle.Fill;
            table.Controls.Add(textLocal, 1, 4);
            table.Controls.Add(new Label { Text = "Device folder:", AutoSize = true }, 0, 5);
            textDevice.Dock = DockStyle.Fill;
            table.Controls.Add(textDevice, 1, 5);
            labelOverall.AutoSize = labelProgress.AutoSize = true;
            progressOverall.Dock = progress.Dock = DockStyle.Fill;
            table.Controls.Add(labelOverall, 0, 6);
            table.SetColumnSpan(labelOverall, 2);
            table.Controls.Add(progressOverall, 0, 7);
            table.SetColumnSpan(progressOverall, 2);
            table.Controls.Add(labelProgress, 0, 8);
            table.SetColumnSpan(labelProgress, 2);
            table.Controls.Add(progress, 0, 9);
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
            ClientSize = new System.Drawing.Size(480, 330);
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
            // Maximum is clamped to at least 1, so a stage announcing 0 steps still gets a valid
            // bar.
            provider.ResetProgressEvent += (maximum, step) => OnUi(() => { progress.Value = 0; progress.Maximum = Math.Max(1, maximum); progress.Step = step; });
            // Steps reported after the bar is full are ignored, but the label text is still
            // updated.
            provider.UpdateProgressEvent += (text, perform) => OnUi(() => { labelProgress.Text = text; if (perform && progress.Value < progress.Maximum) progress.PerformStep(); });
            provider.ResetOverallProgressEvent += (maximum, step) => OnUi(() => { progressOverall.Value = 0; progressOverall.Maximum = Math.Max(1, maximum); progressOverall.Step = step; });
            provider.UpdateOverallProgressEvent += (text, perform) => OnUi(() => { labelOverall.Text = text; if (perform && progressOverall.Value < progressOverall.Maximum) progressOverall.PerformStep(); });
            // Finished always runs on the UI thread, whichever thread raises the event.
            provider.FinishedEvent += silent => OnUi(() => Finished(silent));
        }

        /// <summary>
        /// On the UI thread the call runs at once. Otherwise BeginInvoke queues it, so the worker
        /// does not wait for the UI.
        /// </summary>
        protected void OnUi(MethodInvoker call)
        {
            if (InvokeRequired)
                BeginInvoke(call);
            else
                call();
        }

        protected void Finished(bool silent)
        {
            // Re-enables both buttons first, then shows the messages.
            buttonStart.Enabled = buttonClose.Enabled = true;
            if (!silent)
                MessageBox.Show("The transfer has finished.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
            // This warning appears whenever AddressesNotImported is non-empty, even when silent
            // suppressed the finished message.
            if (provider.AddressesNotImported.Length > 0)
                MessageBox.Show("These properties lack a district, estate, block, archetype or division, so their addresses were not imported. Give each its locations in the Address panel and send it again:" +
                    Environment.NewLine + Environment.NewLine + provider.AddressesNotImported, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        /// <summary>
        /// Puts the user's ticked properties on the list the export reads for the chosen mode (AddressDao's flags), in
        /// place of what the user's three lists held, so they go out as address list, resurvey or template.
        /// </summary>
        public static void FlagTickedProperties(CheckMode mode, SQLServer server)
        {
            // None leaves the three lists as they stand.
            if (mode == CheckMode.None)
                return;
            AddressDao dao = new AddressDao();
            // All three lists are cleared for every mode except None. A property ticked earlier
            // but not now therefore drops off each list, and with nothing ticked the lists are
            // left empty.
            dao.ClearAddressListFlag(server);
            dao.ClearResurveyListFlag(server);
            dao.ClearSurveyTemplateListFlag(server);
            // Reads only the rows ticked by the current SQL user, passed as a parameter.
            DataTable ticked = server.GetDataTable("select [PropertyCode] from [Property Details - Selected Properties - List] where [UserName] = @user",
                new SqlParameter("@user", SystemSettings.SQLUsername));
            foreach (DataRow row in ticked.Rows)
            {
                // The property code comes from the first column of each row.
                int code = ConvertAdapter.ToInt32(row[0]);
                // TemplateSurvey falls to the last branch, because None has already returned.
                if (mode == CheckMode.AddressList) dao.UpdateAddressListFlag(true, code, server);
                else if (mode == CheckMode.Resurvey) dao.UpdateResurveyListFlag(true, code, server);
                else dao.UpdateSurveyTemplateListFlag(true, code, server);
            }
        }

        /// <summary>Copies the options into the provider and runs the transfer.</summary>
        protected virtual void Run()
        {
            // Flagging runs on the worker thread, only when exporting, and before the provider
            // options are set.
            if (checkFirst.Checked)
                FlagTickedProperties(SelectedMode, Utilities.CreateSqlServer());
            provider.ExportOutOfLifespan = checkFirst.Checked;
            provider.CopyToDevice = checkSecond.Checked;
            provider.PreserveSurveysUpdatedOnExport = checkThird.Checked;
            // The provider performs the chosen stages and reports through the events subscribed in
            // Form_Load.
            provider.ExportSQLToSDF();
        }

        protected CheckMode SelectedMode
        {
            // Maps the combo position to a CheckMode through the parallel modes array.
            get { return modes[comboMode.SelectedIndex]; }
        }

        private void buttonStart_Click(object sender, EventArgs e)
        {
            // The paths are copied on the UI thread, before the worker starts.
            provider.LocalPath = textLocal.Text.Trim();
            provider.DevicePath = textDevice.Text.Trim();
            // Both buttons stay disabled until Finished runs or the catch block re-enables them.
            buttonStart.Enabled = buttonClose.Enabled = false;
            Thread worker = new Thread(() =>
            {
                try
                {
                    Run();
                }
                catch (Exception ex)
                {
                    // On failure the buttons are re-enabled and the error is reported through
                    // OnUi, on the UI thread.
                    OnUi(() => { buttonStart.Enabled = buttonClose.Enabled = true; Utilities.HandleException("The transfer failed.", ex); });
                }
            });
            // A background thread does not keep the process alive if the application exits
            // mid-transfer.
            worker.IsBackground = true;
            worker.Start();
        }

        private void buttonClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
