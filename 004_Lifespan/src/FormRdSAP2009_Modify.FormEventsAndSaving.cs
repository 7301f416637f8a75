/*
 * Drives the RdSAP 2009 assessment edit form: page navigation through the lvMain list, form setup,
 * the validate, save and calculate chain, and the writing of the assessment, its improvements and
 * its report files. In normal mode one property is edited, and ValidateData, SaveData and
 * CalculateEnergyRatings must succeed in that order before SaveNormal writes the property's
 * tables, calls bx and closes. In batch mode SaveBatch validates the form once, then for each code
 * in aPropertyList loads the stored data into the shared form fields, recalculates and rewrites
 * the same tables. Form-level fields such as Project, reNormal, im and the calculation objects are
 * shared state: the calculations fill them and SaveOutputDocuments reads them, so they must hold
 * the current property's values when reports are written. The context menu handlers insert fixed
 * caveat lines into Comments at the caret, and FindCountryAndRegion resolves a postcode to country
 * and region.
 */
#pragma warning disable

using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Data.SqlClient;
using RdSAP2009;
using RdSAP2009;
using static RdSAP2009.SAP2009Calculations;
using static Lifespan.Business_Objects.RdSAP2005BusObj;
using System.Data.SqlServerCe;

namespace Lifespan {
	public partial class FormRdSAP2009_Modify : System.Windows.Forms.Form {
        
        /// <summary>
        /// Checks a page chosen in lvMain before it is shown in tcMain. An accepted choice becomes
        /// intLastIndex and the shown tab, and a refused one is undone by reselecting intLastIndex.
        /// Clearing the selection raises this handler again with no selected item, which the count
        /// check ignores.
        /// </summary>
        private void lvMain_SelectedIndexChanged(object sender, System.EventArgs e) {

            int intOldIndex = 0;
            int intNewIndex = 0;
            bool fValidIndex = false;

            if (lvMain.SelectedItems.Count > 0) {

                intOldIndex = lvMain.SelectedItems[0].Index;

                // Normal mode refuses pages that don't apply to the current inputs. An extension's
                // dimensions page needs its age band set, and the second main heating page needs a
                // first system that is neither None nor community. The community page needs a
                // community first system, the flats page needs a flat dwelling type, and the
                // improvements page needs fImprovementsFound.
                if (fModeNormal) {

                    //Normal mode, we lose the visibility features, so we need to manually control
                    //the index behaviour
                    if (intOldIndex == intDimensionsExtension1Index && AgeBandExtension.Text == "Not Applicable") {
                        fValidIndex = false;
                    } else if (intOldIndex == intDimensionsExtension2Index && AgeBandExtension2.Text == "Not Applicable") {
                        fValidIndex = false;
                    } else if (intOldIndex == intDimensionsExtension3Index && AgeBandExtension3.Text == "Not Applicable") {
                        fValidIndex = false;
                    } else if (intOldIndex == intDimensionsExtension4Index && AgeBandExtension4.Text == "Not Applicable") {
                        fValidIndex = false;
                    } else if (intOldIndex == intMainHeating2Index && (PrimaryHeatingType1.Text == "None" || SAP2009.IsMH_Community(PrimaryHeatingType1.Text))) {
                        fValidIndex = false;
                    } else if (intOldIndex == intCommunityHeatingIndex && !SAP2009.IsMH_Community(PrimaryHeatingType1.Text)) {
                        fValidIndex = false;
                    } else if (intOldIndex == intFlatsIndex && !SAP2009.IsFlat(DwellingType1.Text)) {
                        fValidIndex = false;
                    } else if (intOldIndex == intImprovementsIndex && !fImprovementsFound) {
                        fValidIndex = false;
                    } else {
                        fValidIndex = true;
                    }

                } else {

                    //Batch mode, only display valid options

                    //Walls, Ground Floor, and Roof all map to the main property details tab
                    if (intOldIndex == intPropertyDetailsMainIndex && (intBatchApplyMode == BatchApplyMode.Walls || intBatchApplyMode == BatchApplyMode.GroundFloor || intBatchApplyMode == BatchApplyMode.Roof)) {

                        fValidIndex = true;
                        // The property details page opens at the sub-tab for the batch field; for
                        // example, mode GroundFloor selects intPropertyDetails_FloorsIndex. This
                        // matters because Form_Load hides the sub-tab headers in batch mode.
                        if (intBatchApplyMode == BatchApplyMode.Walls) {
                            intNewIndex = intPropertyDetails_WallsIndex;
                        } else if (intBatchApplyMode == BatchApplyMode.GroundFloor) {
                            intNewIndex = intPropertyDetails_FloorsIndex;
                        } else {
                            intNewIndex = intPropertyDetails_RoofIndex;
                        }
                        tcPropertyDetailsMain.SelectedIndex = intNewIndex;

                    } else if (intOldIndex == intWindowsIndex && intBatchApplyMode == BatchApplyMode.Windows) {
                        fValidIndex = true;
                    } else if (intOldIndex == intMainHeating1Index && intBatchApplyMode == BatchApplyMode.MainHeating) {
                        fValidIndex = true;
                    } else if (intOldIndex == intMainHeating2Index && !SAP2009.IsMH_Community(PrimaryHeatingType1.Text) & intBatchApplyMode == BatchApplyMode.MainHeating) {
                        // The second main heating page and the community page are picked by
                        // whether PrimaryHeatingType1 is a community system, so a MainHeating
                        // batch accepts exactly one of the two.
                        fValidIndex = true;
                    } else if (intOldIndex == intCommunityHeatingIndex && SAP2009.IsMH_Community(PrimaryHeatingType1.Text) & intBatchApplyMode == BatchApplyMode.MainHeating) {
                        fValidIndex = true;
                    } else if (intOldIndex == intSecondaryHeatingIndex && (intBatchApplyMode == BatchApplyMode.MainHeating || intBatchApplyMode == BatchApplyMode.SecondaryHeating)) {
                        fValidIndex = true;
                    } else if (intOldIndex == intWaterHeatingIndex && intBatchApplyMode == BatchApplyMode.MainHeating) {
                        fValidIndex = true;
                    } else if (intOldIndex == intWaterHeatingIndex && (intBatchApplyMode == BatchApplyMode.ImprovementMeasureC || intBatchApplyMode == BatchApplyMode.ImprovementMeasureF)) {
                        fValidIndex = true;
                    } else if (intOldIndex == intLightingIndex && intBatchApplyMode == BatchApplyMode.ImprovementMeasureE) {
                        fValidIndex = true;
                    } else if (intOldIndex == intMainHeating1Index && (intBatchApplyMode == BatchApplyMode.ImprovementMeasureG || intBatchApplyMode == BatchApplyMode.ImprovementMeasureH)) {
                        fValidIndex = true;
                    } else if (intOldIndex == intWaterHeatingIndex && intBatchApplyMode == BatchApplyMode.ImprovementMeasureN) {
                        fValidIndex = true;
                    } else if (intOldIndex == intLightingIndex && (intBatchApplyMode == BatchApplyMode.ImprovementMeasureU || intBatchApplyMode == BatchApplyMode.ImprovementMeasureV)) {
                        fValidIndex = true;
                    } else {
                        // Any page and mode pair not matched above is refused. For example, the
                        // water heating page is accepted for MainHeating and ImprovementMeasureC,
                        // F and N, and the lighting page for E, U and V.
                        fValidIndex = false;
                    }
                }

                if (fValidIndex) {

                    // intLastIndex is only updated for accepted pages, which is what lets the
                    // refusal branch roll back to it.
                    intLastIndex = intOldIndex;
                    // The list index is used directly as the tab index, so lvMain items and tcMain
                    // pages must stay in the same order.
                    tcMain.SelectedIndex = intOldIndex;

                } else {

                    // Rolling back: reselecting the last accepted item raises this handler again
                    // for that item, which puts it through the same check.
                    lvMain.SelectedItems.Clear();
                    lvMain.Items[intLastIndex].Selected = true;
                }
            }
        }
		
