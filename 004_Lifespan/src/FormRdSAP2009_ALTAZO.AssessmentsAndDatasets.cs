/*
 * Creates, saves and deletes Carbon In Homes assessments and their datasets. An assessment's
 * definition (header fields plus one selected flag per improvement) is stored in
 * P_CarbonInHomes_Def, and its calculated results go to P_CarbonInHomes_Results. SaveAssessment
 * first appends or updates the definition row. Only when results have been calculated does it read
 * ProjectCode back by name and then append or update the results row that matches the assessment
 * type and dataset type. intProjectCode, fCalculated and the altazo results object are shared
 * across these methods. The dataset handlers show or hide the dataset controls and then either
 * load the assessment or clear the improvement values, depending on the selection.
 */
using System;
using System.Windows.Forms;
using RdSAP2009;
using Lifespan.Custom_Controls;


namespace Lifespan
{
    public partial class FormRdSAP2009_ALTAZO : System.Windows.Forms.Form
	{
        /// <summary>
        /// These four strings are compared with the Text of AssessmentType and DatasetType using
        /// ordinal, case-sensitive equality, so they must match the combo items exactly.
        /// </summary>
        private const string strAssessmentType_Notional = "Potential Assessment";
        private const string strAssessmentType_Actual = "Actual Assessment";
        /// <summary>
        /// The two dataset strings are also used in WHERE clauses on the DatasetType column of
        /// P_CarbonInHomes_Results, so they must also match the values stored there.
        /// </summary>
        private const string strDatasetType_Reference = "Reference Data";
        private const string strDatasetType_Actual = "Actual Data";

		#region Fields

		/// <summary>
		/// Holds one EnhancedCheckBox per improvement, named aPrefix[i] + "_Selected".
		/// SaveAssessment looks each one up by that name and reads Checked, so every prefix needs
		/// its checkbox in this panel.
		/// </summary>
		private System.Windows.Forms.TableLayoutPanel tlpImprovements;
		internal System.Windows.Forms.ComboBox AssessmentName;
		internal System.Windows.Forms.ComboBox AssessmentType;
		internal System.Windows.Forms.ComboBox SubsetType;
		internal System.Windows.Forms.ComboBox SubsetName;
		internal System.Windows.Forms.Button btnViewXL;
		/// <summary>
		/// NewAssessment suspends this panel's layout while it resets many header controls, so it
		/// lays out once at the end.
		/// </summary>
		private System.Windows.Forms.TableLayoutPanel tlpHeader;
		/// <summary>
		/// The Current_, Potential_ and Enhanced_ label names use the same prefixes as the result
		/// columns of the matching groups in P_CarbonInHomes_Results.
		/// </summary>
		internal System.Windows.Forms.Label Current_EnergyCost;
		internal System.Windows.Forms.Label Current_CO2emissions;
        internal System.Windows.Forms.Label Potential_EnergyCost;
        internal System.Windows.Forms.Label Potential_CO2emissions;
        internal System.Windows.Forms.Label Enhanced_EnergyCost;
        internal System.Windows.Forms.Label Enhanced_CO2emissions;
		internal System.Windows.Forms.Label TotalCount;
        internal System.Windows.Forms.Label Enhanced_CO2reduction;
        internal System.Windows.Forms.Label Potential_CO2reduction;
        internal System.Windows.Forms.Label Enhanced_CostSaving;
        internal System.Windows.Forms.Label Potential_CostSaving;
        internal System.Windows.Forms.Label Enhanced_EIchange;
        internal System.Windows.Forms.Label Enhanced_SAPchange;
        internal System.Windows.Forms.Label Potential_EIchange;
        internal System.Windows.Forms.Label Potential_SAPchange;
        internal System.Windows.Forms.Label Current_EIvalue;
        internal System.Windows.Forms.Label Current_SAPvalue;
		internal System.Windows.Forms.Label Potential_EIvalue;
		internal System.Windows.Forms.Label Potential_SAPvalue;
        internal System.Windows.Forms.Label Enhanced_EIvalue;
        internal System.Windows.Forms.Label Enhanced_SAPvalue;
		/// <summary>
		/// Saved through sqlTime into the AssessmentDate column. NewAssessment resets it to today.
		/// </summary>
		internal System.Windows.Forms.DateTimePicker AssessmentDate;
		internal System.Windows.Forms.Label ErrorCount;
		internal System.Windows.Forms.Button btnViewPDF;
		internal System.Windows.Forms.Button btnDelete;
		/// <summary>
		/// NewAssessment clears this box. SaveAssessment does not write its state to either table.
		/// </summary>
		private Lifespan.Custom_Controls.EnhancedCheckBox UseTotalDwellingsSelected;
        internal System.Windows.Forms.Label Enhanced_PrimaryEnergy;
        internal System.Windows.Forms.Label Potential_PrimaryEnergy;
        internal System.Windows.Forms.Label Current_PrimaryEnergy;
        /// <summary>
        /// Holds a saved dataset name, an empty string, or the placeholder "Not Applicable", which
        /// is set whenever the dataset controls are hidden.
        /// </summary>
        internal System.Windows.Forms.ComboBox DatasetName;
        internal System.Windows.Forms.Label lblDatasetName;
        internal System.Windows.Forms.Button btnDatasetName;
        internal System.Windows.Forms.Button btnNewDataset;
        internal System.Windows.Forms.Button btnDeleteDataset;
        /// <summary>
        /// Reset to today whenever the dataset controls are hidden. btnDatasetName_Click builds a
        /// default dataset name from its value.
        /// </summary>
        internal System.Windows.Forms.DateTimePicker DatasetDate;
        internal System.Windows.Forms.Label lblDatasetDate;
        internal System.Windows.Forms.ComboBox DatasetType;
        internal System.Windows.Forms.Button btnReports;
        internal System.Windows.Forms.Button btnViewChart;

