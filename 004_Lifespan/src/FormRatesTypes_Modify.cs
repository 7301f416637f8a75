/*
 * A modal dialog that adds or renames one survey type. LoadFormData must run first: it copies the
 * given type, or starts a new one, and stamps the menu order passed in. OK trims the name, rejects
 * an empty or duplicate name, then creates or updates the type. Only after a save succeeds does it
 * raise UpdateParentControl and close with DialogResult.OK.
 */
using System;
using System.Windows.Forms;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// Adds a survey (rates) type, or renames one. A new type takes the menu order it is given;
    /// a save raises UpdateParentControl so the list reloads.
    /// </summary>
    public class FormRatesTypes_Modify : Form
    {
        public delegate void UpdateHandler();
        public event UpdateHandler UpdateParentControl;

        /// <summary>
        /// A copy of the caller's type, or a fresh one. The caller's object is never edited, and a
        /// RatesTypeCode of 0 marks a type not yet saved.
        /// </summary>
        private RatesType CurrentRatesType;
        private TextBox textType;
        private Button buttonOK;
        private Button buttonCancel;

        public FormRatesTypes_Modify()
        {
            InitializeComponent();
        }

        /// <summary>RatesTypeIn is null for a new type.</summary>
        public void LoadFormData(RatesType RatesTypeIn, int MenuOrder)
        {
            CurrentRatesType = RatesTypeIn == null ? new RatesType() : (RatesType)RatesTypeIn.Clone();
            // The given menu order replaces the stored one for an edit as well as for a new type.
            CurrentRatesType.MenuOrder = (short)MenuOrder;
            textType.Text = CurrentRatesType.Type;
            Text = RatesTypeIn == null ? "New Survey Type" : "Edit Survey Type";
        }

        private void buttonOK_Click(object sender, EventArgs e)
        {
            string type = textType.Text.Trim();
            if (type.Length == 0)
            {
                MessageBox.Show("Please enter the survey type.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            try
            {
                RatesTypeDao dao = new RatesTypeDao();
                RatesType existing = dao.SelectRatesType(type);
                // A name found under the type's own code is allowed, so saving an unchanged name
                // or changing only its case is not rejected as a duplicate.
                if (existing != null && existing.RatesTypeCode != CurrentRatesType.RatesTypeCode)
                {
                    MessageBox.Show("A survey type called '" + type + "' already exists.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }
                CurrentRatesType.Type = type;
                if (CurrentRatesType.RatesTypeCode == 0)
                    dao.CreateRatesType(CurrentRatesType);
                else
                    dao.UpdateRatesType(CurrentRatesType);
            }
            catch (Exception ex)
            {
                // After a failure the dialog stays open and the parent is not told to reload.
                Utilities.HandleException("Unable to save the survey type.", ex);
                return;
            }
            if (UpdateParentControl != null)
                UpdateParentControl();
            // Setting DialogResult closes the modal dialog, after the parent has reloaded.
            DialogResult = DialogResult.OK;
        }

        private void InitializeComponent()
        {
            this.textType = new TextBox() { Width = 250 };
            this.buttonOK = new Button() { Text = "OK" };
            this.buttonCancel = new Button() { Text = "Cancel", DialogResult = DialogResult.Cancel };
            this.buttonOK.Click += new EventHandler(this.buttonOK_Click);

            FlowLayoutPanel panel = new FlowLayoutPanel() { Dock = DockStyle.Fill };
            panel.Controls.Add(new Label() { Text = "Survey type", AutoSize = true });
            panel.Controls.Add(this.textType);
            panel.Controls.Add(this.buttonOK);
            panel.Controls.Add(this.buttonCancel);

            this.AcceptButton = this.buttonOK;
            this.CancelButton = this.buttonCancel;
            this.ClientSize = new System.Drawing.Size(360, 80);
            this.Controls.Add(panel);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Survey Type";
        }
    }
}