        /// <summary>
        /// Closes the form at once if the temp folder is missing and the user declines or cancels
        /// the settings dialog, since the report files are written under SystemSettings.TempPath.
        /// </summary>
        private void Form_Load(object sender, System.EventArgs e) {

            if (!System.IO.Directory.Exists(SystemSettings.TempPath)) {

                if (DialogResult.Yes == MessageBox.Show("This feature requires the temp path to point to a valid location.\nWould you like to setup the application path now?", "Invalid temporary directory", MessageBoxButtons.YesNo, MessageBoxIcon.Error)) {

                    FormSettingsApplicationFolder frmSettings = new FormSettingsApplicationFolder();
                    if (DialogResult.OK != frmSettings.ShowDialog()) {
                        this.Close();
                        return;
                    }

                } else {
                    this.Close();
                    return;
                }
            }

            if (fModeNormal) {
                this.Text = "Update Energy Assessment - RdSAP 2009 (9.90)";
            } else {
                // The batch title names the field being applied and the property count, formatted
                // with group separators; for example, 1234 properties shows as <1,234> under an
                // English culture.
                this.Text = "Update <" + strBatchApplyMode + "> in <" + aPropertyList.Count.ToString("N0") + "> Energy Assessment(s)";
            }

            // A fixed one-pixel item size hides the tab headers, so pages are changed through
            // lvMain and the navigation buttons rather than by clicking tabs.
            tcMain.ItemSize = new Size(0, 1);
            tcMain.SizeMode = TabSizeMode.Fixed;

            if (!fModeNormal) {
                // In batch mode the property details sub-tabs are hidden as well, which leaves
                // lvMain_SelectedIndexChanged to pick the sub-tab that matches the batch mode.
                tcPropertyDetailsMain.ItemSize = new Size(0, 1);
                tcPropertyDetailsMain.SizeMode = TabSizeMode.Fixed;
            }

            SAP2005General.EnableTB(ref Address1, false, ref lblAddress1);
            SAP2005General.EnableTB(ref Postcode, false, ref lblPostcode);

            SAP2005General.EnableTB(ref RegionTextBox, false, ref lblRegion);
            SAP2005General.EnableTB(ref Region2, false, ref lblRegion2);

            SAP2009.GetEDVersion(ref strSelectedEDVersion, ref dtSelectedEDDate);
            SAP2009.GetProductDatabaseVersion(ref strSelectedProductDatabaseVersion, ref dtSelectedProductDatabaseDate);

            // The product database revision and date read just above are shown in both product
            // database titles.
            ProductDatabaseTitle.Text = "Product Database - V5 (Rev " + strSelectedProductDatabaseVersion + ", " + dtSelectedProductDatabaseDate.Value.ToShortDateString() + ")";
            ProductDatabaseTitle_2.Text = ProductDatabaseTitle.Text;
            BoilerTypeTitle.Text = "SAP 2009 Table 4b";
            BoilerTypeTitle_2.Text = "SAP 2009 Table 4b";

            SAP2005General.EnableTB(ref DHWOnlyHeatEfficiency, false, ref lblDHWOnlyHeatEfficiency);
            SAP2005General.EnableTB(ref DHWOnlyFraction, false, ref lblDHWOnlyFraction);
            SAP2005General.EnableTB(ref DHWOnlyElectricalEfficiency, false, ref lblDHWOnlyElectricalEfficiency);
            SAP2005General.EnableCB(ref DHWOnlyMainsDistributionType, false, ref lblDHWOnlyMainsDistributionType);
        }