        /// <summary>
        /// Database key of the current assessment. A value of 0 means no key is known yet, and
        /// SaveAssessment then finds the definition row by AssessmentName. After a calculated save
        /// it holds the code read back from the stored row.
        /// </summary>
        private int intProjectCode;
        /// <summary>
        /// The results row is written only while this is true. NewAssessment sets it to false.
        /// </summary>
        private bool fCalculated;
        /// <summary>
        /// Raised by the Cancel button.
        /// </summary>
        private bool fCancel;
        /// <summary>
        /// Holds the calculated totals and per-improvement results that FormatALTAZOFieldValues writes
        /// out.
        /// </summary>
        /// <summary>
        /// Column and control prefix for each of the 22 improvements, indexed 0 to 21. The same
        /// index is used for control names, column names and altazo.SelectedIndex.
        /// </summary>

        #endregion Fields
        #region Form events

        private void btnClose_Click(System.Object sender, System.EventArgs e)
        {
            this.Close();
        }

        private void btnCancel_Click(System.Object sender, System.EventArgs e)
        {
            // The click only raises the flag. Nothing is stopped here, so any interruption depends
            // on code that checks fCancel.
            this.fCancel = true;
        }

        #endregion Form events
        #region New / Delete / Save Assessment

        /// <summary>
        /// Returns the form to a blank assessment. It clears the key and the calculated flag,
        /// resets altazo, reloads the assessment list and empties the header, dataset and
        /// improvement displays. Buttons that need a stored name or calculated results are disabled
        /// until an assessment is loaded again.
        /// </summary>
        private void NewAssessment()
        {
            SAP2005SqlInterface sqlObj = new SAP2005SqlInterface();

            // The hourglass covers the whole reset, including the database reload of the
            // assessment list, and is turned off as the last step.
            SAP2005General.ShowHourglass(true);

            // Suspending layout lets the many header changes below cause a single layout pass when
            // ResumeLayout(true) runs.
            this.tlpHeader.SuspendLayout();

            this.fCalculated = false;

            // Zeroing the key makes the next save match the definition row by the typed name
            // instead of by a previous ProjectCode.
            this.intProjectCode = 0;

            this.UseTotalDwellingsSelected.Checked = false;

            // The results object is reset in the same step as fCalculated, so the form and altazo
            // start from the same empty state.
            altazo.Init(false);

            string strTextSQL = "SELECT AssessmentName FROM P_CarbonInHomes_Def ORDER BY ProjectCode";

            // The list is refilled in ProjectCode order. The text is then emptied so that no
            // existing assessment appears chosen.
            sqlObj.FillListDB(ref this.AssessmentName, strTextSQL);
            this.AssessmentName.Text = "";

            this.AssessmentDate.Value = DateTime.Today;
            // An index of -1 leaves the combo with no item chosen.
            this.AssessmentType.SelectedIndex = -1;
            this.SubsetType.SelectedIndex = -1;
            this.SubsetName.Text = "";

            // The dataset fields are reset as well, because they belong to whichever assessment is
            // loaded.
            this.DatasetType.SelectedIndex = -1;
            this.DatasetName.Text = "";
            this.DatasetDate.Value = DateTime.Today;

            // Counts are shown as 0 rather than left blank.
            this.TotalCount.Text = "0";
            this.ErrorCount.Text = "0";

            this.tlpHeader.ResumeLayout(true);

            // The improvement values are cleared after the header layout has resumed.
            this.ClearImprovementValues();

            // Delete needs a stored assessment, and the view, chart and report buttons need
            // calculated results, so all of them start disabled.
            this.btnDelete.Enabled = false;

            this.btnViewXL.Enabled = false;
            this.btnViewPDF.Enabled = false;

            this.btnViewChart.Enabled = false;
            this.btnReports.Enabled = false;

            SAP2005General.ShowHourglass(false);
        }

        private void btnNew_Click(System.Object sender, System.EventArgs e)
        {
            this.NewAssessment();
        }

        /// <summary>
        /// Deletes the definition row whose AssessmentName equals the typed name, after a Yes
        /// answer, then resets the form. Nothing happens if the name is empty or the answer is No,
        /// because the name is checked before the question is asked.
        /// </summary>
        private void btnDelete_Click(System.Object sender, System.EventArgs e)
        {
            SAP2005SqlInterface sqlObj = new SAP2005SqlInterface();

            if (this.AssessmentName.Text != "" && objGeneral.YesNo("You have chosen to Delete a Carbon In Homes Assessment.\n\nDo you wish to Continue?"))
            {
                string strTableName = "P_CarbonInHomes_Def";
                // Matches by name rather than by ProjectCode, so the delete works even when
                // intProjectCode is 0.
                string strWhere = "AssessmentName = " + sqlObj.sqlText(AssessmentName.Text);

                sqlObj.sqlDelete(strTableName, strWhere);

                // Resetting afterwards drops intProjectCode and the displayed values, which
                // belonged to the removed row.
                this.NewAssessment();
            }
        }

