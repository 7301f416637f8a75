/*
 * Shows a list of import problems with UPRN, location, problem and code columns, filled by
 * LoadFormData from ImportProblem items. Ignore and Cancel close the dialog through their
 * DialogResult values.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// Lists the problems found in the handheld's surveys before import. Ignore goes on with the
    /// import; Cancel (or closing the window) stops it.
    /// </summary>
    public class FormDisplayImportProblems : Form
    {
        private ListView listProblems;
        private Button buttonIgnore;
        private Button buttonCancel;

        public FormDisplayImportProblems()
        {
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            this.listProblems = new ListView();
            this.buttonIgnore = new Button();
            this.buttonCancel = new Button();
            FlowLayoutPanel buttons = new FlowLayoutPanel();

            this.listProblems.Dock = DockStyle.Fill;
            this.listProblems.View = View.Details;
            this.listProblems.FullRowSelect = true;
            this.listProblems.Columns.Add("UPRN", 100);
            this.listProblems.Columns.Add("Location", 150);
            this.listProblems.Columns.Add("Problem", 250);
            this.listProblems.Columns.Add("Code", 150);

            this.buttonIgnore.Text = "&Ignore";
            this.buttonIgnore.DialogResult = DialogResult.Ignore;
            this.buttonCancel.Text = "&Cancel";
            this.buttonCancel.DialogResult = DialogResult.Cancel;
            buttons.Dock = DockStyle.Bottom;
            buttons.FlowDirection = FlowDirection.RightToLeft;
            buttons.AutoSize = true;
            buttons.Controls.Add(this.buttonCancel);
            buttons.Controls.Add(this.buttonIgnore);

            this.Controls.Add(this.listProblems);
            this.Controls.Add(buttons);
            this.AcceptButton = this.buttonIgnore;
            this.CancelButton = this.buttonCancel;
            this.ClientSize = new System.Drawing.Size(680, 400);
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Import Problems";
        }

        /// <summary>
        /// Clears the list first, so a second call replaces the rows instead of adding to them.
        /// Each element must cast to ImportProblem in the foreach, or the loop throws.
        /// </summary>
        public void LoadFormData(ArrayList problems)
        {
            this.listProblems.Items.Clear();
            foreach (ImportProblem p in problems)
            {
                this.listProblems.Items.Add(new ListViewItem(new string[] { p.UPRN, p.Location, p.Problem, p.Code }));
            }
        }
    }
}