         private void Form_Resize(object sender, System.EventArgs e) {
            // lvMain shows its groups only when the form is at least 700 pixels tall; below that
            // it drops the group headers.
            lvMain.ShowGroups = (this.Height >= 700);
        }

         /// <summary>
         /// The title-bar help button and the F1 handler below both open the same help topic key.
         /// </summary>
         public void Form_HelpButtonClicked(object sender, System.ComponentModel.CancelEventArgs e) {
             Lifespan.Core.Utilities.ShowHelp("UserControlRdSAP2005");
         }

         private void Form_HelpRequested(object sender, System.Windows.Forms.HelpEventArgs e) {
             Lifespan.Core.Utilities.ShowHelp("UserControlRdSAP2005");
         }

         /// <summary>
         /// Runs validate, save and calculate in order and stops at the first step that fails.
         /// fEnergyRatingsCalculated is set only when the save succeeded, and the result is true
         /// only when all three steps succeed.
         /// </summary>
         public bool IsEnergyDataOK() {

             bool fResult;

             SAP2005General.ShowHourglass(true);

             fResult = ValidateData();
             if (fResult) {
                 fResult = SaveData();
             }
             if (fResult) {
                 fEnergyRatingsCalculated = CalculateEnergyRatings();
                 fResult = fEnergyRatingsCalculated;
             }

             SAP2005General.ShowHourglass(false);

             return fResult;
         }

         private void btnCalculate_Click(object sender, System.EventArgs e) {

			SAP2005General.ShowHourglass(true);

			bool fResult;
			fResult = ValidateData();
			if (fResult) {
				fResult = SaveData();
			}
			if (fResult) {
				fEnergyRatingsCalculated = CalculateEnergyRatings();
			}

			if (fEnergyRatingsCalculated) {
				EnableControls();
				this.lvMain.SelectedItems.Clear();
				// The improvements page is selected directly. In normal mode
				// lvMain_SelectedIndexChanged accepts it only when fImprovementsFound is true, and
				// otherwise reverts to the last page.
				this.lvMain.Items[intImprovementsIndex].Selected = true;
			}

			SAP2005General.ShowHourglass(false);

		}
		
		private void btnSave_Click(object sender, System.EventArgs e) {

            if (fModeNormal) {
                SaveNormal();
            } else {
                SaveBatch();
            }
					 
        }