        /// <summary>
        /// Saves the definition row and then, only if fCalculated is true, the results row.
        /// Afterwards it refreshes the assessment list, and for actual data the dataset list, while
        /// keeping the names the user has typed. The results step depends on the definition step,
        /// because it finds ProjectCode by the name that was just saved.
        /// </summary>
        private void SaveAssessment(bool fReferenceAssessment)
        {
            SAP2005SqlInterface sqlObj = new SAP2005SqlInterface();

            // Receives the ProjectCode value found by sqlFindField in the results step.
            object objValue = null;

            string strTableName;
            string strFieldName;

            string strFieldNames = "";
            string strFieldValues = "";
            string strWhere;

            string strAssessmentName, strTextSQL;

            EnhancedCheckBox chkSelected;

            int intLoop;

            bool fContinue = true;

            if (fContinue)
            {
                SAP2005General.ShowHourglass(true);

                //---------------------------------------
                //--SAP 2009   P_CarbonInHomes_Def     --
                //---------------------------------------

                strAssessmentName = this.AssessmentName.Text;

                strTableName = "P_CarbonInHomes_Def";

                // Example: an assessment loaded with intProjectCode 7 is matched as ProjectCode =
                // 7, so a changed name updates that same row. With 0, the row is matched by the
                // typed name, and a name not yet stored leads to an append.
                if (this.intProjectCode > 0)
                {
                    strWhere = "ProjectCode = " + this.intProjectCode;
                }
                else
                {
                    strWhere = "AssessmentName = " + sqlObj.sqlText(strAssessmentName);
                }

                // If no row matches, a new assessment is appended. Otherwise the matched row is
                // overwritten with the current header values and checkbox states.
                if (!sqlObj.sqlHasRecords(strTableName, strWhere))
                {
                    //--------------------
                    //--APPEND Assessment
                    //--------------------

                    strFieldNames = "AssessmentName, AssessmentDate, AssessmentType, SubsetType, SubsetName";

                    // The five header values are listed in the same order as the five names above.
                    // Each improvement then adds one name and one value in step.
                    strFieldValues = sqlObj.sqlText(this.AssessmentName.Text) + ", "
                                   + sqlObj.sqlTime(this.AssessmentDate.Value) + ", "
                                   + sqlObj.sqlText(this.AssessmentType.Text) + ", "
                                   + sqlObj.sqlText(this.SubsetType.Text) + ", "
                                   + sqlObj.sqlText(this.SubsetName.Text);

                    // The bound is inclusive, so indexes 0 through NoOfImprovements are visited,
                    // which makes NoOfImprovements + 1 checkboxes.
                    for (intLoop = 0; intLoop <= SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; intLoop++)
                    {
                        // If no control has this name, reading Checked throws. A control of
                        // another type fails the cast.
                        chkSelected = (EnhancedCheckBox)(tlpImprovements.Controls[aPrefix[intLoop] + "_Selected"]);

                        strFieldNames = strFieldNames + ", " + aPrefix[intLoop] + "_Selected";
                        // The checkbox state is stored as an integer through BooleanToInt, in the
                        // column named prefix + "_Selected".
                        strFieldValues = strFieldValues + ", " + this.objGeneral.BooleanToInt(chkSelected.Checked);
                    }

                    // ProjectCode is not in the field list, so a new row's code is known only
                    // after it is read back in the results step.
                    sqlObj.sqlAppend(strTableName, strFieldNames, strFieldValues);
                }
                else
                {
                    //--------------------
                    //--UPDATE Assessment
                    //--------------------

                    strFieldNames = "AssessmentName = " + sqlObj.sqlText(this.AssessmentName.Text) + ", AssessmentDate = " + sqlObj.sqlTime(this.AssessmentDate.Value) + ", AssessmentType = " + sqlObj.sqlText(this.AssessmentType.Text) + ", SubsetType = " + sqlObj.sqlText(this.SubsetType.Text) + ", SubsetName = " + sqlObj.sqlText(this.SubsetName.Text);

                    // The update builds name = value pairs: the five header columns, then one
                    // _Selected pair per improvement. They are applied to the row chosen by
                    // strWhere above.
                    for (intLoop = 0; intLoop <= SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; intLoop++)
                    {
                        chkSelected = (EnhancedCheckBox)tlpImprovements.Controls[aPrefix[intLoop] + "_Selected"];

                        strFieldNames += ", " + aPrefix[intLoop] + "_Selected = " + this.objGeneral.BooleanToInt(chkSelected.Checked);
                    }

                    sqlObj.sqlUpdate(strTableName, strFieldNames, strWhere);
                }


                //---------------------------------------
                //--SAP 2009   P_CarbonInHomes_Results --
                //---------------------------------------

                if (fCalculated)
                {
                    //--------------------
                    //--APPEND Assessment
                    //--------------------

                    strTableName = "P_CarbonInHomes_Def";
                    // ProjectCode is looked up by the name just saved. This finds a row that was
                    // just appended, and also one whose name was changed under a known
                    // ProjectCode.
                    strFieldName = "ProjectCode";

                    strWhere = "AssessmentName = " + sqlObj.sqlText(strAssessmentName);

                    // If no definition row is found by that name, the results step is skipped and
                    // no results row is written.
                    if (sqlObj.sqlFindField(strTableName, strFieldName, ref objValue, strWhere))
                    {
                        // Convert.ToInt16 needs the stored code to lie between -32768 and 32767. A
                        // larger value throws OverflowException before anything is written to the
                        // results table.
                        this.intProjectCode = Convert.ToInt16(objValue);

                        // The results row is keyed on ProjectCode. altazo must carry the code just
                        // found before FormatALTAZOFieldValues writes it as the first value.
                        altazo.ProjectCode = this.intProjectCode;

                        strTableName = "P_CarbonInHomes_Results";

                        // A Potential Assessment keeps one results row per ProjectCode. Any other
                        // assessment type text, including an empty one, takes the dataset branch.
                        // Example: ProjectCode 7 with Actual Data named "Survey A" matches only
                        // the row for that dataset, while Reference Data matches the project's
                        // single reference row.
                        if (this.AssessmentType.Text == strAssessmentType_Notional)
                        {
                            strWhere = "ProjectCode = " + this.intProjectCode;
                        }
                        else
                        {
                            if (this.DatasetType.Text == strDatasetType_Reference)
                            {
                                strWhere = "ProjectCode = " + this.intProjectCode + " AND DatasetType = " + sqlObj.sqlText(strDatasetType_Reference);
                            }
                            else
                            {
                                strWhere = "ProjectCode = " + this.intProjectCode + " AND DatasetType = " + sqlObj.sqlText(strDatasetType_Actual) + " AND DatasetName = " + sqlObj.sqlText(this.DatasetName.Text);

                            }
                        }

                        // An append needs the full column list and a value list in the same order.
                        // An existing row is instead updated with name = value pairs from
                        // FormatALTAZOFields, using the same WHERE clause.
                        if (!sqlObj.sqlHasRecords(strTableName, strWhere))
                        {
                            // Names and values are joined purely by position. FormatALTAZOFieldNames
                            // and FormatALTAZOFieldValues must list the same columns in the same
                            // order and number: 111 fixed columns plus 22 improvements times 32
                            // columns, which is 815 in all. Adding a column to one method but not
                            // the other shifts every later value into the wrong column.
                            strFieldNames = FormatALTAZOFieldNames();
                            strFieldValues = FormatALTAZOFieldValues();

                            sqlObj.sqlAppend(strTableName, strFieldNames, strFieldValues);
                        }
                        else
                        {
                            strFieldNames = FormatALTAZOFields();

                            sqlObj.sqlUpdate(strTableName, strFieldNames, strWhere);
                        }
                    }
                }

                //------------------------
                //--REFRESH Combo Boxes
                //------------------------

                strAssessmentName = this.AssessmentName.Text;

                // The name is read again and restored after the refill. The list then includes an
                // assessment that was just added, and the combo still shows the one that was
                // saved.
                strTextSQL = "SELECT AssessmentName FROM P_CarbonInHomes_Def ORDER BY ProjectCode";

                sqlObj.FillListDB(ref this.AssessmentName, strTextSQL);

                this.AssessmentName.Text = strAssessmentName;

                //--------------------------

                if (this.AssessmentType.Text == strAssessmentType_Actual && this.DatasetType.Text == strDatasetType_Actual)
                {
                    string strName = this.DatasetName.Text;

                    strTextSQL = "";
                    strTextSQL += "SELECT DatasetName FROM P_CarbonInHomes_Results ";
                    // intProjectCode here is the value read back in the results step. If results
                    // were not calculated, it is the value the form already held.
                    strTextSQL += "WHERE (ProjectCode = " + this.intProjectCode + " AND DatasetType = " + sqlObj.sqlText(strDatasetType_Actual) + ") ";
                    strTextSQL += "ORDER BY ProjectCode";

                    sqlObj.FillListDB(ref this.DatasetName, strTextSQL);

                    this.DatasetName.Text = strName;
                }

                SAP2005General.ShowHourglass(false);
            }
        }

