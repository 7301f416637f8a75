/*
 * Runs the form's calculate-and-save actions and produces its outputs: a CSV summary, two PDF
 * reports and a chart dialog, plus a text list of result fields for storage. Both calculate
 * handlers follow one pattern: they run a calculation, then call SaveAssessment only if fCancel is
 * false and the calculation returned true. Each output is built from one of two sources. The CSV
 * copies the label texts of each improvement row in tlpImprovements, while the PDFs, the charts
 * and FormatALTAZOFields read the results held in this.altazo. All of them use aPrefix to find or
 * name each row and share the same inclusive loop bound.
 */
using System;
using System.IO;
using System.Windows.Forms;

namespace Lifespan
{
    public partial class FormRdSAP2009_ALTAZO : Form
    {
        /// <summary>
        /// Recalculates the potential assessment as the Reference dataset and saves it. When
        /// fCalculated is already true the user must confirm first, and a No answer leaves
        /// DatasetType and the stored reference untouched.
        /// </summary>
        private void btnCalculateReference_Click(object sender, EventArgs e)
        {
            bool fProceed = true;

            if (fCalculated == true)
            {
                fProceed = objGeneral.YesNo("You have chosen to Calculate and Save the Reference Assessment.  " +
                                            "Therefore, the Existing Reference Assessment will be Overwritten.\n\n" +
                                            "Do you wish to Continue?");
            }

            if (fProceed == true)
            {
                // Set the Dataset Type to Reference.
                //
                DatasetType.Text = strDatasetType_Reference;

                // The true argument is passed both here and to SaveAssessment, keeping this
                // calculation and save on the reference path; btnCalculateNotional_Click passes
                // false to both.
                fProceed = CalculatePotentialAssessment(true);
                // fCancel is read only after the calculation returns, and the save needs both
                // fCancel false and a true result, so either signal on its own skips the save.
                if (this.fCancel == false)
                {
                    if (fProceed == true)
                    {
                        SaveAssessment(true);
                    }
                }
            }
        }

        /// <summary>
        /// Calculates and saves the non-reference dataset. A Notional assessment type goes through
        /// the potential calculation with false and leaves DatasetType as it is; any other type
        /// sets DatasetType to Actual and runs the actual calculation instead.
        /// </summary>
        private void btnCalculateNotional_Click(object sender, EventArgs e)
        {
            bool fProceed;

            if (AssessmentType.Text == strAssessmentType_Notional)
            {
                fProceed = CalculatePotentialAssessment(false);
            }
            else
            {
                // Set the Dataset Type to Actual.
                //
                DatasetType.Text = strDatasetType_Actual;

                fProceed = CalculateActualAssessment();
            }

            // Same gate as the reference handler: SaveAssessment(false) runs only when fCancel is
            // false and the chosen calculation returned true.
            if (this.fCancel == false)
            {
                if (fProceed == true)
                {
                    SaveAssessment(false);
                }
            }
        }