        /// <summary>
        /// Writes the single property being edited. If ratings were already calculated, the earlier
        /// validate and save are reused; otherwise they run here without a calculation, so the
        /// improvement rows and report files are deleted below. On success it calls bx with the
        /// property code and closes; on failure the form stays open.
        /// </summary>
        private void SaveNormal() {

            SAP2005SqlInterface objSql = new SAP2005SqlInterface();
            SqlDataReader dataReader = null;

            string strTable;
            string strFieldList;
            string strValueList;
            string strFilter;

            bool fResult = true;

            SAP2005General.ShowHourglass(true);

            strFilter = "PropertyCode = " + intPropertyCode;

            if (fEnergyRatingsCalculated) {

                fResult = true;
                // im.PropertyCode is set here before im is formatted into the P_Improvements_RDSAP
                // row below.
                this.im.PropertyCode = intPropertyCode;

            } else {

                fResult = ValidateData();
                if (fResult) {
                    fResult = SaveData();
                }
            }

            if (fResult) {
                // Address fields come from the property row, and a missing row sets fResult false,
                // which stops the energy data writes below.
                strTable = "Surveys - Properties";
                if (objSql.sqlOpenDR(ref dataReader, strTable, "", strFilter)) {

					Project.UserID = 0;
                    Project.PropertyCode = intPropertyCode;
                    Project.UPRN = Convert.ToString(dataReader["UPRN"]);
                    Project.Address1 = Convert.ToString(dataReader["Address1"]);
                    Project.Address2 = Convert.ToString(dataReader["Address2"]);
                    Project.Address3 = "";
                    Project.Town = Convert.ToString(dataReader["Town"]);
                    Project.County = Convert.ToString(dataReader["County"]);
                    Project.PostCode = Convert.ToString(dataReader["Postcode"]);

					// Here the survey date comes from the SurveyDate control, whereas the batch
					// path takes it from the stored data.
					Project.SurveyDate = SurveyDate.Value.ToShortDateString();
					Project.CertificateDate = DateTime.Today;

					Project.ReplaceReport = false;
					Project.ReportSent = false;
                    Project.SaveAsUPRN = "";
                    Project.Comments = ""; //don't save comments

                    objSql.sqlCloseDR(ref dataReader);

                } else {
                    fResult = false;
                }
            }

            if (fResult) {

                // A new survey inserts its P_Data_RDSAP row; an existing one updates the row
                // matched by PropertyCode.
                strTable = "P_Data_RDSAP";
                if (fNewSurvey) {
                    strFieldList = objSAP.FormatReducedEnergyFieldNames();
                    strValueList = objSAP.FormatReducedEnergyFieldValues(reNormal);
                    fResult = objSql.sqlAppend(strTable, strFieldList, strValueList);
                } else {
                    strFieldList = objSAP.FormatReducedEnergyFields(reNormal);
                    fResult = objSql.sqlUpdate(strTable, strFieldList, strFilter);
                }
            }

            if (fResult) {

                // A new survey's data is also inserted into P_Data_RDSAP_Reference, while existing
                // surveys skip that table.
                strTable = "P_Data_RDSAP_Reference";
                if (fNewSurvey) {
                    
                    strFieldList = objSAP.FormatReducedEnergyFieldNames();
                    strValueList = objSAP.FormatReducedEnergyFieldValues(reNormal);
                    fResult = objSql.sqlAppend(strTable, strFieldList, strValueList);
                }
            }
            if (fResult) {

                // Existing surveys append a further row to P_Data_RDSAP_Actual on each save, so
                // Reference is written when fNewSurvey is set and Actual when it isn't.
                strTable = "P_Data_RDSAP_Actual";
                if (!fNewSurvey) {

                    strFieldList = objSAP.FormatReducedEnergyFieldNames();
                    strValueList = objSAP.FormatReducedEnergyFieldValues(reNormal);
                    fResult = objSql.sqlAppend(strTable, strFieldList, strValueList);
                }
            }

            // Improvement rows are written only when calculation succeeded. In any other case,
            // including a failed earlier step, the property's improvement rows are deleted.
            strTable = "P_Improvements_RDSAP";
            if (fResult && fEnergyRatingsCalculated) {

                // sqlHasRecords chooses between insert and update, so a second save updates the
                // row the first save created.
                if (!objSql.sqlHasRecords(strTable, strFilter)) {

                    strFieldList = objSAP.FormatReducedImprovementFieldNames();
                    strValueList = objSAP.FormatReducedImprovementFieldValues(im);
                    fResult = objSql.sqlAppend(strTable, strFieldList, strValueList);

                } else {

                    strFieldList = objSAP.FormatReducedImprovementFields(im);
                    fResult = objSql.sqlUpdate(strTable, strFieldList, strFilter);
                }

            } else {

                objSql.sqlDelete(strTable, strFilter);
            }

            // Reports are written only for a successful, calculated save with SaveReports ticked.
            // Otherwise the property's report files and folder are removed, so unticking the box
            // clears reports saved earlier.
            if (fResult && fEnergyRatingsCalculated && SaveReports.Checked) {
                SaveOutputDocuments();
            } else {
                DeleteOutputDocuments();
            }

            SAP2005General.ShowHourglass(false);

            if (fResult) {

                // bx is invoked only when it is non-null and the save succeeded, with the saved
                // property's code.
                if (bx != null) {
                    bx(intPropertyCode);
                }

                this.Close();
            }
        }