        /// <summary>
        /// Column list for a results append. Its order is the contract with FormatALTAZOFieldValues. D
        /// and M2 suffixed columns follow each base group in the same heating, water, cooling,
        /// lighting order.
        /// </summary>
        private string FormatALTAZOFieldNames()
        {
            // The first eight columns identify the dataset and hold the counts and property-code
            // lists. DatasetType, DatasetName, DatasetDate and the two code lists are the ones the
            // values method formats through sqlText or sqlTime.
            string strFieldNames = "";

            strFieldNames += "ProjectCode";
            strFieldNames += ", DatasetType";
            strFieldNames += ", DatasetName";
            strFieldNames += ", DatasetDate";
            strFieldNames += ", TotalCount";
            strFieldNames += ", TotalPropertyCodes";
            strFieldNames += ", ErrorCount";
            strFieldNames += ", ErrorPropertyCodes";

            // Twelve base totals come next: CO2 emissions, energy cost and primary energy, each
            // split into heating, water, cooling and lighting, in that order.
            strFieldNames += ", CO2emissionsHeating";
            strFieldNames += ", CO2emissionsWater";
            strFieldNames += ", CO2emissionsCooling";
            strFieldNames += ", CO2emissionsLighting";
            strFieldNames += ", EnergyCostHeating";
            strFieldNames += ", EnergyCostWater";
            strFieldNames += ", EnergyCostCooling";
            strFieldNames += ", EnergyCostLighting";
            strFieldNames += ", PrimaryEnergyHeating";
            strFieldNames += ", PrimaryEnergyWater";
            strFieldNames += ", PrimaryEnergyCooling";
            strFieldNames += ", PrimaryEnergyLighting";

            // The D group repeats the same twelve totals with a D suffix, in the same measure and
            // end-use order.
            strFieldNames += ", CO2emissionsHeatingD";
            strFieldNames += ", CO2emissionsWaterD";
            strFieldNames += ", CO2emissionsCoolingD";
            strFieldNames += ", CO2emissionsLightingD";
            strFieldNames += ", EnergyCostHeatingD";
            strFieldNames += ", EnergyCostWaterD";
            strFieldNames += ", EnergyCostCoolingD";
            strFieldNames += ", EnergyCostLightingD";
            strFieldNames += ", PrimaryEnergyHeatingD";
            strFieldNames += ", PrimaryEnergyWaterD";
            strFieldNames += ", PrimaryEnergyCoolingD";
            strFieldNames += ", PrimaryEnergyLightingD";

            // The M2 group repeats them once more, giving 36 end-use columns across the three
            // groups.
            strFieldNames += ", CO2emissionsHeatingM2";
            strFieldNames += ", CO2emissionsWaterM2";
            strFieldNames += ", CO2emissionsCoolingM2";
            strFieldNames += ", CO2emissionsLightingM2";
            strFieldNames += ", EnergyCostHeatingM2";
            strFieldNames += ", EnergyCostWaterM2";
            strFieldNames += ", EnergyCostCoolingM2";
            strFieldNames += ", EnergyCostLightingM2";
            strFieldNames += ", PrimaryEnergyHeatingM2";
            strFieldNames += ", PrimaryEnergyWaterM2";
            strFieldNames += ", PrimaryEnergyCoolingM2";
            strFieldNames += ", PrimaryEnergyLightingM2";

            // The Current group has 15 columns: nine headline values from CO2 emissions to primary
            // energy, then three M2 and three D figures. Unlike Potential and Enhanced, it has no
            // reduction, saving or change columns.
            strFieldNames += ", Current_CO2emissions";
            strFieldNames += ", Current_EnergyCost";
            strFieldNames += ", Current_SAPvalue";
            strFieldNames += ", Current_SAPrating";
            strFieldNames += ", Current_SAPband";
            strFieldNames += ", Current_EIvalue";
            strFieldNames += ", Current_EIrating";
            strFieldNames += ", Current_EIband";
            strFieldNames += ", Current_PrimaryEnergy";
            strFieldNames += ", Current_CO2emissionsM2";
            strFieldNames += ", Current_EnergyCostM2";
            strFieldNames += ", Current_PrimaryEnergyM2";
            strFieldNames += ", Current_CO2emissionsD";
            strFieldNames += ", Current_EnergyCostD";
            strFieldNames += ", Current_PrimaryEnergyD";

            // The Potential group has 26 columns: 14 headline values that include the reductions,
            // savings and SAP and EI changes, then six M2 and six D figures.
            strFieldNames += ", Potential_CO2emissions";
            strFieldNames += ", Potential_CO2reduction";
            strFieldNames += ", Potential_EnergyCost";
            strFieldNames += ", Potential_CostSaving";
            strFieldNames += ", Potential_SAPvalue";
            strFieldNames += ", Potential_SAPrating";
            strFieldNames += ", Potential_SAPband";
            strFieldNames += ", Potential_SAPchange";
            strFieldNames += ", Potential_EIvalue";
            strFieldNames += ", Potential_EIrating";
            strFieldNames += ", Potential_EIband";
            strFieldNames += ", Potential_EIchange";
            strFieldNames += ", Potential_PrimaryEnergy";
            strFieldNames += ", Potential_PEreduction";
            strFieldNames += ", Potential_CO2emissionsM2";
            strFieldNames += ", Potential_EnergyCostM2";
            strFieldNames += ", Potential_PrimaryEnergyM2";
            strFieldNames += ", Potential_CO2reductionM2";
            strFieldNames += ", Potential_CostSavingM2";
            strFieldNames += ", Potential_PEreductionM2";
            strFieldNames += ", Potential_CO2emissionsD";
            strFieldNames += ", Potential_EnergyCostD";
            strFieldNames += ", Potential_PrimaryEnergyD";
            strFieldNames += ", Potential_CO2reductionD";
            strFieldNames += ", Potential_CostSavingD";
            strFieldNames += ", Potential_PEreductionD";

            // Enhanced uses the same 26 suffixes as Potential, in the same order.
            strFieldNames += ", Enhanced_CO2emissions";
            strFieldNames += ", Enhanced_CO2reduction";
            strFieldNames += ", Enhanced_EnergyCost";
            strFieldNames += ", Enhanced_CostSaving";
            strFieldNames += ", Enhanced_SAPvalue";
            strFieldNames += ", Enhanced_SAPrating";
            strFieldNames += ", Enhanced_SAPband";
            strFieldNames += ", Enhanced_SAPchange";
            strFieldNames += ", Enhanced_EIvalue";
            strFieldNames += ", Enhanced_EIrating";
            strFieldNames += ", Enhanced_EIband";
            strFieldNames += ", Enhanced_EIchange";
            strFieldNames += ", Enhanced_PrimaryEnergy";
            strFieldNames += ", Enhanced_PEreduction";
            strFieldNames += ", Enhanced_CO2emissionsM2";
            strFieldNames += ", Enhanced_EnergyCostM2";
            strFieldNames += ", Enhanced_PrimaryEnergyM2";
            strFieldNames += ", Enhanced_CO2reductionM2";
            strFieldNames += ", Enhanced_CostSavingM2";
            strFieldNames += ", Enhanced_PEreductionM2";
            strFieldNames += ", Enhanced_CO2emissionsD";
            strFieldNames += ", Enhanced_EnergyCostD";
            strFieldNames += ", Enhanced_PrimaryEnergyD";
            strFieldNames += ", Enhanced_CO2reductionD";
            strFieldNames += ", Enhanced_CostSavingD";
            strFieldNames += ", Enhanced_PEreductionD";

            // Each improvement adds 32 columns named with its prefix in a fixed suffix order. For
            // prefix aPrefix[0], the block runs from aPrefix[0]_AffectedCount to
            // aPrefix[0]_PEreductionD, and the next block starts with aPrefix[1]_AffectedCount.
            for (int intLoop = 0; intLoop <= SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; intLoop++)
            {
                strFieldNames += ", " + aPrefix[intLoop] + "_AffectedCount";
                strFieldNames += ", " + aPrefix[intLoop] + "_SelectedCount";
                strFieldNames += ", " + aPrefix[intLoop] + "_AffectedPropertyCodes";
                strFieldNames += ", " + aPrefix[intLoop] + "_SelectedPropertyCodes";
                strFieldNames += ", " + aPrefix[intLoop] + "_CO2emissions";
                strFieldNames += ", " + aPrefix[intLoop] + "_CO2reduction";
                strFieldNames += ", " + aPrefix[intLoop] + "_EnergyCost";
                strFieldNames += ", " + aPrefix[intLoop] + "_CostSaving";
                strFieldNames += ", " + aPrefix[intLoop] + "_SAPvalue";
                strFieldNames += ", " + aPrefix[intLoop] + "_SAPrating";
                strFieldNames += ", " + aPrefix[intLoop] + "_SAPband";
                strFieldNames += ", " + aPrefix[intLoop] + "_SAPchange";
                strFieldNames += ", " + aPrefix[intLoop] + "_EIvalue";
                strFieldNames += ", " + aPrefix[intLoop] + "_EIrating";
                strFieldNames += ", " + aPrefix[intLoop] + "_EIband";
                strFieldNames += ", " + aPrefix[intLoop] + "_EIchange";
                strFieldNames += ", " + aPrefix[intLoop] + "_IndicativeCost";
                strFieldNames += ", " + aPrefix[intLoop] + "_Payback";
                strFieldNames += ", " + aPrefix[intLoop] + "_PrimaryEnergy";
                strFieldNames += ", " + aPrefix[intLoop] + "_PEreduction";
                strFieldNames += ", " + aPrefix[intLoop] + "_CO2emissionsM2";
                strFieldNames += ", " + aPrefix[intLoop] + "_EnergyCostM2";
                strFieldNames += ", " + aPrefix[intLoop] + "_PrimaryEnergyM2";
                strFieldNames += ", " + aPrefix[intLoop] + "_CO2reductionM2";
                strFieldNames += ", " + aPrefix[intLoop] + "_CostSavingM2";
                strFieldNames += ", " + aPrefix[intLoop] + "_PEreductionM2";
                strFieldNames += ", " + aPrefix[intLoop] + "_CO2emissionsD";
                strFieldNames += ", " + aPrefix[intLoop] + "_EnergyCostD";
                strFieldNames += ", " + aPrefix[intLoop] + "_PrimaryEnergyD";
                strFieldNames += ", " + aPrefix[intLoop] + "_CO2reductionD";
                strFieldNames += ", " + aPrefix[intLoop] + "_CostSavingD";
                strFieldNames += ", " + aPrefix[intLoop] + "_PEreductionD";
            }

            return strFieldNames;
        }