        /// <summary>
        /// Writes CiHA_Summary.csv from the text currently shown in the form's labels, not from
        /// this.altazo, so the file matches what the screen displays. It then opens the file
        /// through Process.Start, which hands the path to whatever program the system associates
        /// with .csv files.
        /// </summary>
        private void btnViewXL_Click(object sender, EventArgs e)
        {
            RdSAP2009.SAP2009Outputs objOutputs;
            objOutputs = new RdSAP2009.SAP2009Outputs();

            StreamWriter strmErrors = null;

            objGeneral.ShowHourglass(true);

            // Optional ...
            // Define or Create or Open the Output Directory ...
            //
            String directoryName;
            directoryName = objGeneral.GetApplicationPath() + strOutputDir;
            objGeneral.CreateFolder(directoryName);

            // Define or Create or Open the Project Code Directory ...
            //
            String fileName;
            // The folder layout is the application path plus strOutputDir, then a subfolder named
            // CiHA_ followed by the project code. For project code 42 the file lands in
            // ...\CiHA_42\CiHA_Summary.csv, and both PDF handlers use the same folder.
            fileName = "CiHA_" + this.intProjectCode;

            directoryName = objGeneral.GetApplicationPath() + strOutputDir + @"\" + fileName;
            objGeneral.CreateFolder(directoryName);

            // Open the Output File ...
            //
            fileName = "CiHA_Summary.csv";

            string filePath = directoryName + "\\" + fileName;
            // The false argument means overwrite, so an existing CiHA_Summary.csv in the project
            // folder is replaced rather than appended to.
            strmErrors = new StreamWriter(filePath, false);

            string strLine;

            strLine = "CARBON IN HOMES ASSESSMENT - SUMMARY";
            strmErrors.WriteLine(strLine);
            strmErrors.WriteLine("");
            strmErrors.WriteLine("");

            // Each header row is a label, a comma and then a value, so a spreadsheet shows the
            // label in the first column and the value in the second.
            strLine = "Assessment Name : ," + this.AssessmentName.Text;
            strmErrors.WriteLine(strLine);

            strLine = "Assessment Date : ," + this.AssessmentDate.Value.ToShortDateString();
            strmErrors.WriteLine(strLine);

            strLine = "Assessment Type : ," + this.AssessmentType.Text;
            strmErrors.WriteLine(strLine);

            // The dataset type row is written only for Actual assessments, where DatasetType tells
            // the Reference dataset from the Actual one; other assessment types have no such row.
            if (this.AssessmentType.Text == strAssessmentType_Actual)
            {
                if (this.DatasetType.Text == strDatasetType_Reference)
                {
                    strLine = "Dataset Type : ,Reference";
                }
                else
                {
                    strLine = "Dataset Type : ,Actual";
                }
                strmErrors.WriteLine(strLine);
            }

            strLine = "Subset Type : ," + this.SubsetType.Text;
            strmErrors.WriteLine(strLine);

            // A named subset gets an extra row that pairs its type with SubsetName. The two
            // whole-stock choices, All Properties and Selected Properties, have no name to print.
            if (this.SubsetType.Text != "All Properties" && this.SubsetType.Text != "Selected Properties")
            {
                strLine = this.SubsetType.Text + " : ," + this.SubsetName.Text;
                strmErrors.WriteLine(strLine);
            }

            strLine = "Total Dwellings with RdSAP 2009 (9.90) Data : ," + this.TotalCount.Text;
            strmErrors.WriteLine(strLine);

            strLine = "Total Dwellings with RdSAP 2009 (9.90) Calculation Errors : ," + this.ErrorCount.Text;
            strmErrors.WriteLine(strLine);

            // Add Line ...
            //
            strLine = "==================================================";
            strmErrors.WriteLine(strLine);

            // Together these two heading rows form a 14-column header, with the second row
            // continuing the first column by column (Dwellings over Affected, CO2 over Emissions).
            // The blank second column heads the measure letter, and each data row below must keep
            // this same 14-column order.
            strLine = "Selected,,Improvement Measures,Dwellings,Dwellings,CO2,CO2,Energy,Cost,Mean,Mean,Mean,Mean,Energy";
            strmErrors.WriteLine(strLine);

            strLine = ",,,Affected,Selected,Emissions,Reduction,Cost,Saving,SAP Value,SAP Change,EI Value,EI Change,Use";
            strmErrors.WriteLine(strLine);

            // Add Line ...
            //
            strLine = "==================================================";
            strmErrors.WriteLine(strLine);

            CheckBox objCB;
            Label objAffectedCount;
            Label objSelectedCount;

            Label objLetter, objMeasure;
            Label objCO2emissions, objCO2reduction, objEnergyCost, objCostSaving;
            Label objSAPvalue, objSAPchange, objEIvalue, objEIchange;
            Label objPrimaryEnergy;

            string strSelected;

            // The bound is inclusive, so NoOfImprovements + 1 rows are written, for indices 0
            // through NoOfImprovements. aPrefix must therefore hold at least that many entries,
            // and every loop in this file uses the same bound.
            for (int i = 0; i <= RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; i++)
            {
                // Each row's controls are found in tlpImprovements by name, built as aPrefix[i]
                // plus a suffix. A name that is not found gives null and the first Checked or Text
                // read throws. Each row therefore needs all 14 named controls, and the _Selected
                // one must be an EnhancedCheckBox or the cast fails.
                objCB = (Custom_Controls.EnhancedCheckBox)this.tlpImprovements.Controls[this.aPrefix[i] + "_Selected"];
                if (objCB.Checked == true)
                {
                    strSelected = "Yes";
                }
                else
                {
                    strSelected = "No";
                }

                objLetter = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_Letter"];
                objMeasure = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_Measure"];

                objAffectedCount = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_AffectedCount"];
                objSelectedCount = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_SelectedCount"];

                objCO2emissions = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_CO2emissions"];
                objCO2reduction = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_CO2reduction"];

                objEnergyCost = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_EnergyCost"];
                objCostSaving = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_CostSaving"];

                objSAPvalue = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_SAPvalue"];
                objSAPchange = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_SAPchange"];

                objEIvalue = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_EIvalue"];
                objEIchange = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_EIchange"];

                objPrimaryEnergy = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_PrimaryEnergy"];

                // Every data cell is wrapped in double quotes so that commas inside a measure
                // description stay in one cell. A checked row therefore starts
                // "Yes","<letter>","<measure>", followed by the eleven figure cells in header
                // order.
                strLine = "\"" + strSelected + "\",\"" + objLetter.Text + "\",\"" + objMeasure.Text + "\",\"" +
                        objAffectedCount.Text + "\",\"" + objSelectedCount.Text + "\",\"" +
                        objCO2emissions.Text + "\",\"" + objCO2reduction.Text + "\",\"" +
                        objEnergyCost.Text + "\",\"" + objCostSaving.Text + "\",\"" +
                        objSAPvalue.Text + "\",\"" + objSAPchange.Text + "\",\"" +
                        objEIvalue.Text + "\",\"" + objEIchange.Text + "\",\"" +
                        objPrimaryEnergy.Text + "\"";

                strmErrors.WriteLine(strLine);
            }

            // Close the Output Summary file ...
            //
            strmErrors.Close();
            strmErrors = null;

            // Display the Output File ...
            //
            System.Diagnostics.Process.Start(filePath);

            // The hourglass is turned off only after the file has been closed and handed to
            // Process.Start.
            objGeneral.ShowHourglass(false);
        }

