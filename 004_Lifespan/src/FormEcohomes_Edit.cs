/*
 * Edits one Ecohomes survey field, either for a single property or in bulk for many. LoadFormData
 * must run before the form is shown, because the Load handler reads the stored input type and
 * initial value. Load then hides every editor row but one and fills that editor. On OK the form
 * validates the input and opens a progress bar wired to this form's events. It then builds the
 * property selection criteria on the UI thread and starts a worker thread. That thread rewrites
 * the field on each matching survey row, recalculates the assessment and logs history inside one
 * transaction, then raises the events that refresh the parent and close both windows.
 */
namespace Lifespan
{
    using Lifespan.Business_Objects;
    using Lifespan.Common;
    using Lifespan.Core;
    using Lifespan.Data_Access_Objects;
    using Lifespan.Transfer_Objects;
    using System;
    using System.ComponentModel;
    using System.Data;
    using System.Drawing;
    using System.Resources;
    using System.Threading;
    using System.Windows.Forms;

    public class FormEcohomes_Edit : Form
    {
        /// <summary>
        /// Chooses which table row stays visible in Load and how BatchUpdateEcohomes writes the new
        /// value; set only by LoadFormData.
        /// </summary>
        private InputType CurrentInputType;
        /// <summary>
        /// The property code passed to LoadFormData; after a successful commit it is handed to
        /// UpdateParentControl, even when many properties were updated.
        /// </summary>
        private int PropertyCode;
        /// <summary>
        /// Passed unchanged to SetValueByFieldName and GetAvailableCredits to pick the column being
        /// edited.
        /// </summary>
        private string EcohomesFieldName;
        private object InitialValue;
        /// <summary>
        /// Backing delegate for UpdateParentControl; BatchUpdateEcohomes calls it directly after
        /// the transaction commits.
        /// </summary>
        private UpdateHandler updateParentControl;
        private ResetProgressEventDelegate resetProgressEvent;
        private UpdateProgressEventDelegate updateProgressEvent;
        private CancelledEventDelegate cancelledEvent;
        /// <summary>
        /// Filled by buttonOk_Click before the worker starts and appended after "in " in the
        /// worker's select, so it must form a valid IN list.
        /// </summary>
        private string PropertyCodeInCriteria;
        private IContainer components;
        private Button buttonCancel;
        private Button buttonOk;
        private TableLayoutPanel tableLayoutPanel1;
        private Label EcohomesItemDescription;
        private DateTimePicker dateTimePicker1;
        private CheckBox checkBox1;
        private TextBox textBox1;
        private GroupBox groupBox2;
        private RadioButton ApplyToAll;
        private RadioButton ApplyToSelected;
        private RadioButton HighlightedOnly;
        private ComboBox comboBox1;

        /// <summary>
        /// Each accessor takes a snapshot of the delegate, builds the combined or reduced delegate,
        /// and stores it only if the field still holds the snapshot. If another thread changed the
        /// field in between, CompareExchange returns the newer value and the loop retries, so
        /// concurrent subscriptions are not lost.
        /// </summary>
        public event UpdateHandler UpdateParentControl
        {
            add
            {
                UpdateHandler a = this.updateParentControl;
                UpdateHandler b;
                do
                {
                    b = a;
                    UpdateHandler c = (UpdateHandler) Delegate.Combine(b, value);
                    a = Interlocked.CompareExchange<UpdateHandler>(ref this.updateParentControl, c, b);
                }
                while (a != b);
            }
            remove
            {
                UpdateHandler a = this.updateParentControl;
                UpdateHandler b;
                do
                {
                    b = a;
                    UpdateHandler c = (UpdateHandler) Delegate.Remove(b, value);
                    a = Interlocked.CompareExchange<UpdateHandler>(ref this.updateParentControl, c, b);
                }
                while (a != b);
            }
        }

