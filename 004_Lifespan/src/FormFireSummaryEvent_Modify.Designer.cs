using System;
using System.ComponentModel;
using System.Windows.Forms;

using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using static Lifespan.Data_Access_Objects.FireDAO;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    public class FormFireSummaryEvent_Modify : Form
    {
        private IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.tableLayoutPanel1 = new TableLayoutPanel();
            this.label55 = new Label();
            this.EventDate = new DateTimePicker();
            this.label58 = new Label();
            this.label57 = new Label();
            this.ConsultantName = new TextBox();
            this.SurveyorName = new TextBox();
            this.label66 = new Label();
            this.Comments = new TextBox();
            this.label1 = new Label();
            this.ReviewDate = new DateTimePicker();
            this.Cancel = new Button();
            this.Save = new Button();
            this.tableLayoutPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Left) | AnchorStyles.Right)));
            this.tableLayoutPanel1.ColumnCount = 2;
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 35.88517F));
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 64.11483F));
            this.tableLayoutPanel1.Controls.Add(this.label55, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.EventDate, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.label58, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.label57, 0, 2);
            this.tableLayoutPanel1.Controls.Add(this.ConsultantName, 1, 1);
            this.tableLayoutPanel1.Controls.Add(this.SurveyorName, 1, 2);
            this.tableLayoutPanel1.Controls.Add(this.label66, 0, 4);
            this.tableLayoutPanel1.Controls.Add(this.Comments, 0, 5);
            this.tableLayoutPanel1.Controls.Add(this.label1, 0, 3);
            this.tableLayoutPanel1.Controls.Add(this.ReviewDate, 1, 3);
            this.tableLayoutPanel1.Location = new System.Drawing.Point(12, 12);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 8;
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 20F));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 15F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(445, 299);
            this.tableLayoutPanel1.TabIndex = 1;
            // 
            // label55
            // 
            this.label55.Anchor = AnchorStyles.Left;
            this.label55.AutoSize = true;
            this.label55.Location = new System.Drawing.Point(3, 6);
            this.label55.Name = "label55";
            this.label55.Size = new System.Drawing.Size(61, 13);
            this.label55.TabIndex = 32;
            this.label55.Text = "Event Date";
            // 
            // EventDate
            // 
            this.EventDate.CustomFormat = "dd/MM/yyyy";
            this.EventDate.Format = DateTimePickerFormat.Custom;
            this.EventDate.Location = new System.Drawing.Point(162, 3);
            this.EventDate.Name = "EventDate";
            this.EventDate.Size = new System.Drawing.Size(121, 20);
            this.EventDate.TabIndex = 0;
            // 
            // label58
            // 
            this.label58.Anchor = AnchorStyles.Left;
            this.label58.AutoSize = true;
            this.label58.Location = new System.Drawing.Point(3, 30);
            this.label58.Name = "label58";
            this.label58.Size = new System.Drawing.Size(88, 13);
            this.label58.TabIndex = 75;
            this.label58.Text = "Consultant Name";
            // 
            // label57
            // 
            this.label57.Anchor = AnchorStyles.Left;
            this.label57.AutoSize = true;
            this.label57.Location = new System.Drawing.Point(3, 52);
            this.label57.Name = "label57";
            this.label57.Size = new System.Drawing.Size(80, 13);
            this.label57.TabIndex = 76;
            this.label57.Text = "Surveyor Name";
            // 
            // ConsultantName
            // 
            this.ConsultantName.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Left)
                        | AnchorStyles.Right)));
            this.ConsultantName.BackColor = System.Drawing.Color.White;
            this.ConsultantName.ForeColor = System.Drawing.Color.Purple;
            this.ConsultantName.Location = new System.Drawing.Point(162, 27);
            this.ConsultantName.Margin = new Padding(3, 1, 3, 1);
            this.ConsultantName.MaxLength = 50;
            this.ConsultantName.Name = "ConsultantName";
            this.ConsultantName.Size = new System.Drawing.Size(280, 20);
            this.ConsultantName.TabIndex = 2;
            // 
            // SurveyorName
            // 
            this.SurveyorName.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Left)
                        | AnchorStyles.Right)));
            this.SurveyorName.BackColor = System.Drawing.Color.White;
            this.SurveyorName.ForeColor = System.Drawing.Color.Purple;
            this.SurveyorName.Location = new System.Drawing.Point(162, 49);
            this.SurveyorName.Margin = new Padding(3, 1, 3, 1);
            this.SurveyorName.MaxLength = 50;
            this.SurveyorName.Name = "SurveyorName";
            this.SurveyorName.Size = new System.Drawing.Size(280, 20);
            this.SurveyorName.TabIndex = 3;
            // 
            // label66
            // 
            this.label66.Anchor = AnchorStyles.Left;
            this.label66.AutoSize = true;
            this.label66.Location = new System.Drawing.Point(3, 99);
            this.label66.Name = "label66";
            this.label66.Size = new System.Drawing.Size(56, 13);
            this.label66.TabIndex = 79;
            this.label66.Text = "Comments";
            // 
            // Comments
            // 
            this.Comments.Anchor = ((AnchorStyles)((((AnchorStyles.Bottom | AnchorStyles.Left)
                        | AnchorStyles.Right))));
            this.tableLayoutPanel1.SetColumnSpan(this.Comments, 2);
            this.Comments.Location = new System.Drawing.Point(3, 119);
            this.Comments.Multiline = true;
            this.Comments.Name = "Comments";
            this.Comments.ScrollBars = ScrollBars.Both;
            this.Comments.Size = new System.Drawing.Size(439, 153);
            this.Comments.TabIndex = 4;
            // 
            // label1
            // 
            this.label1.Anchor = AnchorStyles.Left;
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(3, 76);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(94, 13);
            this.label1.TabIndex = 80;
            this.label1.Text = "Next Review Date";
            // 
            // ReviewDate
            // 
            this.ReviewDate.CustomFormat = "dd/MM/yyyy";
            this.ReviewDate.Format = DateTimePickerFormat.Custom;
            this.ReviewDate.Location = new System.Drawing.Point(162, 73);
            this.ReviewDate.Name = "ReviewDate";
            this.ReviewDate.Size = new System.Drawing.Size(121, 20);
            this.ReviewDate.TabIndex = 81;
            // 
            // Cancel
            // 
            this.Cancel.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
            this.Cancel.Location = new System.Drawing.Point(380, 317);
            this.Cancel.Name = "Cancel";
            this.Cancel.Size = new System.Drawing.Size(77, 42);
            this.Cancel.TabIndex = 4;
            this.Cancel.Text = "Cancel";
            this.Cancel.UseVisualStyleBackColor = true;
            this.Cancel.Click += new EventHandler(this.Cancel_Click);
            // 
            // Save
            // 
            this.Save.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
            this.Save.Location = new System.Drawing.Point(299, 317);
            this.Save.Name = "Save";
            this.Save.Size = new System.Drawing.Size(77, 42);
            this.Save.TabIndex = 3;
            this.Save.Text = "OK";
            this.Save.UseVisualStyleBackColor = true;
            this.Save.Click += new EventHandler(this.Save_Click);
            // 
            // FormFireSummaryEvent_Modify
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(469, 371);
            this.Controls.Add(this.Cancel);
            this.Controls.Add(this.Save);
            this.Controls.Add(this.tableLayoutPanel1);
            this.HelpButton = true;
            this.Icon = Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(485, 407);
            this.Name = "FormFireSummaryEvent_Modify";
            this.Text = "Fire Event";
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.Form_HelpButtonClicked);
            this.Shown += new EventHandler(this.Form_Shown);
            this.FormClosing += new FormClosingEventHandler(this.Form_Closing);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.Form_HelpRequested);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.ResumeLayout(false);
        }

        #endregion

        #region members

        #region Controls

        private TableLayoutPanel tableLayoutPanel1;
        private Label label55;
        private DateTimePicker EventDate;
        private Label label58;
        private Label label57;
        private TextBox ConsultantName;
        private TextBox SurveyorName;
        private Label label66;
        private TextBox Comments;
        private Label label1;
        private DateTimePicker ReviewDate;
        private Button Cancel;
        private Button Save;

        #endregion

        #region variables and methods

        private FireSummaryEvent CurrentFireSummaryEvent = new FireSummaryEvent();
        private int PropertyCode;
        private int FireSummaryCode;
        private int FireEventCode;
        private EditMode editmode;
        private Validator validator = new Validator();
        private bool ForceClosing;


        public event UpdateHandler UpdateParentControl;
        public delegate void UpdateHandler();

        public FormFireSummaryEvent_Modify()
        {
            InitializeComponent();
        }

        public void LoadFormData(int PropertyCodeIn, int FireSummaryCodeIn, int FireEventCodeIn, EditMode editmodeIn)
        {
            PropertyCode = PropertyCodeIn;
            FireSummaryCode = FireSummaryCodeIn;
            FireEventCode = FireEventCodeIn;
            editmode = editmodeIn;
        }

        public void Form_Shown(object sender, EventArgs e)
        {
            InitialiseForm();

            if (editmode == EditMode.Update)
            {
                using (SQLServer server = Utilities.CreateSqlServer())
                {
                    FireSummaryEventDao daoFEvent = new FireSummaryEventDao();
                    try
                    {
                        CurrentFireSummaryEvent = daoFEvent.SelectFireSummaryEvent(FireEventCode, server);
                        PopulateForm();
                    }
                    catch (Exception ex)
                    {
                        Utilities.HandleException("Unable to Load Event", ex, this);
                    }
                }
            }
        }

        private void InitialiseForm()
        {
            validator.Add(Comments, Validator.InputType.FreeText, "Comments", 500);
            validator.Add(ConsultantName, Validator.InputType.FreeText, "Consultant Name", 50);
            validator.Add(SurveyorName, Validator.InputType.FreeText, "Surveyor Name", 50);

            using (SQLServer server = Utilities.CreateSqlServer())
            {
                AddressDao daoA = new AddressDao();
                Address ObjAddress;
                try
                {
                    ObjAddress = daoA.SelectAddress(PropertyCode, server);
                    ConsultantName.Text = ObjAddress.ConsultantName;
                    SurveyorName.Text = ObjAddress.SurveyorName;
                }
                catch (Exception ex)
                {
                    Utilities.HandleException("Unable to initialise.", ex, this);
                }
            }
        }

        private void PopulateForm()
        {
            if (CurrentFireSummaryEvent.EventDate != null)
            {
                EventDate.Value = (DateTime)CurrentFireSummaryEvent.EventDate;
            }
            if (CurrentFireSummaryEvent.ReviewDate != null)
            {
                ReviewDate.Value = (DateTime)CurrentFireSummaryEvent.ReviewDate;
            }

            ConsultantName.Text = CurrentFireSummaryEvent.ConsultantName;
            SurveyorName.Text = CurrentFireSummaryEvent.SurveyorName;
            Comments.Text = CurrentFireSummaryEvent.Comments;
        }

        public void SaveFormData()
        {
            CurrentFireSummaryEvent.PropertyCode = PropertyCode;

            CurrentFireSummaryEvent.FireEventCode = FireEventCode;
            CurrentFireSummaryEvent.FireSummaryCode = FireSummaryCode;
            CurrentFireSummaryEvent.EventDate = EventDate.Value;
            CurrentFireSummaryEvent.ReviewDate = ReviewDate.Value;
            CurrentFireSummaryEvent.ConsultantName = ConsultantName.Text;
            CurrentFireSummaryEvent.SurveyorName = SurveyorName.Text;
            CurrentFireSummaryEvent.Comments = Comments.Text;
        }

        private void Save_Click(object sender, EventArgs e)
        {
            if (!validator.ValidateControls())
                return;

            SaveFormData();

            FireSummaryEventDao daoFEvent = new FireSummaryEventDao();
            using (SQLServer server = Utilities.CreateSqlServer())
            {
                try
                {
                    if (editmode == EditMode.Create)
                    {
                        daoFEvent.CreateFireSummaryEvent(CurrentFireSummaryEvent, server);
                    }
                    else
                    {
                        daoFEvent.UpdateFireSummaryEvent(CurrentFireSummaryEvent, server);
                    }

                    ForceClosing = true;
                    DialogResult = DialogResult.OK;
                    UpdateParentControl();
                    Close();
                }
                catch (Exception ex)
                {
                    Utilities.HandleException("Unable to Save Event", ex, this);
                }
            }
        }

        private void Cancel_Click(object sender, EventArgs e)
        {
            ForceClosing = true;
            DialogResult = DialogResult.Cancel;
            Close();
        }

        public void Form_HelpButtonClicked(object sender, System.ComponentModel.CancelEventArgs e)
        {
            Utilities.ShowHelp("UserControlFireAssessment");
        }

        public void Form_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("UserControlFireAssessment");
        }

        public void Form_Closing(object sender, FormClosingEventArgs e)
        {
            if (!ForceClosing && e.CloseReason == CloseReason.UserClosing)
            {
                if (MessageBox.Show("Closing without saving means that you may lose any changes, continue?", "Warning",
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) ==
                    DialogResult.No)
                {
                    e.Cancel = true;
                }
            }
        }

        #endregion

        #endregion
    }


}