        /// <summary>
        /// Applies the form's batch edits to each property in aPropertyList. ValidateData runs once
        /// for the form; if it fails, nothing is written and the form stays open. Each property is
        /// then handled on its own: a failure at any stage skips that property's later stages and
        /// deletes its improvement rows and reports, and the loop moves on to the next code.
        /// </summary>
        private void SaveBatch() {

            SAP2005SqlInterface objSql = new SAP2005SqlInterface();


            SqlDataReader dataReader = null;

            string strTable;
            string strFieldList;
            string strValueList;
            string strFilter;

            bool fResult;


            fResult = ValidateData();
            if (fResult) {

                SAP2005General.ShowHourglass(true);

                bool fPropertiesDataFound, fNormalDataFound, fImprovementDataFound, fCalculationsOK;

                int intOverallCounter = 0;

                // The bar counts properties: Maximum is the list size and Value reaches it on the
                // last pass. DoEvents lets the bar repaint while the loop runs on the UI thread.
                pbStatus.Visible = true;
                pbStatus.Value = 0;
                pbStatus.Minimum = 0;
                pbStatus.Maximum = aPropertyList.Count;
                Application.DoEvents();

                for (int intCounter=0; intCounter<aPropertyList.Count; intCounter++) {

                    //Print out progress
                    intOverallCounter += 1;

                    pbStatus.Value = intOverallCounter;
                    Application.DoEvents();

                    //Reset variables
					Project = new SAP2009Project();

					// Each shared input, result and calculation object is replaced with a new one
					// for each property, because the calculation calls and SaveOutputDocuments
					// below read and write these form fields. Without the reset, values from the
					// previous property would carry over.
					reNormal = new RdSAP2009.SAP2009.RdSAP2009Data();
					feNormal = new SAP2009Data();
					calcNormal = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

					reNormalRHI = new RdSAP2009.SAP2009.RdSAP2009Data();
					feNormalRHI = new SAP2009Data();
					calcNormalRHI = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

					reImproved = new RdSAP2009.SAP2009.RdSAP2009Data();
					feImproved = new SAP2009Data();
					calcImproved = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

					reImprovedRHI = new RdSAP2009.SAP2009.RdSAP2009Data();
					feImprovedRHI = new SAP2009Data();
					calcImprovedRHI = new RdSAP2009.SAP2009Calculations.SAP2009Calc();

					im = new SAP2009Improvements();
					eb = new SAP2009EnergyBanding();
					EnergyUse = new SAP2009EnergyUse();
					HeatDemandRHI = new SAP2009HeatDemand();

					// The four flags gate the stages in order: property row, stored energy data,
					// stored improvements and calculations. fNormalDataFound is later reused to
					// carry the result of each save.
					fPropertiesDataFound = false;
                    fNormalDataFound = false;
                    fImprovementDataFound = false;
                    fCalculationsOK = false;

                    // Each aPropertyList item goes through Convert.ToInt32, so it must hold an
                    // integer value. The code becomes both the filter key and the form's current
                    // intPropertyCode.
                    intPropertyCode = Convert.ToInt32(aPropertyList[intCounter]);
                    strFilter = "PropertyCode = " + intPropertyCode;

                    strTable = "Surveys - Properties";
                    if (objSql.sqlOpenDR(ref dataReader, strTable, "", strFilter)) {

                        fPropertiesDataFound = true;

						Project.UserID = 0;
						Project.PropertyCode = intPropertyCode;
						Project.UPRN = Convert.ToString(dataReader["UPRN"]);
						Project.Address1 = Convert.ToString(dataReader["Address1"]);
						Project.Address2 = Convert.ToString(dataReader["Address2"]);
						Project.Address3 = "";
						Project.Town = Convert.ToString(dataReader["Town"]);
						Project.County = Convert.ToString(dataReader["County"]);
						Project.PostCode = Convert.ToString(dataReader["Postcode"]);

                        // The survey date is set again from reNormal once it is read from the
                        // database further down.
                        Project.SurveyDate = Convert.ToString(reNormal.SurveyDate);
                        Project.CertificateDate = DateTime.Today;

						Project.ReplaceReport = false;
						Project.ReportSent = false;
						Project.SaveAsUPRN = "";
						Project.Comments = ""; //don't save comments

                        objSql.sqlCloseDR(ref dataReader);
                    }

                    if (fPropertiesDataFound) {
                        strTable = "P_Data_RDSAP";
                        // The stored assessment is loaded into reNormal, replacing the blank
                        // object made above, and the report survey date is taken from it.
                        if (objSql.sqlOpenDR(ref dataReader, strTable, "", strFilter)) {

                            fNormalDataFound = true;
                            //Read values in without running any tests
                            objSAP.ReadReducedEnergyData(dataReader, ref reNormal);
                            // {0:d} gives the short date form of the loaded survey date, the same
                            // form ToShortDateString gives in SaveNormal.
                            Project.SurveyDate = string.Format("{0:d}", reNormal.SurveyDate);
                            objSql.sqlCloseDR(ref dataReader);
                        }
                    }

                    if (fNormalDataFound) {
                        strTable = "P_Improvements_RDSAP";
                        // Whether an improvements row already exists decides later between update
                        // and insert; the stored values are loaded into im.
                        if (objSql.sqlOpenDR(ref dataReader, strTable, "", strFilter)) {

                            fImprovementDataFound = true;
                            //Read values here, again without running any tests
                            objSAP.ReadReducedEnergyImprovementMeasures(dataReader, ref im);
                            objSql.sqlCloseDR(ref dataReader);
                        }
                    }

                    //This validates and watches out for errors internally
                    if (fNormalDataFound) {
                        fNormalDataFound = SaveData();
                    }

                    if (fNormalDataFound) {

                        //To be sure, we NEED to recalc the normal (or it doesn't get set)
                        objSAP.CalculateRDSAP2009_Initialise2();

                        // The standard calculation fills feNormal and calcNormal, which the
                        // improvement, banding and report steps below take as the base case.
                        fCalculationsOK = objSAP.CalculateRDSAP2009(ref reNormal, ref feNormal, ref calcNormal, sapCalculationType.StandardCalculation, false);
                    }

                    if (fCalculationsOK) {
                        // The plain heat loss run starts from the standard inputs, and its results
                        // feed the heat demand step. That step's HeatDemandRHI goes into the EPC
                        // data report, the certificate and the lodgement XML.
                        reNormalRHI = reNormal;
                        fCalculationsOK = objSAP.CalculateRDSAP2009(ref reNormalRHI, ref feNormalRHI, ref calcNormalRHI, sapCalculationType.PlainHeatLoss, false);
                    }

                    if (fCalculationsOK) {
                        fCalculationsOK = objSAP.RDCalculateHeatDemand(reNormalRHI, ref reImprovedRHI, ref feImprovedRHI, ref calcImprovedRHI, ref HeatDemandRHI);
                    }

                    if (fCalculationsOK) {
                        // Improvement measures are computed from the standard case into
                        // reImproved, feImproved, calcImproved, im and EnergyUse, which the
                        // improved-case reports use.
                        fCalculationsOK = objSAP.RDCalculateImprovementMeasures(reNormal, calcNormal, ref reImproved, ref feImproved, ref calcImproved, ref im, ref EnergyUse, sapCalculationType.StandardCalculation, false);
                    }

                    if (fCalculationsOK) {
                        // Banding fills eb from the standard case, and fCalculationsOK keeps the
                        // value it had before this call.
                        objSAP.RDCalculateEnergyBanding(reNormal, ref feNormal, ref calcNormal, ref eb);
                    }

                    //Save the Data_RDSAP
                    if (fCalculationsOK) {
                        // The stored row is overwritten with the recalculated data only after
                        // every calculation has passed, and a row is then appended to
                        // P_Data_RDSAP_Actual, as SaveNormal does for an existing survey.
                        strTable = "P_Data_RDSAP";
                        strFieldList = objSAP.FormatReducedEnergyFields(reNormal);
                        fNormalDataFound = objSql.sqlUpdate(strTable, strFieldList, strFilter);
                    }

                    //Save the Data_RDSAP_Actual
                    if (fCalculationsOK) {
                        strTable = "P_Data_RDSAP_Actual";
                        strFieldList = objSAP.FormatReducedEnergyFieldNames();
                        strValueList = objSAP.FormatReducedEnergyFieldValues(reNormal);
                        fNormalDataFound = objSql.sqlAppend(strTable, strFieldList, strValueList);
                    }

                    //Save the Improvements_RDSAP
                    if (fNormalDataFound && fCalculationsOK != false) {

                        // The insert-or-update choice uses fImprovementDataFound from the read
                        // above, where SaveNormal checks for existing rows with sqlHasRecords.
                        im.PropertyCode = intPropertyCode;
                        strTable = "P_Improvements_RDSAP";
                        if (!fImprovementDataFound) {

                            strFieldList = objSAP.FormatReducedImprovementFieldNames();
                            strValueList = objSAP.FormatReducedImprovementFieldValues(im);
                            fNormalDataFound = objSql.sqlAppend(strTable, strFieldList, strValueList);

                        } else {
                            
                            strFieldList = objSAP.FormatReducedImprovementFields(im);
                            fNormalDataFound = objSql.sqlUpdate(strTable, strFieldList, strFilter);
                        }

                    } else {

                        // Any failure for this property ends here: fCalculationsOK is forced false
                        // so the report step below deletes rather than writes, and the property's
                        // improvement rows are removed.
                        fCalculationsOK = false;
                        strTable = "P_Improvements_RDSAP";
                        objSql.sqlDelete(strTable, strFilter);
                    }

                    //Save the output documents
                    if (fNormalDataFound && fCalculationsOK != false && SaveReports.Checked) {
                        // Reports for this property are written from the per-property fields
                        // filled above, into the folder named by objGeneral.GetProjectLabel().
                        SaveOutputDocuments();
                    } else {
                        DeleteOutputDocuments();
                    }
                }

                SAP2005General.ShowHourglass(false);

                // The form closes after the last property whether or not each property succeeded;
                // failures for single properties are not reported here.
                this.Close();
            }
        }

