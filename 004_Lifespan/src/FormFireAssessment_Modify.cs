/*
 * Edits one fire assessment for a property in a tabbed dialog. The first tab holds floor, room,
 * surveyor, consultant and date; the other four tabs get grids built at run time from the
 * assessment's ignition, fuel and oxygen hazard lists and its protector list. A caller constructs
 * the form, calls one LoadFormData overload and then shows it: with an assessment code it edits a
 * stored assessment, and without one it starts a new one from the lookup descriptions. Form_Shown
 * closes the form at once if nothing was loaded, and otherwise takes a snapshot of the loaded
 * values. Each grid row's controls sit in arrays whose index matches the item's position in its
 * list, and SaveFormData relies on that to copy values back. OK validates, writes the assessment
 * and its items, ensures a fire summary, records history and raises UpdateParentControl; any other
 * close compares the controls with the snapshot and asks before discarding changes.
 */
using System;
using System.Collections;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace Lifespan
{
	/// <summary>
	/// Summary description for FormFireAssessment_Modify.
	/// </summary>
	public class FormFireAssessment_Modify : Form
	{
		#region "Components"
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components;

		#region "Form Interface"
		/// <summary>
		/// The designer builds only the first tab's controls. tabPage1 to tabPage4 start empty and
		/// receive one grid each from populateForm, and changing tabs may resize the form through
		/// tab_SelectedIndexChanged.
		/// </summary>
		private TabControl tabAssessmentSources;
		private TabPage tabPage5;
		/// <summary>
		/// populateForm replaces the designer captions of lblFloor and lblRoomLocation with the
		/// prompts from SystemSettings, so the text set in InitializeComponent shows only until
		/// data is loaded.
		/// </summary>
		private Label lblFloor;
		private Label lblRoomLocation;
		/// <summary>
		/// These four tabs are filled at run time, in order, by the ignition, fuel, oxygen and
		/// protector panel builders.
		/// </summary>
		private TabPage tabPage1;
		private TabPage tabPage2;
		private TabPage tabPage3;
		private TabPage tabPage4;
		private Button btnSaveFireAssesment;
		private Button btnCancelFireAssesment;
		private Label label21;
		private TextBox SurveyorName;
		private Label label20;
		private DateTimePicker DateTimePickerAssessmentDate;
		/// <summary>
		/// RoomLocation and FloorNumber keep the default editable drop-down style. populateForm
		/// fills their items with the distinct values used by earlier assessments of the same
		/// property, and SaveFormData reads their Text, so a typed value that is not in the list is
		/// saved too.
		/// </summary>
		private ComboBox RoomLocation;
		private ComboBox FloorNumber;
		private TextBox ConsultantName;
		private Label label1;
        #endregion
        #endregion

        /// <summary>
        /// Signature of UpdateParentControl: no arguments and no result, so subscribers learn only
        /// that a save finished and must reload whatever they show.
        /// </summary>
        public delegate void UpdateHandler();

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // components can be null when the designer created no component that needed it.
            // disposing is false on the finalizer path, where managed objects must not be touched.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

		#region "Windows Forms Designer"
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormFireAssessment_Modify));
			this.tabAssessmentSources = new System.Windows.Forms.TabControl();
			this.tabPage5 = new System.Windows.Forms.TabPage();
			this.ConsultantName = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.FloorNumber = new System.Windows.Forms.ComboBox();
			this.RoomLocation = new System.Windows.Forms.ComboBox();
			this.DateTimePickerAssessmentDate = new System.Windows.Forms.DateTimePicker();
			this.label21 = new System.Windows.Forms.Label();
			this.SurveyorName = new System.Windows.Forms.TextBox();
			this.label20 = new System.Windows.Forms.Label();
			this.lblFloor = new System.Windows.Forms.Label();
			this.lblRoomLocation = new System.Windows.Forms.Label();
			this.tabPage1 = new System.Windows.Forms.TabPage();
			this.tabPage2 = new System.Windows.Forms.TabPage();
			this.tabPage3 = new System.Windows.Forms.TabPage();
			this.tabPage4 = new System.Windows.Forms.TabPage();
			this.btnSaveFireAssesment = new System.Windows.Forms.Button();
			this.btnCancelFireAssesment = new System.Windows.Forms.Button();
			this.tabAssessmentSources.SuspendLayout();
			this.tabPage5.SuspendLayout();
			this.SuspendLayout();
			// 
			// tabAssessmentSources
			// 
			this.tabAssessmentSources.Anchor = ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
						| System.Windows.Forms.AnchorStyles.Left)
						| System.Windows.Forms.AnchorStyles.Right;
			this.tabAssessmentSources.Controls.Add(this.tabPage5);
			this.tabAssessmentSources.Controls.Add(this.tabPage1);
			this.tabAssessmentSources.Controls.Add(this.tabPage2);
			this.tabAssessmentSources.Controls.Add(this.tabPage3);
			this.tabAssessmentSources.Controls.Add(this.tabPage4);
			this.tabAssessmentSources.Location = new System.Drawing.Point(12, 12);
			this.tabAssessmentSources.Name = "tabAssessmentSources";
			this.tabAssessmentSources.SelectedIndex = 0;
			this.tabAssessmentSources.Size = new System.Drawing.Size(760, 511);
			this.tabAssessmentSources.TabIndex = 0;
			this.tabAssessmentSources.SelectedIndexChanged += new System.EventHandler(this.tab_SelectedIndexChanged);
			// 
			// tabPage5
			// 
			this.tabPage5.AutoScroll = true;
			this.tabPage5.AutoScrollMargin = new System.Drawing.Size(0, 10);
			this.tabPage5.BackColor = System.Drawing.SystemColors.ControlLight;
			this.tabPage5.Controls.Add(this.ConsultantName);
			this.tabPage5.Controls.Add(this.label1);
			this.tabPage5.Controls.Add(this.FloorNumber);
			this.tabPage5.Controls.Add(this.RoomLocation);
			this.tabPage5.Controls.Add(this.DateTimePickerAssessmentDate);
			this.tabPage5.Controls.Add(this.label21);
			this.tabPage5.Controls.Add(this.SurveyorName);
			this.tabPage5.Controls.Add(this.label20);
			this.tabPage5.Controls.Add(this.lblFloor);
			this.tabPage5.Controls.Add(this.lblRoomLocation);
			this.tabPage5.Location = new System.Drawing.Point(4, 22);
			this.tabPage5.Name = "tabPage5";
			this.tabPage5.Padding = new System.Windows.Forms.Padding(3);
			this.tabPage5.Size = new System.Drawing.Size(752, 485);
			this.tabPage5.TabIndex = 5;
			this.tabPage5.Text = "Floor / Location";
			// 
			// ConsultantName
			// 
			this.ConsultantName.BackColor = System.Drawing.Color.White;
			this.ConsultantName.Location = new System.Drawing.Point(127, 152);
			this.ConsultantName.Name = "ConsultantName";
			this.ConsultantName.Size = new System.Drawing.Size(159, 20);
			this.ConsultantName.TabIndex = 3;
			// 
			// label1
			// 
			this.label1.AutoSize = true;
			this.label1.ForeColor = System.Drawing.Color.Black;
			this.label1.Location = new System.Drawing.Point(30, 155);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(88, 13);
			this.label1.TabIndex = 10;
			this.label1.Text = "Consultant Name";
			// 
			// FloorNumber
			// 
			this.FloorNumber.FormattingEnabled = true;
			this.FloorNumber.Location = new System.Drawing.Point(127, 33);
			this.FloorNumber.Name = "FloorNumber";
			this.FloorNumber.Size = new System.Drawing.Size(272, 21);
			this.FloorNumber.TabIndex = 0;
			// 
			// RoomLocation
			// 
			this.RoomLocation.FormattingEnabled = true;
			this.RoomLocation.Location = new System.Drawing.Point(127, 73);
			this.RoomLocation.Name = "RoomLocation";
			this.RoomLocation.Size = new System.Drawing.Size(272, 21);
			this.RoomLocation.TabIndex = 1;
			// 
			// DateTimePickerAssessmentDate
			// 
			this.DateTimePickerAssessmentDate.CustomFormat = "dd/MM/yyyy";
			this.DateTimePickerAssessmentDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
			this.DateTimePickerAssessmentDate.Location = new System.Drawing.Point(127, 190);
			this.DateTimePickerAssessmentDate.Name = "DateTimePickerAssessmentDate";
			this.DateTimePickerAssessmentDate.Size = new System.Drawing.Size(159, 20);
			this.DateTimePickerAssessmentDate.TabIndex = 4;
			// 
			// label21
			// 
			this.label21.AutoSize = true;
			this.label21.ForeColor = System.Drawing.Color.Black;
			this.label21.Location = new System.Drawing.Point(28, 194);
			this.label21.Name = "label21";
			this.label21.Size = new System.Drawing.Size(89, 13);
			this.label21.TabIndex = 6;
			this.label21.Text = "Assessment Date";
			// 
			// SurveyorName
			// 
			this.SurveyorName.BackColor = System.Drawing.Color.White;
			this.SurveyorName.Location = new System.Drawing.Point(127, 115);
			this.SurveyorName.Name = "SurveyorName";
			this.SurveyorName.Size = new System.Drawing.Size(159, 20);
			this.SurveyorName.TabIndex = 2;
			// 
			// label20
			// 
			this.label20.AutoSize = true;
			this.label20.ForeColor = System.Drawing.Color.Black;
			this.label20.Location = new System.Drawing.Point(30, 118);
			this.label20.Name = "label20";
			this.label20.Size = new System.Drawing.Size(80, 13);
			this.label20.TabIndex = 4;
			this.label20.Text = "Surveyor Name";
			// 
			// lblFloor
			// 
			this.lblFloor.AutoSize = true;
			this.lblFloor.ForeColor = System.Drawing.Color.Black;
			this.lblFloor.Location = new System.Drawing.Point(30, 36);
			this.lblFloor.Name = "lblFloor";
			this.lblFloor.Size = new System.Drawing.Size(30, 13);
			this.lblFloor.TabIndex = 0;
			this.lblFloor.Text = "Floor";
			this.lblFloor.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// 
			// lblRoomLocation
			// 
			this.lblRoomLocation.AutoSize = true;
			this.lblRoomLocation.ForeColor = System.Drawing.Color.Black;
			this.lblRoomLocation.Location = new System.Drawing.Point(30, 76);
			this.lblRoomLocation.Name = "lblRoomLocation";
			this.lblRoomLocation.Size = new System.Drawing.Size(87, 13);
			this.lblRoomLocation.TabIndex = 2;
			this.lblRoomLocation.Text = "Room / Location";
			// 
			// tabPage1
			// 
			this.tabPage1.AutoScroll = true;
			this.tabPage1.AutoScrollMargin = new System.Drawing.Size(0, 10);
			this.tabPage1.BackColor = System.Drawing.SystemColors.ControlLight;
			this.tabPage1.Location = new System.Drawing.Point(4, 22);
			this.tabPage1.Name = "tabPage1";
			this.tabPage1.Padding = new System.Windows.Forms.Padding(3);
			this.tabPage1.Size = new System.Drawing.Size(752, 485);
			this.tabPage1.TabIndex = 0;
			this.tabPage1.Text = "Sources of Ignition / Heat";
			// 
			// tabPage2
			// 
			this.tabPage2.AutoScroll = true;
			this.tabPage2.AutoScrollMargin = new System.Drawing.Size(0, 10);
			this.tabPage2.BackColor = System.Drawing.SystemColors.ControlLight;
			this.tabPage2.Location = new System.Drawing.Point(4, 22);
			this.tabPage2.Name = "tabPage2";
			this.tabPage2.Padding = new System.Windows.Forms.Padding(3);
			this.tabPage2.Size = new System.Drawing.Size(752, 485);
			this.tabPage2.TabIndex = 1;
			this.tabPage2.Text = "Sources of Fuel / Combustibles";
			// 
			// tabPage3
			// 
			this.tabPage3.AutoScroll = true;
			this.tabPage3.AutoScrollMargin = new System.Drawing.Size(0, 10);
			this.tabPage3.BackColor = System.Drawing.SystemColors.ControlLight;
			this.tabPage3.Location = new System.Drawing.Point(4, 22);
			this.tabPage3.Name = "tabPage3";
			this.tabPage3.Padding = new System.Windows.Forms.Padding(3);
			this.tabPage3.Size = new System.Drawing.Size(752, 485);
			this.tabPage3.TabIndex = 2;
			this.tabPage3.Text = "Sources of Oxygen";
			// 
			// tabPage4
			// 
			this.tabPage4.AutoScroll = true;
			this.tabPage4.AutoScrollMargin = new System.Drawing.Size(0, 10);
			this.tabPage4.BackColor = System.Drawing.SystemColors.ControlLight;
			this.tabPage4.Location = new System.Drawing.Point(4, 22);
			this.tabPage4.Name = "tabPage4";
			this.tabPage4.Padding = new System.Windows.Forms.Padding(3);
			this.tabPage4.Size = new System.Drawing.Size(752, 485);
			this.tabPage4.TabIndex = 3;
			this.tabPage4.Text = "Risk Protection";
			// 
			// btnSaveFireAssesment
			// 
			this.btnSaveFireAssesment.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnSaveFireAssesment.Location = new System.Drawing.Point(613, 528);
			this.btnSaveFireAssesment.Name = "btnSaveFireAssesment";
			this.btnSaveFireAssesment.Size = new System.Drawing.Size(75, 31);
			this.btnSaveFireAssesment.TabIndex = 0;
			this.btnSaveFireAssesment.Text = "OK";
			this.btnSaveFireAssesment.UseVisualStyleBackColor = true;
			this.btnSaveFireAssesment.Click += new System.EventHandler(this.btnSaveFireAssesment_Click);
			// 
			// btnCancelFireAssesment
			// 
			this.btnCancelFireAssesment.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnCancelFireAssesment.Location = new System.Drawing.Point(694, 528);
			this.btnCancelFireAssesment.Name = "btnCancelFireAssesment";
			this.btnCancelFireAssesment.Size = new System.Drawing.Size(75, 31);
			this.btnCancelFireAssesment.TabIndex = 1;
			this.btnCancelFireAssesment.Text = "Cancel";
			this.btnCancelFireAssesment.UseVisualStyleBackColor = true;
			this.btnCancelFireAssesment.Click += new System.EventHandler(this.btnCancelFireAssesment_Click);
			// 
			// FormFireAssessment_Modify
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(784, 564);
			this.Controls.Add(this.btnSaveFireAssesment);
			this.Controls.Add(this.btnCancelFireAssesment);
			this.Controls.Add(this.tabAssessmentSources);
			this.HelpButton = true;
			this.Icon = Lifespan.Properties.Resources.LifespanHousing;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(636, 490);
			this.Name = "FormFireAssessment_Modify";
			this.Text = "Fire Assessment";
			this.Load += new System.EventHandler(this.Form_Load);
			this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.Form_HelpButtonClicked);
			this.Shown += new System.EventHandler(this.Form_Shown);
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Form_Closing);
			this.HelpRequested +=new HelpEventHandler(Form_HelpRequested);
			this.tabAssessmentSources.ResumeLayout(false);
			this.tabPage5.ResumeLayout(false);
			this.tabPage5.PerformLayout();
			this.ResumeLayout(false);

		}
		#endregion
        /// <summary>
        /// The assessment being edited. LoadFormData sets it, or leaves it null after a failed
        /// load; SaveFormData writes control values into it; the OK handler writes it to the
        /// database.
        /// </summary>
        private Transfer_Objects.FireAssessment activeAssessment;
        /// <summary>
        /// Snapshot used to detect edits. It starts as an empty assessment, and Form_Shown replaces
        /// it with a copy of activeAssessment that has its own item lists before the user can
        /// change anything. Form_Closing and the history entry compare against it.
        /// </summary>
        private Transfer_Objects.FireAssessment initialAssessment = new Transfer_Objects.FireAssessment();
        /// <summary>
        /// Collects the controls registered by Form_Load and loadProtectorsTablePanel.
        /// ValidateFormData calls ValidateControls on it after its own priority check.
        /// </summary>
        private Core.Validator validator = new Core.Validator();

        /// <summary>
        /// Row controls for the four grids. Element i belongs to item i of the matching list on
        /// activeAssessment, because each panel is built by walking that list in order and
        /// SaveFormData walks it again by index. The arrays are replaced whenever the panels are
        /// built.
        /// </summary>
        private CheckBox[] chkIgnitionPresentArray;
        private CheckBox[] chkIgnitionTestedArray;
        private CheckBox[] chkFuelPresentArray;
        private CheckBox[] chkOxygenPresentArray;
        private ComboBox[] cboProtectionCompliantArray;
        private ComboBox[] cboProtectionPriorityArray;
        private TextBox[] txtProtectionQuantityArray;
        private TextBox[] txtProtectionActionArray;
        private TextBox[] txtProtectionCostArray;
        /// <summary>
        /// Holds the Completed check boxes of the protector grid. The Compliant handler enables
        /// them, and their own CheckedChanged handler enables the date pickers.
        /// </summary>
        private CheckBox[] txtProtectionCompletedArray;
        private Custom_Controls.NullableDateTimePicker[] dtpProtectionCompletedDateArray;

        /// <summary>
        /// When true, Form_Closing returns at once without comparing or prompting. The Cancel and
        /// OK handlers set it, and so does Form_Shown when there is nothing to show.
        /// </summary>
        private bool ForceClosing;
        /// <summary>
        /// Used to fetch lookups for a new assessment, and written back to activeAssessment on
        /// every SaveFormData. LoadFormData(int) replaces it with the loaded row's value.
        /// </summary>
        private int assessmentTypeCode;
        /// <summary>
        /// Filters the floor and room suggestions and the fire summary check, and is stamped on the
        /// assessment and its protectors when saving. LoadFormData(int) replaces it with the loaded
        /// row's value.
        /// </summary>
        private int propertyCode;
        /// <summary>
        /// True after LoadFormData(int) and false after LoadFormData(). It decides whether the
        /// grids show saved values, and whether saving updates existing rows or creates new ones.
        /// </summary>
        private bool editMode;

        /// <summary>
        /// Raised once per successful save, after every database write. It is invoked without a
        /// null check, so a caller must subscribe before the user can press OK.
        /// </summary>
        public event UpdateHandler UpdateParentControl;

        /// <summary>
        /// Leaves both codes at zero until LoadFormData(int) reads them from the stored assessment.
        /// </summary>
        public FormFireAssessment_Modify()
        {
            InitializeComponent();

        }

        /// <summary>
        /// Stores the codes before InitializeComponent. LoadFormData() needs assessmentTypeCode to
        /// fetch the lookup descriptions, and populateForm needs propertyCode for its suggestion
        /// queries.
        /// </summary>
        public FormFireAssessment_Modify(int assessmentTypeCode, int propertyCode)
        {
            this.propertyCode = propertyCode;
            this.assessmentTypeCode = assessmentTypeCode;
            InitializeComponent();

        }

        /// <summary>
        /// Load form data
        /// </summary>
        /// <returns></returns>
        public void LoadFormData(int assessmentCode)
        {
            // Set first, so populateForm and the panel builders show saved values and the OK
            // handler updates rather than inserts.
            editMode = true;

            // The connection serves only the select below; the lookup calls take no connection. It
            // is disposed in finally whether or not the load succeeds.
            Data_Access_Objects.FireDAO fireDAO = new Data_Access_Objects.FireDAO();
            Common.SQLServer sqlServer = Core.Utilities.CreateSqlServer();
            try
            {
                // Select the assessment row, and the fields for the source
                activeAssessment = fireDAO.SelectFireAssessment(assessmentCode, sqlServer);

                // The codes passed to the constructor are replaced by the stored ones, so later
                // saves and queries follow the loaded row.
                propertyCode = activeAssessment.PropertyCode;
                assessmentTypeCode = activeAssessment.AssessmentTypeCode;

                // Add in new descriptions that have been dded since the assessment was first created
                ArrayList hazardsLookup = fireDAO.getHazardsLookup(activeAssessment.AssessmentTypeCode, "Source of Ignition");

                // Go through descriptions and check if they already exist on assessment, if not, add to assessment object
                for (int i = 0; i < hazardsLookup.Count; i++)
                {
                    Transfer_Objects.FireDescription activeHazardDescription = (Transfer_Objects.FireDescription)hazardsLookup[i];

                    // Matching is by Description text, not by FireDescriptionCode. The inner loop
                    // also scans items appended earlier in this loop, so a description listed
                    // twice in the lookup is added only once. Example: a lookup of A, B, C against
                    // stored A, B gives A, B, C, with C unticked.
                    bool found = false;

                    for (int j = 0; j < activeAssessment.IgnitionSources.Count; j++)
                    {
                        Transfer_Objects.FireHazard assessmentHazard = (Transfer_Objects.FireHazard)activeAssessment.IgnitionSources[j];

                        if (assessmentHazard.Description == activeHazardDescription.Description)
                        {
                            found = true;

                        }
                    }

                    // An appended item has no FireAssessmentCode yet. The OK handler stamps one on
                    // it, finds no stored row, and creates the row.
                    if (!found)
                    {
                        // Add new lookup value to assessment object
                        Transfer_Objects.FireHazard newFireHazard = new Transfer_Objects.FireHazard();

                        newFireHazard.Description = activeHazardDescription.Description;
                        newFireHazard.DescriptionGroup = activeHazardDescription.DescriptionGroup;
                        newFireHazard.FireDescriptionCode = activeHazardDescription.FireDescriptionCode;
                        newFireHazard.IsPATTested = false;
                        newFireHazard.IsPresent = false;
                        activeAssessment.IgnitionSources.Add(newFireHazard);
                    }
                }

                // Add in new fuel sources

                hazardsLookup = fireDAO.getHazardsLookup(activeAssessment.AssessmentTypeCode, "Source of Fuel");

                // Go through descriptions and check if they already exist on assessment, if not, add to assessment object
                for (int i = 0; i < hazardsLookup.Count; i++)
                {
                    Transfer_Objects.FireDescription activeHazardDescription = (Transfer_Objects.FireDescription)hazardsLookup[i];

                    bool found = false;

                    // Same merge as for ignition sources, by Description text, against the fuel
                    // list; appended fuel items are unticked.
                    for (int j = 0; j < activeAssessment.FuelSources.Count; j++)
                    {
                        Transfer_Objects.FireHazard assessmentHazard = (Transfer_Objects.FireHazard)activeAssessment.FuelSources[j];

                        if (assessmentHazard.Description == activeHazardDescription.Description)
                        {
                            found = true;

                        }
                    }

                    if (!found)
                    {
                        // Add new lookup value to assessment object
                        Transfer_Objects.FireHazard newFireHazard = new Transfer_Objects.FireHazard();

                        newFireHazard.Description = activeHazardDescription.Description;
                        newFireHazard.DescriptionGroup = activeHazardDescription.DescriptionGroup;
                        newFireHazard.FireDescriptionCode = activeHazardDescription.FireDescriptionCode;
                        newFireHazard.IsPATTested = false;
                        newFireHazard.IsPresent = false;
                        activeAssessment.FuelSources.Add(newFireHazard);
                    }
                }

                // Add in new oxygen sources
                hazardsLookup = fireDAO.getHazardsLookup(activeAssessment.AssessmentTypeCode, "Source of Oxygen");

                // Go through descriptions and check if they already exist on assessment, if not, add to assessment object
                for (int i = 0; i < hazardsLookup.Count; i++)
                {
                    Transfer_Objects.FireDescription activeHazardDescription = (Transfer_Objects.FireDescription)hazardsLookup[i];

                    bool found = false;

                    // Same merge again, against the oxygen list.
                    for (int j = 0; j < activeAssessment.OxygenSources.Count; j++)
                    {
                        Transfer_Objects.FireHazard assessmentHazard = (Transfer_Objects.FireHazard)activeAssessment.OxygenSources[j];

                        if (assessmentHazard.Description == activeHazardDescription.Description)
                        {
                            found = true;

                        }
                    }

                    if (!found)
                    {
                        // Add new lookup value to assessment object
                        Transfer_Objects.FireHazard newFireHazard = new Transfer_Objects.FireHazard();

                        newFireHazard.Description = activeHazardDescription.Description;
                        newFireHazard.DescriptionGroup = activeHazardDescription.DescriptionGroup;
                        newFireHazard.FireDescriptionCode = activeHazardDescription.FireDescriptionCode;
                        newFireHazard.IsPATTested = false;
                        newFireHazard.IsPresent = false;
                        activeAssessment.OxygenSources.Add(newFireHazard);
                    }
                }

                // Add in new protector sources
                hazardsLookup = fireDAO.getProtectorsLookup(activeAssessment.AssessmentTypeCode);

                // Go through descriptions and check if they already exist on assessment, if not, add to assessment object
                for (int i = 0; i < hazardsLookup.Count; i++)
                {
                    // Protector descriptions come from a separate lookup with no category
                    // argument, and their items are FireProtector rather than FireHazard.
                    Transfer_Objects.FireDescription activeHazardDescription = (Transfer_Objects.FireDescription)hazardsLookup[i];

                    bool found = false;

                    for (int j = 0; j < activeAssessment.Protectors.Count; j++)
                    {
                        Transfer_Objects.FireProtector assessmentProtector = (Transfer_Objects.FireProtector)activeAssessment.Protectors[j];

                        if (assessmentProtector.Description == activeHazardDescription.Description)
                        {
                            found = true;

                        }
                    }

                    if (!found)
                    {
                        // Add new lookup value to assessment object
                        Transfer_Objects.FireProtector newFireProtector = new Transfer_Objects.FireProtector();

                        newFireProtector.Description = activeHazardDescription.Description;
                        newFireProtector.DescriptionGroup = activeHazardDescription.DescriptionGroup;
                        newFireProtector.FireDescriptionCode = activeHazardDescription.FireDescriptionCode;
                        // New protectors start as N\A. When loadProtectorsTablePanel assigns that
                        // value, the Compliant handler runs and leaves the row's other controls
                        // reset and disabled.
                        newFireProtector.Compliant = "N\\A";
                        activeAssessment.Protectors.Add(newFireProtector);
                    }
                }

            }
            catch (Exception ex)
            {
                // The failure is reported and populateForm is never reached, so no grid is built.
                Core.Utilities.HandleException("Unable to load Fire Assessment data.", ex);
                // Form_Shown closes the form when nothing was loaded.
                activeAssessment = null;
                return;
            }
            finally
            {
                sqlServer.Dispose();
            }

            // Runs only after a successful load, once this connection is disposed; populateForm
            // opens its own.
            populateForm();
        }

        public void LoadFormData()
        {
            Data_Access_Objects.FireDAO fireDAO = new Data_Access_Objects.FireDAO();
            // New mode: the grids start blank, and saving inserts a new assessment and new items.
            editMode = false;

            // A fresh assessment with no codes. SaveFormData fills PropertyCode and
            // AssessmentTypeCode from the fields before saving.
            activeAssessment = new Transfer_Objects.FireAssessment();
            // The lookup list first holds FireDescription objects. The loop replaces each slot
            // with a FireHazard carrying the same description fields, so the list that panels and
            // saves read holds only hazards. Example: three descriptions become three unticked
            // hazards in the same order.
            activeAssessment.IgnitionSources = fireDAO.getHazardsLookup(this.assessmentTypeCode, "Source of Ignition");
            for(int i = 0; i < activeAssessment.IgnitionSources.Count; i++)
            {
                Transfer_Objects.FireHazard fireHazard = new Transfer_Objects.FireHazard();
                Transfer_Objects.FireDescription desc = (Transfer_Objects.FireDescription)activeAssessment.IgnitionSources[i];
                fireHazard.Description = desc.Description;
                fireHazard.DescriptionGroup = desc.DescriptionGroup;
                fireHazard.FireDescriptionCode = desc.FireDescriptionCode;
                fireHazard.IsPATTested = false;
                fireHazard.IsPresent = false;
                activeAssessment.IgnitionSources[i] = fireHazard;
            }

            // Fuel and oxygen hazards copy the same fields but leave IsPATTested at its default,
            // because only the ignition grid has a PAT column.
            activeAssessment.FuelSources = fireDAO.getHazardsLookup(this.assessmentTypeCode, "Source of Fuel");
            for (int i = 0; i < activeAssessment.FuelSources.Count; i++)
            {
                Transfer_Objects.FireHazard fireHazard = new Transfer_Objects.FireHazard();
                Transfer_Objects.FireDescription desc = (Transfer_Objects.FireDescription)activeAssessment.FuelSources[i];
                fireHazard.Description = desc.Description;
                fireHazard.DescriptionGroup = desc.DescriptionGroup;
                fireHazard.FireDescriptionCode = desc.FireDescriptionCode;
                fireHazard.IsPresent = false;
                activeAssessment.FuelSources[i] = fireHazard;
            }

            activeAssessment.OxygenSources = fireDAO.getHazardsLookup(this.assessmentTypeCode, "Source of Oxygen");
            for (int i = 0; i < activeAssessment.OxygenSources.Count; i++)
            {
                Transfer_Objects.FireHazard fireHazard = new Transfer_Objects.FireHazard();
                Transfer_Objects.FireDescription desc = (Transfer_Objects.FireDescription)activeAssessment.OxygenSources[i];
                fireHazard.Description = desc.Description;
                fireHazard.DescriptionGroup = desc.DescriptionGroup;
                fireHazard.FireDescriptionCode = desc.FireDescriptionCode;
                fireHazard.IsPresent = false;
                activeAssessment.OxygenSources[i] = fireHazard;
            }

            // Protectors copy only the description fields. Compliant, Quantity and the rest keep
            // the FireProtector defaults until SaveFormData reads the grid.
            activeAssessment.Protectors = fireDAO.getProtectorsLookup(this.assessmentTypeCode);
            for (int i = 0; i < activeAssessment.Protectors.Count; i++)
            {
                Transfer_Objects.FireProtector fireProtector = new Transfer_Objects.FireProtector();
                Transfer_Objects.FireDescription desc = (Transfer_Objects.FireDescription)activeAssessment.Protectors[i];
                fireProtector.Description = desc.Description;
                fireProtector.DescriptionGroup = desc.DescriptionGroup;
                fireProtector.FireDescriptionCode = desc.FireDescriptionCode;
                activeAssessment.Protectors[i] = fireProtector;
            }

            // populateForm runs with editMode false, so the grids keep the initial values set by
            // the panel builders.
            populateForm();
        }

        public void SaveFormData()
        {
            // Ignition Sources
            for (int i = 0; i < activeAssessment.IgnitionSources.Count; i++)
            {
                // Item i is read from the control in row i. This needs populateForm to have built
                // the arrays from these same lists.
                Transfer_Objects.FireHazard fireHazard = (Transfer_Objects.FireHazard)activeAssessment.IgnitionSources[i];

                fireHazard.IsPresent = chkIgnitionPresentArray[i].Checked;
                // The tested box is three-state, so its full CheckState, not just Checked, is
                // converted through Core.CheckBoxSetting.
                fireHazard.IsPATTested = Core.CheckBoxSetting.FromCheckState(chkIgnitionTestedArray[i].CheckState);
            }
            
            // Fuel Sources
            for (int i = 0; i < activeAssessment.FuelSources.Count; i++)
            {
                Transfer_Objects.FireHazard fireHazard = (Transfer_Objects.FireHazard)activeAssessment.FuelSources[i];

                fireHazard.IsPresent = chkFuelPresentArray[i].Checked;
            }

            // Oxygen Sources
            for (int i = 0; i < activeAssessment.OxygenSources.Count; i++)
            {
                Transfer_Objects.FireHazard fireHazard = (Transfer_Objects.FireHazard)activeAssessment.OxygenSources[i];

                fireHazard.IsPresent = chkOxygenPresentArray[i].Checked;
            }

            // Protectors
            for (int i = 0; i < activeAssessment.Protectors.Count; i++)
            {
                // Every protector field is overwritten from its row, disabled controls included. A
                // row left at N\A therefore saves quantity 0 and cost 0.00, the values the
                // Compliant handler resets them to.
                Transfer_Objects.FireProtector fireProtector = (Transfer_Objects.FireProtector)activeAssessment.Protectors[i];

                fireProtector.Compliant = this.cboProtectionCompliantArray[i].Text;
                // Convert.ToInt32 throws FormatException for empty or non-integer text and
                // OverflowException beyond the Int32 range. Example: "3" gives 3, while "3.5"
                // throws. The OK handler validates first, and Form_Closing catches both exceptions
                // and treats them as an edit.
                fireProtector.Quantity = Convert.ToInt32(this.txtProtectionQuantityArray[i].Text);
                fireProtector.Priority = this.cboProtectionPriorityArray[i].Text;
                fireProtector.Action = this.txtProtectionActionArray[i].Text;
                fireProtector.Cost = Common.ConvertAdapter.ToDecimal(this.txtProtectionCostArray[i].Text);
                fireProtector.Completed = this.txtProtectionCompletedArray[i].Checked;
                // The handlers set NullableValue to null whenever a date is disabled, so those
                // rows pass null here.
                fireProtector.CompletedDate = dtpProtectionCompletedDateArray[i].NullableValue;
                
            }

            // Footers
            activeAssessment.FloorNumber = FloorNumber.Text;
            // Footer values are copied exactly as typed. The limits registered in Form_Load are
            // checked only when OK is pressed.
            activeAssessment.RoomLocation = RoomLocation.Text;
            activeAssessment.SurveyorName = SurveyorName.Text;
            activeAssessment.ConsultantName = ConsultantName.Text;
            // The picker always holds a value, so AssessmentDate is set even when the stored
            // assessment had none.
            activeAssessment.AssessmentDate = DateTimePickerAssessmentDate.Value;



            // Others
            activeAssessment.PropertyCode = propertyCode;
            // Written last from the fields. In edit mode these came from the loaded row, in new
            // mode from the constructor.
            activeAssessment.AssessmentTypeCode = assessmentTypeCode;
        }

        public bool ValidateFormData()
        {
            // The cross-field rule is checked first; the validator runs only if every row passes
            // it.
            bool isValid = true;

            // Validate Combo  box

            for (int i = 0; i < cboProtectionCompliantArray.Length; i++)
            {
                ComboBox cboProtectorCompliant = cboProtectionCompliantArray[i];
                ComboBox cboProtectorPriority = cboProtectionPriorityArray[i];

                // A Compliant value of No needs a priority. Example: Compliant No with an empty
                // Priority makes the form invalid. Yes and N\A never need one, and their handlers
                // clear Priority anyway.
                if (cboProtectorCompliant.Text == "No" && string.IsNullOrEmpty(cboProtectorPriority.Text))
                {
                    isValid = false;

                }

            }

            // All rows are scanned before the message, so several bad rows produce a single
            // message.
            if (!isValid)
            {
                MessageBox.Show("Non-compliant Risk Protection Items must have a priority.", "Invalid Values", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return false;
            }

            return validator.ValidateControls();
        }

        private void populateForm()
        {
            // Captions come from system settings, so the prompts can differ from the designer
            // text.
            lblFloor.Text = SystemSettings.FloorNumberPrompt;
            lblRoomLocation.Text = SystemSettings.RoomLocationPrompt;


            // Opens its own connection for two suggestion queries over earlier assessments of this
            // property.
            Common.SQLServer sqlServer = Core.Utilities.CreateSqlServer();
            // Room Location
            DataTable lhSites = sqlServer.GetDataTable("select distinct [RoomLocation] from [Surveys - Fire - Assessments] where [PropertyCode] = " + propertyCode + " order by [RoomLocation]");
            // Items are cleared before filling, so calling this again does not duplicate
            // suggestions. The query already returns the values distinct and sorted.
            this.RoomLocation.Items.Clear();
            for (int i = 0; i < lhSites.Rows.Count; i++)
            {
                this.RoomLocation.Items.Add(lhSites.Rows[i]["RoomLocation"].ToString());
            }
            
            // Floor Number
            lhSites = sqlServer.GetDataTable("select distinct [FloorNumber] from [Surveys - Fire - Assessments] where [PropertyCode] = " + propertyCode + " order by [FloorNumber]");
            this.FloorNumber.Items.Clear();
            for (int i = 0; i < lhSites.Rows.Count; i++)
            {
                this.FloorNumber.Items.Add(lhSites.Rows[i]["FloorNumber"].ToString());
            }

            // Common
            if (editMode)
            {
                // Edit mode shows the saved footer values. Setting Text on these editable lists
                // works even when the saved value is not among the suggestions.
                FloorNumber.Text = activeAssessment.FloorNumber;
                RoomLocation.Text = activeAssessment.RoomLocation;
                // A null date leaves the picker at its initial value, which SaveFormData then
                // stores.
                if (activeAssessment.AssessmentDate.HasValue)
                {
                    DateTimePickerAssessmentDate.Value = activeAssessment.AssessmentDate.Value;
                }
                SurveyorName.Text = activeAssessment.SurveyorName;
                ConsultantName.Text = activeAssessment.ConsultantName;
            }

            // Ignition Sources
            loadIgnitionSourcesTablePanel();

            // Fuel Sources
            loadFuelSourcesTablePanel();

            // Oxygen Sources
            loadOxygenSourcesTablePanel();

            // Protectors
            loadProtectorsTablePanel();


        }

        private void loadIgnitionSourcesTablePanel()
        {
            // Builds the three-column grid for tabPage1: a header row, then one row per ignition
            // item in list order.
            DBufferedTableLayoutPanel ignitionSourceTableLayoutPanel = new DBufferedTableLayoutPanel();
            // Every grid uses tableControl_CellPaint to shade row 0 as a header and paint the
            // other cells white.
            ignitionSourceTableLayoutPanel.CellPaint += new TableLayoutCellPaintEventHandler(tableControl_CellPaint);

            // Set column widths 
            ignitionSourceTableLayoutPanel.ColumnCount = 3;
            // Widths of 60, 20 and 20 percent share the panel width. On the 740 pixel panel, less
            // its 15 pixel left padding, that is about 435, 145 and 145 pixels before borders.
            ignitionSourceTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 60f));
            ignitionSourceTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 20f));
            ignitionSourceTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 20f));


            // Set number of rows
            ignitionSourceTableLayoutPanel.RowCount = 1;
            // RowCount starts at 1 for the header. Adding controls at row i + 1 makes the panel
            // grow its rows, and each item adds its own 30 pixel row style.
            ignitionSourceTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 30));

            ignitionSourceTableLayoutPanel.TabIndex = 0;

            // Add Controls
            ignitionSourceTableLayoutPanel.Controls.Clear();

            // Headers sit in row 0 and item rows are shifted down by one, so item i lives at row i
            // + 1.
            ignitionSourceTableLayoutPanel.Controls.Add(new CustomLabel1("Fire Hazard", true), 0, 0);
            ignitionSourceTableLayoutPanel.Controls.Add(new CustomLabel1("Present", true), 1, 0);
            ignitionSourceTableLayoutPanel.Controls.Add(new CustomLabel1("PAT Tested", true), 2, 0);

            int ignitionSourcesCount = activeAssessment.IgnitionSources.Count;
            // The arrays are one element longer than the list, and only indexes up to Count - 1
            // are filled. The last element stays null, which chkIgnitionPresent_CheckedChanged
            // tolerates because it touches only the row whose box matched the sender.
            chkIgnitionPresentArray = new CheckBox[ignitionSourcesCount + 1];
            chkIgnitionTestedArray = new CheckBox[ignitionSourcesCount + 1];

            int i = 0;

            // Loop through ignition sources
            foreach (Transfer_Objects.FireHazard ignitionSourceDescription in activeAssessment.IgnitionSources)
            {
                ignitionSourceTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 30));
                ignitionSourceTableLayoutPanel.Controls.Add(new CustomLabel1(ignitionSourceDescription.Description, false), 0, i + 1);

                chkIgnitionPresentArray[i] = new CheckBox();
                chkIgnitionPresentArray[i].BackColor = Color.White;
                // The handler is attached before saved values are applied below. Restoring a
                // ticked Present box therefore runs it and sets Tested to indeterminate, so the
                // saved tested state must be assigned after Present.
                chkIgnitionPresentArray[i].CheckedChanged += new System.EventHandler(this.chkIgnitionPresent_CheckedChanged);

                chkIgnitionTestedArray[i] = new CheckBox();
                // Three-state, so the tested column can hold a third, indeterminate value; the
                // Present handler uses that value for a newly present source.
                chkIgnitionTestedArray[i].ThreeState = true;
                chkIgnitionTestedArray[i].BackColor = Color.White;

                // Pad checkboxes
                chkIgnitionPresentArray[i].Padding = new Padding(20, 0, 0, 0);
                chkIgnitionTestedArray[i].Padding = new Padding(20, 0, 0, 0);

                ignitionSourceTableLayoutPanel.Controls.Add(chkIgnitionPresentArray[i], 1, i + 1);
                ignitionSourceTableLayoutPanel.Controls.Add(chkIgnitionTestedArray[i], 2, i + 1);

                // If in edit mode, then show the saved values.
                if (editMode)
                {
                    chkIgnitionPresentArray[i].Checked = ignitionSourceDescription.IsPresent;
                    chkIgnitionTestedArray[i].CheckState = Core.CheckBoxSetting.ToCheckState(ignitionSourceDescription.IsPATTested);
                }

                // PAT testing only applies to present sources
                if (!chkIgnitionPresentArray[i].Checked)
                {
                    // A source that is not present starts with its tested box disabled. After
                    // this, only chkIgnitionPresent_CheckedChanged changes that.
                    chkIgnitionTestedArray[i].Enabled = false;
                }

                i = i + 1;
            }

            // AutoScroll on the tab lets a grid taller than the tab be scrolled.
            tabPage1.Controls.Add(ignitionSourceTableLayoutPanel);
        }

        private void loadFuelSourcesTablePanel()
        {
            // Same layout as the ignition grid, but with two columns of 80 and 20 percent and no
            // PAT column, so no column depends on another.
            int fuelSourceCount = activeAssessment.FuelSources.Count;

            DBufferedTableLayoutPanel fuelSourceTableLayoutPanel = new DBufferedTableLayoutPanel();
            fuelSourceTableLayoutPanel.CellPaint += new TableLayoutCellPaintEventHandler(tableControl_CellPaint);

            // Set column widths 
            fuelSourceTableLayoutPanel.ColumnCount = 2;
            fuelSourceTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 80f));
            fuelSourceTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 20f));

            // Set number of rows
            fuelSourceTableLayoutPanel.RowCount = 1;
            fuelSourceTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 30));

            fuelSourceTableLayoutPanel.TabIndex = 0;

            // Add controls
            fuelSourceTableLayoutPanel.Controls.Clear();

            fuelSourceTableLayoutPanel.Controls.Add(new CustomLabel1("Fire Hazard", true), 0, 0);
            fuelSourceTableLayoutPanel.Controls.Add(new CustomLabel1("Present", true), 1, 0);

            chkFuelPresentArray = new CheckBox[fuelSourceCount + 1];

            int i = 0;

            foreach (Transfer_Objects.FireHazard fuelSourceDescription in activeAssessment.FuelSources)
            {
                fuelSourceTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 30));
                fuelSourceTableLayoutPanel.Controls.Add(new CustomLabel1(fuelSourceDescription.Description, false), 0, i + 1);

                chkFuelPresentArray[i] = new CheckBox();
                chkFuelPresentArray[i].BackColor = Color.White;

                fuelSourceTableLayoutPanel.Controls.Add(chkFuelPresentArray[i], 1, i + 1);

                // If in edit mode, then show the saved values.
                if (editMode)
                {
                    // No handler is attached to fuel boxes, so restoring the saved value has no
                    // side effects.
                    chkFuelPresentArray[i].Checked = fuelSourceDescription.IsPresent;
                }

                i = i + 1;
            }

            tabPage2.Controls.Add(fuelSourceTableLayoutPanel);
        }

        private void loadOxygenSourcesTablePanel()
        {
            // Mirrors the fuel grid for tabPage3, using the oxygen list and chkOxygenPresentArray.
            int oxygenSourceCount = activeAssessment.OxygenSources.Count;

            DBufferedTableLayoutPanel oxygenSourceTableLayoutPanel = new DBufferedTableLayoutPanel();
            oxygenSourceTableLayoutPanel.CellPaint += new TableLayoutCellPaintEventHandler(tableControl_CellPaint);

            // Set column widths 
            oxygenSourceTableLayoutPanel.ColumnCount = 2;
            oxygenSourceTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 80f));
            oxygenSourceTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 20f));

            // Set number of rows
            oxygenSourceTableLayoutPanel.RowCount = 1;
            oxygenSourceTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 30));

            oxygenSourceTableLayoutPanel.TabIndex = 0;

            // Add controls
            oxygenSourceTableLayoutPanel.Controls.Clear();

            oxygenSourceTableLayoutPanel.Controls.Add(new CustomLabel1("Fire Hazard", true), 0, 0);
            oxygenSourceTableLayoutPanel.Controls.Add(new CustomLabel1("Present", true), 1, 0);

            chkOxygenPresentArray = new CheckBox[oxygenSourceCount + 1];

            int i = 0;

            foreach (Transfer_Objects.FireHazard oxygenSourceDescription in activeAssessment.OxygenSources)
            {
                oxygenSourceTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 30));
                oxygenSourceTableLayoutPanel.Controls.Add(new CustomLabel1(oxygenSourceDescription.Description, false), 0, i + 1);

                chkOxygenPresentArray[i] = new CheckBox();
                chkOxygenPresentArray[i].BackColor = Color.White;

                oxygenSourceTableLayoutPanel.Controls.Add(chkOxygenPresentArray[i], 1, i + 1);

                // If in edit mode, then show the saved values.
                if (editMode)
                {
                    chkOxygenPresentArray[i].Checked = oxygenSourceDescription.IsPresent;
                }

                i = i + 1;
            }

            tabPage3.Controls.Add(oxygenSourceTableLayoutPanel);
        }

        private void loadProtectorsTablePanel()
        {
            // Builds the nine-column protector grid on tabPage4. Each row starts in the N\A
            // layout: disabled, quantity 0, cost 0.00. cboProtectorCompliant_SelectedIndexChanged
            // then enables controls according to the Compliant choice.
            DBufferedTableLayoutPanel protectionTableLayoutPanel = new DBufferedTableLayoutPanel();
            protectionTableLayoutPanel.CellPaint += new TableLayoutCellPaintEventHandler(tableControl_CellPaint);

            // Set column widths 

            protectionTableLayoutPanel.ColumnCount = 9;
            // 14, 20 and 24 plus six columns of 7 add to exactly 100, so the Action column gets
            // the widest share.
            protectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 14f));
            protectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 20f));
            protectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 7f));
            protectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 7f));
            protectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 7f));
            protectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 24f));
            protectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 7f));
            protectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 7f));
            protectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 7f));

            // Set number of rows
            protectionTableLayoutPanel.RowCount = 1;
            protectionTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 30));

            protectionTableLayoutPanel.TabIndex = 0;

            // Add controls

            protectionTableLayoutPanel.Controls.Clear();

            protectionTableLayoutPanel.Controls.Add(new CustomLabel1("Protection Group", true), 0, 0);
            protectionTableLayoutPanel.Controls.Add(new CustomLabel1("Risk Protection", true), 1, 0);
            protectionTableLayoutPanel.Controls.Add(new CustomLabel1("Compliant", true), 2, 0);
            protectionTableLayoutPanel.Controls.Add(new CustomLabel1("Quantity", true), 3, 0);
            protectionTableLayoutPanel.Controls.Add(new CustomLabel1("Priority", true), 4, 0);
            protectionTableLayoutPanel.Controls.Add(new CustomLabel1("Action", true), 5, 0);
            protectionTableLayoutPanel.Controls.Add(new CustomLabel1("Cost", true), 6, 0);
            protectionTableLayoutPanel.Controls.Add(new CustomLabel1("Completed", true), 7, 0);
            protectionTableLayoutPanel.Controls.Add(new CustomLabel1("Date Completed", true), 8, 0);

            int protectionCount = activeAssessment.Protectors.Count;

            int i = 0;

            // Unlike the hazard arrays, these match the list length exactly, so ValidateFormData
            // can loop over Length.
            cboProtectionCompliantArray = new ComboBox[protectionCount];
            cboProtectionPriorityArray = new ComboBox[protectionCount];
            txtProtectionQuantityArray = new TextBox[protectionCount];
            txtProtectionActionArray = new TextBox[protectionCount];
            txtProtectionCostArray = new TextBox[protectionCount];
            txtProtectionCompletedArray = new CheckBox[protectionCount];
            dtpProtectionCompletedDateArray = new Custom_Controls.NullableDateTimePicker[protectionCount];

            foreach (Transfer_Objects.FireProtector riskProtector in activeAssessment.Protectors)
            {
                // AutoSize rows grow to fit the 50 pixel multi-line Action box; hazard rows are
                // fixed at 30.
                protectionTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.AutoSize, 100f));
                protectionTableLayoutPanel.Controls.Add(new CustomLabel1(riskProtector.DescriptionGroup, false), 0, i + 1);
                protectionTableLayoutPanel.Controls.Add(new CustomLabel1(riskProtector.Description, false), 1, i + 1);

                cboProtectionCompliantArray[i] = new ComboBox();
                cboProtectionCompliantArray[i].BackColor = Color.White;
                cboProtectionCompliantArray[i].Items.Add("N\\A");
                cboProtectionCompliantArray[i].Items.Add("No");
                cboProtectionCompliantArray[i].Items.Add("Yes");
                // DropDownList restricts Compliant to the three items. The handler and
                // ValidateFormData compare against their exact text.
                cboProtectionCompliantArray[i].DropDownStyle = ComboBoxStyle.DropDownList;

                // For a null Compliant, N\A is selected before the change handler is attached, so
                // no handler runs and the row keeps its initial layout.
                if (riskProtector.Compliant == null)
                {
                    cboProtectionCompliantArray[i].Text = "N\\A";
                }

                // Each value column is registered with the validator so that ValidateControls
                // checks it when OK is pressed.
                validator.Add(cboProtectionCompliantArray[i], Core.Validator.InputType.FreeText, "Compliant", 5);
                protectionTableLayoutPanel.Controls.Add(cboProtectionCompliantArray[i], 2, i + 1);

                txtProtectionQuantityArray[i] = new TextBox();
                // Quantity and cost start at the values the N\A branch of the handler also writes,
                // so a row left at N\A saves 0 and 0.00.
                txtProtectionQuantityArray[i].Text = "0";
                txtProtectionQuantityArray[i].Enabled = false;
                validator.Add(txtProtectionQuantityArray[i], Core.Validator.InputType.PositiveInteger, "Quantity", 6);
                protectionTableLayoutPanel.Controls.Add(txtProtectionQuantityArray[i], 3, i + 1);

                cboProtectionPriorityArray[i] = new ComboBox();
                cboProtectionPriorityArray[i].Items.Add("A");
                cboProtectionPriorityArray[i].Items.Add("B");
                cboProtectionPriorityArray[i].Items.Add("C");
                cboProtectionPriorityArray[i].Enabled = false;
                cboProtectionPriorityArray[i].DropDownStyle = ComboBoxStyle.DropDownList;
                validator.Add(cboProtectionPriorityArray[i], Core.Validator.InputType.FreeText, "Priority", 1);
                protectionTableLayoutPanel.Controls.Add(cboProtectionPriorityArray[i], 4, i + 1);

                txtProtectionActionArray[i] = new TextBox();
                txtProtectionActionArray[i].Anchor = ((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right;

                // Compliant is still empty here unless it was just set to N\A for a null value, so
                // only that case starts with Action disabled. In edit mode, the Compliant
                // assignment below runs the handler, which sets Action's state again.
                if (cboProtectionCompliantArray[i].Text == "N\\A")
                {
                    txtProtectionActionArray[i].Enabled = false;
                }

                txtProtectionActionArray[i].Multiline = true;
                txtProtectionActionArray[i].ScrollBars = ScrollBars.Vertical;
                txtProtectionActionArray[i].Height = 50;
                txtProtectionActionArray[i].MaxLength = 500;

                protectionTableLayoutPanel.Controls.Add(txtProtectionActionArray[i], 5, i + 1);

                txtProtectionCostArray[i] = new TextBox();
                txtProtectionCostArray[i].Enabled = false;
                txtProtectionCostArray[i].Text = "0.00";
                // Eight characters allow, for example, 99999.99.
                txtProtectionCostArray[i].MaxLength = 8;
                validator.Add(txtProtectionCostArray[i], Core.Validator.InputType.Numeric, "Cost", 8);
                protectionTableLayoutPanel.Controls.Add(txtProtectionCostArray[i], 6, i + 1);
                // Attached before the edit-mode values are applied. Assigning the saved Compliant
                // runs this handler, which enables or disables the row and resets its fields; the
                // saved values are assigned afterwards, so they are the ones that remain.
                cboProtectionCompliantArray[i].SelectedIndexChanged += new EventHandler(cboProtectorCompliant_SelectedIndexChanged);

                txtProtectionCompletedArray[i] = new CheckBox();
                txtProtectionCompletedArray[i].Enabled = false;
                // Ticking Completed enables this row's date picker, and unticking clears and
                // disables it.
                txtProtectionCompletedArray[i].CheckedChanged += new EventHandler(RiskProtectorCompletedCheckBox_CheckedChanged);

                protectionTableLayoutPanel.Controls.Add(txtProtectionCompletedArray[i], 7, i + 1);

                dtpProtectionCompletedDateArray[i] = new Custom_Controls.NullableDateTimePicker();
                dtpProtectionCompletedDateArray[i].Enabled = false;
                protectionTableLayoutPanel.Controls.Add(dtpProtectionCompletedDateArray[i], 8, i + 1);

                // Order matters. Compliant comes first because it triggers the handler; the other
                // values follow. Completed comes before the date, because ticking Completed
                // enables the picker that the date is then written into.
                if (editMode)
                {
                    cboProtectionCompliantArray[i].Text = riskProtector.Compliant;
                    txtProtectionQuantityArray[i].Text = riskProtector.Quantity.ToString();
                    cboProtectionPriorityArray[i].Text = Common.ConvertAdapter.ToString(riskProtector.Priority);
                    txtProtectionActionArray[i].Text = Common.ConvertAdapter.ToString(riskProtector.Action);
                    txtProtectionCostArray[i].Text = riskProtector.Cost.ToString();
                    txtProtectionCompletedArray[i].Checked = riskProtector.Completed;
                    dtpProtectionCompletedDateArray[i].NullableValue = riskProtector.CompletedDate;
                }

                i++;
            }

            tabPage4.Controls.Add(protectionTableLayoutPanel);
        }

        private void tableControl_CellPaint(object sender, TableLayoutCellPaintEventArgs e)
        {
            Graphics g = e.Graphics;
            Rectangle r = e.CellBounds;

            // Row 0 is the header row in every grid and gets the control colour, matching the
            // header labels. All other cells are white, like the body labels.
            if (e.Row == 0)
            {
                g.FillRectangle(new SolidBrush(SystemColors.Control), r);
            }
            else
            {
                g.FillRectangle(new SolidBrush(Color.White), r);
            }
        }

        private void btnSaveFireAssesment_Click(object sender, EventArgs e)
        {
            // Validation runs before any connection opens. If it fails, the form stays open with
            // the values as entered.
            if (!ValidateFormData())
            {
                return;
            }

            // One connection serves all the writes below and is disposed in finally, on success or
            // failure. summaryExists opens a second one of its own.
            Common.SQLServer sqlServer = Core.Utilities.CreateSqlServer();
            Data_Access_Objects.FireDAO fireDAO = new Data_Access_Objects.FireDAO();
            try
            {
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

                // Se the data on the Form
                SaveFormData();

                // Save the History
                Transfer_Objects.History activeHistory = new Transfer_Objects.History();
                // The history entry is tied to this table name; ProcedureName and Action are
                // filled per mode below.
                activeHistory.TableName = "Surveys - Fire - Assessments";


                if (editMode)
                {
                    // The assessment row is updated first, then each item is upserted.
                    // SelectFireHazard, keyed by assessment and description code, decides between
                    // create and update, which covers items appended by the lookup merge in
                    // LoadFormData(int).
                    fireDAO.UpdateFireAssessment(activeAssessment, sqlServer);

                    // Loop through ignition sources
                    foreach (Transfer_Objects.FireHazard ignitionSource in activeAssessment.IgnitionSources)
                    {
                        // Each item is stamped with the assessment's code before the lookup,
                        // because merged items have none yet.
                        ignitionSource.FireAssessmentCode = activeAssessment.FireAssessmentCode;

                        if (fireDAO.SelectFireHazard(ignitionSource.FireAssessmentCode, ignitionSource.FireDescriptionCode, sqlServer) == null)
                        {
                            fireDAO.CreateFireHazard(ignitionSource, sqlServer);
                        }
                        else
                        {
                            fireDAO.UpdateFireHazard(ignitionSource, sqlServer);
                        }
                    }

                    // Loop through fuel sources
                    foreach (Transfer_Objects.FireHazard fuelSource in activeAssessment.FuelSources)
                    {
                        fuelSource.FireAssessmentCode = activeAssessment.FireAssessmentCode;

                        if (fireDAO.SelectFireHazard(fuelSource.FireAssessmentCode, fuelSource.FireDescriptionCode, sqlServer) == null)
                        {
                            fireDAO.CreateFireHazard(fuelSource, sqlServer);
                        }
                        else
                        {
                            fireDAO.UpdateFireHazard(fuelSource, sqlServer);
                        }
                    }

                    // Loop through oxygen sources
                    foreach (Transfer_Objects.FireHazard oxygenSource in activeAssessment.OxygenSources)
                    {
                        oxygenSource.FireAssessmentCode = activeAssessment.FireAssessmentCode;

                        if (fireDAO.SelectFireHazard(oxygenSource.FireAssessmentCode, oxygenSource.FireDescriptionCode, sqlServer) == null)
                        {
                            fireDAO.CreateFireHazard(oxygenSource, sqlServer);
                        }
                        else
                        {
                            fireDAO.UpdateFireHazard(oxygenSource, sqlServer);
                        }
                    }

                    // Loop through protectors
                    foreach (Transfer_Objects.FireProtector riskProtector in activeAssessment.Protectors)
                    {
                        riskProtector.FireAssessmentCode = activeAssessment.FireAssessmentCode;
                        // Protectors also carry the property code; hazards do not.
                        riskProtector.PropertyCode = activeAssessment.PropertyCode;

                        if (fireDAO.SelectFireProtector(riskProtector.FireAssessmentCode, riskProtector.FireDescriptionCode, sqlServer) == null)
                        {
                            fireDAO.CreateFireProtector(riskProtector, sqlServer);
                        }
                        else
                        {
                            fireDAO.UpdateFireProtector(riskProtector, sqlServer);
                        }
                    }

                    activeHistory.ProcedureName = "Property Assets\nEdit Fire";
                    activeHistory.Action = "Update";
                }
                else
                {
                    // New mode creates every row. The new assessment's code is read from
                    // fireDAO.assessmentCode after CreateFireAssessment, so the same fireDAO
                    // instance must handle both calls.
                    fireDAO.CreateFireAssessment(activeAssessment, sqlServer);

                    // Loop through ignition sources
                    foreach (Transfer_Objects.FireHazard ignitionSource in activeAssessment.IgnitionSources)
                    {
                        ignitionSource.FireAssessmentCode = fireDAO.assessmentCode;
                        fireDAO.CreateFireHazard(ignitionSource, sqlServer);
                    }

                    // Loop through fuel sources
                    foreach (Transfer_Objects.FireHazard fuelSource in activeAssessment.FuelSources)
                    {
                        fuelSource.FireAssessmentCode = fireDAO.assessmentCode;
                        fireDAO.CreateFireHazard(fuelSource, sqlServer);
                    }

                    // Loop through oxygen sources
                    foreach (Transfer_Objects.FireHazard oxygenSource in activeAssessment.OxygenSources)
                    {
                        oxygenSource.FireAssessmentCode = fireDAO.assessmentCode;
                        fireDAO.CreateFireHazard(oxygenSource, sqlServer);
                    }

                    // Loop through protectors
                    foreach (Transfer_Objects.FireProtector riskProtector in activeAssessment.Protectors)
                    {
                        riskProtector.FireAssessmentCode = fireDAO.assessmentCode;
                        riskProtector.PropertyCode = activeAssessment.PropertyCode;
                        fireDAO.CreateFireProtector(riskProtector, sqlServer);
                    }

                    activeHistory.ProcedureName = "Property Assets\nNew Fire";
                    activeHistory.Action = "Append";
                    // A new record has no previous data to record.
                    activeHistory.OldData = "";
                }

                // When saving, check the summary exists
                if (!summaryExists())
                {
                    // A missing summary is created with IsFireAssessmentRequired true. When
                    // summaryExists fails, it reports the error and returns false, which also
                    // leads here.
                    Transfer_Objects.FireSummary fireSummary = new Transfer_Objects.FireSummary();
                    fireSummary.PropertyCode = this.propertyCode;
                    fireSummary.IsFireAssessmentRequired = true;

                    Data_Access_Objects.FireDAO fireServerDAO = new Data_Access_Objects.FireDAO();
                    fireServerDAO.CreateFireSummary(fireSummary, sqlServer);
                }

                // Compares the snapshot taken in Form_Shown with the values just saved, so this
                // must come after SaveFormData.
                activeHistory.GetChangesFire(initialAssessment, activeAssessment);

                Data_Access_Objects.HistoryDao historyDAO = new Data_Access_Objects.HistoryDao();
                // The history object returned here is the one that gets stored.
                activeHistory = historyDAO.HistoryFindAddress(activeHistory, this.propertyCode, sqlServer);
                historyDAO.CreateHistory(activeHistory, sqlServer);

                // Reached only after every database write above has succeeded.
                UpdateParentControl();

                // Set before DialogResult and Close (either may raise Form_Closing), so Form_Closing skips the unsaved-changes check.
                this.ForceClosing = true;
                this.DialogResult = DialogResult.OK;
                this.Close();
            }
            catch (Exception ex)
            {
                // Any exception from SaveFormData or a write is reported here, and the form stays
                // open.
                Core.Utilities.HandleException("Unable to Update Fire Assessment.", ex);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
                sqlServer.Dispose();
            }
        }

        private bool summaryExists()
        {
            // When saving, check the summary exists
            Common.SQLServer sqlServer = Core.Utilities.CreateSqlServer();
            Data_Access_Objects.FireDAO fireDAO = new Data_Access_Objects.FireDAO();
            try
            {
                // Returns true only when a summary is found for propertyCode. A null result or an
                // exception gives false.
                if (fireDAO.SelectFireSummary(propertyCode, sqlServer) != null)
                {
                    return true;
                }
            }
            catch (Exception ex)
            {
                Core.Utilities.HandleException(ex);
            }
            finally
            {
                sqlServer.Dispose();
            }

            return false;
        }

        /// <summary>
        /// Grid cell label. Header labels take the control colour at their default size, while body
        /// labels stretch to fill their cell on white. All text is left-aligned and vertically
        /// centred.
        /// </summary>
        private class CustomLabel1 : Label
        {
            public CustomLabel1(string text, bool isHeader)
            {
                if (isHeader)
                {
                    this.BackColor = SystemColors.Control;
                }
                else
                {
                    this.Anchor = ((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right;
                    this.BackColor = Color.White;
                }

                this.Text = text;
                this.TextAlign = ContentAlignment.MiddleLeft;
            }
        }

        /// <summary>
        /// Table panel used for every grid. Double buffering is switched on through SetStyle so a
        /// grid of many controls repaints without flicker, and the layout settings are shared by
        /// all four tabs.
        /// </summary>
        private class DBufferedTableLayoutPanel : TableLayoutPanel
        {
            public DBufferedTableLayoutPanel()
            {
                // 15 pixels of padding on the left, top and bottom, and none on the right.
                this.Padding = new System.Windows.Forms.Padding((15), (15), (0), (15));
                this.SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);
                this.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
                this.AutoScroll = true;
                // AutoSize lets the panel grow downward with its rows, while the Top, Left and
                // Right anchors tie its width to the tab.
                this.AutoSize = true;
                this.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single;
                this.Size = new Size(740, 40);
                // Mono widens an auto-sized panel until every percent column fits its content (3,500 pixels for
                // the nine protector columns, most of them off the tab); the cap keeps the percentages of 740.
                this.MaximumSize = new Size(740, 0);
                this.Location = new Point(5, 3);
            }
        }

        private void btnCancelFireAssesment_Click(object sender, EventArgs e)
        {
            // Cancel discards edits without the unsaved-changes prompt; closing from the title bar
            // still goes through that check.
            this.ForceClosing = true;
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        /// <summary>
        /// You can cancel the closure of the FormEditForm, however if you are using ShowDialog and the close button this event cannot cancel the DialogResult.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
		public void Form_Closing(object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
            // Skip validation when the form is force colsed
			if(this.ForceClosing == true)
			{
				return;
			}
			
            // Starts false. A parse failure below, or any item that differs from the snapshot,
            // sets it.
            bool edited = false;

			// save the form data
			try
			{
				// Writes the current controls into activeAssessment so the comparison sees what
				// the user entered. A quantity that is not a valid integer cannot be compared, so
				// it counts as an edit.
				this.SaveFormData();
			}
			catch (FormatException)
			{
				edited = true;
			}
			catch (OverflowException)
			{
				edited = true;
			}

            // Items are compared pairwise by index. Both lists were built from the same
            // source, so their counts match.

            for (int i = 0; i < activeAssessment.IgnitionSources.Count; i++)
            {
                Transfer_Objects.FireHazard ignitionSource = (Transfer_Objects.FireHazard)activeAssessment.IgnitionSources[i];
                Transfer_Objects.FireHazard initalIgnitionSource = (Transfer_Objects.FireHazard)initialAssessment.IgnitionSources[i];

                // The transfer objects' Equals decides what counts as a change. A single differing
                // item is enough to mark the form edited.
                if (!ignitionSource.Equals(initalIgnitionSource))
                {
                    edited = true;
                }
            }

            for (int i = 0; i < activeAssessment.FuelSources.Count; i++)
            {
                Transfer_Objects.FireHazard fuelSource = (Transfer_Objects.FireHazard)activeAssessment.FuelSources[i];
                Transfer_Objects.FireHazard initalFuelSource = (Transfer_Objects.FireHazard)initialAssessment.FuelSources[i];

                if (!fuelSource.Equals(initalFuelSource))
                {
                    edited = true;
                }
            }

            for (int i = 0; i < activeAssessment.OxygenSources.Count; i++)
            {
                Transfer_Objects.FireHazard oxygenSource = (Transfer_Objects.FireHazard)activeAssessment.OxygenSources[i];
                Transfer_Objects.FireHazard initalOxygenSource = (Transfer_Objects.FireHazard)initialAssessment.OxygenSources[i];

                if (!oxygenSource.Equals(initalOxygenSource))
                {
                    edited = true;
                }
            }

            for (int i = 0; i < activeAssessment.Protectors.Count; i++)
            {
                Transfer_Objects.FireProtector fireProtector = (Transfer_Objects.FireProtector)activeAssessment.Protectors[i];
                Transfer_Objects.FireProtector initalFireProtector = (Transfer_Objects.FireProtector)initialAssessment.Protectors[i];

                if (!fireProtector.Equals(initalFireProtector))
                {
                    edited = true;
                }
            }

            
			// compare the active with the initial - so no changes if not
			if (!activeAssessment.Equals(initialAssessment) || edited)
			{
				// Only a close started by the user prompts. Other reasons, such as Windows
				// shutdown or an owner form closing, go through without asking.
				if((e.CloseReason == CloseReason.UserClosing))
				{
					// The default button is No, so pressing Enter keeps the form open.
					DialogResult answer = MessageBox.Show("Closing without saving means that you will lose any changes, continue?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);
					if(answer == DialogResult.No)
					{
						// Cancelling keeps the form open with its edits. SaveFormData has already
						// written those edits into activeAssessment.
						e.Cancel = true;
					}
				}
			}
		}

        public void Form_Load(object sender, EventArgs e)
        {
            // Common
            validator.Add(FloorNumber, 100);
            // Footer and location controls are registered here; the protector controls are added
            // by loadProtectorsTablePanel. ValidateControls checks both sets together.
            validator.Add(RoomLocation, 300);

            // Footer
            validator.Add(SurveyorName, 50);
            validator.Add(ConsultantName, 100);
        }

		public void Form_Shown(object sender, EventArgs e)
		{
			// A failed LoadFormData(int), or no load at all, leaves activeAssessment null.
			// ForceClosing stops Form_Closing from reading the missing assessment.
			if (this.activeAssessment == null)
			{
				this.ForceClosing = true;
				this.Close();
				return;
			}
			// The snapshot is taken from activeAssessment as loaded, before the controls have
			// written anything into it.
			initialAssessment = (Transfer_Objects.FireAssessment)this.activeAssessment.Clone();

			// Store initial values in copy of object: use deep copy to break links to original arraylists
			initialAssessment.IgnitionSources = new ArrayList();
            initialAssessment.FuelSources = new ArrayList();
            initialAssessment.OxygenSources = new ArrayList();
            initialAssessment.Protectors = new ArrayList();

            // These clones are taken before any SaveFormData call, which writes control values
            // into these same active items. Cloning afterwards would make both sides equal and
            // hide every edit.
            foreach (Transfer_Objects.FireHazard fireHazard in activeAssessment.IgnitionSources)
            {
                initialAssessment.IgnitionSources.Add((Transfer_Objects.FireHazard)fireHazard.Clone());
            }

            foreach (Transfer_Objects.FireHazard fireHazard in activeAssessment.FuelSources)
            {
                initialAssessment.FuelSources.Add((Transfer_Objects.FireHazard)fireHazard.Clone());
            }

            foreach (Transfer_Objects.FireHazard fireHazard in activeAssessment.OxygenSources)
            {
                initialAssessment.OxygenSources.Add((Transfer_Objects.FireHazard)fireHazard.Clone());
            }

            foreach (Transfer_Objects.FireProtector fireProtector in activeAssessment.Protectors)
            {
                initialAssessment.Protectors.Add((Transfer_Objects.FireProtector)fireProtector.Clone());
            }
            
        }
		
		/// <summary>
		/// Please refer to General_Procedures/ShowHelp for information on the help system and setup.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		public void Form_HelpButtonClicked(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// The title bar help button opens the help topic keyed by the form's name.
			Core.Utilities.ShowHelp("FormFireAssessment_Modify");
		}
		
		/// <summary>
		/// F1 opens the same help topic as the title bar button.
		/// </summary>
		public void Form_HelpRequested(object sender, HelpEventArgs hlpevent)
		{
			Core.Utilities.ShowHelp("FormFireAssessment_Modify");
		}

        /// <summary>
        /// Keeps a row's PAT Tested box in step with its Present box. Ticking Present enables
        /// Tested and sets it to indeterminate; unticking unchecks and disables it. The row is
        /// found by comparing the sender with each array element by reference.
        /// </summary>
        protected void chkIgnitionPresent_CheckedChanged(Object sender, EventArgs e)
        {
            for (int i = 0; i < chkIgnitionPresentArray.Length; i++)
            {
                CheckBox chkIgnitionPresent = (CheckBox)sender;

                if (chkIgnitionPresent == chkIgnitionPresentArray[i])
                {
                    if (chkIgnitionPresentArray[i].Checked)
                    {
                        chkIgnitionTestedArray[i].CheckState = CheckState.Indeterminate;
                        chkIgnitionTestedArray[i].Enabled = true;
                    }
                    else
                    {
                        chkIgnitionTestedArray[i].CheckState = CheckState.Unchecked;
                        chkIgnitionTestedArray[i].Enabled = false;
                    }
                }

            }

        }

        /// <summary>
        /// Sets a protector row's controls from its Compliant choice. N\A clears priority, resets
        /// quantity to 0 and cost to 0.00, clears Completed and the date, and disables them all. No
        /// enables everything except the date, which waits for Completed. Yes clears and disables
        /// priority and disables cost, Completed and the date, leaving quantity and action
        /// editable.
        /// </summary>
        protected void cboProtectorCompliant_SelectedIndexChanged(Object sender, EventArgs e)
        {
            for (int i = 0; i < cboProtectionCompliantArray.Length; i++)
            {
                ComboBox cboProtectorCompliant = (ComboBox)sender;

                // The sender is matched by reference, so each event changes exactly one row.
                if (cboProtectorCompliant == cboProtectionCompliantArray[i])
                {
                    if (cboProtectionCompliantArray[i].Text == "N\\A")
                    {
                        cboProtectionPriorityArray[i].Text = "";
                        cboProtectionPriorityArray[i].Enabled = false;
                        txtProtectionQuantityArray[i].Text = "0";
                        txtProtectionQuantityArray[i].Enabled = false;
                        txtProtectionActionArray[i].Enabled = false;
                        txtProtectionCostArray[i].Text = "0.00";
                        txtProtectionCostArray[i].Enabled = false;
                        txtProtectionCompletedArray[i].Checked = false;
                        txtProtectionCompletedArray[i].Enabled = false;
                        dtpProtectionCompletedDateArray[i].NullableValue = null;
                        dtpProtectionCompletedDateArray[i].Enabled = false;
                    }
                    else if (cboProtectionCompliantArray[i].Text == "No")
                    {
                        cboProtectionPriorityArray[i].Enabled = true;
                        txtProtectionQuantityArray[i].Enabled = true;
                        txtProtectionActionArray[i].Enabled = true;
                        txtProtectionCostArray[i].Enabled = true;
                        txtProtectionCompletedArray[i].Enabled = true;
                        // Unticking a ticked Completed box raises
                        // RiskProtectorCompletedCheckBox_CheckedChanged, which also clears and
                        // disables the date.
                        txtProtectionCompletedArray[i].Checked = false;
                        dtpProtectionCompletedDateArray[i].NullableValue = null;
                        dtpProtectionCompletedDateArray[i].Enabled = false;
                    }
                    else
                    {
                        cboProtectionPriorityArray[i].Text = "";
                        cboProtectionPriorityArray[i].Enabled = false;
                        txtProtectionQuantityArray[i].Enabled = true;
                        txtProtectionActionArray[i].Enabled = true;
                        txtProtectionCostArray[i].Enabled = false;
                        txtProtectionCompletedArray[i].Enabled = false;
                        dtpProtectionCompletedDateArray[i].NullableValue = null;
                        dtpProtectionCompletedDateArray[i].Enabled = false;
                    }
                }

            }
        }

        /// <summary>
        /// Enlarges the window to 800 by 600 when the Risk Protection tab is selected. Other tabs
        /// leave the size alone, so the window stays large after switching back.
        /// </summary>
        public void tab_SelectedIndexChanged(Object sender, EventArgs e)
        {
            TabControl tab = (TabControl)sender;

            // The tab is matched by its caption text, so a caption change in the designer would
            // stop this match.
            if (tab.SelectedTab.Text == "Risk Protection")
            {
                this.Width = 800;
                this.Height = 600;
            }
        }

        /// <summary>
        /// Enables a row's completion date while Completed is ticked. Unticking clears the date to
        /// null and disables it, so SaveFormData stores null for that row.
        /// </summary>
        protected void RiskProtectorCompletedCheckBox_CheckedChanged(Object sender, EventArgs e)
        {
            CheckBox riskProtectorCompleted = (CheckBox)sender;

            for (int i = 0; i < txtProtectionCompletedArray.Length; i++)
            {
                if (riskProtectorCompleted == txtProtectionCompletedArray[i])
                {
                    if (txtProtectionCompletedArray[i].Checked)
                    {
                        dtpProtectionCompletedDateArray[i].Enabled = true;
                    }
                    else
                    {
                        dtpProtectionCompletedDateArray[i].NullableValue = null;
                        dtpProtectionCompletedDateArray[i].Enabled = false;
                    }
                }

            }
        }
            
    }
}