        /// <summary>
        /// Values for a results append, in exactly the column order of FormatALTAZOFieldNames. Text
        /// and date members go through sqlText and sqlTime. Numeric members are concatenated
        /// directly.
        /// </summary>
        private string FormatALTAZOFieldValues()
        {
            SAP2005SqlInterface sqlObj = new SAP2005SqlInterface();

            string strFieldValues = "";

            // The first value is the form's intProjectCode, which SaveAssessment has just set from
            // the stored definition row.
            strFieldValues += this.intProjectCode;
            strFieldValues += ", " + sqlObj.sqlText(altazo.DatasetType);
            strFieldValues += ", " + sqlObj.sqlText(altazo.DatasetName);
            strFieldValues += ", " + sqlObj.sqlTime(altazo.DatasetDate);
            strFieldValues += ", " + altazo.TotalCount;
            // The property-code lists are quoted as text, while the counts next to them are
            // appended as bare numbers.
            strFieldValues += ", " + sqlObj.sqlText(altazo.TotalPropertyCodes);
            strFieldValues += ", " + altazo.ErrorCount;
            strFieldValues += ", " + sqlObj.sqlText(altazo.ErrorPropertyCodes);

            // Each value sits at the same position as its name in FormatALTAZOFieldNames. Within
            // each measure, the end uses follow the heating, water, cooling, lighting order.
            strFieldValues += ", " + altazo.CO2emissionsHeating;
            strFieldValues += ", " + altazo.CO2emissionsWater;
            strFieldValues += ", " + altazo.CO2emissionsCooling;
            strFieldValues += ", " + altazo.CO2emissionsLighting;
            strFieldValues += ", " + altazo.EnergyCostHeating;
            strFieldValues += ", " + altazo.EnergyCostWater;
            strFieldValues += ", " + altazo.EnergyCostCooling;
            strFieldValues += ", " + altazo.EnergyCostLighting;
            strFieldValues += ", " + altazo.PrimaryEnergyHeating;
            strFieldValues += ", " + altazo.PrimaryEnergyWater;
            strFieldValues += ", " + altazo.PrimaryEnergyCooling;
            strFieldValues += ", " + altazo.PrimaryEnergyLighting;

            strFieldValues += ", " + altazo.CO2emissionsHeatingD;
            strFieldValues += ", " + altazo.CO2emissionsWaterD;
            strFieldValues += ", " + altazo.CO2emissionsCoolingD;
            strFieldValues += ", " + altazo.CO2emissionsLightingD;
            strFieldValues += ", " + altazo.EnergyCostHeatingD;
            strFieldValues += ", " + altazo.EnergyCostWaterD;
            strFieldValues += ", " + altazo.EnergyCostCoolingD;
            strFieldValues += ", " + altazo.EnergyCostLightingD;
            strFieldValues += ", " + altazo.PrimaryEnergyHeatingD;
            strFieldValues += ", " + altazo.PrimaryEnergyWaterD;
            strFieldValues += ", " + altazo.PrimaryEnergyCoolingD;
            strFieldValues += ", " + altazo.PrimaryEnergyLightingD;

            strFieldValues += ", " + altazo.CO2emissionsHeatingM2;
            strFieldValues += ", " + altazo.CO2emissionsWaterM2;
            strFieldValues += ", " + altazo.CO2emissionsCoolingM2;
            strFieldValues += ", " + altazo.CO2emissionsLightingM2;
            strFieldValues += ", " + altazo.EnergyCostHeatingM2;
            strFieldValues += ", " + altazo.EnergyCostWaterM2;
            strFieldValues += ", " + altazo.EnergyCostCoolingM2;
            strFieldValues += ", " + altazo.EnergyCostLightingM2;
            strFieldValues += ", " + altazo.PrimaryEnergyHeatingM2;
            strFieldValues += ", " + altazo.PrimaryEnergyWaterM2;
            strFieldValues += ", " + altazo.PrimaryEnergyCoolingM2;
            strFieldValues += ", " + altazo.PrimaryEnergyLightingM2;

            // In the Current, Potential and Enhanced groups, the SAP and EI bands are the only
            // text values, so only they go through sqlText.
            strFieldValues += ", " + altazo.Current_CO2emissions;
            strFieldValues += ", " + altazo.Current_EnergyCost;
            strFieldValues += ", " + altazo.Current_SAPvalue;
            strFieldValues += ", " + altazo.Current_SAPrating;
            strFieldValues += ", " + sqlObj.sqlText(altazo.Current_SAPband);
            strFieldValues += ", " + altazo.Current_EIvalue;
            strFieldValues += ", " + altazo.Current_EIrating;
            strFieldValues += ", " + sqlObj.sqlText(altazo.Current_EIband);

            // The Current group continues with primary energy, then three M2 and three D values,
            // which completes its 15 values.
            strFieldValues += ", " + altazo.Current_PrimaryEnergy;
            strFieldValues += ", " + altazo.Current_CO2emissionsM2;
            strFieldValues += ", " + altazo.Current_EnergyCostM2;
            strFieldValues += ", " + altazo.Current_PrimaryEnergyM2;
            strFieldValues += ", " + altazo.Current_CO2emissionsD;
            strFieldValues += ", " + altazo.Current_EnergyCostD;
            strFieldValues += ", " + altazo.Current_PrimaryEnergyD;

            // The Potential values follow the 26 Potential names one for one.
            strFieldValues += ", " + altazo.Potential_CO2emissions;
            strFieldValues += ", " + altazo.Potential_CO2reduction;
            strFieldValues += ", " + altazo.Potential_EnergyCost;
            strFieldValues += ", " + altazo.Potential_CostSaving;
            strFieldValues += ", " + altazo.Potential_SAPvalue;
            strFieldValues += ", " + altazo.Potential_SAPrating;
            strFieldValues += ", " + sqlObj.sqlText(altazo.Potential_SAPband);
            strFieldValues += ", " + altazo.Potential_SAPchange;
            strFieldValues += ", " + altazo.Potential_EIvalue;
            strFieldValues += ", " + altazo.Potential_EIrating;
            strFieldValues += ", " + sqlObj.sqlText(altazo.Potential_EIband);
            strFieldValues += ", " + altazo.Potential_EIchange;
            strFieldValues += ", " + altazo.Potential_PrimaryEnergy;
            strFieldValues += ", " + altazo.Potential_PEreduction;
            strFieldValues += ", " + altazo.Potential_CO2emissionsM2;
            strFieldValues += ", " + altazo.Potential_EnergyCostM2;
            strFieldValues += ", " + altazo.Potential_PrimaryEnergyM2;
            strFieldValues += ", " + altazo.Potential_CO2reductionM2;
            strFieldValues += ", " + altazo.Potential_CostSavingM2;
            strFieldValues += ", " + altazo.Potential_PEreductionM2;
            strFieldValues += ", " + altazo.Potential_CO2emissionsD;
            strFieldValues += ", " + altazo.Potential_EnergyCostD;
            strFieldValues += ", " + altazo.Potential_PrimaryEnergyD;
            strFieldValues += ", " + altazo.Potential_CO2reductionD;
            strFieldValues += ", " + altazo.Potential_CostSavingD;
            strFieldValues += ", " + altazo.Potential_PEreductionD;

            // The Enhanced values mirror the Potential order exactly.
            strFieldValues += ", " + altazo.Enhanced_CO2emissions;
            strFieldValues += ", " + altazo.Enhanced_CO2reduction;
            strFieldValues += ", " + altazo.Enhanced_EnergyCost;
            strFieldValues += ", " + altazo.Enhanced_CostSaving;
            strFieldValues += ", " + altazo.Enhanced_SAPvalue;
            strFieldValues += ", " + altazo.Enhanced_SAPrating;
            strFieldValues += ", " + sqlObj.sqlText(altazo.Enhanced_SAPband);
            strFieldValues += ", " + altazo.Enhanced_SAPchange;
            strFieldValues += ", " + altazo.Enhanced_EIvalue;
            strFieldValues += ", " + altazo.Enhanced_EIrating;
            strFieldValues += ", " + sqlObj.sqlText(altazo.Enhanced_EIband);
            strFieldValues += ", " + altazo.Enhanced_EIchange;
            strFieldValues += ", " + altazo.Enhanced_PrimaryEnergy;
            strFieldValues += ", " + altazo.Enhanced_PEreduction;
            strFieldValues += ", " + altazo.Enhanced_CO2emissionsM2;
            strFieldValues += ", " + altazo.Enhanced_EnergyCostM2;
            strFieldValues += ", " + altazo.Enhanced_PrimaryEnergyM2;
            strFieldValues += ", " + altazo.Enhanced_CO2reductionM2;
            strFieldValues += ", " + altazo.Enhanced_CostSavingM2;
            strFieldValues += ", " + altazo.Enhanced_PEreductionM2;
            strFieldValues += ", " + altazo.Enhanced_CO2emissionsD;
            strFieldValues += ", " + altazo.Enhanced_EnergyCostD;
            strFieldValues += ", " + altazo.Enhanced_PrimaryEnergyD;
            strFieldValues += ", " + altazo.Enhanced_CO2reductionD;
            strFieldValues += ", " + altazo.Enhanced_CostSavingD;
            strFieldValues += ", " + altazo.Enhanced_PEreductionD;

            // This loop uses the same inclusive bound as the names loop, so both methods produce
            // the same number of 32-value blocks.
            for (int intLoop = 0; intLoop <= SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; intLoop++)
            {
                // The per-improvement members read below are taken after SelectedIndex is set to
                // intLoop. That keeps each block of 32 values in step with the aPrefix[intLoop]
                // column block in FormatALTAZOFieldNames.
                altazo.SelectedIndex = intLoop;
                // The two counts are numeric and the two property-code lists are text. This
                // matches the first four names of each improvement block.
                strFieldValues += ", " + altazo.AffectedCount;
                strFieldValues += ", " + altazo.SelectedCount;
                strFieldValues += ", " + sqlObj.sqlText(altazo.AffectedPropertyCodes);
                strFieldValues += ", " + sqlObj.sqlText(altazo.SelectedPropertyCodes);

                strFieldValues += ", " + altazo.CO2emissions;
                strFieldValues += ", " + altazo.CO2reduction;
                strFieldValues += ", " + altazo.EnergyCost;
                strFieldValues += ", " + altazo.CostSaving;
                strFieldValues += ", " + altazo.SAPvalue;
                strFieldValues += ", " + altazo.SAPrating;
                // SAPband and EIband are the only quoted values among the 32 in each block.
                strFieldValues += ", " + sqlObj.sqlText(altazo.SAPband);
                strFieldValues += ", " + altazo.SAPchange;
                strFieldValues += ", " + altazo.EIvalue;
                strFieldValues += ", " + altazo.EIrating;
                strFieldValues += ", " + sqlObj.sqlText(altazo.EIband);
                strFieldValues += ", " + altazo.EIchange;
                strFieldValues += ", " + altazo.IndicativeCost;
                strFieldValues += ", " + altazo.Payback;
                strFieldValues += ", " + altazo.PrimaryEnergy;
                strFieldValues += ", " + altazo.PEreduction;
                strFieldValues += ", " + altazo.CO2emissionsM2;
                strFieldValues += ", " + altazo.EnergyCostM2;
                strFieldValues += ", " + altazo.PrimaryEnergyM2;
                strFieldValues += ", " + altazo.CO2reductionM2;
                strFieldValues += ", " + altazo.CostSavingM2;
                strFieldValues += ", " + altazo.PEreductionM2;
                strFieldValues += ", " + altazo.CO2emissionsD;
                strFieldValues += ", " + altazo.EnergyCostD;
                strFieldValues += ", " + altazo.PrimaryEnergyD;
                strFieldValues += ", " + altazo.CO2reductionD;
                strFieldValues += ", " + altazo.CostSavingD;
                strFieldValues += ", " + altazo.PEreductionD;
            }

            return strFieldValues;
        }