        /// <summary>
        /// Same compare-exchange pattern as UpdateParentControl; the progress bar's ResetProgress
        /// subscribes here in buttonOk_Click.
        /// </summary>
        public event ResetProgressEventDelegate ResetProgressEvent
        {
            add
            {
                ResetProgressEventDelegate a = this.resetProgressEvent;
                ResetProgressEventDelegate b;
                do
                {
                    b = a;
                    ResetProgressEventDelegate c = (ResetProgressEventDelegate) Delegate.Combine(b, value);
                    a = Interlocked.CompareExchange<ResetProgressEventDelegate>(ref this.resetProgressEvent, c, b);
                }
                while (a != b);
            }
            remove
            {
                ResetProgressEventDelegate a = this.resetProgressEvent;
                ResetProgressEventDelegate b;
                do
                {
                    b = a;
                    ResetProgressEventDelegate c = (ResetProgressEventDelegate) Delegate.Remove(b, value);
                    a = Interlocked.CompareExchange<ResetProgressEventDelegate>(ref this.resetProgressEvent, c, b);
                }
                while (a != b);
            }
        }

        /// <summary>
        /// Same compare-exchange pattern; the worker raises this once while loading and once per
        /// row.
        /// </summary>
        public event UpdateProgressEventDelegate UpdateProgressEvent
        {
            add
            {
                UpdateProgressEventDelegate a = this.updateProgressEvent;
                UpdateProgressEventDelegate b;
                do
                {
                    b = a;
                    UpdateProgressEventDelegate c = (UpdateProgressEventDelegate) Delegate.Combine(b, value);
                    a = Interlocked.CompareExchange<UpdateProgressEventDelegate>(ref this.updateProgressEvent, c, b);
                }
                while (a != b);
            }
            remove
            {
                UpdateProgressEventDelegate a = this.updateProgressEvent;
                UpdateProgressEventDelegate b;
                do
                {
                    b = a;
                    UpdateProgressEventDelegate c = (UpdateProgressEventDelegate) Delegate.Remove(b, value);
                    a = Interlocked.CompareExchange<UpdateProgressEventDelegate>(ref this.updateProgressEvent, c, b);
                }
                while (a != b);
            }
        }

        /// <summary>
        /// Same compare-exchange pattern; both the progress bar and this form subscribe, so one
        /// raise closes both.
        /// </summary>
        public event CancelledEventDelegate CancelledEvent
        {
            add
            {
                CancelledEventDelegate a = this.cancelledEvent;
                CancelledEventDelegate b;
                do
                {
                    b = a;
                    CancelledEventDelegate c = (CancelledEventDelegate) Delegate.Combine(b, value);
                    a = Interlocked.CompareExchange<CancelledEventDelegate>(ref this.cancelledEvent, c, b);
                }
                while (a != b);
            }
            remove
            {
                CancelledEventDelegate a = this.cancelledEvent;
                CancelledEventDelegate b;
                do
                {
                    b = a;
                    CancelledEventDelegate c = (CancelledEventDelegate) Delegate.Remove(b, value);
                    a = Interlocked.CompareExchange<CancelledEventDelegate>(ref this.cancelledEvent, c, b);
                }
                while (a != b);
            }
        }

        /// <summary>
        /// Subscribed to CancelledEvent, which the worker thread raises in its finally block. On
        /// that thread InvokeRequired is true, so the method re-enters itself on the UI thread
        /// through Invoke, and the second pass closes the form.
        /// </summary>
        public void Cancelled()
        {
            if (base.InvokeRequired)
            {
                CancelledEventCall a = new CancelledEventCall(this.Cancelled);
                base.Invoke(a, new object[0]);
            }
            else
            {
                base.Close();
            }
        }

        public FormEcohomes_Edit()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// Only stores state and sets the description label; the editors themselves are filled
        /// later in the Load handler.
        /// </summary>
        public void LoadFormData(InputType InputType, int PropertyCode, string EcohomesFieldName, string ItemDescription, object CurrentValue)
        {
            this.PropertyCode = PropertyCode;
            this.EcohomesFieldName = EcohomesFieldName;
            this.CurrentInputType = InputType;
            this.InitialValue = CurrentValue;
            this.EcohomesItemDescription.Text = ItemDescription;
        }

