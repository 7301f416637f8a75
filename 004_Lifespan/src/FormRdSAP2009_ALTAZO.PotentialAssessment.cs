/*
 * Runs the RdSAP 2009 calculation over every dwelling record returned by a configured SQL
 * selection and builds portfolio-wide current, potential and enhanced figures, plus per-measure
 * figures, in the shared altazo object. For each record it reads the dwelling, runs the base
 * calculation, flags which improvement measures apply to that dwelling, then runs the improvement
 * calculation and adds the results to running sums in altazo. Once the reader is exhausted or the
 * user cancels, the sums are turned into per-dwelling and per-area averages, ratings, bands,
 * savings and paybacks, and written to the form's labels. Static values and indicative costs must
 * be loaded and altazo initialised before the record loop starts.
 */
using System;
using System.Data.SqlClient;
using System.Windows.Forms;
using Aspose.Cells;
using RdSAP2009;
using static RdSAP2009.SAP2009Calculations;
using static RdSAP2009.SAP2009;
using static RdSAP2009.SAP2009Outputs;

namespace Lifespan
{
    public partial class FormRdSAP2009_ALTAZO : System.Windows.Forms.Form
    {
        /// <summary>
        /// Returns false when validation fails, the reader cannot be opened, or the run is
        /// cancelled. It returns true otherwise, including when no dwelling calculated and nothing
        /// was displayed. The flag only chooses the dataset type, whether property codes are added
        /// to TotalPropertyCodes, and which of the chart and report buttons are enabled at the end.
        /// </summary>
        private Boolean
            CalculatePotentialAssessment(Boolean fReferenceAssessment)
        {
            // The plain objects hold the dwelling as read and its base results. The _Enhanced
            // objects are handed to the improvement calculation by ref to receive the improved
            // dwelling and its results.
            RdSAP2009Data
                objRdSAP2009Data,
                objRdSAP2009Data_Enhanced;

            SAP2009Data
                objSAP2009Data,
                objSAP2009Data_Enhanced;

            RdSAP2009.SAP2009Calculations.SAP2009Calc
                objSAP2009Results,
                objSAP2009Results_Enhanced;

            SAP2009Improvements
                objSAP2009Improvements;

            SAP2009EnergyUse
                objSAP2009EnergyUse;

            SAP2005SqlInterface
                objSQL = new SAP2005SqlInterface();

            SqlDataReader
                objSQLReader = null;

            Label
                lblImprovements_AffectedCount,
                lblImprovements_SelectedCount,
                lblImprovements_CostSaving,
                lblImprovements_SAPchange,
                lblImprovements_CO2emissions,
                lblImprovements_CO2reduction,
                lblImprovements_EnergyCost,
                lblImprovements_SAPvalue,
                lblImprovements_EIvalue,
                lblImprovements_EIchange,
                lblImprovements_PrimaryEnergy,
                lblImprovements_Payback,
                lblImprovements_IndicativeCost;

            string
                strSelectCMD = "",
                strSelectIC = "",
                strImprovements_Prefix,
                strPTC = "";

            // iTC is the count expected from the count query, iRC counts records read, iPC counts
            // dwellings that calculated without error, and iMC indexes the improvement measures.
            int
                iTC,
                iRC,
                iPC,
                iErrorCount,
                iMC;

            // dblTotalArea is the sum of dblField4 over the valid dwellings and is the divisor for
            // every M2 figure. dblDwellingSAPPoints only holds the current dwelling's value on its
            // way into that sum.
            double
                dblDwellingSAPPoints,
                dblTotalArea;

            bool
                fDataValid,
                fDwellingValid,
                fMore;

            // One property-code list per measure. With 22 slots,
            // sCarbonInHomes_Results.NoOfImprovements must not exceed 21, because every loop below
            // runs iMC from 0 up to and including it.
            string[][]
                strPC = new string[22][];

            // When validation fails, nothing below runs. The panels stay as they were and false is
            // returned.
            fDataValid = ValidateData();

            if (fDataValid == true)
            {
                // The three layout panels are disabled for the whole run, because
                // Application.DoEvents is called inside the loop and would otherwise let the user
                // work the form mid-calculation. They are enabled again at the end of this block
                // on every path that gets past validation.
                tlpHeader.Enabled = false;
                tlpImprovements.Enabled = false;
                tlpFooter.Enabled = false;

                //  Get the settings
                GetCalculationSQL(ref strSelectCMD, ref strSelectIC);

                //  Run a query to determine how many records in this selection...
                iTC = (int)objSQL.sqlCount2(strSelectIC);
                // iRC drives the progress bar while iPC is what the status text reports, so the
                // bar can run ahead of the "x of y" figure when dwellings fail.
                iRC = 0;
                iPC = 0;

                //  Initialise the counters
                iErrorCount = 0;
                dblDwellingSAPPoints = 0;
                dblTotalArea = 0;

                //  Open the database...
                fDataValid = objSQL.sqlOpenDR2(ref objSQLReader, strSelectCMD);

                if (fDataValid == true)
                {
                    // fCancel is reset before the loop and tested after each record. It can only
                    // change while Application.DoEvents lets UI events run.
                    fCancel = false;
                    panelStatus.Visible = true;
                    lblStatus.Text = "Analysing RdSAP 2009 (9.90) Energy Assessments (" + iPC.ToString() + " of " + iTC.ToString() + ")...";

                    // The bar's maximum is the count from the count query. If the selection
                    // returns more rows than that count, setting Value to iRC would exceed Maximum
                    // and throw.
                    pbStatus.Value = 0;
                    pbStatus.Minimum = 0;
                    pbStatus.Maximum = iTC;
                    // Lets the status panel paint before the long-running work starts.
                    Application.DoEvents();

                    fCalculated = true;

                    //  Load in all the static data...in particular fuel costs and co2 emission factors
                    objSAP.LoadStaticValues();

                    //  Now we can load the Improvements and IndicativeCosts into the array...
                    CarbonInHomes_IndicativeCosts_Load();

                    // Init takes the same checkbox value that later decides whether affected and
                    // selected counts are built here or taken from altazo. The two must agree for
                    // the run.
                    altazo.Init(UseTotalDwellingsSelected.Checked);

                    fMore = true;

                    // Clears the per-measure labels, so a measure that ends with AffectedCount of
                    // zero shows the cleared value rather than figures from an earlier run.
                    ClearImprovementValues();

                    TotalCount.Text = "0";
                    ErrorCount.Text = "0";

                    // The reference run and the notional run share this code. The dataset type
                    // recorded on altazo is the only part of the accumulated data that tells them
                    // apart.
                    if (fReferenceAssessment == true)
                        altazo.DatasetType = strDatasetType_Reference;
                    else
                        altazo.DatasetType = strDatasetType_Notional;

                    altazo.DatasetName = "Not Applicable";
                    altazo.DatasetDate = System.DateTime.Today;
                    // TotalCount on altazo is the expected record count, not the number of
                    // dwellings that calculated.
                    altazo.TotalCount = iTC;

                    // With UseTotalDwellingsSelected, each measure gets its own list of property
                    // codes, split from altazo.SelectedPropertyCodes. Otherwise each measure gets a
                    // one-element array holding an empty string. Either way every slot is non-null
                    // before it is passed by ref below.
                    for (iMC = 0; iMC <= sCarbonInHomes_Results.NoOfImprovements; iMC++)
                    {
                        // SelectedIndex switches which measure SelectedPropertyCodes refers to, so
                        // the split below yields each measure's own list.
                        altazo.SelectedIndex = iMC;

                        if (UseTotalDwellingsSelected.Checked == true)
                            strPC[iMC] = altazo.SelectedPropertyCodes.Split(aSeparator);
                        else
                        {
                            strPC[iMC] = new string[1];
                            strPC[iMC][0] = "";
                        }
                    }

                    // One pass per record. New result objects are created at the top of each pass
                    // so that nothing from the previous dwelling carries into the next.
                    while (fMore == true)
                    {
                        iRC++;
                        // The label shows valid dwellings so far (iPC), while the bar advances on
                        // every record read (iRC).
                        lblStatus.Text = "Analysing RdSAP 2009 (9.90) Energy Assessments (" + iPC.ToString() + " of " + iTC.ToString() + ")...";
                        pbStatus.Value = iRC;

                        Application.DoEvents();

                        objRdSAP2009Data = new RdSAP2009Data();
                        objSAP2009Data = new SAP2009Data();
                        objSAP2009Results = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

                        objRdSAP2009Data_Enhanced = new RdSAP2009Data();
                        objSAP2009Data_Enhanced = new SAP2009Data();
                        objSAP2009Results_Enhanced = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

                        objSAP2009Improvements = new SAP2009Improvements();

                        objSAP2009EnergyUse = new SAP2009EnergyUse();

                        //  Read in the DB for this Property...
                        strPTC = Convert.ToString(objSQLReader["PropertyCode"]);

                        objSAP.ReadReducedEnergyData(objSQLReader, ref objRdSAP2009Data);
                        // The calculator is initialised after reading and before each dwelling's
                        // calculation. This keeps state from the previous dwelling out of the run.
                        objSAP.CalculateRDSAP2009_Initialise2();

                        // The base RdSAP calculation fills the SAP data and results objects by
                        // ref. A false result sends the dwelling to the error list and skips the
                        // improvement step.
                        fDwellingValid = objSAP.CalculateRDSAP2009(ref objRdSAP2009Data, ref objSAP2009Data, ref objSAP2009Results, sapCalculationType.RDSAP, false);

                        //  Now for the improvementns...
                        if (fDwellingValid == true)
                        {
                            // The improvement calculation reads these selection flags, so every
                            // measure's flag must be set on the improvements object before
                            // RDCalculateImprovementMeasures is called.
                            for (iMC = 0; iMC <= sCarbonInHomes_Results.NoOfImprovements; iMC++)
                            {
                                objSAP2009Improvements.SelectedIndex = iMC;
                                // The measure's property-code list is passed by ref, so the helper
                                // may change the list held in strPC between dwellings.
                                objSAP2009Improvements.SelectedALTAZO = IsImprovementAndDwellingSelected(aPrefix[iMC], ref strPC[iMC], strPTC);
                            }

                            // Takes the base data and results as input and fills the enhanced
                            // objects, the improvements object and the energy-use object. A
                            // failure here also counts the dwelling as an error, even though its
                            // base calculation succeeded.
                            fDwellingValid = objSAP.RDCalculateImprovementMeasures(objRdSAP2009Data, objSAP2009Results, ref objRdSAP2009Data_Enhanced, ref objSAP2009Data_Enhanced, ref objSAP2009Results_Enhanced, ref objSAP2009Improvements, ref objSAP2009EnergyUse, sapCalculationType.RDSAP, true);
                        }

                        if (fDwellingValid == false)
                        {
                            // Failed dwellings add nothing to the sums or to iPC. They only grow
                            // the error count and the pipe-terminated ErrorPropertyCodes list, for
                            // example "P1|P7|".
                            iErrorCount++;
                            altazo.ErrorPropertyCodes += strPTC + "|";
                        }
                        else
                        {
                            iPC++;
                            // dblField4 from the base results is added to dblTotalArea. That total
                            // later divides every M2 accumulator, so it must only include
                            // dwellings that are also counted in iPC.
                            dblDwellingSAPPoints = objSAP2009Results.dblField4;
                            dblTotalArea += dblDwellingSAPPoints;

                            if (fReferenceAssessment == true)
                                altazo.TotalPropertyCodes += strPTC + "|";

                            // This is the only call in the loop that can affect the heating,
                            // water, cooling and lighting totals used after the loop. No line in
                            // this method adds to those totals directly.
                            CalculateHeatingWaterLighting(ref objSAP2009Data, ref objSAP2009Results);

                            // Each figure goes into up to three accumulators: a plain total, an M2
                            // total and a D total. After the loop the plain SAP and EI sums are
                            // divided by iPC, the plain CO2, cost and primary energy sums stay as
                            // totals, the M2 sums are divided by dblTotalArea and the D sums by
                            // iPC. The M2 CO2 sum takes the KG figure rather than the plain one.
                            altazo.Current_SAPvalue += objSAP2009Improvements.Current_SAPvalue;
                            altazo.Current_EIvalue += objSAP2009Improvements.Current_EIvalue;
                            altazo.Current_CO2emissions += objSAP2009Improvements.Current_CO2emissions;
                            altazo.Current_EnergyCost += objSAP2009Improvements.Current_EnergyCost;
                            altazo.Current_PrimaryEnergy += objSAP2009Improvements.Current_PrimaryEnergy;
                            altazo.Current_CO2emissionsM2 += objSAP2009Improvements.Current_CO2emissionsKG;
                            altazo.Current_EnergyCostM2 += objSAP2009Improvements.Current_EnergyCost;
                            altazo.Current_PrimaryEnergyM2 += objSAP2009Improvements.Current_PrimaryEnergy;
                            altazo.Current_CO2emissionsD += objSAP2009Improvements.Current_CO2emissions;
                            altazo.Current_EnergyCostD += objSAP2009Improvements.Current_EnergyCost;
                            altazo.Current_PrimaryEnergyD += objSAP2009Improvements.Current_PrimaryEnergy;

                            // The potential sums follow the same three-way pattern as the current
                            // ones, so the later current-minus-potential differences compare like
                            // with like.
                            altazo.Potential_SAPvalue += objSAP2009Improvements.Potential_SAPvalue;
                            altazo.Potential_EIvalue += objSAP2009Improvements.Potential_EIvalue;
                            altazo.Potential_CO2emissions += objSAP2009Improvements.Potential_CO2emissions;
                            altazo.Potential_EnergyCost += objSAP2009Improvements.Potential_EnergyCost;
                            altazo.Potential_PrimaryEnergy += objSAP2009Improvements.Potential_PrimaryEnergy;
                            altazo.Potential_CO2emissionsM2 += objSAP2009Improvements.Potential_CO2emissionsKG;
                            altazo.Potential_EnergyCostM2 += objSAP2009Improvements.Potential_EnergyCost;
                            altazo.Potential_PrimaryEnergyM2 += objSAP2009Improvements.Potential_PrimaryEnergy;
                            altazo.Potential_CO2emissionsD += objSAP2009Improvements.Potential_CO2emissions;
                            altazo.Potential_EnergyCostD += objSAP2009Improvements.Potential_EnergyCost;
                            altazo.Potential_PrimaryEnergyD += objSAP2009Improvements.Potential_PrimaryEnergy;

                            // The enhanced sums follow the same pattern again and are later
                            // compared against the current values in the same way.
                            altazo.Enhanced_SAPvalue += objSAP2009Improvements.Enhanced_SAPvalue;
                            altazo.Enhanced_EIvalue += objSAP2009Improvements.Enhanced_EIvalue;
                            altazo.Enhanced_CO2emissions += objSAP2009Improvements.Enhanced_CO2emissions;
                            altazo.Enhanced_EnergyCost += objSAP2009Improvements.Enhanced_EnergyCost;
                            altazo.Enhanced_PrimaryEnergy += objSAP2009Improvements.Enhanced_PrimaryEnergy;
                            altazo.Enhanced_CO2emissionsM2 += objSAP2009Improvements.Enhanced_CO2emissionsKG;
                            altazo.Enhanced_EnergyCostM2 += objSAP2009Improvements.Enhanced_EnergyCost;
                            altazo.Enhanced_PrimaryEnergyM2 += objSAP2009Improvements.Enhanced_PrimaryEnergy;
                            altazo.Enhanced_CO2emissionsD += objSAP2009Improvements.Enhanced_CO2emissions;
                            altazo.Enhanced_EnergyCostD += objSAP2009Improvements.Enhanced_EnergyCost;
                            altazo.Enhanced_PrimaryEnergyD += objSAP2009Improvements.Enhanced_PrimaryEnergy;

                            // Each pass points altazo, altazoIC and the improvements object at the same
                            // measure index, so the properties read and written below all refer to
                            // measure iMC.
                            for (iMC = 0; iMC <= sCarbonInHomes_Results.NoOfImprovements; iMC++)
                            {
                                objSAP2009Improvements.SelectedIndex = iMC;
                                altazoIC.SelectedIndex = iMC;
                                altazo.SelectedIndex = iMC;

                                // Only a "Recommended" status adds to the counts and indicative
                                // cost. The value sums after this if block are added for every
                                // valid dwelling, whatever the measure's status.
                                if (objSAP2009Improvements.Status == "Recommended")
                                {
                                    // When the selected-dwellings lists are in use, the affected
                                    // and selected counts come from altazo.Init instead and are not
                                    // incremented here.
                                    if (UseTotalDwellingsSelected.Checked == false)
                                    {
                                        altazo.AffectedCount++;
                                        altazo.AffectedPropertyCodes += strPTC + "|";

                                        altazo.SelectedCount++;
                                        altazo.SelectedPropertyCodes += strPTC + "|";
                                    }

                                    // The cost unit decides the multiplier. A per-dwelling cost is
                                    // added once. A per-m2 cost is multiplied by the area that
                                    // belongs to the measure, for example 20 × A_Area of 45 adds
                                    // 900 for measure 0. A per-item cost is multiplied by a count.
                                    // A measure index that has no branch under its unit adds
                                    // nothing.
                                    if (altazoIC.UOM == strUOM_dwelling)
                                        altazo.IndicativeCost += altazoIC.IndicativeCost;
                                    else if (altazoIC.UOM == strUOM_m2)
                                    {
                                        if (iMC == 0)
                                            altazo.IndicativeCost += (altazoIC.IndicativeCost * objSAP2009Improvements.A_Area);
                                        else if (iMC == 1)
                                            altazo.IndicativeCost += (altazoIC.IndicativeCost * objSAP2009Improvements.B_Area);
                                        else if (iMC == 3)
                                            altazo.IndicativeCost += (altazoIC.IndicativeCost * objSAP2009Improvements.D_Area);
                                        else if (iMC == O_Index)
                                            altazo.IndicativeCost += (altazoIC.IndicativeCost * objSAP2009Improvements.O_Area);
                                        else if (iMC == P_Index)
                                            altazo.IndicativeCost += (altazoIC.IndicativeCost * objSAP2009Improvements.P_Area);
                                        else if (iMC == 16)
                                            altazo.IndicativeCost += (altazoIC.IndicativeCost * objSAP2009Improvements.Q_Area);
                                    }
                                    else if (altazoIC.UOM == strUOM_item)
                                    {
                                        // For measure 4 the count is lights minus NoOfLEL. For
                                        // example, 12 lights with 5 NoOfLEL at 3 each adds 21.
                                        if (iMC == 4)
                                            altazo.IndicativeCost += (altazoIC.IndicativeCost * (objRdSAP2009Data.NoOfLights - objRdSAP2009Data.NoOfLEL));
                                        else if (iMC == L_Index)
                                            altazo.IndicativeCost += (altazoIC.IndicativeCost * objRdSAP2009Data.NoOfHeatedRooms);
                                    }
                                }

                                // These per-measure sums follow the same plain, M2 and D pattern
                                // as the dwelling-level sums, and are averaged in place after the
                                // loop.
                                altazo.SAPvalue += objSAP2009Improvements.SAPvalue;
                                altazo.EIvalue += objSAP2009Improvements.EIvalue;
                                altazo.CO2emissions += objSAP2009Improvements.CO2emissions;
                                altazo.EnergyCost += objSAP2009Improvements.EnergyCost;
                                altazo.PrimaryEnergy += objSAP2009Improvements.PrimaryEnergy;
                                altazo.CO2emissionsM2 += objSAP2009Improvements.CO2emissionsKG;
                                altazo.EnergyCostM2 += objSAP2009Improvements.EnergyCost;
                                altazo.PrimaryEnergyM2 += objSAP2009Improvements.PrimaryEnergy;
                                altazo.CO2emissionsD += objSAP2009Improvements.CO2emissions;
                                altazo.EnergyCostD += objSAP2009Improvements.EnergyCost;
                                altazo.PrimaryEnergyD += objSAP2009Improvements.PrimaryEnergy;
                            }
                        }

                        // The next record is read before the cancel check, so a cancel stops the
                        // loop after the current dwelling has been fully added.
                        fMore = objSQLReader.Read();

                        if (fCancel == true)
                        {
                            fMore = false;
                            // A cancel clears fDataValid, which skips all averaging and display
                            // and makes the method return false, although the counts and error
                            // list are still written below.
                            fDataValid = false;
                        }
                    }

                    //  Close the connection
                    objSQL.sqlCloseDR(ref objSQLReader);

                    // The iPC guard keeps every per-dwelling division off zero. dblTotalArea is
                    // not checked, so if it is zero the M2 divisions give Infinity or NaN rather
                    // than throwing, since these are double divisions.
                    if (fDataValid == true && iPC > 0)
                    {
                        // Layout is suspended while dozens of labels change and resumed once at
                        // the end.
                        tlpImprovements.SuspendLayout();

                        // The D and M2 values are taken from the raw totals before those totals
                        // are divided by 1000, so this order must stay. For example, a heating
                        // total of 5,000,000 with iPC 100 and area 8,000 gives D = 50 and M2 =
                        // 625, and the stored total then becomes 5,000.
                        altazo.CO2emissionsHeatingD = altazo.CO2emissionsHeating / 1000 / iPC;
                        altazo.CO2emissionsWaterD = altazo.CO2emissionsWater / 1000 / iPC;
                        altazo.CO2emissionsCoolingD = altazo.CO2emissionsCooling / 1000 / iPC;
                        altazo.CO2emissionsLightingD = altazo.CO2emissionsLighting / 1000 / iPC;

                        altazo.CO2emissionsHeatingM2 = altazo.CO2emissionsHeating / dblTotalArea;
                        altazo.CO2emissionsWaterM2 = altazo.CO2emissionsWater / dblTotalArea;
                        altazo.CO2emissionsCoolingM2 = altazo.CO2emissionsCooling / dblTotalArea;
                        altazo.CO2emissionsLightingM2 = altazo.CO2emissionsLighting / dblTotalArea;

                        altazo.CO2emissionsHeating /= 1000;
                        altazo.CO2emissionsWater /= 1000;
                        altazo.CO2emissionsCooling /= 1000;
                        altazo.CO2emissionsLighting /= 1000;

                        // Cost and primary energy by end use are only averaged per dwelling and
                        // per area. Unlike CO2, their totals are not divided by 1000.
                        altazo.EnergyCostHeatingD = altazo.EnergyCostHeating / iPC;
                        altazo.EnergyCostWaterD = altazo.EnergyCostWater / iPC;
                        altazo.EnergyCostCoolingD = altazo.EnergyCostCooling / iPC;
                        altazo.EnergyCostLightingD = altazo.EnergyCostLighting / iPC;

                        altazo.EnergyCostHeatingM2 = altazo.EnergyCostHeating / dblTotalArea;
                        altazo.EnergyCostWaterM2 = altazo.EnergyCostWater / dblTotalArea;
                        altazo.EnergyCostCoolingM2 = altazo.EnergyCostCooling / dblTotalArea;
                        altazo.EnergyCostLightingM2 = altazo.EnergyCostLighting / dblTotalArea;

                        altazo.PrimaryEnergyHeatingD = altazo.PrimaryEnergyHeating / iPC;
                        altazo.PrimaryEnergyWaterD = altazo.PrimaryEnergyWater / iPC;
                        altazo.PrimaryEnergyCoolingD = altazo.PrimaryEnergyCooling / iPC;
                        altazo.PrimaryEnergyLightingD = altazo.PrimaryEnergyLighting / iPC;

                        altazo.PrimaryEnergyHeatingM2 = altazo.PrimaryEnergyHeating / dblTotalArea;
                        altazo.PrimaryEnergyWaterM2 = altazo.PrimaryEnergyWater / dblTotalArea;
                        altazo.PrimaryEnergyCoolingM2 = altazo.PrimaryEnergyCooling / dblTotalArea;
                        altazo.PrimaryEnergyLightingM2 = altazo.PrimaryEnergyLighting / dblTotalArea;

                        // The rating rounds the averaged value with Math.Round's default to-even
                        // rule, so 64.5 becomes 64 and 65.5 becomes 66. The band is then looked up
                        // from that rounded rating.
                        altazo.Current_SAPvalue /= iPC;
                        altazo.Current_SAPrating = Convert.ToInt16(Math.Round(altazo.Current_SAPvalue));
                        altazo.Current_SAPband = objSAP.GetSAPBand(altazo.Current_SAPrating);

                        // EI follows the same steps as SAP and is also banded with GetSAPBand.
                        altazo.Current_EIvalue /= iPC;
                        altazo.Current_EIrating = Convert.ToInt16(Math.Round(altazo.Current_EIvalue));
                        altazo.Current_EIband = objSAP.GetSAPBand(altazo.Current_EIrating);

                        altazo.Current_CO2emissionsM2 /= dblTotalArea;
                        altazo.Current_EnergyCostM2 /= dblTotalArea;
                        altazo.Current_PrimaryEnergyM2 /= dblTotalArea;

                        altazo.Current_CO2emissionsD /= iPC;
                        altazo.Current_EnergyCostD /= iPC;
                        altazo.Current_PrimaryEnergyD /= iPC;

                        altazo.Potential_SAPvalue /= iPC;
                        altazo.Potential_SAPrating = Convert.ToInt16(Math.Round(altazo.Potential_SAPvalue));
                        altazo.Potential_SAPband = objSAP.GetSAPBand(altazo.Potential_SAPrating);

                        altazo.Potential_EIvalue /= iPC;
                        altazo.Potential_EIrating = Convert.ToInt16(Math.Round(altazo.Potential_EIvalue));
                        altazo.Potential_EIband = objSAP.GetSAPBand(altazo.Potential_EIrating);

                        altazo.Potential_CO2emissionsM2 /= dblTotalArea;
                        altazo.Potential_EnergyCostM2 /= dblTotalArea;
                        altazo.Potential_PrimaryEnergyM2 /= dblTotalArea;

                        altazo.Potential_CO2emissionsD /= iPC;
                        altazo.Potential_EnergyCostD /= iPC;
                        altazo.Potential_PrimaryEnergyD /= iPC;

                        // The CO2, cost and primary energy differences use the undivided portfolio
                        // totals, while the SAP and EI changes use the averages just computed. For
                        // example, averages of 55.30 current and 68.10 potential give a change of
                        // 12.80.
                        altazo.Potential_CO2reduction = altazo.Current_CO2emissions - altazo.Potential_CO2emissions;
                        altazo.Potential_CostSaving = altazo.Current_EnergyCost - altazo.Potential_EnergyCost;
                        altazo.Potential_SAPchange = altazo.Potential_SAPvalue - altazo.Current_SAPvalue;
                        altazo.Potential_EIchange = altazo.Potential_EIvalue - altazo.Current_EIvalue;
                        altazo.Potential_PEreduction = altazo.Current_PrimaryEnergy - altazo.Potential_PrimaryEnergy;

                        // The M2 and D differences are taken after their own divisions, so each
                        // one is a per-area or per-dwelling saving.
                        altazo.Potential_CO2reductionM2 = altazo.Current_CO2emissionsM2 - altazo.Potential_CO2emissionsM2;
                        altazo.Potential_CostSavingM2 = altazo.Current_EnergyCostM2 - altazo.Potential_EnergyCostM2;
                        altazo.Potential_PEreductionM2 = altazo.Current_PrimaryEnergyM2 - altazo.Potential_PrimaryEnergyM2;

                        altazo.Potential_CO2reductionD = altazo.Current_CO2emissionsD - altazo.Potential_CO2emissionsD;
                        altazo.Potential_CostSavingD = altazo.Current_EnergyCostD - altazo.Potential_EnergyCostD;
                        altazo.Potential_PEreductionD = altazo.Current_PrimaryEnergyD - altazo.Potential_PrimaryEnergyD;

                        // The enhanced block repeats the potential steps, averaging, rounding,
                        // banding and differencing against the current values.
                        altazo.Enhanced_SAPvalue /= iPC;
                        altazo.Enhanced_SAPrating = Convert.ToInt16(Math.Round(altazo.Enhanced_SAPvalue));
                        altazo.Enhanced_SAPband = objSAP.GetSAPBand(altazo.Enhanced_SAPrating);

                        altazo.Enhanced_EIvalue /= iPC;
                        altazo.Enhanced_EIrating = Convert.ToInt16(Math.Round(altazo.Enhanced_EIvalue));
                        altazo.Enhanced_EIband = objSAP.GetSAPBand(altazo.Enhanced_EIrating);

                        altazo.Enhanced_CO2emissionsM2 /= dblTotalArea;
                        altazo.Enhanced_EnergyCostM2 /= dblTotalArea;
                        altazo.Enhanced_PrimaryEnergyM2 /= dblTotalArea;

                        altazo.Enhanced_CO2emissionsD /= iPC;
                        altazo.Enhanced_EnergyCostD /= iPC;
                        altazo.Enhanced_PrimaryEnergyD /= iPC;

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

                        // N1, N0 and N2 give one decimal place for CO2, none for cost and primary
                        // energy, and two for SAP and EI values and changes.
                        Current_CO2emissions.Text = altazo.Current_CO2emissions.ToString("N1");
                        Current_EnergyCost.Text = altazo.Current_EnergyCost.ToString("N0");
                        Current_SAPvalue.Text = altazo.Current_SAPvalue.ToString("N2");
                        Current_EIvalue.Text = altazo.Current_EIvalue.ToString("N2");
                        Current_PrimaryEnergy.Text = altazo.Current_PrimaryEnergy.ToString("N0");

                        Potential_CO2emissions.Text = altazo.Potential_CO2emissions.ToString("N1");
                        // The reduction text is the formatted reduction followed by whatever
                        // GetCO2Percentage returns for the current total and that reduction. The
                        // cost lines use GetCostPercentage in the same way.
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
                        Enhanced_CostSaving.Text = altazo.Enhanced_CostSaving.ToString("N0") + GetCostPercentage(altazo.Current_EnergyCost, altazo.Enhanced_CostSaving);
                        Enhanced_SAPvalue.Text = altazo.Enhanced_SAPvalue.ToString("N2");
                        Enhanced_SAPchange.Text = altazo.Enhanced_SAPchange.ToString("N2");
                        Enhanced_EIvalue.Text = altazo.Enhanced_EIvalue.ToString("N2");
                        Enhanced_EIchange.Text = altazo.Enhanced_EIchange.ToString("N2");
                        Enhanced_PrimaryEnergy.Text = altazo.Enhanced_PrimaryEnergy.ToString("N0");

                        // Second pass over the measures, on the sums that the record loop built
                        // per index.
                        for (iMC = 0; iMC <= sCarbonInHomes_Results.NoOfImprovements; iMC++)
                        {
                            altazo.SelectedIndex = iMC;

                            // The per-measure accumulators are averaged in place. A second pass
                            // over the same altazo state without Init would divide them again.
                            altazo.SAPvalue /= iPC;
                            // EI is averaged here alongside SAP, and both are then rounded and
                            // banded in the same way as the portfolio values.
                            altazo.EIvalue /= iPC;
                            altazo.SAPrating = Convert.ToInt16(Math.Round(altazo.SAPvalue));
                            altazo.SAPband = objSAP.GetSAPBand(altazo.SAPrating);
                            altazo.EIrating = Convert.ToInt16(Math.Round(altazo.EIvalue));
                            altazo.EIband = objSAP.GetSAPBand(altazo.EIrating);
                            // As at portfolio level, M2 sums are divided by total area and D sums
                            // by the number of valid dwellings.
                            altazo.CO2emissionsM2 /= dblTotalArea;
                            altazo.EnergyCostM2 /= dblTotalArea;
                            altazo.PrimaryEnergyM2 /= dblTotalArea;
                            altazo.CO2emissionsD /= iPC;
                            altazo.EnergyCostD /= iPC;
                            altazo.PrimaryEnergyD /= iPC;
                            // Each measure's change is taken against the Previous values held in
                            // altazo for that index, not against the current dwelling state.
                            altazo.SAPchange = altazo.SAPvalue - altazo.PreviousSAPvalue;
                            // For the differences, each Previous value on altazo is subtracted
                            // from, or has subtracted from it, the averaged value for the same
                            // measure.
                            altazo.EIchange = altazo.EIvalue - altazo.PreviousEIvalue;
                            altazo.CO2reduction = altazo.PreviousCO2emissions - altazo.CO2emissions;
                            altazo.CostSaving = altazo.PreviousEnergyCost - altazo.EnergyCost;
                            altazo.PEreduction = altazo.PreviousPrimaryEnergy - altazo.PrimaryEnergy;
                            altazo.CO2reductionM2 = altazo.PreviousCO2emissionsM2 - altazo.CO2emissionsM2;
                            altazo.CostSavingM2 = altazo.PreviousEnergyCostM2 - altazo.EnergyCostM2;
                            altazo.PEreductionM2 = altazo.PreviousPrimaryEnergyM2 - altazo.PrimaryEnergyM2;
                            altazo.CO2reductionD = altazo.PreviousCO2emissionsD - altazo.CO2emissionsD;
                            altazo.CostSavingD = altazo.PreviousEnergyCostD - altazo.EnergyCostD;
                            altazo.PEreductionD = altazo.PreviousPrimaryEnergyD - altazo.PrimaryEnergyD;
                            // Payback is set only when both indicative cost and cost saving are
                            // positive. Otherwise the value already in altazo is left untouched and
                            // still displayed.
                            if (altazo.IndicativeCost > 0 && altazo.CostSaving > 0)
                                altazo.Payback = altazo.IndicativeCost / altazo.CostSaving;

                            // Only measures that affected at least one dwelling get their labels
                            // filled. Others keep what ClearImprovementValues left in them.
                            if (altazo.AffectedCount > 0)
                            {
                                strImprovements_Prefix = aPrefix[iMC];
                                // Labels are found by the measure's prefix plus a fixed suffix.
                                // Every such label must exist in tlpImprovements, because the
                                // Controls indexer returns null for a missing name and setting
                                // Text on it would throw.
                                lblImprovements_AffectedCount = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_AffectedCount"];
                                lblImprovements_SelectedCount = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_SelectedCount"];
                                lblImprovements_CO2emissions = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_CO2emissions"];
                                lblImprovements_CO2reduction = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_CO2reduction"];
                                lblImprovements_EnergyCost = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_EnergyCost"];
                                lblImprovements_CostSaving = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_CostSaving"];
                                lblImprovements_SAPvalue = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_SAPvalue"];
                                lblImprovements_SAPchange = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_SAPchange"];
                                lblImprovements_EIvalue = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_EIvalue"];
                                lblImprovements_EIchange = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_EIchange"];
                                lblImprovements_PrimaryEnergy = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_PrimaryEnergy"];
                                lblImprovements_Payback = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_Payback"];
                                lblImprovements_IndicativeCost = (Label)tlpImprovements.Controls[strImprovements_Prefix + "_IndicativeCost"];

                                lblImprovements_AffectedCount.Text = altazo.AffectedCount.ToString("N0");
                                lblImprovements_SelectedCount.Text = altazo.SelectedCount.ToString("N0");
                                lblImprovements_CO2emissions.Text = altazo.CO2emissions.ToString("N1");
                                // Per-measure percentages are taken against the portfolio's
                                // current CO2 total and current energy cost, not against a
                                // per-measure baseline.
                                lblImprovements_CO2reduction.Text = altazo.CO2reduction.ToString("N1") + GetCO2Percentage(altazo.Current_CO2emissions, altazo.CO2reduction);
                                lblImprovements_EnergyCost.Text = altazo.EnergyCost.ToString("N0");
                                lblImprovements_CostSaving.Text = altazo.CostSaving.ToString("N0") + GetCostPercentage(altazo.Current_EnergyCost, altazo.CostSaving);
                                lblImprovements_SAPvalue.Text = altazo.SAPvalue.ToString("N2");
                                lblImprovements_SAPchange.Text = altazo.SAPchange.ToString("N2");
                                lblImprovements_EIvalue.Text = altazo.EIvalue.ToString("N2");
                                lblImprovements_EIchange.Text = altazo.EIchange.ToString("N2");
                                lblImprovements_PrimaryEnergy.Text = altazo.PrimaryEnergy.ToString("N0");
                                // Payback shows one decimal place. For example, an indicative cost
                                // of 90,000 against a saving of 15,000 shows 6.0.
                                lblImprovements_Payback.Text = altazo.Payback.ToString("N1");
                                lblImprovements_IndicativeCost.Text = altazo.IndicativeCost.ToString("N0");
                            }
                        }

                        tlpImprovements.ResumeLayout(true);

                        // The spreadsheet and PDF views are enabled for both run types. The chart
                        // button is enabled only for the notional run, and the reports button only
                        // for the reference run.
                        btnViewXL.Enabled = true;
                        btnViewPDF.Enabled = true;
                        btnViewChart.Enabled = !fReferenceAssessment;
                        btnReports.Enabled = fReferenceAssessment;
                    }
                }

                // This block runs after a completed run, a cancelled run, or a run with no valid
                // dwellings alike. The total shown is the expected count from the count query, not
                // the number of dwellings processed.
                TotalCount.Text = iTC.ToString("N0");
                // iErrorCount counts dwellings whose base or improvement calculation returned
                // false.
                altazo.ErrorCount = iErrorCount;

                // The error count is stored on altazo as well, for use by the reports and exports.
                if (altazo.ErrorCount == 0)
                    ErrorCount.Text = "0";
                else
                    ErrorCount.Text = iErrorCount.ToString("N0");

                //  All done!
                pbStatus.Value = iTC;

                // Lets the final progress value paint before the status panel is hidden.
                Application.DoEvents();

                panelStatus.Visible = false;

                // Re-enabling here covers the cancelled path too, since it is outside the display
                // block.
                tlpHeader.Enabled = true;
                tlpImprovements.Enabled = true;
                tlpFooter.Enabled = true;
            }

            // Returns the last state of fDataValid: validation, the reader opening, and no cancel.
            return fDataValid;
        }
    }
}