        /// <summary>
        /// Builds the assessment definition and measure selections, then renders CiHA_Summary.pdf
        /// from the definition together with this.altazo into the same per-project folder, and opens
        /// it.
        /// </summary>
        private void btnViewPDF_Click(object sender, EventArgs e)
        {
            RdSAP2009.SAP2009Outputs objOutputs;
            objOutputs = new RdSAP2009.SAP2009Outputs();

            RdSAP2009.SAP2009Outputs.sCarbonInHomes_Def altazoDefinition;
            altazoDefinition = new RdSAP2009.SAP2009Outputs.sCarbonInHomes_Def();

            objGeneral.ShowHourglass(true);


            altazoDefinition.ProjectCode = this.intProjectCode;

            altazoDefinition.AssessmentName = this.AssessmentName.Text;
            altazoDefinition.AssessmentDate = this.AssessmentDate.Value;
            altazoDefinition.AssessmentType = this.AssessmentType.Text;

            altazoDefinition.SubsetType = this.SubsetType.Text;
            altazoDefinition.SubsetName = this.SubsetName.Text;

            CheckBox objCB;
            Label objLetter, objMeasure;

            // This is the same inclusive loop as the CSV export, but only each row's check box,
            // letter and measure are copied. The figures printed in the PDF come from this.altazo
            // rather than from the labels.
            for (int i = 0; i <= RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; i++)
            {
                objCB = (Custom_Controls.EnhancedCheckBox)this.tlpImprovements.Controls[this.aPrefix[i] + "_Selected"];
                objLetter = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_Letter"];
                objMeasure = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_Measure"];

                // SelectedIndex is assigned before Selected, Letter and Measure in each pass,
                // matching the indexed pattern used on this.altazo in FormatALTAZOFields.
                altazoDefinition.SelectedIndex = i;

                altazoDefinition.Selected = objCB.Checked;
                altazoDefinition.Letter = objLetter.Text;
                altazoDefinition.Measure = objMeasure.Text;
            }

            // Optional ...
            // Define or Create or Open the Output Directory ...
            //
            String directoryName;
            directoryName = objGeneral.GetApplicationPath() + strOutputDir;
            objGeneral.CreateFolder(directoryName);

            // Define or Create or Open the Project Code Directory ...
            //
            String fileName;
            // The file goes to the same CiHA_<project code> folder as the CSV, so all outputs for
            // one project sit together.
            fileName = "CiHA_" + this.intProjectCode;

            directoryName = objGeneral.GetApplicationPath() + strOutputDir + @"\" + fileName;
            objGeneral.CreateFolder(directoryName);

            // Open the Output File ...
            //
            fileName = "CiHA_Summary.pdf";

            String filePath = directoryName + "\\" + fileName;

            // The banner text is built separately, even though the definition also carries
            // AssessmentName.
            String strBanner = "Assessment Name : " + this.AssessmentName.Text;
            // Passes this.altazo as well as the definition, because the summary PDF also prints the
            // calculated figures.
            objOutputs.SaveALTAZO(filePath, RdSAP2009.SAP2009Outputs.sapOutputType.altazoOutputType_Summary, strBanner, altazoDefinition, this.altazo);

            // Display the Output File ...
            //
            System.Diagnostics.Process.Start(filePath);

            objGeneral.ShowHourglass(false);
        }