		/// <summary>
		/// Writes the nine report PDFs, the certificate and the lodgement XML into a folder named by the project label under the temp
		/// output directory. Each report gets its own output object.
		/// </summary>
		private void SaveOutputDocuments() {

			// Two folder levels are made: the output directory under the temp path, then a
			// subfolder named by the project label. File names are joined with a backslash, so the
			// layout relies on Windows paths.
			string strPath = System.IO.Path.Combine(SystemSettings.TempPath, strOutputDir);
			objGeneral.CreateFolder(strPath);

			string strFileLabel = objGeneral.GetProjectLabel();
			strPath = System.IO.Path.Combine(strPath, strFileLabel);
			objGeneral.CreateFolder(strPath);

			string strFileName;
			RdSAP2009.SAP2009Outputs objOutput;

			strFileName = strPath + @"\EPCData.pdf";
			objOutput = new SAP2009Outputs();
			// The EPC data report takes the standard and improved results plus im, EnergyUse, eb
			// and HeatDemandRHI, so it needs the whole calculation chain to have run.
			objOutput.Save(strFileName, SAP2009Outputs.sapOutputType.sapOutputType_EPCDataRDSAP, Project, feNormal, ref calcNormal, feImproved, im, EnergyUse, eb, HeatDemandRHI);

			strFileName = strPath + @"\RdInputData.pdf";
			objOutput = new SAP2009Outputs();
			// The RdSAP input reports take the input objects: RdInputData uses reNormal and
			// RdInputDataI uses reImproved, each alongside feNormal and calcNormal.
			objOutput.Save(strFileName,	SAP2009Outputs.sapOutputType.sapOutputType_InputDataRDSAP, Project, feNormal, ref calcNormal, reNormal);

            strFileName = strPath + @"\RdInputDataI.pdf";
			objOutput = new SAP2009Outputs();
			objOutput.Save(strFileName, SAP2009Outputs.sapOutputType.sapOutputType_InputDataIRDSAP, Project, feNormal, ref calcNormal, reImproved);

            strFileName = strPath + @"\InputData.pdf";
			objOutput = new SAP2009Outputs();
			// The plain input and SAP worksheet reports come in pairs: the unsuffixed file uses
			// feNormal and calcNormal, and the I-suffixed file uses feImproved and calcImproved.
			objOutput.Save(strFileName, SAP2009Outputs.sapOutputType.sapOutputType_InputData, Project, feNormal, ref calcNormal);

			strFileName = strPath + @"\InputDataI.pdf";
			objOutput = new SAP2009Outputs();
			objOutput.Save(strFileName, SAP2009Outputs.sapOutputType.sapOutputType_InputDataI, Project, feImproved, ref calcImproved);

			strFileName = strPath + @"\SAP.pdf";
			objOutput = new SAP2009Outputs();
			objOutput.Save(strFileName, SAP2009Outputs.sapOutputType.sapOutputType_SAP, Project, feNormal, ref calcNormal);

			strFileName = strPath + @"\SAPI.pdf";
			objOutput = new SAP2009Outputs();
			objOutput.Save(strFileName, SAP2009Outputs.sapOutputType.sapOutputType_SAPI, Project, feImproved, ref calcImproved);
			
			strFileName = strPath + @"\RHI.pdf";
			objOutput = new SAP2009Outputs();
			// RHI.pdf is built from feImprovedRHI and calcImprovedRHI, which RDCalculateHeatDemand
			// fills during the calculation chain.
			objOutput.Save(strFileName, SAP2009Outputs.sapOutputType.sapOutputType_RHI, Project, feImprovedRHI, ref calcImprovedRHI);

			strFileName = strPath + @"\Improvements.pdf";
			objOutput = new SAP2009Outputs();
			objOutput.Save(strFileName, SAP2009Outputs.sapOutputType.sapOutputType_ImprovementsRDSAP, Project, feNormal, ref calcNormal, feImproved, im);

			// The certificate, where the Output Documents menu opens it.
			strFileName = strPath + @"\EPC.pdf";
			objOutput = new SAP2009Outputs();
			SAP2009General.UserDetails objUD = objGeneral.GetUserDetails();
			// The report reference is generated from the UPRN, the survey date and the certificate
			// report type. Convert.ToDateTime needs reNormal.SurveyDate to hold a value it can
			// convert.
			string strRRN = RdSAP2009EPCHelper.ConstructRRN.Generate(Project.UPRN, Convert.ToDateTime(reNormal.SurveyDate), RdSAP2009EPCHelper.ConstructRRN.ReportTypes.EnergyPerformanceCertificate);
			// The certificate and the lodgement XML share the recommendations, scheme, addenda and disclosure read here.
			SAP2009Outputs.SAP2009Recommendations objRec = new SAP2009Outputs.SAP2009Recommendations(im, reNormal);
			// Scheme details are looked up by the CertificateNumber taken from the user details
			// read just above.
			SAP2009General.SchemeDetails objSD = objGeneral.GetSchemeDetails(objUD.CertificateNumber);
			string[] aAddenda = RdSAP2009EPCHelper.LoadAddendaItemText(reNormal);
			string strRPD = RdSAP2009EPCHelper.LoadRelatedPartyDisclosure(reNormal);
			// SaveEPC returns the certificate in memory; its bytes are written out in one call,
			// and the using block disposes the stream.
			using (System.IO.MemoryStream objEPC = objOutput.SaveEPC(HeatDemandRHI, im, EnergyUse, eb, objRec, Project, objUD, objSD, reNormal, calcNormal, feNormal, aAddenda, strRRN, strRPD))
				System.IO.File.WriteAllBytes(strFileName, objEPC.ToArray());

			// The lodgement XML beside it, where the panel's XML item opens it.
			strFileName = strPath + @"\LodgeData.xml";
			objOutput = new SAP2009Outputs();
			objOutput.SaveXMLRDSAP(strFileName, Project, feNormal, calcNormal, eb, EnergyUse, im, HeatDemandRHI, reNormal, objRec, objSD, objUD, strRPD, aAddenda);
		}