        /// <summary>
        /// Table rows are 0 description, 1 date picker, 2 text box, 3 combo box, 4 check box and 5
        /// the apply-to group. Each case hides three of rows 1 to 4, so only the matching editor is
        /// left.
        /// </summary>
        private void FormEcohomes_Edit_Load(object sender, EventArgs e)
        {
            switch (this.CurrentInputType)
            {
                case InputType.DateTimePicker:
                    this.HideTableLayoutRow(2);
                    this.HideTableLayoutRow(3);
                    this.HideTableLayoutRow(4);
                    this.dateTimePicker1.Value = ConvertAdapter.ToDateTime(this.InitialValue);
                    this.dateTimePicker1.Focus();
                    break;

                case InputType.TextBox:
                    this.HideTableLayoutRow(1);
                    this.HideTableLayoutRow(3);
                    this.HideTableLayoutRow(4);
                    this.textBox1.Text = ConvertAdapter.ToString(this.InitialValue);
                    this.textBox1.Focus();
                    break;

                case InputType.SiteReference:
                {
                    this.HideTableLayoutRow(1);
                    this.HideTableLayoutRow(2);
                    this.HideTableLayoutRow(4);
                    // The combo is filled with the distinct site references already stored. A
                    // query failure only shows a message, and the dialog still opens with an empty
                    // list.
                    SQLServer server = Utilities.CreateSqlServer();
                    try
                    {
                        DataTable dataTable = server.GetDataTable("select distinct [SiteReference] from [Surveys - Ecohomes]");
                        for (int i = 0; i < dataTable.Rows.Count; i++)
                        {
                            this.comboBox1.Items.Add(dataTable.Rows[i][0].ToString());
                        }
                    }
                    catch (Exception exception)
                    {
                        MessageBox.Show("Unable to populate list of existing Site References:\r\n\r\n" + exception.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    }
                    finally
                    {
                        if (server != null)
                        {
                            server.Dispose();
                        }
                    }
                    // DropDown style lets the user type a new reference that is not in the list;
                    // the initial value is shown as typed text.
                    this.comboBox1.DropDownStyle = ComboBoxStyle.DropDown;
                    this.comboBox1.Text = ConvertAdapter.ToString(this.InitialValue);
                    this.comboBox1.Focus();
                    break;
                }
                case InputType.PropertyType:
                    this.HideTableLayoutRow(1);
                    this.HideTableLayoutRow(2);
                    this.HideTableLayoutRow(4);
                    this.comboBox1.Items.Add("High Rise Purpose Built Flat");
                    this.comboBox1.Items.Add("Low Rise Purpose Built Flat");
                    this.comboBox1.Items.Add("Converted Flat");
                    this.comboBox1.Items.Add("Bungalow");
                    this.comboBox1.Items.Add("Detached House");
                    this.comboBox1.Items.Add("Semi Detached House");
                    this.comboBox1.Items.Add("Medium/Large Terrace");
                    this.comboBox1.Items.Add("Small Terrace");
                    this.comboBox1.Items.Add("Unknown");
                    // In DropDownList style the user can only choose a listed item, so the saved
                    // value is always one of these nine strings.
                    this.comboBox1.DropDownStyle = ComboBoxStyle.DropDownList;
                    this.comboBox1.Text = ConvertAdapter.ToString(this.InitialValue);
                    this.comboBox1.Focus();
                    break;

                case InputType.AgeBand:
                    this.HideTableLayoutRow(1);
                    this.HideTableLayoutRow(2);
                    this.HideTableLayoutRow(4);
                    this.comboBox1.Items.Add("Pre 1919");
                    this.comboBox1.Items.Add("1919 - 1944");
                    this.comboBox1.Items.Add("1945 - 1964");
                    this.comboBox1.Items.Add("1965 - 1973");
                    this.comboBox1.Items.Add("1974 - 1980");
                    this.comboBox1.Items.Add("1981 - 1989");
                    this.comboBox1.Items.Add("1990 - 1993");
                    this.comboBox1.Items.Add("1994 - 2002");
                    this.comboBox1.Items.Add("Post 2002");
                    this.comboBox1.Items.Add("Unknown");
                    // Same fixed-list approach as PropertyType, with ten age bands.
                    this.comboBox1.DropDownStyle = ComboBoxStyle.DropDownList;
                    this.comboBox1.Text = ConvertAdapter.ToString(this.InitialValue);
                    this.comboBox1.Focus();
                    break;

                // Reached for InputType.CheckBox and any unlisted value; the stored value is read
                // as a boolean.
                default:
                    this.HideTableLayoutRow(1);
                    this.HideTableLayoutRow(2);
                    this.HideTableLayoutRow(3);
                    this.checkBox1.Checked = ConvertAdapter.ToBoolean(this.InitialValue);
                    break;
            }
        }

        private void FormEcohomes_Edit_HelpButtonClicked(object sender, CancelEventArgs e)
        {
            Utilities.ShowHelp("FormEcohomes_Edit");
        }

        private void FormEcohomes_Edit_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("FormEcohomes_Edit");
        }