        /// <summary>
        /// Builds the same definition as the PDF handlers and hands it, with this.altazo, to the
        /// chart form. Unlike those handlers it writes no file and does not show the hourglass.
        /// </summary>
        private void btnViewChart_Click(object sender, EventArgs e)
        {
            RdSAP2009.SAP2009Outputs.sCarbonInHomes_Def altazoDefinition;
            altazoDefinition = new RdSAP2009.SAP2009Outputs.sCarbonInHomes_Def();

            altazoDefinition.ProjectCode = this.intProjectCode;

            altazoDefinition.AssessmentName = this.AssessmentName.Text;
            altazoDefinition.AssessmentDate = this.AssessmentDate.Value;
            altazoDefinition.AssessmentType = this.AssessmentType.Text;

            altazoDefinition.SubsetType = this.SubsetType.Text;
            altazoDefinition.SubsetName = this.SubsetName.Text;

            CheckBox objCB;
            Label objLetter, objMeasure;

            for (int i = 0; i <= RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; i++)
            {
                objCB = (Custom_Controls.EnhancedCheckBox)this.tlpImprovements.Controls[this.aPrefix[i] + "_Selected"];
                objLetter = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_Letter"];
                objMeasure = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_Measure"];

                altazoDefinition.SelectedIndex = i;

                altazoDefinition.Selected = objCB.Checked;
                altazoDefinition.Letter = objLetter.Text;
                altazoDefinition.Measure = objMeasure.Text;
            }

            // Display Screen as a Modal Dialog Form ...
            //
            FormRdSAP2009_ALTAZO_Charts fm = new FormRdSAP2009_ALTAZO_Charts();
            // InitCharts runs before the form is shown, so the charts are already built from the
            // definition and results when the dialog appears.
            fm.InitCharts(altazoDefinition, this.altazo);
            // The form's Location is already in screen coordinates, so the chart dialog opens
            // relative to this form.
            fm.Location = this.Location;
            // ShowDialog blocks this handler until the chart form is closed.
            fm.ShowDialog();
        }

        private void btnReports_Click(object sender, EventArgs e)
        {
            // Places the menu's top-left corner cmMain.Height pixels above the button's top edge,
            // so the menu opens directly above the button instead of over it.
            cmMain.Show(btnReports, 0, -cmMain.Height);
        }

        private void miHeader_Click(object sender, EventArgs e)
        {
            // The header item runs no report; its click only sets the menu visible.
            cmMain.Visible = true;
        }

        /// <summary>
        /// Writes the CO2 savings analysis PDF, CiHA_AnalysisCO2.pdf. Unlike the summary PDF,
        /// SaveALTAZO is called without this.altazo, so only the definition and selections are passed.
        /// </summary>
        private void miCO2reduction_Click(object sender, EventArgs e)
        {
            RdSAP2009.SAP2009Outputs objOutputs;
            objOutputs = new RdSAP2009.SAP2009Outputs();

            RdSAP2009.SAP2009Outputs.sCarbonInHomes_Def altazoDefinition;
            altazoDefinition = new RdSAP2009.SAP2009Outputs.sCarbonInHomes_Def();

            objGeneral.ShowHourglass(true);


            altazoDefinition.ProjectCode = this.intProjectCode;

            altazoDefinition.AssessmentName = this.AssessmentName.Text;
            altazoDefinition.AssessmentDate = this.AssessmentDate.Value;
            altazoDefinition.AssessmentType = this.AssessmentType.Text;

            altazoDefinition.SubsetType = this.SubsetType.Text;
            altazoDefinition.SubsetName = this.SubsetName.Text;

            CheckBox objCB;
            Label objLetter, objMeasure;

            // This per-row copy is the same as the one in the summary PDF handler.
            for (int i = 0; i <= RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; i++)
            {
                objCB = (Custom_Controls.EnhancedCheckBox)this.tlpImprovements.Controls[this.aPrefix[i] + "_Selected"];
                objLetter = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_Letter"];
                objMeasure = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_Measure"];

                altazoDefinition.SelectedIndex = i;

                altazoDefinition.Selected = objCB.Checked;
                altazoDefinition.Letter = objLetter.Text;
                altazoDefinition.Measure = objMeasure.Text;
            }

            // Optional ...
            // Define or Create or Open the Output Directory ...
            //
            String directoryName;
            directoryName = objGeneral.GetApplicationPath() + strOutputDir;
            objGeneral.CreateFolder(directoryName);

            // Define or Create or Open the Project Code Directory ...
            //
            String fileName;
            fileName = "CiHA_" + this.intProjectCode;

            directoryName = objGeneral.GetApplicationPath() + strOutputDir + @"\" + fileName;
            objGeneral.CreateFolder(directoryName);

            // Open the Output File ...
            //
            fileName = "CiHA_AnalysisCO2.pdf";

            // For project code 42 this resolves to the application path, strOutputDir,
            // \CiHA_42\CiHA_AnalysisCO2.pdf.
            String filePath = directoryName + "\\" + fileName;

            String strBanner = "Assessment Name : " + this.AssessmentName.Text;
            objOutputs.SaveALTAZO(filePath, RdSAP2009.SAP2009Outputs.sapOutputType.altazoOutputType_AnalysisCO2, strBanner, altazoDefinition);

            // Display the Output File ...
            //
            System.Diagnostics.Process.Start(filePath);

            objGeneral.ShowHourglass(false);
        }