		/// <summary>
		/// Removes the same files as SaveOutputDocuments and then the project folder.
		/// </summary>
		private void DeleteOutputDocuments() {

			// Builds the same folder path as SaveOutputDocuments without creating anything. The
			// file names below must be kept in step with the ones written there, and the project
			// folder is removed after its files.
			string strFileLabel = objGeneral.GetProjectLabel();
			string strPath = System.IO.Path.Combine(SystemSettings.TempPath, strOutputDir);
			strPath = System.IO.Path.Combine(strPath, strFileLabel);

			string strFileName;

			strFileName = strPath + @"\EPCData.pdf";
			objGeneral.DeleteFile(strFileName);

			strFileName = strPath + @"\RdInputData.pdf";
			objGeneral.DeleteFile(strFileName);

            strFileName = strPath + @"\RdInputDataI.pdf";
			objGeneral.DeleteFile(strFileName);

			strFileName = strPath + @"\InputData.pdf";
			objGeneral.DeleteFile(strFileName);

			strFileName = strPath + @"\InputDataI.pdf";
			objGeneral.DeleteFile(strFileName);

			strFileName = strPath + @"\SAP.pdf";
			objGeneral.DeleteFile(strFileName);

			strFileName = strPath + @"\SAPI.pdf";
			objGeneral.DeleteFile(strFileName);
			
            strFileName = strPath + @"\RHI.pdf";
			objGeneral.DeleteFile(strFileName);

			strFileName = strPath + @"\Improvements.pdf";
			objGeneral.DeleteFile(strFileName);

			strFileName = strPath + @"\EPC.pdf";
			objGeneral.DeleteFile(strFileName);

			strFileName = strPath + @"\LodgeData.xml";
			objGeneral.DeleteFile(strFileName);

            objGeneral.DeleteFolder(strPath);
        }

		private void btnClose_Click(object sender, System.EventArgs e) {
			this.Close();
		}
		
		private void btnPrevious_Click(object sender, System.EventArgs e) {
			// The Previous and Next buttons step through pages through tcMain_Navigate, with true
			// meaning forward.
			tcMain_Navigate(false);
		}

		private void btnNext_Click(object sender, System.EventArgs e) {
			tcMain_Navigate(true);
		}