        /// <summary>
        /// Only the TextBox type is checked, and only for a non-empty string. Date, combo and check
        /// box input always pass, including an empty combo box.
        /// </summary>
        public bool ValidateFormData()
        {
            if (this.CurrentInputType == InputType.TextBox)
            {
                if (this.textBox1.Text.Length != 0)
                {
                    return true;
                }
                MessageBox.Show("Please enter a value", "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                this.textBox1.Focus();
                return false;
            }
            return true;
        }

        /// <summary>
        /// Hides the control in each column of the row, skipping empty cells, then zeroes the row
        /// height. Rows 1, 2 and 4 use the default auto-size style and collapse because their
        /// controls are hidden. Row 3 is absolute at 20 pixels and needs the zero height to
        /// collapse.
        /// </summary>
        private void HideTableLayoutRow(int row)
        {
            for (int i = 0; i < this.tableLayoutPanel1.ColumnCount; i++)
            {
                if (this.tableLayoutPanel1.GetControlFromPosition(i, row) != null)
                {
                    this.tableLayoutPanel1.GetControlFromPosition(i, row).Visible = false;
                }
            }
            this.tableLayoutPanel1.RowStyles[row].Height = 0f;
        }

        /// <summary>
        /// Disabling OK stops a second worker from starting while one is running. The form
        /// subscribes its own Cancelled after the bar's, so both close when the worker finishes.
        /// </summary>
        private void buttonOk_Click(object sender, EventArgs e)
        {
            if (this.ValidateFormData())
            {
                this.buttonOk.Enabled = false;
                PropertyAssetsProgressBar bar = new PropertyAssetsProgressBar();
                bar.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
                this.ResetProgressEvent += new ResetProgressEventDelegate(bar.ResetProgress);
                this.UpdateProgressEvent += new UpdateProgressEventDelegate(bar.UpdateProgress);
                this.CancelledEvent += new CancelledEventDelegate(bar.Cancelled);
                this.CancelledEvent += new CancelledEventDelegate(this.Cancelled);
                bar.Show();
                // The default is the highlighted property; the other two radio buttons override it
                // in the order checked here.
                Utilities.paApply howapply = Utilities.paApply.paApplyHighlightedOnly;
                if (this.ApplyToSelected.Checked)
                {
                    howapply = Utilities.paApply.paApplySelected;
                }
                else if (this.ApplyToAll.Checked)
                {
                    howapply = Utilities.paApply.paApplyAll;
                }
                // Built on the UI thread before the thread starts; the worker only reads the
                // resulting string.
                this.PropertyCodeInCriteria = Utilities.GetPropertyCodeInCriteria(howapply);
                new Thread(new ThreadStart(this.BatchUpdateEcohomes)) { Name = "BatchUpdateEcohomes" }.Start();
            }
        }

        /// <summary>
        /// Runs on the worker thread. All rows share one transaction, so an exception on any row
        /// rolls back every row already written. The worker reads the editor controls directly, and
        /// those values are the same for every row.
        /// </summary>
        private void BatchUpdateEcohomes()
        {
            SQLServer server = Utilities.CreateSqlServer();
            EcohomesDao dao = new EcohomesDao();
            EcohomesBusObj obj2 = new EcohomesBusObj();
            HistoryDao dao2 = new HistoryDao();
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                server.BeginTransaction();
                this.updateProgressEvent("Loading Data...", false);
                DataTable dataTable = server.GetDataTable("select * from [Surveys - Ecohomes] where PropertyCode in " + this.PropertyCodeInCriteria);
                // Sets the bar's maximum to the row count with a step of 1, so ten rows give ten
                // steps shown as "Updating 1 / 10" through "Updating 10 / 10".
                this.resetProgressEvent(dataTable.Rows.Count, 1);
                for (int i = 0; i < dataTable.Rows.Count; i++)
                {
                    this.updateProgressEvent("Updating " + (i + 1) + " / " + dataTable.Rows.Count, true);
                    Ecohomes ecohomes = dao.DatarowToEcohomes(dataTable.Rows[i]);
                    // The untouched original is kept so GetChangesEcohomes can record the
                    // difference between the before and after values.
                    Ecohomes ecohomes2 = (Ecohomes) ecohomes.Clone();
                    switch (this.CurrentInputType)
                    {
                        case InputType.DateTimePicker:
                            ecohomes2.SetValueByFieldName(this.EcohomesFieldName, this.dateTimePicker1.Value);
                            break;

                        case InputType.TextBox:
                            ecohomes2.SetValueByFieldName(this.EcohomesFieldName, this.textBox1.Text);
                            break;

                        case InputType.SiteReference:
                            ecohomes2.SetValueByFieldName(this.EcohomesFieldName, this.comboBox1.Text);
                            break;

                        case InputType.PropertyType:
                            ecohomes2.SetValueByFieldName(this.EcohomesFieldName, this.comboBox1.Text);
                            break;

                        case InputType.AgeBand:
                            ecohomes2.SetValueByFieldName(this.EcohomesFieldName, this.comboBox1.Text);
                            break;

                        // Check box fields get the credits returned by GetAvailableCredits for
                        // that field when ticked, and 0 when cleared.
                        default:
                            if (this.checkBox1.Checked)
                            {
                                ecohomes2.SetValueByFieldName(this.EcohomesFieldName, obj2.GetAvailableCredits(this.EcohomesFieldName));
                                break;
                            }
                            ecohomes2.SetValueByFieldName(this.EcohomesFieldName, 0);
                            break;
                    }
                    // Recalculated after the field changes and before saving, so stored totals
                    // reflect the new value.
                    ecohomes2 = obj2.CalculateEcohomesAssessment(ecohomes2, server);
                    dao.UpdateEcohomes(ecohomes2, server);
                    History history = new History();
                    history.Action = "Update";
                    history.ProcedureName = "Property Assets\nEdit Ecohomes";
                    history.TableName = "Surveys - Ecohomes";
                    history.GetChangesEcohomes(ecohomes, ecohomes2);
                    // The history entry is completed with the property's address using the same
                    // server connection and transaction.
                    history = dao2.HistoryFindAddress(history, ecohomes.PropertyCode, server);
                    dao2.CreateHistory(history, server);
                }
                server.CommitTransaction();
                // Reached only after commit; a rollback skips the parent refresh.
                this.updateParentControl(this.PropertyCode);
            }
            catch (Exception exception)
            {
                server.RollbackTransaction();
                Utilities.HandleException("Unable to update the Ecohomes Assessment(s).", exception);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
                if (server != null)
                {
                    server.Dispose();
                }
                this.cancelledEvent();
            }
        }