        /// <summary>
        /// Builds the comma-separated "Column = value" list for the stored record from this.altazo.
        /// Text and date fields pass through objSql.sqlText and objSql.sqlTime, while numeric
        /// fields are appended with default ToString formatting, so the output depends on the
        /// current culture's number format.
        /// </summary>
        private string FormatALTAZOFields()
        {
            // A new interface object is created on each call and is used here only for the sqlText
            // and sqlTime conversions.
            SAP2005SqlInterface objSql = new SAP2005SqlInterface();
            string strFields = "";

            // ProjectCode is written first with no leading separator, and every later piece starts
            // with ", ", so the result neither begins nor ends with a comma. For project 42 it
            // starts "ProjectCode = 42, DatasetType = ".
            strFields += "ProjectCode = " + this.intProjectCode;

            strFields += ", DatasetType = " + objSql.sqlText(altazo.DatasetType);
            strFields += ", DatasetName = " + objSql.sqlText(altazo.DatasetName);
            strFields += ", DatasetDate = " + objSql.sqlTime(altazo.DatasetDate);

            // Counts are appended as plain numbers, while the matching property code lists go
            // through sqlText like the other strings.
            strFields += ", TotalCount = " + altazo.TotalCount;
            strFields += ", TotalPropertyCodes = " + objSql.sqlText(altazo.TotalPropertyCodes);

            strFields += ", ErrorCount = " + altazo.ErrorCount;
            strFields += ", ErrorPropertyCodes = " + objSql.sqlText(altazo.ErrorPropertyCodes);

            // Emissions - Existing
            //
            strFields += ", CO2emissionsHeating = " + altazo.CO2emissionsHeating;
            // Each group lists heating, water, cooling and lighting in that order. The column
            // names are literal text, so any rename must match the stored record's columns
            // exactly.
            strFields += ", CO2emissionsWater = " + altazo.CO2emissionsWater;
            strFields += ", CO2emissionsCooling = " + altazo.CO2emissionsCooling;
            strFields += ", CO2emissionsLighting = " + altazo.CO2emissionsLighting;

            // Cost - Existing
            //
            strFields += ", EnergyCostHeating = " + altazo.EnergyCostHeating;
            strFields += ", EnergyCostWater = " + altazo.EnergyCostWater;
            strFields += ", EnergyCostCooling = " + altazo.EnergyCostCooling;
            strFields += ", EnergyCostLighting = " + altazo.EnergyCostLighting;

            // Primary Energy - Existing
            //
            strFields += ", PrimaryEnergyHeating = " + altazo.PrimaryEnergyHeating;
            strFields += ", PrimaryEnergyWater = " + altazo.PrimaryEnergyWater;
            strFields += ", PrimaryEnergyCooling = " + altazo.PrimaryEnergyCooling;
            strFields += ", PrimaryEnergyLighting = " + altazo.PrimaryEnergyLighting;

            // Emissions - Potential
            //
            strFields += ", CO2emissionsHeatingD = " + altazo.CO2emissionsHeatingD;
            strFields += ", CO2emissionsWaterD = " + altazo.CO2emissionsWaterD;
            strFields += ", CO2emissionsCoolingD = " + altazo.CO2emissionsCoolingD;
            strFields += ", CO2emissionsLightingD = " + altazo.CO2emissionsLightingD;

            // Cost - Potential
            //
            strFields += ", EnergyCostHeatingD = " + altazo.EnergyCostHeatingD;
            strFields += ", EnergyCostWaterD = " + altazo.EnergyCostWaterD;
            strFields += ", EnergyCostCoolingD = " + altazo.EnergyCostCoolingD;
            strFields += ", EnergyCostLightingD = " + altazo.EnergyCostLightingD;

            // Primary Energy - Potential
            //
            strFields += ", PrimaryEnergyHeatingD = " + altazo.PrimaryEnergyHeatingD;
            strFields += ", PrimaryEnergyWaterD = " + altazo.PrimaryEnergyWaterD;
            strFields += ", PrimaryEnergyCoolingD = " + altazo.PrimaryEnergyCoolingD;
            strFields += ", PrimaryEnergyLightingD = " + altazo.PrimaryEnergyLightingD;

            // Emissions - Existing (m2 basis)
            //
            strFields += ", CO2emissionsHeatingM2 = " + altazo.CO2emissionsHeatingM2;
            strFields += ", CO2emissionsWaterM2 = " + altazo.CO2emissionsWaterM2;
            strFields += ", CO2emissionsCoolingM2 = " + altazo.CO2emissionsCoolingM2;
            strFields += ", CO2emissionsLightingM2 = " + altazo.CO2emissionsLightingM2;

            // Cost - Existing (m2 basis)
            //
            strFields += ", EnergyCostHeatingM2 = " + altazo.EnergyCostHeatingM2;
            strFields += ", EnergyCostWaterM2 = " + altazo.EnergyCostWaterM2;
            strFields += ", EnergyCostCoolingM2 = " + altazo.EnergyCostCoolingM2;
            strFields += ", EnergyCostLightingM2 = " + altazo.EnergyCostLightingM2;

            // Primary Energy - Existing (m2 basis)
            //
            strFields += ", PrimaryEnergyHeatingM2 = " + altazo.PrimaryEnergyHeatingM2;
            strFields += ", PrimaryEnergyWaterM2 = " + altazo.PrimaryEnergyWaterM2;
            strFields += ", PrimaryEnergyCoolingM2 = " + altazo.PrimaryEnergyCoolingM2;
            strFields += ", PrimaryEnergyLightingM2 = " + altazo.PrimaryEnergyLightingM2;

            // Existing Home ...
            // -----------------
            strFields += ", Current_CO2emissions = " + altazo.Current_CO2emissions;
            strFields += ", Current_EnergyCost = " + altazo.Current_EnergyCost;

            strFields += ", Current_SAPvalue = " + altazo.Current_SAPvalue;
            // Ratings are appended as numbers and bands as text through sqlText. The Potential,
            // Enhanced and per-measure blocks below use the same split.
            strFields += ", Current_SAPrating = " + altazo.Current_SAPrating;
            strFields += ", Current_SAPband = " + objSql.sqlText(altazo.Current_SAPband);

            strFields += ", Current_EIvalue = " + altazo.Current_EIvalue;
            strFields += ", Current_EIrating = " + altazo.Current_EIrating;
            strFields += ", Current_EIband = " + objSql.sqlText(altazo.Current_EIband);

            strFields += ", Current_PrimaryEnergy = " + altazo.Current_PrimaryEnergy;

            strFields += ", Current_CO2emissionsM2 = " + altazo.Current_CO2emissionsM2;
            strFields += ", Current_EnergyCostM2 = " + altazo.Current_EnergyCostM2;
            strFields += ", Current_PrimaryEnergyM2 = " + altazo.Current_PrimaryEnergyM2;

            strFields += ", Current_CO2emissionsD = " + altazo.Current_CO2emissionsD;
            strFields += ", Current_EnergyCostD = " + altazo.Current_EnergyCostD;
            strFields += ", Current_PrimaryEnergyD = " + altazo.Current_PrimaryEnergyD;

            // Potential Assessment ...
            // ------------------------
            strFields += ", Potential_CO2emissions = " + altazo.Potential_CO2emissions;
            // The Potential block adds reduction, saving and change columns that the Current block
            // lacks: 26 columns against 15. The Enhanced block repeats exactly the same 26 names.
            strFields += ", Potential_CO2reduction = " + altazo.Potential_CO2reduction;

            strFields += ", Potential_EnergyCost = " + altazo.Potential_EnergyCost;
            strFields += ", Potential_CostSaving = " + altazo.Potential_CostSaving;

            strFields += ", Potential_SAPvalue = " + altazo.Potential_SAPvalue;
            strFields += ", Potential_SAPrating = " + altazo.Potential_SAPrating;
            strFields += ", Potential_SAPband = " + objSql.sqlText(altazo.Potential_SAPband);
            strFields += ", Potential_SAPchange = " + altazo.Potential_SAPchange;

            strFields += ", Potential_EIvalue = " + altazo.Potential_EIvalue;
            strFields += ", Potential_EIrating = " + altazo.Potential_EIrating;
            strFields += ", Potential_EIband = " + objSql.sqlText(altazo.Potential_EIband);
            strFields += ", Potential_EIchange = " + altazo.Potential_EIchange;

            strFields += ", Potential_PrimaryEnergy = " + altazo.Potential_PrimaryEnergy;
            strFields += ", Potential_PEreduction = " + altazo.Potential_PEreduction;

            strFields += ", Potential_CO2emissionsM2 = " + altazo.Potential_CO2emissionsM2;
            strFields += ", Potential_EnergyCostM2 = " + altazo.Potential_EnergyCostM2;
            strFields += ", Potential_PrimaryEnergyM2 = " + altazo.Potential_PrimaryEnergyM2;
            strFields += ", Potential_CO2reductionM2 = " + altazo.Potential_CO2reductionM2;
            strFields += ", Potential_CostSavingM2 = " + altazo.Potential_CostSavingM2;
            strFields += ", Potential_PEreductionM2 = " + altazo.Potential_PEreductionM2;

            strFields += ", Potential_CO2emissionsD = " + altazo.Potential_CO2emissionsD;
            strFields += ", Potential_EnergyCostD = " + altazo.Potential_EnergyCostD;
            strFields += ", Potential_PrimaryEnergyD = " + altazo.Potential_PrimaryEnergyD;
            strFields += ", Potential_CO2reductionD = " + altazo.Potential_CO2reductionD;
            strFields += ", Potential_CostSavingD = " + altazo.Potential_CostSavingD;
            strFields += ", Potential_PEreductionD = " + altazo.Potential_PEreductionD;

            // Enhanced Home Condition ...
            // ---------------------------
            strFields += ", Enhanced_CO2emissions = " + altazo.Enhanced_CO2emissions;
            strFields += ", Enhanced_CO2reduction = " + altazo.Enhanced_CO2reduction;

            strFields += ", Enhanced_EnergyCost = " + altazo.Enhanced_EnergyCost;
            strFields += ", Enhanced_CostSaving = " + altazo.Enhanced_CostSaving;

            strFields += ", Enhanced_SAPvalue = " + altazo.Enhanced_SAPvalue;
            strFields += ", Enhanced_SAPrating = " + altazo.Enhanced_SAPrating;
            strFields += ", Enhanced_SAPband = " + objSql.sqlText(altazo.Enhanced_SAPband);
            strFields += ", Enhanced_SAPchange = " + altazo.Enhanced_SAPchange;

            strFields += ", Enhanced_EIvalue = " + altazo.Enhanced_EIvalue;
            strFields += ", Enhanced_EIrating = " + altazo.Enhanced_EIrating;
            strFields += ", Enhanced_EIband = " + objSql.sqlText(altazo.Enhanced_EIband);
            strFields += ", Enhanced_EIchange = " + altazo.Enhanced_EIchange;

            strFields += ", Enhanced_PrimaryEnergy = " + altazo.Enhanced_PrimaryEnergy;
            strFields += ", Enhanced_PEreduction = " + altazo.Enhanced_PEreduction;

            strFields += ", Enhanced_CO2emissionsM2 = " + altazo.Enhanced_CO2emissionsM2;
            strFields += ", Enhanced_EnergyCostM2 = " + altazo.Enhanced_EnergyCostM2;
            strFields += ", Enhanced_PrimaryEnergyM2 = " + altazo.Enhanced_PrimaryEnergyM2;
            strFields += ", Enhanced_CO2reductionM2 = " + altazo.Enhanced_CO2reductionM2;
            strFields += ", Enhanced_CostSavingM2 = " + altazo.Enhanced_CostSavingM2;
            strFields += ", Enhanced_PEreductionM2 = " + altazo.Enhanced_PEreductionM2;

            strFields += ", Enhanced_CO2emissionsD = " + altazo.Enhanced_CO2emissionsD;
            strFields += ", Enhanced_EnergyCostD = " + altazo.Enhanced_EnergyCostD;
            strFields += ", Enhanced_PrimaryEnergyD = " + altazo.Enhanced_PrimaryEnergyD;
            strFields += ", Enhanced_CO2reductionD = " + altazo.Enhanced_CO2reductionD;
            strFields += ", Enhanced_CostSavingD = " + altazo.Enhanced_CostSavingD;
            strFields += ", Enhanced_PEreductionD = " + altazo.Enhanced_PEreductionD;

            // Individual Improvement Measures ...
            // -----------------------------------
            for (int i = 0; i <= RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; i++)
            {
                // altazo.SelectedIndex selects which improvement measure the unindexed properties
                // below read from, so it must be set before any of them are read in each pass.
                altazo.SelectedIndex = i;

                // Column names are built from the row's aPrefix entry, so a prefix P produces
                // P_AffectedCount, P_SelectedCount and so on. Each measure adds 32 columns to the
                // 111 fixed ones above. If NoOfImprovements were 9, the ten measures would give
                // 111 + 320 = 431 pairs.
                strFields += ", " + this.aPrefix[i] + "_AffectedCount = " + altazo.AffectedCount;
                strFields += ", " + this.aPrefix[i] + "_SelectedCount = " + altazo.SelectedCount;

                strFields += ", " + this.aPrefix[i] + "_AffectedPropertyCodes = " + objSql.sqlText(altazo.AffectedPropertyCodes);
                strFields += ", " + this.aPrefix[i] + "_SelectedPropertyCodes = " + objSql.sqlText(altazo.SelectedPropertyCodes);

                strFields += ", " + this.aPrefix[i] + "_CO2emissions = " + altazo.CO2emissions;
                strFields += ", " + this.aPrefix[i] + "_CO2reduction = " + altazo.CO2reduction;

                strFields += ", " + this.aPrefix[i] + "_EnergyCost = " + altazo.EnergyCost;
                strFields += ", " + this.aPrefix[i] + "_CostSaving = " + altazo.CostSaving;

                strFields += ", " + this.aPrefix[i] + "_SAPvalue = " + altazo.SAPvalue;
                strFields += ", " + this.aPrefix[i] + "_SAPrating = " + altazo.SAPrating;
                strFields += ", " + this.aPrefix[i] + "_SAPband = " + objSql.sqlText(altazo.SAPband);
                strFields += ", " + this.aPrefix[i] + "_SAPchange = " + altazo.SAPchange;

                strFields += ", " + this.aPrefix[i] + "_EIvalue = " + altazo.EIvalue;
                strFields += ", " + this.aPrefix[i] + "_EIrating = " + altazo.EIrating;
                strFields += ", " + this.aPrefix[i] + "_EIband = " + objSql.sqlText(altazo.EIband);
                strFields += ", " + this.aPrefix[i] + "_EIchange = " + altazo.EIchange;

                // IndicativeCost and Payback exist only per measure; the Current, Potential and
                // Enhanced blocks have no counterpart.
                strFields += ", " + this.aPrefix[i] + "_IndicativeCost = " + altazo.IndicativeCost;
				strFields += ", " + this.aPrefix[i] + "_Payback = " + altazo.Payback;

                strFields += ", " + this.aPrefix[i] + "_PrimaryEnergy = " + altazo.PrimaryEnergy;
                strFields += ", " + this.aPrefix[i] + "_PEreduction = " + altazo.PEreduction;

                strFields += ", " + this.aPrefix[i] + "_CO2emissionsM2 = " + altazo.CO2emissionsM2;
                strFields += ", " + this.aPrefix[i] + "_EnergyCostM2 = " + altazo.EnergyCostM2;
                strFields += ", " + this.aPrefix[i] + "_PrimaryEnergyM2 = " + altazo.PrimaryEnergyM2;
                strFields += ", " + this.aPrefix[i] + "_CO2reductionM2 = " + altazo.CO2reductionM2;
                strFields += ", " + this.aPrefix[i] + "_CostSavingM2 = " + altazo.CostSavingM2;
                strFields += ", " + this.aPrefix[i] + "_PEreductionM2 = " + altazo.PEreductionM2;

                strFields += ", " + this.aPrefix[i] + "_CO2emissionsD = " + altazo.CO2emissionsD;
                strFields += ", " + this.aPrefix[i] + "_EnergyCostD = " + altazo.EnergyCostD;
                strFields += ", " + this.aPrefix[i] + "_PrimaryEnergyD = " + altazo.PrimaryEnergyD;
                strFields += ", " + this.aPrefix[i] + "_CO2reductionD = " + altazo.CO2reductionD;
                strFields += ", " + this.aPrefix[i] + "_CostSavingD = " + altazo.CostSavingD;
                strFields += ", " + this.aPrefix[i] + "_PEreductionD = " + altazo.PEreductionD;
            }

            // altazo.SelectedIndex is left at NoOfImprovements after the loop, because the loop
            // does not restore the value it had before.
            return strFields;
        }
    }
}