		/// <summary>
		/// Inserts strText at the caret of tb. With an empty box, or with the caret at the end, the
		/// text is appended and the caret moves to the end. With the caret inside, the text goes
		/// between the left and right parts followed by two spaces, and the caret lands after those
		/// spaces; for example, "abcd" with the caret at 2 and "X" gives "abX  cd" with the caret
		/// at 5.
		/// </summary>
		private void InsertText(ref System.Windows.Forms.TextBox tb, string strText) {

			int intTextLength;
			int intSelectionStart;
			bool fAtEnd;

			string strStartString = null;
			string strEndString = null;

			intTextLength = tb.Text.Length;
			intSelectionStart = tb.SelectionStart;
			// SelectionStart can't exceed the text length, so fAtEnd is true only when the caret
			// sits just after the last character.
			fAtEnd = (intSelectionStart >= intTextLength);

			if (intTextLength == 0) {
				tb.Text = strText;
				tb.SelectionStart = tb.TextLength;
			} else if (intTextLength > 0 && fAtEnd) {
				tb.Text = tb.Text + strText;
				tb.SelectionStart = tb.TextLength;
			} else if (intTextLength > 0 && !fAtEnd) {
				strStartString = objGeneral.lsLeft(tb.Text, intSelectionStart);
				strEndString = objGeneral.lsRight(tb.Text, tb.Text.Length - intSelectionStart);
				tb.Text = strStartString + strText + "  "  + strEndString;
				tb.SelectionStart = strStartString.Length + strText.Length + 2;
			}
		}

		private void ContextItem1_Click(object sender, System.EventArgs e) {

			//The Energy Ratings and Fuel Costs Calculated may be unrealistic.  This is because the RdSAP Calculation Methodology does not effectively deal with:-
			
			//Lack of Heating System.

			//or:-

			//Active Solar Space Heating or Other Thermal Panels.

			//System using an Inter-Seasonal Heat Store.

			//System making use of Passive Solar Heating.

			//Dual Fired System (which can switch fuels).

			//Gas fire heat pump, chemical heat pump or solar assisted heat pump.

			//Water Heating System involving the use of Pumped Secondary Circulation.

			//Multi Boiler System.

			//Micro-CHP System.

			//Unusual glazing, e.g.:-

			//Large South Facing Windows.

			//Very Large Conservatories.

			//Tombe walls.

			//Small Scale Wind Generation.

			//Small Scale Hydro Generation.

			string strText = "";

			// The intro ends with two newlines, so the next item picked starts after a blank line.
			strText = strText + "The Energy Ratings and Fuel Costs Calculated may be unrealistic.  This is because the RdSAP 2009 Calculation Methodology does not effectively deal with:-";
			strText = strText + System.Environment.NewLine;
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem5_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			// Each item handler builds one caveat line ending in a newline and inserts it at the
			// caret, so several items picked in a row form a list under the intro.
			strText = strText + "Lack of Heating System.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem4_1_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "Active Solar Space Heating or Other Thermal Panels.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem4_2_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "System using an Inter-Seasonal Heat Store.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem4_3_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "System making use of Passive Solar Heating.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem4_4_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "Dual Fired System (which can switch fuels).";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem4_5_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "Gas fire heat pump, chemical heat pump or solar assisted heat pump.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem4_6_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "Water Heating System involving the use of Pumped Secondary Circulation.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem4_7_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "Multi Boiler System.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem4_8_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "Micro-CHP System.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem2_1_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "Large South Facing Windows.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem2_2_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "Very Large Conservatories.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem2_3_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "Tombe walls.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem3_1_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "Small Scale Wind Generation.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem3_2_Click(object sender, System.EventArgs e) {
			
			string strText = "";

			strText = strText + "Small Scale Hydro Generation.";
			strText = strText + System.Environment.NewLine;

			InsertText(ref this.Comments, strText);
		}

		private void ContextItem6_Click(object sender, System.EventArgs e) {
			// Clears the whole Comments text, not just the inserted caveats.
			Comments.Text = string.Empty;
		}
        /// <summary>
        /// Resolves a postcode to country and region from Product_Postcodes, first by the outward
        /// code and then by its letter area. Both outputs are emptied first, so they stay empty
        /// when neither lookup matches.
        /// </summary>
        private void FindCountryAndRegion(string strPostcode, ref string strCountry, ref string strRegion)
        {
            SAP2005SqlInterface objSql = new SAP2005SqlInterface();
            SqlDataReader dataReader = null;

            string[] aUserPostcode = null;
            string strTable = null;
            string strFilter = null;
            string strPartialPostcode = null;

            // Only the part before the first space is used, so "SW1A 1AA" becomes "SW1A"; a
            // postcode without a space is used whole.
            aUserPostcode = strPostcode.Split(' ');
            strPostcode = aUserPostcode[0];
            strCountry = string.Empty;
            strRegion = string.Empty;

            strTable = "Product_Postcodes";
            strFilter = "Postcode = " + objSql.sqlText(strPostcode);

            if (objSql.sqlOpenDR(ref dataReader, strTable, "", strFilter))
            {

                strCountry = dataReader["Country"].ToString();
                strRegion = dataReader["Region"].ToString();
                objSql.sqlCloseDR(ref dataReader);

            }
            else
            {
                //Find the postcode area number

                strPartialPostcode = strPostcode.Length > 1 ? strPostcode.Substring(1, 1) : string.Empty;
                // A digit in the second position means a one-letter area, otherwise the area has
                // two letters: "B1" falls back to "B" and "SW1A" to "SW".
                if (SAP2005General.Contains("0123456789", strPartialPostcode))
                {
                    strPostcode = objGeneral.lsLeft(strPostcode, 1);
                }
                else
                {
                    strPostcode = objGeneral.lsLeft(strPostcode, 2);
                }

                strFilter = "Postcode = " + objSql.sqlText(strPostcode);
                if (objSql.sqlOpenDR(ref dataReader, strTable, "", strFilter))
                {

                    strCountry = dataReader["Country"].ToString();
                    strRegion = dataReader["Region"].ToString();
                    objSql.sqlCloseDR(ref dataReader);
                }
            }
        }
	}
}