        /// <summary>
        /// Closes without touching any data; the worker is never started from this path.
        /// </summary>
        private void buttonCancel_Click(object sender, EventArgs e)
        {
            base.Close();
        }

        /// <summary>
        /// Standard designer disposal of the component container before the base form's own
        /// disposal.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout code. Each editor's row here must match the row numbers used by
        /// HideTableLayoutRow in the Load handler.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager manager = new ComponentResourceManager(typeof(FormEcohomes_Edit));
            this.buttonCancel = new Button();
            this.buttonOk = new Button();
            this.tableLayoutPanel1 = new TableLayoutPanel();
            this.EcohomesItemDescription = new Label();
            this.groupBox2 = new GroupBox();
            this.ApplyToAll = new RadioButton();
            this.ApplyToSelected = new RadioButton();
            this.HighlightedOnly = new RadioButton();
            this.textBox1 = new TextBox();
            this.dateTimePicker1 = new DateTimePicker();
            this.checkBox1 = new CheckBox();
            this.comboBox1 = new ComboBox();
            this.tableLayoutPanel1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            base.SuspendLayout();
            this.buttonCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.buttonCancel.Location = new Point(0xec, 0xf2);
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.Size = new Size(0x4b, 0x1e);
            this.buttonCancel.TabIndex = 6;
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.UseVisualStyleBackColor = true;
            this.buttonCancel.Click += new EventHandler(this.buttonCancel_Click);
            this.buttonOk.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.buttonOk.Location = new Point(0xa9, 0xf2);
            this.buttonOk.Name = "buttonOk";
            this.buttonOk.Size = new Size(0x3f, 0x1e);
            this.buttonOk.TabIndex = 5;
            this.buttonOk.Text = "Ok";
            this.buttonOk.UseVisualStyleBackColor = true;
            this.buttonOk.Click += new EventHandler(this.buttonOk_Click);
            this.tableLayoutPanel1.Anchor = (AnchorStyles.Top | AnchorStyles.Left) | AnchorStyles.Right;
            this.tableLayoutPanel1.ColumnCount = 2;
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50f));
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50f));
            this.tableLayoutPanel1.Controls.Add(this.EcohomesItemDescription, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.groupBox2, 0, 5);
            this.tableLayoutPanel1.Controls.Add(this.textBox1, 0, 2);
            this.tableLayoutPanel1.Controls.Add(this.dateTimePicker1, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.checkBox1, 0, 4);
            this.tableLayoutPanel1.Controls.Add(this.comboBox1, 0, 3);
            this.tableLayoutPanel1.Location = new Point(12, 14);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 6;
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 20f));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.Size = new Size(0x12b, 0xcd);
            this.tableLayoutPanel1.TabIndex = 7;
            this.EcohomesItemDescription.Anchor = AnchorStyles.Left;
            this.EcohomesItemDescription.AutoSize = true;
            this.tableLayoutPanel1.SetColumnSpan(this.EcohomesItemDescription, 2);
            this.EcohomesItemDescription.ForeColor = Color.Blue;
            this.EcohomesItemDescription.Location = new Point(3, 0);
            this.EcohomesItemDescription.Name = "EcohomesItemDescription";
            this.EcohomesItemDescription.Padding = new Padding(0, 0, 0, 5);
            this.EcohomesItemDescription.Size = new Size(130, 0x12);
            this.EcohomesItemDescription.TabIndex = 0;
            this.EcohomesItemDescription.Text = "EcohomesItemDescription";
            this.groupBox2.Anchor = ((AnchorStyles.Bottom | AnchorStyles.Left) | AnchorStyles.Right);
            this.tableLayoutPanel1.SetColumnSpan(this.groupBox2, 2);
            this.groupBox2.Controls.Add(this.ApplyToAll);
            this.groupBox2.Controls.Add(this.ApplyToSelected);
            this.groupBox2.Controls.Add(this.HighlightedOnly);
            this.groupBox2.Location = new Point(3, 0x74);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new Size(0x125, 0x56);
            this.groupBox2.TabIndex = 4;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Apply To";
            this.ApplyToAll.AutoSize = true;
            this.ApplyToAll.Location = new Point(12, 0x41);
            this.ApplyToAll.Name = "ApplyToAll";
            this.ApplyToAll.Size = new Size(0xcc, 0x11);
            this.ApplyToAll.TabIndex = 2;
            this.ApplyToAll.Text = "ALL Properties within the Current Filter";
            this.ApplyToAll.UseVisualStyleBackColor = true;
            this.ApplyToSelected.AutoSize = true;
            this.ApplyToSelected.Location = new Point(12, 0x2a);
            this.ApplyToSelected.Name = "ApplyToSelected";
            this.ApplyToSelected.Size = new Size(0xd1, 0x11);
            this.ApplyToSelected.TabIndex = 1;
            this.ApplyToSelected.Text = "Selected Properties within Current Filter";
            this.ApplyToSelected.UseVisualStyleBackColor = true;
            this.HighlightedOnly.AutoSize = true;
            this.HighlightedOnly.Checked = true;
            this.HighlightedOnly.Location = new Point(12, 0x13);
            this.HighlightedOnly.Name = "HighlightedOnly";
            this.HighlightedOnly.Size = new Size(0xae, 0x11);
            this.HighlightedOnly.TabIndex = 0;
            this.HighlightedOnly.TabStop = true;
            this.HighlightedOnly.Text = "The Highlighted Property ONLY";
            this.HighlightedOnly.UseVisualStyleBackColor = true;
            this.textBox1.Anchor = (AnchorStyles.Top | AnchorStyles.Left) | AnchorStyles.Right;
            this.tableLayoutPanel1.SetColumnSpan(this.textBox1, 2);
            this.textBox1.Location = new Point(3, 0x2f);
            this.textBox1.Name = "textBox1";
            this.textBox1.Size = new Size(0x125, 20);
            this.textBox1.TabIndex = 5;
            this.dateTimePicker1.Anchor = (AnchorStyles.Top | AnchorStyles.Left) | AnchorStyles.Right;
            this.dateTimePicker1.CustomFormat = "dd/MM/yyyy";
            this.dateTimePicker1.Format = DateTimePickerFormat.Custom;
            this.dateTimePicker1.Location = new Point(3, 0x15);
            this.dateTimePicker1.Name = "dateTimePicker1";
            this.dateTimePicker1.Size = new Size(0x8f, 20);
            this.dateTimePicker1.TabIndex = 1;
            this.checkBox1.AutoSize = true;
            this.checkBox1.Location = new Point(3, 0x5d);
            this.checkBox1.Name = "checkBox1";
            this.checkBox1.Padding = new Padding(20, 0, 0, 0);
            this.checkBox1.Size = new Size(0x23, 14);
            this.checkBox1.TabIndex = 3;
            this.checkBox1.UseVisualStyleBackColor = true;
            this.comboBox1.Anchor = (AnchorStyles.Top | AnchorStyles.Left) | AnchorStyles.Right;
            this.tableLayoutPanel1.SetColumnSpan(this.comboBox1, 2);
            this.comboBox1.FormattingEnabled = true;
            this.comboBox1.Location = new Point(3, 0x49);
            this.comboBox1.Name = "comboBox1";
            this.comboBox1.Size = new Size(0x125, 0x15);
            this.comboBox1.TabIndex = 6;
            base.AutoScaleDimensions = new SizeF(6f, 13f);
            base.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(0x143, 0x119);
            base.Controls.Add(this.tableLayoutPanel1);
            base.Controls.Add(this.buttonCancel);
            base.Controls.Add(this.buttonOk);
            this.HelpButton = true;
            this.Icon = Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new Size(300, 270);
            base.Name = "FormEcohomes_Edit";
            base.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Update EcohomesXB Item";
            base.Load += new EventHandler(this.FormEcohomes_Edit_Load);
            base.HelpButtonClicked += new CancelEventHandler(this.FormEcohomes_Edit_HelpButtonClicked);
            base.HelpRequested += new HelpEventHandler(this.FormEcohomes_Edit_HelpRequested);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            base.ResumeLayout(false);
        }

        /// <summary>
        /// Private signature used only by Cancelled to marshal itself onto the UI thread.
        /// </summary>
        private delegate void CancelledEventCall();

        public delegate void CancelledEventDelegate();

        /// <summary>
        /// Values map to editors as follows: DateTimePicker to row 1, TextBox to row 2,
        /// SiteReference, PropertyType and AgeBand to the combo in row 3, and CheckBox through the
        /// default branches to row 4.
        /// </summary>
        public enum InputType
        {
            DateTimePicker,
            TextBox,
            CheckBox,
            SiteReference,
            PropertyType,
            AgeBand
        }

        /// <summary>
        /// Called once per batch with the total row count and the step size.
        /// </summary>
        public delegate void ResetProgressEventDelegate(int maximum, int step);

        public delegate void UpdateHandler(int PropertyCode);

        /// <summary>
        /// PerformAStep is false for the initial loading message and true for each row, so the bar
        /// advances once per updated row.
        /// </summary>
        public delegate void UpdateProgressEventDelegate(string ProgressText, bool PerformAStep);
    }
}
