/*
 * Lets the user pick a set of properties (the highlighted one, the checked ones, or all in the
 * current filter) and recalculates RdSAP 2009 energy ratings for each on a separate thread.
 * buttonOk_Click collects the property codes, opens the progress form, wires the progress and
 * completion events, then starts BatchCalculateRdSAP. For each property the worker reads the
 * survey, data and improvement rows, runs the base and improvement calculations, writes results
 * back, and saves an input-data PDF to a per-property temp folder. Failed calculations are
 * gathered in CalculationErrors. Completed, marshalled onto the UI thread, reports them or offers
 * an export, then closes both forms.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using Lifespan.Core;
using System.IO;
using System.Threading;
using System.Data.SqlClient;

using RdSAP2009;
using static RdSAP2009.SAP2009Calculations;
using static RdSAP2009.SAP2009;
using static RdSAP2009.SAP2009Outputs;

using Aspose.Cells;
using SaveFormat = Aspose.Cells.SaveFormat;

namespace Lifespan
{
	public class FormRdSAP2009Calculate : Form
	{
        #region Delegates

        public delegate void CancelledEventDelegate();
        public delegate void CompleteEventDelegate();
        /// <summary>
        /// The worker raises this once before the loop, with the number of properties as maximum
        /// and 1 as step, so each property advances the bar by one.
        /// </summary>
        public delegate void ResetProgressEventDelegate(int maximum, int step);
        /// <summary>
        /// PerformAStep is false for the opening "Calculating 0 of N" message and true for each
        /// property and for the final message.
        /// </summary>
        public delegate void UpdateProgressEventDelegate(string ProgressText, bool PerformAStep);

        /// <summary>
        /// Subscribed to Completed in buttonOk_Click and raised from the worker thread, which is
        /// why Completed re-invokes itself on the UI thread.
        /// </summary>
        public event CompleteEventDelegate OperationComplete;
        /// <summary>
        /// Raised from the worker without a null check, so it must be subscribed before the thread
        /// starts, as buttonOk_Click does.
        /// </summary>
        public event ResetProgressEventDelegate ResetProgressEvent;
        public event UpdateProgressEventDelegate UpdateProgressEvent;

        #endregion

        #region Delegate Calls
        // These are required to allow asynchronus communication when 
        // trying to update a control which may be on a remote thread
        // otherwise you may find that a GUI thread invalid is created

        /// <summary>
        /// A delegate used to provide asynchronous communication between
        /// the worker thread and the UI thread, so that the finished event
        /// can be called and it runs on the UI thread
        /// </summary>
        private delegate void CancelledEventCall();
        /// <summary>
        /// Same purpose as CancelledEventCall, for Completed.
        /// </summary>
        private delegate void CompletedEventCall();

        #endregion

        #region Delegate Calls (UI Thread)

        /// <summary>
        /// Relies on frmProgress having been created by buttonOk_Click, since it closes that form
        /// before closing this one.
        /// </summary>
        public void Cancelled()
        {
            // Are we on the UI thread?
            if (this.InvokeRequired == true)
            {
                // not on the the ui thread - create a delegate to this
                // routine, use the invoke routine to call it on the
                // UI thread
                CancelledEventCall d = new CancelledEventCall(Cancelled);
                // Invoke blocks the calling thread until the UI thread has run the call, so the
                // caller resumes only after both forms are closed.
                this.Invoke(d);
                return;
            }

            // close the UI
            frmProgress.Close();
            Close();
        }

        /// <summary>
        /// Runs on the UI thread after the batch loop ends; shows either a success box or an export
        /// prompt, then closes the progress form and this dialog.
        /// </summary>
        public void Completed()
        {
            // Are we on the UI thread?
            if (this.InvokeRequired == true)
            {
                // not on the the ui thread - create a delegate to this
                // routine, use the invoke routine to call it on the
                // UI thread
                CompletedEventCall d = new CompletedEventCall(Completed);
                // The worker stays blocked here until the message boxes are dismissed and the
                // forms closed.
                this.Invoke(d);
                return;
            }

            // The worker is blocked on Invoke at this point, so CalculationErrors cannot change
            // while it is read.
            if( CalculationErrors.Count > 0 )
            {
                if (MessageBox.Show("Some assessments did not calculate successfully, would you like to export a list of the errors to a spreadsheet?",
                   "Calculation Errors",
                    MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) == DialogResult.Yes)
                {
                    ExportErrors();
                }
            }
            else
            {
                MessageBox.Show("Calculation Completed Successfully!",
                                    "Done",
                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            }
            
            
            // The progress form stays open behind the message box and is closed only once the user
            // has answered it.
            frmProgress.Close();

            // close the form
            Close();
        }
        #endregion

        #region Globals
        // Folder Constants
        private const string strOutputDir = "RdSAP2009Outputs";

        /// <summary>
        /// Filled with the Tag of each chosen list item; the worker converts each tag with
        /// Convert.ToInt32, so tags must hold property codes.
        /// </summary>
        protected System.Collections.ArrayList aPropertyCodes = new ArrayList();
        protected PropertyAssetsProgressBar frmProgress;

        // Calculation Objects

        private SAP2009Data feNormal = new SAP2009Data();
        /// <summary>
        /// The "Normal" set holds the current-state inputs, results and calculation state; the
        /// worker replaces all three per property, so nothing carries over from the previous
        /// property.
        /// </summary>
        private RdSAP2009Data reNormal = new RdSAP2009Data();
        private RdSAP2009.SAP2009Calculations.SAP2009Calc calcNormal = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

        /// <summary>
        /// The "Improved" set is filled by RDCalculateImprovementMeasures from the Normal results.
        /// </summary>
        private SAP2009Data feImproved = new SAP2009Data();
        private RdSAP2009Data reImproved = new RdSAP2009Data();
        private RdSAP2009.SAP2009Calculations.SAP2009Calc calcImproved = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

        /// <summary>
        /// Filled from P_Improvements_RDSAP, updated by the improvement calculation, and written
        /// back with PropertyCode set.
        /// </summary>
        private SAP2009Improvements im = new SAP2009Improvements();
        private SAP2009EnergyUse EnergyUse = new SAP2009EnergyUse();

        /// <summary>
        /// Holds CalcErrors entries for properties whose survey and data rows were found but whose
        /// calculation failed; a non-empty list triggers the export prompt.
        /// </summary>
        protected ArrayList CalculationErrors = new ArrayList();

        #endregion

        #region Controls

        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.GroupBox groupBoxApplyTo;
        private System.Windows.Forms.RadioButton ApplyToHighlighted;
        private System.Windows.Forms.RadioButton ApplyToAll;
        private System.Windows.Forms.RadioButton ApplyToSelected;
        private System.Windows.Forms.Button buttonCancel;
        private System.Windows.Forms.Button buttonOk;
        /// <summary>
        /// When checked, the worker skips any property whose stored SAPvalue is non-zero.
        /// </summary>
        internal System.Windows.Forms.CheckBox SaveUncalculatedOnly;

        #endregion
      
        #region Form Enterns

        /// <summary>
        /// Used by the worker to create the output folders.
        /// </summary>
        private SAP2009General objGeneral = new SAP2009General();
        
        public FormRdSAP2009Calculate()
		{
            InitializeComponent();

        }
	
		/// <summary>
		/// Highlighted stays enabled and is checked by default from the designer; the other two
		/// options are enabled only when there is something for them to act on.
		/// </summary>
		private void FormRdSAP2005CalculateIncomplete_Load(object sender, EventArgs e)
		{
            ApplyToSelected.Enabled = Utilities.GetSelectedPropertiesCount() > 0;
            ApplyToAll.Enabled = Utilities.PropertyFilter.AddressItemArray.Length > 0;
		}


		
		private void buttonOk_Click(object sender, EventArgs e)
		{
            // Disabled so a second click cannot append the codes again and start another worker
            // thread.
            buttonOk.Enabled = false;
            // The radio buttons share one group box, so only one branch can match; e.g. with
            // Selected chosen and 3 of 10 items checked, 3 codes are added.
            foreach (ListViewItem item in Utilities.PropertyFilter.AddressItemArray)
            {
                if (ApplyToHighlighted.Checked && item.Selected == true)
                {
                    aPropertyCodes.Add(item.Tag);
                }
                else if (ApplyToSelected.Checked && item.Checked == true)
                {
                    aPropertyCodes.Add(item.Tag);
                }
                else if (ApplyToAll.Checked == true)
                {
                    aPropertyCodes.Add(item.Tag);
                }
            }

            frmProgress = new PropertyAssetsProgressBar();
            frmProgress.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);

            // cross link events
            this.ResetProgressEvent += new ResetProgressEventDelegate(frmProgress.ResetProgress);
            this.UpdateProgressEvent += new UpdateProgressEventDelegate(frmProgress.UpdateProgress);
            // Completed is the handler the worker reaches at the end of the batch through
            // OperationComplete.
            this.OperationComplete += new CompleteEventDelegate(this.Completed);

            // show the progress form
            frmProgress.Show();

            // The batch runs off the UI thread so the progress form can repaint; the thread is not
            // joined.
            Thread t = new Thread(new ThreadStart(this.BatchCalculateRdSAP));
            t.Name = "BatchCalculateRdSAP";
            t.Start();
        }

        #endregion

        #region Batch Calculation RdSAP 2009
        /// <summary>
        /// Processes every code in aPropertyCodes in order, using one shared RdSAP2009Calculations
        /// object whose static values are loaded once before the loop.
        /// </summary>
        protected virtual void BatchCalculateRdSAP()
        {
            SAP2005SqlInterface Sql = new SAP2005SqlInterface();
            RdSAP2009Calculations objRdSAP2009Calculation = new RdSAP2009Calculations();

            SqlDataReader dr = null;
            // Declared outside the try so the catch can name the property being processed when an
            // exception occurred.
            int PropertyCode = 0;
            try
            {
                SAP2005General.ShowHourglass(true);

                // Call the Reset Progress Event
                ResetProgressEvent(aPropertyCodes.Count, 1);
                // Passes false so the bar does not move before the first property.
                UpdateProgressEvent("Calculating 0 of " + aPropertyCodes.Count + "...", false);

                objRdSAP2009Calculation.LoadStaticValues();


               for (int i = 0; i < aPropertyCodes.Count; i += 1)
               {
                    // The step happens before the work, so "Calculating 1 of 5" shows while the
                    // first property is computed.
                    UpdateProgressEvent("Calculating " + (i + 1) + " of " + aPropertyCodes.Count + "...", true);

                    string strTable;
                    string strWhere;
                    string strFields;
                    object oValue = null;
                    double SAPrating;
                    bool Continue;
                    
                    // Example: a stored SAPvalue of 65.2 skips the property; 0, or no row found,
                    // means it is processed.
                    if (SaveUncalculatedOnly.Checked)
                    {
                        PropertyCode = Convert.ToInt32(aPropertyCodes[i]);
                        strTable = "P_Data_RDSAP";
                        strWhere = "PropertyCode = " + PropertyCode;
                        if (Sql.sqlFindField(strTable, "SAPvalue", ref oValue, strWhere))
                        {
                            SAPrating = Convert.ToDouble(oValue);
                        }
                        else
                        {
                            SAPrating = 0.0;
                        }

                        if (SAPrating == 0.0)
                        {
                            Continue = true;
                        }
                        else
                        {
                            Continue = false;
                        }
                    }
                    else
                    {
                        Continue = true;
                    }
                    
                    if (Continue)
                    {
                        // Fresh objects for each property, since the calculations fill them
                        // through ref parameters.
                        reNormal = new RdSAP2009Data();
                        feNormal = new SAP2009Data();
                        calcNormal = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

                        reImproved = new RdSAP2009Data();
                        feImproved = new SAP2009Data();
                        calcImproved = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

                        im = new SAP2009Improvements();
                        EnergyUse = new SAP2009EnergyUse();

                        // These flags form a chain: survey row found, data row read, improvement
                        // row already existed, calculation succeeded.
                        bool bGot;
                        bGot = false;

                        bool bData;
                        bData = false;

                        bool bImprovements;
                        bImprovements = false;

                        bool bCalculateOK;
                        bCalculateOK = false;

                        PropertyCode = Convert.ToInt32(aPropertyCodes[i]);
                        
                        strWhere = "PropertyCode = " + PropertyCode;

                        CalcErrors c;

                        string strUPRN = "";
                        strTable = "Surveys - Properties";
                        // The survey row supplies the UPRN for the error report; without it
                        // nothing is read or calculated for this property and no error is logged.
                        if (Sql.sqlOpenDR(ref dr, strTable, "", strWhere) == true)
                        {
                            bGot = true;
                            strUPRN = Convert.ToString(dr["UPRN"]);
                            Sql.sqlCloseDR(ref dr);
                        }

                        if (bGot == true)
                        {
                            strTable = "P_Data_RDSAP";
                            if (Sql.sqlOpenDR(ref dr, strTable, "", strWhere) == true)
                            {
                                bData = true;
                                objRdSAP2009Calculation.ReadReducedEnergyData(dr, ref reNormal);
                                Sql.sqlCloseDR(ref dr);
                            }
                        }

                        // bImprovements records whether a row existed, which later decides between
                        // update and insert.
                        if (bData == true)
                        {
                            strTable = "P_Improvements_RDSAP";
                            if (Sql.sqlOpenDR(ref dr, strTable, "", strWhere) == true)
                            {
                                bImprovements = true;
                                objRdSAP2009Calculation.ReadReducedEnergyImprovementMeasures(dr, ref im);
                                Sql.sqlCloseDR(ref dr);
                            }
                        }


                        if (bData == true)
                        {
                            // Initialise2 is called before every base calculation, as the
                            // calculator object is shared across properties.
                            objRdSAP2009Calculation.CalculateRDSAP2009_Initialise2();
                            bCalculateOK = objRdSAP2009Calculation.CalculateRDSAP2009(ref reNormal, ref feNormal, ref calcNormal, SAP2009Calculations.sapCalculationType.Improved, false);
                        }
                        
                        if (bCalculateOK == true)
                        {
                            // Takes the base results and fills the Improved set, im and EnergyUse;
                            // its result replaces bCalculateOK, so a failure in either stage
                            // becomes one error with the calculator's ErrorMessage.
                            bCalculateOK = objRdSAP2009Calculation.RDCalculateImprovementMeasures(reNormal,
                                                                              calcNormal,
                                                                              ref reImproved,
                                                                              ref feImproved,
                                                                              ref calcImproved,
                                                                              ref im,
                                                                              ref EnergyUse,
                                                                              SAP2009Calculations.sapCalculationType.Improved,
                                                                              false
                                                                              );

                        }
                        

                        // Only properties with both a survey and a data row are logged; a missing
                        // row is skipped without an error entry.
                        if( (bGot) && (bData) && (!bCalculateOK) )
                        {
                            c = new CalcErrors();
                            c.UPRN = strUPRN;
                            c.Error = objRdSAP2009Calculation.ErrorMessage;
                            CalculationErrors.Add(c); 
                        }
                        
                        if (bCalculateOK == true)
                        {
                            strTable = "P_Data_RDSAP";
                            strFields = objRdSAP2009Calculation.FormatReducedEnergyFields(reNormal);
                            // bData now holds the update result; if the update fails, the
                            // improvement rows go to the delete branch below.
                            bData = Sql.sqlUpdate(strTable, strFields, strWhere);
                        }

                        if (bData == true &&  bCalculateOK != false )
                        {
                            im.PropertyCode = PropertyCode;
                            strTable = "P_Improvements_RDSAP";
                            // No improvement row existed before, so one is inserted from field
                            // names and values; otherwise the existing row is updated.
                            if (!bImprovements)
                            {
                                strFields = objRdSAP2009Calculation.FormatReducedImprovementFieldNames();
                                string strValues = objRdSAP2009Calculation.FormatReducedImprovementFieldValues(im);
                                bData = Sql.sqlAppend(strTable, strFields, strValues);
                            }
                            else
                            {
                                strFields = objRdSAP2009Calculation.FormatReducedImprovementFields(im);
                                bData = Sql.sqlUpdate(strTable, strFields, strWhere);
                            }
                        }
                        else
                        {
                            // Any property that does not reach a successful calculation and data
                            // update, including one with no survey row, has its improvement rows
                            // deleted.
                            strTable = "P_Improvements_RDSAP";
                            Sql.sqlDelete(strTable, strWhere);
                        }

                        // bData here is the improvements write result after a successful
                        // calculation; after a failed one it is still the data-read result, as the
                        // delete leaves it unchanged.
                        if (bData == true)
                        {
                            // CREATE OUTPUT FILES HERE
                            RdSAP2009.SAP2009Calculations.SAP2009Project Project = new RdSAP2009.SAP2009Calculations.SAP2009Project();

                            strTable = "Surveys - Properties";
                            // If this read fails, Project keeps its default values and the PDF is
                            // still saved.
                            if (Sql.sqlOpenDR(ref dr, strTable, "", strWhere) == true)
                            {
                                Project.UserID                = 0;
                                Project.PropertyCode = PropertyCode;
                                Project.UPRN = Convert.ToString(dr["UPRN"]);
                                Project.Address1 = Convert.ToString(dr["Address1"]);
                                Project.Address2 = Convert.ToString(dr["Address2"]);
                                Project.Address3 = "";
                                Project.Town = Convert.ToString(dr["Town"]);
                                Project.County = Convert.ToString(dr["County"]);
                                Project.PostCode = Convert.ToString(dr["Postcode"]);
                                Project.SurveyDate = DateTime.Now.ToString();
                                Project.CertificateDate = DateTime.Today;
                                Project.ReplaceReport = false;
                                Project.ReportSent = false;
                                Project.SaveAsUPRN = "";
                                Project.Comments = "";
                                Sql.sqlCloseDR(ref dr);
                            }

                            string strQueryPath;
                            // Example: PropertyCode 1234 gives
                            // TempPath\RdSAP2009Outputs\pID_1234\RdInputData.pdf; the parent
                            // folder is created first, then the property folder.
                            strQueryPath = Path.Combine(SystemSettings.TempPath, strOutputDir);
                            objGeneral.CreateFolder(strQueryPath);

                            string strFolder;
                            strFolder = "pID_" + PropertyCode;
                            strQueryPath = Path.Combine(strQueryPath, strFolder);

                            objGeneral.CreateFolder(strQueryPath);

                            string strOutputFile = strQueryPath + "\\RdInputData.pdf";

                            SAP2009Outputs objSAPOutputs = new SAP2009Outputs();
                            objSAPOutputs.Save(strOutputFile,
                                            SAP2009Outputs.sapOutputType.sapOutputType_InputDataRDSAP,
                                            Project,
                                            feNormal,
                                            ref calcNormal,
                                            reNormal);

                        }
                    }
                }

              
               // The final step and message; OperationComplete then blocks this thread until
               // Completed finishes on the UI thread.
               UpdateProgressEvent("Completed with " + CalculationErrors.Count + " error(s)...", true);
               OperationComplete();
            }
            catch (Exception Ex)
            {
                // An exception ends the whole batch at this property; OperationComplete is not
                // raised, so Completed does not run and the forms stay open.
                Utilities.HandleException("Unable to recalculate RdSAPsurvey for PropertyCode " +
                                           PropertyCode.ToString(), Ex);
            }
            finally
            {
                // Restores the cursor whether the batch finished or threw.
                SAP2005General.ShowHourglass(false);
            }


        }
        #endregion

        #region CancelOk_Enterns

        private void buttonCancel_Click(object sender, System.EventArgs e)
		{
			Close();
        }

        private void FormRdSAP2005CalculateIncomplete_HelpButtonClicked(object sender, System.ComponentModel.CancelEventArgs e)
        {
            Utilities.ShowHelp("FormRdSAP2005CalculateIncomplete");
        }

        private void FormRdSAP2005CalculateIncomplete_HelpRequested(object sender, System.Windows.Forms.HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("FormRdSAP2005CalculateIncomplete");
        }
		#endregion

        #region ExportErrors

        /// <summary>
        /// Writes a header at row index 2 and one row per error below it; e.g. two errors land at
        /// rows 3 and 4. The file is saved as Excel 97-2003 and opened.
        /// </summary>
        private void ExportErrors()
        {
            try
            {
                this.Cursor = Cursors.WaitCursor;

                AsposeCellsWrapper asWrapper = new AsposeCellsWrapper();
                Workbook objWorkbook = new Workbook();
                Worksheet objWorksheet = objWorkbook.Worksheets[0];
                objWorksheet.Name = "Calculcation Errors";

                int iRow = 2;

                objWorksheet.Cells[iRow, 0].PutValue("UPRN");
                objWorksheet.Cells[iRow, 1].PutValue("Error Message");
                iRow++;

                foreach( CalcErrors c in CalculationErrors )
                {
                    objWorksheet.Cells[iRow, 0].PutValue(c.UPRN);
                    objWorksheet.Cells[iRow, 1].PutValue(c.Error);
                    iRow++;
                }

                // The local named Path hides System.IO.Path within this method.
                string Path = asWrapper.SaveDocument(objWorkbook, SaveFormat.Excel97To2003, string.Empty);

                Utilities.OpenInProgram(Path);
            }
            catch (Exception Ex)
            {
                Utilities.HandleException("Unable to generate spreadsheet of RdSAP 982 surveys which could not be calculated.", Ex);
            }
            finally
            {
                // Restored even if building, saving or opening the workbook throws.
                this.Cursor = Cursors.Default;
            }


        }

        /// <summary>
        /// One entry per failed property: its UPRN from the survey row and the calculator's error
        /// message.
        /// </summary>
        public struct CalcErrors
        {
           public string UPRN;
           public string Error;
        }
        #endregion

        #region Designer

        protected override void Dispose(bool disposing)
        {
            // InitializeComponent never assigns components, so this branch is skipped and only the
            // base disposal runs.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Highlighted is checked by default; the Load handler then enables the other options. Both
        /// help events open the same topic.
        /// </summary>
        private void InitializeComponent()
        {
            this.groupBoxApplyTo = new System.Windows.Forms.GroupBox();
            this.ApplyToHighlighted = new System.Windows.Forms.RadioButton();
            this.ApplyToAll = new System.Windows.Forms.RadioButton();
            this.ApplyToSelected = new System.Windows.Forms.RadioButton();
            this.buttonCancel = new System.Windows.Forms.Button();
            this.buttonOk = new System.Windows.Forms.Button();
            this.SaveUncalculatedOnly = new System.Windows.Forms.CheckBox();
            this.groupBoxApplyTo.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBoxApplyTo
            // 
            this.groupBoxApplyTo.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.groupBoxApplyTo.Controls.Add(this.ApplyToHighlighted);
            this.groupBoxApplyTo.Controls.Add(this.ApplyToAll);
            this.groupBoxApplyTo.Controls.Add(this.ApplyToSelected);
            this.groupBoxApplyTo.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.groupBoxApplyTo.Location = new System.Drawing.Point(12, 12);
            this.groupBoxApplyTo.Name = "groupBoxApplyTo";
            this.groupBoxApplyTo.Size = new System.Drawing.Size(353, 91);
            this.groupBoxApplyTo.TabIndex = 2;
            this.groupBoxApplyTo.TabStop = false;
            this.groupBoxApplyTo.Text = "Apply To";
            // 
            // ApplyToHighlighted
            // 
            this.ApplyToHighlighted.AutoSize = true;
            this.ApplyToHighlighted.Checked = true;
            this.ApplyToHighlighted.Location = new System.Drawing.Point(6, 19);
            this.ApplyToHighlighted.Name = "ApplyToHighlighted";
            this.ApplyToHighlighted.Size = new System.Drawing.Size(142, 17);
            this.ApplyToHighlighted.TabIndex = 0;
            this.ApplyToHighlighted.TabStop = true;
            this.ApplyToHighlighted.Text = "Highlighted Property only";
            this.ApplyToHighlighted.UseVisualStyleBackColor = true;
            // 
            // ApplyToAll
            // 
            this.ApplyToAll.AutoSize = true;
            this.ApplyToAll.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.ApplyToAll.Location = new System.Drawing.Point(6, 65);
            this.ApplyToAll.Name = "ApplyToAll";
            this.ApplyToAll.Size = new System.Drawing.Size(210, 18);
            this.ApplyToAll.TabIndex = 2;
            this.ApplyToAll.Text = "ALL Properties within the Current Filter";
            this.ApplyToAll.UseVisualStyleBackColor = true;
            // 
            // ApplyToSelected
            // 
            this.ApplyToSelected.AutoSize = true;
            this.ApplyToSelected.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.ApplyToSelected.Location = new System.Drawing.Point(6, 42);
            this.ApplyToSelected.Name = "ApplyToSelected";
            this.ApplyToSelected.Size = new System.Drawing.Size(233, 18);
            this.ApplyToSelected.TabIndex = 1;
            this.ApplyToSelected.Text = "Selected Properties within the Current Filter";
            this.ApplyToSelected.UseVisualStyleBackColor = true;
            // 
            // buttonCancel
            // 
            this.buttonCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.buttonCancel.Location = new System.Drawing.Point(287, 130);
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.Size = new System.Drawing.Size(78, 27);
            this.buttonCancel.TabIndex = 27;
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.UseVisualStyleBackColor = true;
            this.buttonCancel.Click += new System.EventHandler(this.buttonCancel_Click);
            // 
            // buttonOk
            // 
            this.buttonOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.buttonOk.Location = new System.Drawing.Point(208, 130);
            this.buttonOk.Name = "buttonOk";
            this.buttonOk.Size = new System.Drawing.Size(73, 27);
            this.buttonOk.TabIndex = 28;
            this.buttonOk.Text = "Ok";
            this.buttonOk.UseVisualStyleBackColor = true;
            this.buttonOk.Click += new System.EventHandler(this.buttonOk_Click);
            // 
            // SaveUncalculatedOnly
            // 
            this.SaveUncalculatedOnly.AutoSize = true;
            this.SaveUncalculatedOnly.Font = new System.Drawing.Font("Tahoma", 8.25F);
            this.SaveUncalculatedOnly.ForeColor = System.Drawing.Color.Blue;
            this.SaveUncalculatedOnly.Location = new System.Drawing.Point(18, 134);
            this.SaveUncalculatedOnly.Name = "SaveUncalculatedOnly";
            this.SaveUncalculatedOnly.Size = new System.Drawing.Size(170, 17);
            this.SaveUncalculatedOnly.TabIndex = 188;
            this.SaveUncalculatedOnly.Text = "Recalculate Uncalculated Only";
            // 
            // FormRdSAP2009Calculate
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(377, 163);
            this.Controls.Add(this.SaveUncalculatedOnly);
            this.Controls.Add(this.buttonOk);
            this.Controls.Add(this.buttonCancel);
            this.Controls.Add(this.groupBoxApplyTo);
            this.HelpButton = true;
            this.Icon = Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(393, 199);
            this.Name = "FormRdSAP2009Calculate";
            this.Text = "Recalculate Energy Efficiency Ratings";
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.FormRdSAP2005CalculateIncomplete_HelpButtonClicked);
            this.Load += new System.EventHandler(this.FormRdSAP2005CalculateIncomplete_Load);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.FormRdSAP2005CalculateIncomplete_HelpRequested);
            this.groupBoxApplyTo.ResumeLayout(false);
            this.groupBoxApplyTo.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