		#endregion New/Delete/Save
        #region DatasetType / DatasetName

        /// <summary>
        /// Shows the dataset name, date and dataset buttons only for an Actual Assessment on Actual
        /// Data. Every other combination hides them, puts "Not Applicable" in DatasetName, resets
        /// the date to today and calls LoadAssessment straight away.
        /// </summary>
        private void DatasetType_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            SAP2005SqlInterface sqlObj = new SAP2005SqlInterface();

            string strTextSQL = "";

            if (this.AssessmentType.Text == strAssessmentType_Actual)
            {
                if (this.DatasetType.Text == strDatasetType_Reference)
                {
                    this.lblDatasetName.Visible = false;
                    this.DatasetName.Visible = false;
                    // The placeholder goes into the hidden name box, so it is not left blank while
                    // the dataset controls are hidden.
                    this.DatasetName.Text = "Not Applicable";

                    this.lblDatasetDate.Visible = false;
                    this.DatasetDate.Visible = false;
                    this.DatasetDate.Value = DateTime.Today;

                    this.btnNewDataset.Visible = false;
                    this.btnDeleteDataset.Visible = false;

                    this.btnDatasetName.Visible = false;

                    this.LoadAssessment();
                }
                else
                {
                    // The list is built from the actual dataset names already saved under the
                    // current ProjectCode, ordered by ProjectCode.
                    strTextSQL += "SELECT DatasetName FROM P_CarbonInHomes_Results ";
                    strTextSQL += "WHERE (ProjectCode = " + this.intProjectCode + " AND DatasetType = " + sqlObj.sqlText(strDatasetType_Actual) + ") ";
                    strTextSQL += "ORDER BY ProjectCode";

                    // The placeholder left by an earlier hidden state is removed, so the name box
                    // starts empty for actual data.
                    if (this.DatasetName.Text == "Not Applicable")
                    {
                        this.DatasetName.Text = "";
                    }

                    this.lblDatasetName.Visible = true;
                    this.DatasetName.Visible = true;

                    sqlObj.FillListDB(ref this.DatasetName, strTextSQL);

                    this.lblDatasetDate.Visible = true;
                    this.DatasetDate.Visible = true;

                    this.btnNewDataset.Visible = true;
                    this.btnDeleteDataset.Visible = true;

                    this.btnDatasetName.Visible = true;

                    // The values are cleared rather than loaded because no dataset is chosen yet.
                    // Choosing a name fires DatasetName_SelectedIndexChanged, which loads it.
                    this.ClearImprovementValues();
                }
            }
            else
            {
                // Any assessment type other than Actual Assessment, including none, reaches this
                // branch.
                this.lblDatasetName.Visible = false;
                this.DatasetName.Visible = false;
                this.DatasetName.Text = "Not Applicable";

                this.lblDatasetDate.Visible = false;
                this.DatasetDate.Visible = false;
                this.DatasetDate.Value = DateTime.Today;

                this.btnNewDataset.Visible = false;
                this.btnDeleteDataset.Visible = false;

                this.btnDatasetName.Visible = false;

                this.LoadAssessment();
            }
        }

