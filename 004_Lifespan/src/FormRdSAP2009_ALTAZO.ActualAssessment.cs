/*
 * Runs a batch analysis on this form. After validating the input and loading the reference results
 * for the named assessment, it walks each row of the selection built by GetCalculationSQL. Each
 * property's actual RdSAP data is paired with its reference record, which is read through a second
 * SQL interface. For each property the shared objSAP rates the actual dwelling, then its
 * improvement measures, then the reference dwelling and its measures, and it stops at the first
 * stage that fails. A measure that is already installed in the actual dwelling and recommended for
 * the reference one adds the reference's change into altazo, one measure slot at a time through
 * SelectedIndex. When the run completes with at least one valid assessment, the sums are averaged
 * and turned into Potential and Enhanced totals, ratings and bands, then written to the form's
 * labels.
 */
using System;
using System.Data.SqlClient;
using System.Windows.Forms;

using static RdSAP2009.SAP2009Calculations;
using static RdSAP2009.SAP2009;
using Lifespan.Custom_Controls;

namespace Lifespan
{
	public partial class FormRdSAP2009_ALTAZO : System.Windows.Forms.Form
	{
		/// <summary>
		/// Recalculates every assessment picked by GetCalculationSQL and its matching reference
		/// assessment, sums the effect of each selected measure into altazo, then averages the sums
		/// and shows them. Returns false if validation fails, the reference dataset is not found,
		/// the main reader cannot be opened or the user cancels. A run that finishes with no valid
		/// assessment also returns true, though nothing is averaged or shown.
		/// </summary>
		private bool CalculateActualAssessment()
		{
            // These calculation objects live for the whole method, but each pass of the row loop
            // replaces them with new instances, so no figures from one property carry into the
            // next.
            RdSAP2009Data red_data_reference = new RdSAP2009Data();
            SAP2009Data sap_data_reference = new SAP2009Data();
            RdSAP2009.SAP2009Calculations.SAP2009Calc sap_calculations_reference = new RdSAP2009.SAP2009Calculations.SAP2009Calc();
            RdSAP2009Data red_data_reference_mix = new RdSAP2009Data();
            SAP2009Data sap_data_reference_mix = new SAP2009Data();
            RdSAP2009.SAP2009Calculations.SAP2009Calc sap_calculations_reference_mix = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

            RdSAP2009Data red_data_actual = new RdSAP2009Data();
            SAP2009Data sap_data_actual = new SAP2009Data();
            RdSAP2009.SAP2009Calculations.SAP2009Calc sap_calculations_actual = new RdSAP2009.SAP2009Calculations.SAP2009Calc();
            SAP2009Improvements sap_improvements = new SAP2009Improvements();
            SAP2009EnergyUse sap_energy_use = new SAP2009EnergyUse();

            RdSAP2009Data red_data_mix = new RdSAP2009Data();
            SAP2009Data sap_data_mix = new SAP2009Data();
            RdSAP2009.SAP2009Calculations.SAP2009Calc sap_calculations_mix = new RdSAP2009.SAP2009Calculations.SAP2009Calc();
            SAP2009Improvements sap_improvements_mix = new SAP2009Improvements();
            SAP2009EnergyUse sap_energy_use_mix = new SAP2009EnergyUse();

            // Two interface objects are used: sql holds the main reader dr for the whole loop,
            // while sql_read opens the per-property reference reader, so the nested read goes
            // through a different object from the one whose reader is still open.
            SAP2005SqlInterface sql = new SAP2005SqlInterface();
            SAP2005SqlInterface sql_read = new SAP2005SqlInterface();
            SqlDataReader dr = null;
            SqlDataReader dr_reference = null;
            EnhancedCheckBox ckb;
            Label lbl_count, lbl_select, lbl_co2em, lbl_co2red, lbl_enec, lbl_enecsav, lbl_sapval, lbl_sapcha, lbl_eival, lbl_eicha, lbl_ener, lbl_pbpb, lbl_indcost;

            bool blnOK, blnContinue, blnValid;
            string strSQL, strWhere;
            string sqlSelect = "";
            string sqlWhere = "";

			int iProjectCode;
            string Field;
            object objValue = null;

            long i;
            int iCount, iOK, iError;
            double dbl, dblTotal;

            // altazo is cleared before validation, so a failed or cancelled run never leaves totals
            // from an earlier run in place.
            altazo.Init(false);

            // Validate Data
            blnOK = ValidateData();

            // Reference
            if (blnOK)
            {
                // blnOK is reset here and becomes true again only when both the project lookup and
                // the results reader succeed.
                blnOK = false;
                strSQL = "P_CarbonInHomes_Def";
                strWhere = "AssessmentName = " + sql.sqlText(AssessmentName.Text);
                if (sql.sqlFindField(strSQL, "ProjectCode", ref objValue, strWhere))
                {
                    // Convert.ToInt16 throws OverflowException if the stored ProjectCode falls
                    // outside -32768 to 32767.
                    iProjectCode = Convert.ToInt16(objValue);

                    strSQL = "P_CarbonInHomes_Results";
                    // The reference results are picked by the project found above and by
                    // strDatasetType_Reference; the actual run later tags altazo with
                    // strDatasetType_Actual instead.
                    strWhere = "ProjectCode = " + iProjectCode + " AND DatasetType = " + sql.sqlText(strDatasetType_Reference);
                    blnOK = sql.sqlOpenDR(ref dr, strSQL, "", strWhere);
                    if (blnOK)
                    {
                        // The reader is closed right after loading, inside the success branch, so
                        // a failed open never reaches sqlCloseDR here.
                        CarbonInHomes_Results_Load(dr);
                        sql.sqlCloseDR(ref dr);
                    }
                }
                // The same message appears whether the project name was not found or the results
                // reader would not open.
                if (!blnOK) objGeneral.InfoMessage("Reference Dataset NOT Found");
            }
            

			if(blnOK)
			{
                // The three panels stay disabled for the run because Application.DoEvents lets
                // user input be processed mid-loop. They are re-enabled at the end whether the run
                // finished, found no valid rows, failed to open its reader or was cancelled.
                tlpHeader.Enabled = false;
                tlpImprovements.Enabled = false;
                tlpFooter.Enabled = false;

                // sqlSelect drives the reader and sqlWhere drives the count; both come from the
                // same call, so the count matches the rows read only as far as GetCalculationSQL
                // keeps the two consistent.
                GetCalculationSQL(ref sqlSelect, ref sqlWhere);
                // This count becomes the progress bar Maximum, and ProgressBar.Value throws
                // ArgumentOutOfRangeException above Maximum, so the reader must not return more
                // rows than this count.
                iCount = (int)sql.sqlCount2(sqlWhere);

                i = 0;
                iOK = 0;
                iError = 0;
                dblTotal = 0;
                // If the main reader cannot be opened, blnOK stays false, the loop and display are
                // skipped, and only the counters, bar and panels below are updated before
                // returning false.
                blnOK = sql.sqlOpenDR2(ref dr, sqlSelect);

                if (blnOK)
				{
                    // fCancel is cleared before the loop and checked after each row; because
                    // DoEvents lets queued UI events run during each pass, anything that sets it
                    // stops the run after the current property.
                    fCancel = false;
                    panelStatus.Visible = true;
                    // The status panel, label and bar are set up and repainted before the first
                    // row, so "0 of" the total shows while the first property is calculated.
                    lblStatus.Text = "Analysing RdSAP 2009 (9.90) Energy Assessments (" + iOK.ToString() + " of " + iCount.ToString() + ")...";
                    pbStatus.Value = 0;
                    pbStatus.Minimum = 0;
                    pbStatus.Maximum = iCount;
                    Application.DoEvents();

                    // fCalculated is set as soon as the reader opens, so it stays true even if the
                    // user later cancels or no assessment turns out valid.
                    fCalculated = true;
                    objSAP.LoadStaticValues();
                    // altazo is replaced by a fresh results object and initialised before any
                    // totals are added to it.
                    altazo = new RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results();
                    altazo.Init(false);

                    blnContinue = true;
                    // ClearImprovementValues runs once here, before any row, so measure rows that
                    // end the run with AffectedCount zero keep whatever it left.
                    ClearImprovementValues();
                    TotalCount.Text = "0";
                    ErrorCount.Text = "0";
                    // The dataset type, name and date come from the form and TotalCount from
                    // sqlCount2, so these header fields are set even if the run is later
                    // cancelled.
                    altazo.DatasetType = strDatasetType_Actual;
                    altazo.DatasetName = DatasetName.Text;
                    altazo.DatasetDate = DatasetDate.Value;
                    altazo.TotalCount = iCount;

                    // The loop body works on the row the reader is on when the pass begins and
                    // only calls dr.Read() at its end, so the first row is processed without a
                    // Read inside the loop.
                    while (blnContinue)
                    {
                        // i counts rows visited, valid or not, and drives the bar, while the
                        // status text shows iOK, the valid assessments before this row; with 3 of
                        // the first 5 rows valid, the label reads "3 of" the total as the sixth
                        // row starts.
                        i += 1;
                        lblStatus.Text = "Analysing RdSAP 2009 (9.90) Energy Assessments (" + iOK.ToString() + " of " + iCount.ToString() + ")...";
                        pbStatus.Value = (int)i;
                        Application.DoEvents();

                        // Actual Assessment
                        red_data_actual = new RdSAP2009Data();
                        sap_data_actual = new SAP2009Data();
                        sap_calculations_actual = new RdSAP2009.SAP2009Calculations.SAP2009Calc();
                        sap_improvements = new SAP2009Improvements();
                        sap_energy_use = new SAP2009EnergyUse();

                        // Global Mix Assessment
                        red_data_mix = new RdSAP2009Data();
                        sap_data_mix = new SAP2009Data();
                        sap_calculations_mix = new RdSAP2009.SAP2009Calculations.SAP2009Calc();
                        sap_improvements_mix = new SAP2009Improvements();
                        sap_energy_use_mix = new SAP2009EnergyUse();

                        // Reference Assessment
                        red_data_reference = new RdSAP2009Data();
                        sap_data_reference = new SAP2009Data();
                        sap_calculations_reference = new RdSAP2009.SAP2009Calculations.SAP2009Calc();
                        red_data_reference_mix = new RdSAP2009Data();
                        sap_data_reference_mix = new SAP2009Data();
                        sap_calculations_reference_mix = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

                        // Field keeps the PropertyCode text. It is placed unquoted in the
                        // reference query's WHERE clause and appended with a "|" separator to the
                        // error, affected and selected code lists, so failures on 101 and 205 give
                        // "101|205|".
                        Field = Convert.ToString(dr["PropertyCode"]);

                        // Only the actual data comes from the main reader's current row; the
                        // reference record for the same property is read from
                        // P_Data_RDSAP_Reference below.
                        objSAP.ReadReducedEnergyData(dr, ref red_data_actual);

                        strSQL = "P_Data_RDSAP_Reference";
                        strWhere = "PropertyCode = " + Field;
                        // When sqlOpenDR returns false, blnValid stays false through every later
                        // stage and the property is counted as an error; the reference reader is
                        // closed only in the success branch.
                        blnValid = sql_read.sqlOpenDR(ref dr_reference, strSQL, "", strWhere);              // nested Reader
                        if (blnValid)
                        {
                            objSAP.ReadReducedEnergyData(dr_reference, ref red_data_reference);

                            sql_read.sqlCloseDR(ref dr_reference);
                        }

                        // Actual Assessment
                        if (blnValid)
                        {
                            // CalculateRDSAP2009_Initialise2 runs on the shared objSAP before each
                            // CalculateRDSAP2009 call. The reference stage repeats it rather than
                            // reusing the state the actual run left. Each stage is gated by
                            // blnValid, so the first failing stage skips all later ones for this
                            // property.
                            objSAP.CalculateRDSAP2009_Initialise2();
                            // Every calculation in the batch passes fShowErrorMessage: false, so a
                            // failing property is recorded only through the returned flag.
                            blnValid = objSAP.CalculateRDSAP2009(ref red_data_actual, ref sap_data_actual, ref sap_calculations_actual, sapCalculationType.As_Rated, fShowErrorMessage: false);
                        }

                        // Actual Improvement Measures
                        if (blnValid)
                        {
                            // The bound is inclusive, so aPrefix needs NoOfImprovements + 1
                            // entries and tlpImprovements needs a matching "_Selected"
                            // EnhancedCheckBox for each. A missing control makes the string
                            // indexer return null and ckb.Checked throw NullReferenceException.
                            for (int ind = 0; ind <= RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; ind++)
                            {
                                ckb = (EnhancedCheckBox)tlpImprovements.Controls[aPrefix[ind] + "_Selected"];

                                // SelectedIndex picks which measure slot SelectedALTAZO writes to;
                                // the same checkbox state goes into both improvement objects, so
                                // the actual and reference measure runs use one selection.
                                sap_improvements.SelectedIndex = ind;
                                sap_improvements.SelectedALTAZO = ckb.Checked;

                                sap_improvements_mix.SelectedIndex = ind;
                                sap_improvements_mix.SelectedALTAZO = ckb.Checked;
                            }

                            // Actual measures are computed from the rated actual data into
                            // sap_improvements, with red_data_mix, sap_data_mix and
                            // sap_calculations_mix as outputs; of these results, only the Status
                            // values of sap_improvements are read later.
                            blnValid = objSAP.RDCalculateImprovementMeasures(red_data_actual, sap_calculations_actual, ref red_data_mix, ref sap_data_mix, ref sap_calculations_mix, ref sap_improvements, ref sap_energy_use, sapCalculationType.As_Rated, fShowErrorMessage: false);
                        }

                        // Reference Assessment
                        if (blnValid)
                        {
                            objSAP.CalculateRDSAP2009_Initialise2();
                            blnValid = objSAP.CalculateRDSAP2009(ref red_data_reference, ref sap_data_reference, ref sap_calculations_reference, sapCalculationType.As_Rated, fShowErrorMessage: false);
                        }

                        // Reference Improvement Measures
                        if (blnValid)
                        {
                            // The reference measures are written into sap_improvements_mix and
                            // sap_energy_use_mix. From here on, the "mix" improvement object holds
                            // the reference dwelling's figures, and every total added below is
                            // taken from it.
                            blnValid = objSAP.RDCalculateImprovementMeasures(red_data_reference, sap_calculations_reference, ref red_data_reference_mix, ref sap_data_reference_mix, ref sap_calculations_reference_mix, ref sap_improvements_mix, ref sap_energy_use_mix, sapCalculationType.As_Rated, fShowErrorMessage: false);
                        }

                        if (!blnValid)
                        {
                            // A failed property adds nothing to the sums and is not part of iOK,
                            // so it also drops out of every average.
                            iError += 1;
                            altazo.ErrorPropertyCodes += Field + "|";
                        }
                        else
                        {
                            // Overall 
                            iOK += 1;
                            // dblField4 comes from the actual calculation, not the reference one;
                            // its running total dblTotal becomes the divisor for every M2 figure.
                            dbl = sap_calculations_actual.dblField4;
                            dblTotal += dbl;

                            // Current_CO2emissions, Current_EnergyCost and Current_PrimaryEnergy
                            // are summed here and never divided later, so they stay totals over
                            // all valid assessments, while the SAP and EI values are averaged over
                            // iOK.
                            altazo.Current_SAPvalue += sap_improvements_mix.Current_SAPvalue;
                            altazo.Current_EIvalue += sap_improvements_mix.Current_EIvalue;
                            altazo.Current_CO2emissions += sap_improvements_mix.Current_CO2emissions;
                            altazo.Current_EnergyCost += sap_improvements_mix.Current_EnergyCost;
                            altazo.Current_PrimaryEnergy += sap_improvements_mix.Current_PrimaryEnergy;
                            // The M2 and D sums receive the same inputs (KG emissions, energy cost
                            // and primary energy); they differ only at the end, where M2 is
                            // divided by dblTotal and D by iOK.
                            altazo.Current_CO2emissionsM2 += sap_improvements_mix.Current_CO2emissionsKG;
                            altazo.Current_EnergyCostM2 += sap_improvements_mix.Current_EnergyCost;
                            altazo.Current_PrimaryEnergyM2 += sap_improvements_mix.Current_PrimaryEnergy;
                            altazo.Current_CO2emissionsD += sap_improvements_mix.Current_CO2emissionsKG;
                            altazo.Current_EnergyCostD += sap_improvements_mix.Current_EnergyCost;
                            altazo.Current_PrimaryEnergyD += sap_improvements_mix.Current_PrimaryEnergy;

                            // Individual Improvements
                            for (int ind = 0; ind <= RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; ind++)
                            {
                                // Setting SelectedIndex on all three objects makes the indexed
                                // Status and change properties below refer to one measure;
                                // otherwise each object would still point at whichever slot it
                                // selected last.
                                sap_improvements.SelectedIndex = ind;
                                sap_improvements_mix.SelectedIndex = ind;
                                altazo.SelectedIndex = ind;

                                // A measure contributes only when the actual dwelling reports it
                                // as already installed and the reference calculation recommends
                                // it, so each figure added is that measure's effect on the
                                // reference dwelling.
                                if (IsAlreadyInstalled(sap_improvements.Status) && IsRecommended(sap_improvements_mix.Status))
                                {
                                    // AffectedCount and SelectedCount, and their code lists, are
                                    // always incremented together here, so both show the same
                                    // number.
                                    altazo.AffectedCount += 1;
                                    altazo.AffectedPropertyCodes += Field + "|";
                                    altazo.SelectedCount += 1;
                                    altazo.SelectedPropertyCodes += Field + "|";
                                    // Changes are the reference value after the measure minus its
                                    // current value, so a SAPvalue of 72.4 against a
                                    // Current_SAPvalue of 65.0 adds 7.4. Reductions are taken the
                                    // other way round, current minus after, so a saving comes out
                                    // positive.
                                    altazo.SAPchange += sap_improvements_mix.SAPvalue - sap_improvements_mix.Current_SAPvalue;
                                    altazo.EIchange += sap_improvements_mix.EIvalue - sap_improvements_mix.Current_EIvalue;
                                    altazo.CO2reduction += sap_improvements_mix.Current_CO2emissions - sap_improvements_mix.CO2emissions;
                                    altazo.CostSaving += sap_improvements_mix.Current_EnergyCost - sap_improvements_mix.EnergyCost;
                                    altazo.PEreduction += sap_improvements_mix.Current_PrimaryEnergy - sap_improvements_mix.PrimaryEnergy;
                                    altazo.CO2reductionM2 += sap_improvements_mix.Current_CO2emissionsKG - sap_improvements_mix.CO2emissionsKG;
                                    altazo.CostSavingM2 += sap_improvements_mix.Current_EnergyCost - sap_improvements_mix.EnergyCost;
                                    altazo.PEreductionM2 += sap_improvements_mix.Current_PrimaryEnergy - sap_improvements_mix.PrimaryEnergy;
                                    altazo.CO2reductionD += sap_improvements_mix.Current_CO2emissionsKG - sap_improvements_mix.CO2emissionsKG;
                                    altazo.CostSavingD += sap_improvements_mix.Current_EnergyCost - sap_improvements_mix.EnergyCost;
                                    altazo.PEreductionD += sap_improvements_mix.Current_PrimaryEnergy - sap_improvements_mix.PrimaryEnergy;
                                }
                            }
                        }

                        // dr.Read() returning false after the last row ends the loop; a cancel is
                        // honoured only after the row in progress has been fully added.
                        blnContinue = dr.Read();
                        if (fCancel)
                        {
                            blnContinue = false;
                            // Cancelling sets blnOK false, which skips averaging and display and
                            // makes the method return false, while altazo keeps the partial sums
                            // gathered so far.
                            blnOK = false;
                        }
                    }

                    // The main reader is closed after both normal completion and cancel.
                    sql.sqlCloseDR(ref dr);

                    // Complete Processing
                    if (blnOK && iOK > 0)
                    {
                        // Layout of the improvement table is suspended while its labels are
                        // written and resumed with ResumeLayout(true) once all rows are filled.
                        tlpImprovements.SuspendLayout();

                        // Per-measure sums are divided by all valid assessments, not just the
                        // affected ones, so a SAPchange sum of 6.0 from 3 affected properties out
                        // of 10 valid gives 0.6. CO2reduction, CostSaving and PEreduction are not
                        // divided and stay totals.
                        for (int ind = 0; ind <= RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; ind++)
                        {
                            altazo.SelectedIndex = ind;

                            altazo.SAPchange /= iOK;
                            altazo.EIchange /= iOK;
                            altazo.CO2reductionM2 /= dblTotal;
                            altazo.CostSavingM2 /= dblTotal;
                            altazo.PEreductionM2 /= dblTotal;
                            altazo.CO2reductionD /= iOK;
                            altazo.CostSavingD /= iOK;
                            altazo.PEreductionD /= iOK;
                        }

                        // Current SAP and EI are averaged over iOK so they match the averaged
                        // per-measure changes they are added to; the plain CO2, cost and primary
                        // energy figures stay sums, like the undivided per-measure reductions
                        // subtracted from them.
                        altazo.Current_SAPvalue /= iOK;
                        altazo.Current_EIvalue /= iOK;
                        // With two valid assessments whose dblField4 values are 80 and 120,
                        // dblTotal is 200; KG sums of 4000 and 6000 give Current_CO2emissionsM2 =
                        // 10000 / 200 = 50 and Current_CO2emissionsD = 10000 / 2 = 5000.
                        altazo.Current_CO2emissionsM2 /= dblTotal;
                        altazo.Current_EnergyCostM2 /= dblTotal;
                        altazo.Current_PrimaryEnergyM2 /= dblTotal;
                        altazo.Current_CO2emissionsD /= iOK;
                        altazo.Current_EnergyCostD /= iOK;
                        altazo.Current_PrimaryEnergyD /= iOK;

                        // Potential figures combine the current value with measures A to M only:
                        // SAP and EI changes are added, and CO2, cost and primary energy
                        // reductions are subtracted.
                        altazo.Potential_SAPvalue = altazo.Current_SAPvalue + 
                            altazo.A_SAPchange + altazo.B_SAPchange + altazo.C_SAPchange + altazo.D_SAPchange + altazo.E_SAPchange + altazo.F_SAPchange + altazo.G_SAPchange + 
                            altazo.H_SAPchange + altazo.I_SAPchange + altazo.J_SAPchange + altazo.K_SAPchange + altazo.L_SAPchange + altazo.M_SAPchange;

                        altazo.Potential_EIvalue = altazo.Current_EIvalue +
                            altazo.A_EIchange + altazo.B_EIchange + altazo.C_EIchange + altazo.D_EIchange + altazo.E_EIchange + altazo.F_EIchange + altazo.G_EIchange +
                            altazo.H_EIchange + altazo.I_EIchange + altazo.J_EIchange + altazo.K_EIchange + altazo.L_EIchange + altazo.M_EIchange;

                        altazo.Potential_CO2emissions = altazo.Current_CO2emissions -
                            altazo.A_CO2reduction - altazo.B_CO2reduction - altazo.C_CO2reduction - altazo.D_CO2reduction - altazo.E_CO2reduction - altazo.F_CO2reduction - altazo.G_CO2reduction - 
                            altazo.H_CO2reduction - altazo.I_CO2reduction - altazo.J_CO2reduction - altazo.K_CO2reduction - altazo.L_CO2reduction - altazo.M_CO2reduction;

                        altazo.Potential_EnergyCost = altazo.Current_EnergyCost - 
                            altazo.A_CostSaving - altazo.B_CostSaving - altazo.C_CostSaving - altazo.D_CostSaving - altazo.E_CostSaving - altazo.F_CostSaving - altazo.G_CostSaving - 
                            altazo.H_CostSaving - altazo.I_CostSaving - altazo.J_CostSaving - altazo.K_CostSaving - altazo.L_CostSaving - altazo.M_CostSaving;

                        // These lines subtract the A_ to M_ PEreduction figures that the loop
                        // accumulates.
                        altazo.Potential_PrimaryEnergy = altazo.Current_PrimaryEnergy - 
                            altazo.A_PEreduction - altazo.B_PEreduction - altazo.C_PEreduction - altazo.D_PEreduction - altazo.E_PEreduction - altazo.F_PEreduction - altazo.G_PEreduction -
                            altazo.H_PEreduction - altazo.I_PEreduction - altazo.J_PEreduction - altazo.K_PEreduction - altazo.L_PEreduction - altazo.M_PEreduction;

                        altazo.Potential_CO2emissionsM2 = altazo.Current_CO2emissionsM2 -
                            altazo.A_CO2reductionM2 - altazo.B_CO2reductionM2 - altazo.C_CO2reductionM2 - altazo.D_CO2reductionM2 - altazo.E_CO2reductionM2 - altazo.F_CO2reductionM2 - altazo.G_CO2reductionM2 -
                            altazo.H_CO2reductionM2 - altazo.I_CO2reductionM2 - altazo.J_CO2reductionM2 - altazo.K_CO2reductionM2- altazo.L_CO2reductionM2 - altazo.M_CO2reductionM2;

                        altazo.Potential_EnergyCostM2 = altazo.Current_EnergyCostM2 -
                            altazo.A_CostSavingM2 - altazo.B_CostSavingM2 - altazo.C_CostSavingM2 - altazo.D_CostSavingM2 - altazo.E_CostSavingM2 - altazo.F_CostSavingM2 - altazo.G_CostSavingM2 -
                            altazo.H_CostSavingM2 - altazo.I_CostSavingM2 - altazo.J_CostSavingM2 - altazo.K_CostSavingM2 - altazo.L_CostSavingM2 - altazo.M_CostSavingM2;

                        altazo.Potential_PrimaryEnergyM2 = altazo.Current_PrimaryEnergyM2 -
                            altazo.A_PEreductionM2 - altazo.B_PEreductionM2 - altazo.C_PEreductionM2 - altazo.D_PEreductionM2 - altazo.E_PEreductionM2 - altazo.F_PEreductionM2 - altazo.G_PEreductionM2 -
                            altazo.H_PEreductionM2 - altazo.I_PEreductionM2 - altazo.J_PEreductionM2 - altazo.K_PEreductionM2 - altazo.L_PEreductionM2 - altazo.M_PEreductionM2;

                        altazo.Potential_CO2emissionsD = altazo.Current_CO2emissionsD -
                            altazo.A_CO2reductionD - altazo.B_CO2reductionD - altazo.C_CO2reductionD - altazo.D_CO2reductionD - altazo.E_CO2reductionD - altazo.F_CO2reductionD - altazo.G_CO2reductionD -
                            altazo.H_CO2reductionD - altazo.I_CO2reductionD - altazo.J_CO2reductionD - altazo.K_CO2reductionD - altazo.L_CO2reductionD - altazo.M_CO2reductionD;

                        altazo.Potential_EnergyCostD = altazo.Current_EnergyCostD -
                            altazo.A_CostSavingD - altazo.B_CostSavingD - altazo.C_CostSavingD - altazo.D_CostSavingD - altazo.E_CostSavingD - altazo.F_CostSavingD - altazo.G_CostSavingD -
                            altazo.H_CostSavingD - altazo.I_CostSavingD - altazo.J_CostSavingD - altazo.K_CostSavingD - altazo.L_CostSavingD - altazo.M_CostSavingD;

                        altazo.Potential_PrimaryEnergyD = altazo.Current_PrimaryEnergyD -
                            altazo.A_PEreductionD - altazo.B_PEreductionD - altazo.C_PEreductionD - altazo.D_PEreductionD - altazo.E_PEreductionD - altazo.F_PEreductionD - altazo.G_PEreductionD -
                            altazo.H_PEreductionD - altazo.I_PEreductionD - altazo.J_PEreductionD - altazo.K_PEreductionD - altazo.L_PEreductionD - altazo.M_PEreductionD;

                        // Enhanced figures use the same formulas as Potential but also take in
                        // measures N to V, so they differ from Potential only by those measures'
                        // changes.
                        altazo.Enhanced_SAPvalue = altazo.Current_SAPvalue +
                            altazo.A_SAPchange + altazo.B_SAPchange + altazo.C_SAPchange + altazo.D_SAPchange + altazo.E_SAPchange + altazo.F_SAPchange + altazo.G_SAPchange +
                            altazo.H_SAPchange + altazo.I_SAPchange + altazo.J_SAPchange + altazo.K_SAPchange + altazo.L_SAPchange + altazo.M_SAPchange + altazo.N_SAPchange + 
                            altazo.O_SAPchange + altazo.P_SAPchange + altazo.Q_SAPchange + altazo.R_SAPchange + altazo.S_SAPchange +
                            altazo.T_SAPchange + altazo.U_SAPchange + altazo.V_SAPchange;

                        altazo.Enhanced_EIvalue = altazo.Current_EIvalue +
                            altazo.A_EIchange + altazo.B_EIchange + altazo.C_EIchange + altazo.D_EIchange + altazo.E_EIchange + altazo.F_EIchange + altazo.G_EIchange +
                            altazo.H_EIchange + altazo.I_EIchange + altazo.J_EIchange + altazo.K_EIchange + altazo.L_EIchange + altazo.M_EIchange + altazo.N_EIchange +
                            altazo.O_EIchange + altazo.P_EIchange + altazo.Q_EIchange + altazo.R_EIchange + altazo.S_EIchange +
                            altazo.T_EIchange + altazo.U_EIchange + altazo.V_EIchange;

                        altazo.Enhanced_CO2emissions = altazo.Current_CO2emissions -
                            altazo.A_CO2reduction - altazo.B_CO2reduction - altazo.C_CO2reduction - altazo.D_CO2reduction - altazo.E_CO2reduction - altazo.F_CO2reduction - altazo.G_CO2reduction -
                            altazo.H_CO2reduction - altazo.I_CO2reduction - altazo.J_CO2reduction - altazo.K_CO2reduction - altazo.L_CO2reduction - altazo.M_CO2reduction - 
                            altazo.N_CO2reduction - altazo.O_CO2reduction - altazo.P_CO2reduction - altazo.Q_CO2reduction - altazo.R_CO2reduction - altazo.S_CO2reduction -
                            altazo.T_CO2reduction - altazo.U_CO2reduction - altazo.V_CO2reduction;

                        altazo.Enhanced_EnergyCost = altazo.Current_EnergyCost -
                            altazo.A_CostSaving - altazo.B_CostSaving - altazo.C_CostSaving - altazo.D_CostSaving - altazo.E_CostSaving - altazo.F_CostSaving - altazo.G_CostSaving -
                            altazo.H_CostSaving - altazo.I_CostSaving - altazo.J_CostSaving - altazo.K_CostSaving - altazo.L_CostSaving - altazo.M_CostSaving - 
                            altazo.N_CostSaving - altazo.O_CostSaving - altazo.P_CostSaving - altazo.Q_CostSaving - altazo.R_CostSaving - altazo.S_CostSaving -
                            altazo.T_CostSaving - altazo.U_CostSaving - altazo.V_CostSaving;

                        altazo.Enhanced_PrimaryEnergy = altazo.Current_PrimaryEnergy -
                            altazo.A_PEreduction - altazo.B_PEreduction - altazo.C_PEreduction - altazo.D_PEreduction - altazo.E_PEreduction - altazo.F_PEreduction - altazo.G_PEreduction -
                            altazo.H_PEreduction - altazo.I_PEreduction - altazo.J_PEreduction - altazo.K_PEreduction - altazo.L_PEreduction - altazo.M_PEreduction - 
                            altazo.N_PEreduction - altazo.O_PEreduction - altazo.P_PEreduction - altazo.Q_PEreduction - altazo.R_PEreduction - altazo.S_PEreduction -
                            altazo.T_PEreduction - altazo.U_PEreduction - altazo.V_PEreduction;

                        altazo.Enhanced_CO2emissionsM2 = altazo.Current_CO2emissionsM2 -
                            altazo.A_CO2reductionM2 - altazo.B_CO2reductionM2 - altazo.C_CO2reductionM2 - altazo.D_CO2reductionM2 - altazo.E_CO2reductionM2 - altazo.F_CO2reductionM2 - altazo.G_CO2reductionM2 -
                            altazo.H_CO2reductionM2- altazo.I_CO2reductionM2 - altazo.J_CO2reductionM2 - altazo.K_CO2reductionM2 - altazo.L_CO2reductionM2 - altazo.M_CO2reductionM2 - 
                            altazo.N_CO2reductionM2 - altazo.O_CO2reductionM2 - altazo.P_CO2reductionM2 - altazo.Q_CO2reductionM2 - altazo.R_CO2reductionM2 - altazo.S_CO2reductionM2 -
                            altazo.T_CO2reductionM2 - altazo.U_CO2reductionM2 - altazo.V_CO2reductionM2;

                        altazo.Enhanced_EnergyCostM2 = altazo.Current_EnergyCostM2 -
                            altazo.A_CostSavingM2 - altazo.B_CostSavingM2 - altazo.C_CostSavingM2 - altazo.D_CostSavingM2 - altazo.E_CostSavingM2 - altazo.F_CostSavingM2 - altazo.G_CostSavingM2 -
                            altazo.H_CostSavingM2 - altazo.I_CostSavingM2 - altazo.J_CostSavingM2 - altazo.K_CostSavingM2 - altazo.L_CostSavingM2 - altazo.M_CostSavingM2 - 
                            altazo.N_CostSavingM2 - altazo.O_CostSavingM2 - altazo.P_CostSavingM2 - altazo.Q_CostSavingM2 - altazo.R_CostSavingM2 - altazo.S_CostSavingM2 -
                            altazo.T_CostSavingM2 - altazo.U_CostSavingM2 - altazo.V_CostSavingM2;

                        altazo.Enhanced_PrimaryEnergyM2 = altazo.Current_PrimaryEnergyM2 -
                            altazo.A_PEreductionM2 - altazo.B_PEreductionM2 - altazo.C_PEreductionM2 - altazo.D_PEreductionM2 - altazo.E_PEreductionM2 - altazo.F_PEreductionM2 - altazo.G_PEreductionM2 -
                            altazo.H_PEreductionM2 - altazo.I_PEreductionM2 - altazo.J_PEreductionM2 - altazo.K_PEreductionM2 - altazo.L_PEreductionM2 - altazo.M_PEreductionM2 - 
                            altazo.N_PEreductionM2 - altazo.O_PEreductionM2 - altazo.P_PEreductionM2 - altazo.Q_PEreductionM2 - altazo.R_PEreductionM2 - altazo.S_PEreductionM2 -
                            altazo.T_PEreductionM2 - altazo.U_PEreductionM2 - altazo.V_PEreductionM2;

                        altazo.Enhanced_CO2emissionsD = altazo.Current_CO2emissionsD -
                            altazo.A_CO2reductionD - altazo.B_CO2reductionD - altazo.C_CO2reductionD - altazo.D_CO2reductionD - altazo.E_CO2reductionD - altazo.F_CO2reductionD - altazo.G_CO2reductionD -
                            altazo.H_CO2reductionD - altazo.I_CO2reductionD - altazo.J_CO2reductionD - altazo.K_CO2reductionD - altazo.L_CO2reductionD - altazo.M_CO2reductionD - 
                            altazo.N_CO2reductionD - altazo.O_CO2reductionD - altazo.P_CO2reductionD - altazo.Q_CO2reductionD - altazo.R_CO2reductionD - altazo.S_CO2reductionD -
                            altazo.T_CO2reductionD - altazo.U_CO2reductionD - altazo.V_CO2reductionD;

                        altazo.Enhanced_EnergyCostD = altazo.Current_EnergyCostD -
                            altazo.A_CostSavingD - altazo.B_CostSavingD - altazo.C_CostSavingD - altazo.D_CostSavingD - altazo.E_CostSavingD - altazo.F_CostSavingD - altazo.G_CostSavingD -
                            altazo.H_CostSavingD - altazo.I_CostSavingD - altazo.J_CostSavingD - altazo.K_CostSavingD - altazo.L_CostSavingD - altazo.M_CostSavingD - 
                            altazo.N_CostSavingD - altazo.O_CostSavingD - altazo.P_CostSavingD - altazo.Q_CostSavingD - altazo.R_CostSavingD - altazo.S_CostSavingD -
                            altazo.T_CostSavingD - altazo.U_CostSavingD - altazo.V_CostSavingD;

                        altazo.Enhanced_PrimaryEnergyD = altazo.Current_PrimaryEnergyD -
                            altazo.A_PEreductionD - altazo.B_PEreductionD - altazo.C_PEreductionD - altazo.D_PEreductionD - altazo.E_PEreductionD - altazo.F_PEreductionD - altazo.G_PEreductionD -
                            altazo.H_PEreductionD - altazo.I_PEreductionD - altazo.J_PEreductionD - altazo.K_PEreductionD - altazo.L_PEreductionD - altazo.M_PEreductionD - 
                            altazo.N_PEreductionD - altazo.O_PEreductionD - altazo.P_PEreductionD - altazo.Q_PEreductionD - altazo.R_PEreductionD - altazo.S_PEreductionD -
                            altazo.T_PEreductionD - altazo.U_PEreductionD - altazo.V_PEreductionD;

                        // Math.Round rounds half to even by default, so an average of 68.5 gives
                        // rating 68 and 69.5 gives 70; Convert.ToInt16 then needs the value within
                        // short range.
                        altazo.Current_SAPrating = Convert.ToInt16(Math.Round(altazo.Current_SAPvalue));
                        // GetSAPBand is used to band both the SAP ratings and the EI ratings.
                        altazo.Current_SAPband = objSAP.GetSAPBand(altazo.Current_SAPrating);

                        altazo.Current_EIrating = Convert.ToInt16(Math.Round(altazo.Current_EIvalue));
                        altazo.Current_EIband = objSAP.GetSAPBand(altazo.Current_EIrating);

                        altazo.Potential_SAPrating = Convert.ToInt16(Math.Round(altazo.Potential_SAPvalue));
                        altazo.Potential_SAPband = objSAP.GetSAPBand(altazo.Potential_SAPrating);

                        altazo.Potential_EIrating = Convert.ToInt16(Math.Round(altazo.Potential_EIvalue));
                        altazo.Potential_EIband = objSAP.GetSAPBand(altazo.Potential_EIrating);

                        altazo.Enhanced_SAPrating = Convert.ToInt16(Math.Round(altazo.Enhanced_SAPvalue));
                        altazo.Enhanced_SAPband = objSAP.GetSAPBand(altazo.Enhanced_SAPrating);

                        altazo.Enhanced_EIrating = Convert.ToInt16(Math.Round(altazo.Enhanced_EIvalue));
                        altazo.Enhanced_EIband = objSAP.GetSAPBand(altazo.Enhanced_EIrating);

                        // Each reduction is current minus Potential, which equals the sum of the A
                        // to M reductions; each change is Potential minus current, the sum of the
                        // A to M changes.
                        altazo.Potential_CO2reduction = altazo.Current_CO2emissions - altazo.Potential_CO2emissions;
                        altazo.Potential_CostSaving = altazo.Current_EnergyCost - altazo.Potential_EnergyCost;
                        altazo.Potential_SAPchange = altazo.Potential_SAPvalue - altazo.Current_SAPvalue;
                        altazo.Potential_EIchange = altazo.Potential_EIvalue - altazo.Current_EIvalue;
                        altazo.Potential_PEreduction = altazo.Current_PrimaryEnergy - altazo.Potential_PrimaryEnergy;

                        altazo.Potential_CO2reductionM2 = altazo.Current_CO2emissionsM2 - altazo.Potential_CO2emissionsM2;
                        altazo.Potential_CostSavingM2 = altazo.Current_EnergyCostM2 - altazo.Potential_EnergyCostM2;
                        altazo.Potential_PEreductionM2 = altazo.Current_PrimaryEnergyM2 - altazo.Potential_PrimaryEnergyM2;
                        altazo.Potential_CO2reductionD = altazo.Current_CO2emissionsD - altazo.Potential_CO2emissionsD;
                        altazo.Potential_CostSavingD = altazo.Current_EnergyCostD - altazo.Potential_EnergyCostD;
                        altazo.Potential_PEreductionD = altazo.Current_PrimaryEnergyD - altazo.Potential_PrimaryEnergyD;

                        // Same derivation as the Potential block, but the sums run over measures A
                        // to V.
                        altazo.Enhanced_CO2reduction = altazo.Current_CO2emissions - altazo.Enhanced_CO2emissions;
                        altazo.Enhanced_CostSaving = altazo.Current_EnergyCost - altazo.Enhanced_EnergyCost;
                        altazo.Enhanced_SAPchange = altazo.Enhanced_SAPvalue - altazo.Current_SAPvalue;
                        altazo.Enhanced_EIchange = altazo.Enhanced_EIvalue - altazo.Current_EIvalue;
                        altazo.Enhanced_PEreduction = altazo.Current_PrimaryEnergy - altazo.Enhanced_PrimaryEnergy;

                        altazo.Enhanced_CO2reductionM2 = altazo.Current_CO2emissionsM2 - altazo.Enhanced_CO2emissionsM2;
                        altazo.Enhanced_CostSavingM2 = altazo.Current_EnergyCostM2 - altazo.Enhanced_EnergyCostM2;
                        altazo.Enhanced_PEreductionM2 = altazo.Current_PrimaryEnergyM2 - altazo.Enhanced_PrimaryEnergyM2;
                        altazo.Enhanced_CO2reductionD = altazo.Current_CO2emissionsD - altazo.Enhanced_CO2emissionsD;
                        altazo.Enhanced_CostSavingD = altazo.Current_EnergyCostD - altazo.Enhanced_EnergyCostD;
                        altazo.Enhanced_PEreductionD = altazo.Current_PrimaryEnergyD - altazo.Enhanced_PrimaryEnergyD;

                        // Date Subrecord
                        Current_CO2emissions.Text = altazo.Current_CO2emissions.ToString("N1");
                        // Emissions show one decimal (N1), costs and primary energy none (N0), and
                        // SAP and EI values two (N2), with group separators from the current
                        // culture.
                        Current_EnergyCost.Text = altazo.Current_EnergyCost.ToString("N0");
                        Current_SAPvalue.Text = altazo.Current_SAPvalue.ToString("N2");
                        Current_EIvalue.Text = altazo.Current_EIvalue.ToString("N2");
                        Current_PrimaryEnergy.Text = altazo.Current_PrimaryEnergy.ToString("N0");

                        Potential_CO2emissions.Text = altazo.Potential_CO2emissions.ToString("N1");
                        // Reduction and saving labels get a percentage suffix from
                        // GetCO2Percentage or GetCostPercentage, measured against the current
                        // total; each measure row below uses the same pattern.
                        Potential_CO2reduction.Text = altazo.Potential_CO2reduction.ToString("N1") + GetCO2Percentage(altazo.Current_CO2emissions, altazo.Potential_CO2reduction);
                        Potential_EnergyCost.Text = altazo.Potential_EnergyCost.ToString("N0");
                        Potential_CostSaving.Text = altazo.Potential_CostSaving.ToString("N0") + GetCostPercentage(altazo.Current_EnergyCost, altazo.Potential_CostSaving);
                        Potential_SAPvalue.Text = altazo.Potential_SAPvalue.ToString("N2");
                        Potential_SAPchange.Text = altazo.Potential_SAPchange.ToString("N2");
                        Potential_EIvalue.Text = altazo.Potential_EIvalue.ToString("N2");
                        Potential_EIchange.Text = altazo.Potential_EIchange.ToString("N2");
                        Potential_PrimaryEnergy.Text = altazo.Potential_PrimaryEnergy.ToString("N0");

                        Enhanced_CO2emissions.Text = altazo.Enhanced_CO2emissions.ToString("N1");
                        Enhanced_CO2reduction.Text = altazo.Enhanced_CO2reduction.ToString("N1") + GetCO2Percentage(altazo.Current_CO2emissions, altazo.Enhanced_CO2reduction);
                        Enhanced_EnergyCost.Text = altazo.Enhanced_EnergyCost.ToString("N0");
                        Enhanced_CostSaving.Text = altazo.Enhanced_CostSaving.ToString("N0")+ GetCostPercentage(altazo.Current_EnergyCost, altazo.Enhanced_CostSaving);
                        Enhanced_SAPvalue.Text = altazo.Enhanced_SAPvalue.ToString("N2");
                        Enhanced_SAPchange.Text = altazo.Enhanced_SAPchange.ToString("N2");
                        Enhanced_EIvalue.Text = altazo.Enhanced_EIvalue.ToString("N2");
                        Enhanced_EIchange.Text = altazo.Enhanced_EIchange.ToString("N2");
                        Enhanced_PrimaryEnergy.Text = altazo.Enhanced_PrimaryEnergy.ToString("N0");

                        // Improvement Subrecords
                        for (int ind = 0; ind <= RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; ind++)
                        {
                            // Each measure builds on the Previous values that altazo provides for it,
                            // so results accumulate from one measure to the next.
                            altazo.SelectedIndex = ind;

                            altazo.SAPvalue = altazo.PreviousSAPvalue + altazo.SAPchange;
                            altazo.EIvalue = altazo.PreviousEIvalue + altazo.EIchange;
                            altazo.CO2emissions = altazo.PreviousCO2emissions - altazo.CO2reduction;
                            altazo.EnergyCost = altazo.PreviousEnergyCost - altazo.CostSaving;
                            altazo.PrimaryEnergy = altazo.PreviousPrimaryEnergy - altazo.PEreduction;
                            // Each measure's cumulative SAP and EI values are rounded and banded
                            // the same way as the overall figures.
                            altazo.SAPrating = Convert.ToInt16(Math.Round(altazo.SAPvalue));
                            altazo.SAPband = objSAP.GetSAPBand(altazo.SAPrating);
                            altazo.EIrating = Convert.ToInt16(Math.Round(altazo.EIvalue));
                            altazo.EIband = objSAP.GetSAPBand(altazo.EIrating);

                            // Only measures that affected at least one assessment get their labels
                            // written; rows for other measures are left as ClearImprovementValues
                            // set them.
                            if (altazo.AffectedCount > 0)
                            {
                                // Each label is found by aPrefix plus a fixed suffix; a missing
                                // label leaves its variable null, and setting its Text throws
                                // NullReferenceException.
                                lbl_count = (Label)tlpImprovements.Controls[aPrefix[ind] + "_AffectedCount"];
                                lbl_select = (Label)tlpImprovements.Controls[aPrefix[ind] + "_SelectedCount"];
                                lbl_co2em = (Label)tlpImprovements.Controls[aPrefix[ind] + "_CO2emissions"];
                                lbl_co2red = (Label)tlpImprovements.Controls[aPrefix[ind] + "_CO2reduction"];
                                lbl_enec = (Label)tlpImprovements.Controls[aPrefix[ind] + "_EnergyCost"];
                                lbl_enecsav = (Label)tlpImprovements.Controls[aPrefix[ind] + "_CostSaving"];
                                lbl_sapcha = (Label)tlpImprovements.Controls[aPrefix[ind] + "_SAPchange"];
                                lbl_sapval = (Label)tlpImprovements.Controls[aPrefix[ind] + "_SAPvalue"];
                                lbl_eicha = (Label)tlpImprovements.Controls[aPrefix[ind] + "_EIchange"];
                                lbl_eival = (Label)tlpImprovements.Controls[aPrefix[ind] + "_EIvalue"];
                                lbl_ener = (Label)tlpImprovements.Controls[aPrefix[ind] + "_PrimaryEnergy"];
                                lbl_pbpb = (Label)tlpImprovements.Controls[aPrefix[ind] + "_Payback"];
                                lbl_indcost = (Label)tlpImprovements.Controls[aPrefix[ind] + "_IndicativeCost"];

                                lbl_count.Text = altazo.AffectedCount.ToString("N0");
                                lbl_select.Text = altazo.SelectedCount.ToString("N0");
                                lbl_co2em.Text = altazo.CO2emissions.ToString("N1");
                                lbl_co2red.Text = altazo.CO2reduction.ToString("N1") + GetCO2Percentage(altazo.Current_CO2emissions, altazo.CO2reduction);
                                lbl_enec.Text = altazo.EnergyCost.ToString("N0");
                                lbl_enecsav.Text = altazo.CostSaving.ToString("N0") + GetCostPercentage(altazo.Current_EnergyCost, altazo.CostSaving);
                                lbl_sapcha.Text = altazo.SAPchange.ToString("N2");
                                lbl_sapval.Text = altazo.SAPvalue.ToString("N2");
                                lbl_eicha.Text = altazo.EIchange.ToString("N2");
                                lbl_eival.Text = altazo.EIvalue.ToString("N2");
                                lbl_ener.Text = altazo.PrimaryEnergy.ToString("N0");
                                // Payback and indicative cost are blanked for every shown measure,
                                // as this method computes neither.
                                lbl_pbpb.Text = "";
                                lbl_indcost.Text = "";
                            }
                        }

                        tlpImprovements.ResumeLayout(true);

                        // The export and report buttons are enabled only after a completed run
                        // with at least one valid assessment; the chart button is disabled here.
                        btnViewXL.Enabled = true;
                        btnViewPDF.Enabled = true;
                        btnViewChart.Enabled = false;
                        btnReports.Enabled = true;
                    }
                }

                // TotalCount shows the figure from sqlCount2 rather than the rows read, so after a
                // cancel it still shows the full count, while the error count covers only
                // properties processed before the stop.
                TotalCount.Text = iCount.ToString("N0");
                altazo.ErrorCount = iError;
                if (altazo.ErrorCount == 0) ErrorCount.Text = "0"; else ErrorCount.Text = iError.ToString("N0");

                // Setting Value to iCount fills the bar, and DoEvents lets it repaint before the
                // status panel is hidden.
                pbStatus.Value = iCount;
                Application.DoEvents();

                panelStatus.Visible = false;
                tlpHeader.Enabled = true;
                tlpImprovements.Enabled = true;
                tlpFooter.Enabled = true;
            }

            return blnOK;
		}
	}
}