        /// <summary>
        /// A non-empty name enables dataset delete and loads that dataset. An empty name disables
        /// delete and clears the improvement values.
        /// </summary>
        private void DatasetName_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            if (this.DatasetName.Text != "")
            {
                this.btnDeleteDataset.Enabled = true;

                this.LoadAssessment();
            }
            else
            {
                this.btnDeleteDataset.Enabled = false;

                this.ClearImprovementValues();
            }
        }
        #endregion DatasetType / DatasetName

        #region New / Delete Dataset

        /// <summary>
        /// Prepares for a new actual dataset. It reloads the saved dataset names for the current
        /// ProjectCode, empties DatasetType and DatasetName, resets the date and disables dataset
        /// delete until a name is chosen.
        /// </summary>
        private void NewDataset()
        {
            SAP2005SqlInterface sqlObj = new SAP2005SqlInterface();

            string strTextSQL = "";

            strTextSQL = "";
            strTextSQL += "SELECT DatasetName FROM P_CarbonInHomes_Results ";
            strTextSQL += "WHERE (ProjectCode = " + this.intProjectCode + " AND DatasetType = " + sqlObj.sqlText(strDatasetType_Actual) + ") ";
            strTextSQL += "ORDER BY ProjectCode";

            // The list is reloaded before the texts are cleared, so it also reflects a dataset
            // removed just before by btnDeleteDataset_Click.
            sqlObj.FillListDB(ref this.DatasetName, strTextSQL);

            this.DatasetType.Text = "";
            this.DatasetName.Text = "";
            this.DatasetDate.Value = DateTime.Today;

            this.btnDeleteDataset.Enabled = false;

            this.ClearImprovementValues();
        }

        private void btnNewDataset_Click(object sender, EventArgs e)
        {
            NewDataset();
        }

        /// <summary>
        /// After a Yes answer, deletes only the Actual Data row for the current ProjectCode and
        /// dataset name, then prepares a new dataset. Reference and Potential rows for the project
        /// are not affected.
        /// </summary>
        private void btnDeleteDataset_Click(object sender, System.EventArgs e)
        {
            SAP2005SqlInterface sqlObj = new SAP2005SqlInterface();

            if (this.DatasetName.Text != "" && objGeneral.YesNo("You have chosen to Delete an Actual Dataset.\n\nDo you wish to Continue?"))
            {
                string strTableName = "P_CarbonInHomes_Results";
                // All three conditions are needed, because one project can hold several actual
                // rows that differ only by DatasetName.
                string strWhere = "ProjectCode = " + this.intProjectCode + " AND DatasetType = " + sqlObj.sqlText(strDatasetType_Actual) + " AND DatasetName = " + sqlObj.sqlText(this.DatasetName.Text);

                sqlObj.sqlDelete(strTableName, strWhere);

                this.NewDataset();
            }
        }

        /// <summary>
        /// Builds a default dataset name from "Actual Data, " followed by the picked date in the
        /// current culture's short date pattern. Because it is set as the combo's text, it is saved
        /// as DatasetName on the next save.
        /// </summary>
        private void btnDatasetName_Click(object sender, EventArgs e)
        {
            this.DatasetName.Text = "Actual Data, " + this.DatasetDate.Value.ToShortDateString();
        }

        #endregion
    }
}
