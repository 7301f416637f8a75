/*
 * Fills the survey edit form for one property, either from its stored survey rows or with fixed
 * defaults when the survey is new. It first resets per-load state (the improvements object, the
 * energy-ratings flag, the heating value holders), fills the lookup lists, and chooses the opening
 * tab and list item from the normal or batch-apply mode. It then reads the property's address and
 * derives two region attributes from the postcode. For an existing survey it reads the latest
 * lodged date, copies one P_Data_RDSAP row into every control and into objHeatingValues, and then
 * reads the improvements row. For a new survey it writes defaults, makes dependent lists not
 * applicable and zeroes the heating codes; EnableControls runs last for both paths.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Data.SqlClient;
using RdSAP983Calculation;
using RdSAP2009;
using Lifespan.Business_Objects;

namespace Lifespan
{
	public partial class FormRdSAP2009_Modify : System.Windows.Forms.Form
	{

		public void LoadData(int intPropertyCode2, bool fNewSurvey2)
		{
			// objSQL owns every reader opened in this method, while objSQL2 serves the
			// single-field lookups. One of those lookups, the RPD text, runs while objSQL still
			// holds the P_Data_RDSAP reader open on the survey row, so the two kinds of work go
			// through separate interface objects.
			SAP2005SqlInterface objSQL = new SAP2005SqlInterface();
			SAP2005SqlInterface objSQL2 = new SAP2005SqlInterface();
			// Shared by all three reads: property, survey data and improvements. Each read that
			// opens successfully closes it with sqlCloseDR before the next sqlOpenDR reuses the
			// variable, so the reads happen strictly one after another.
			SqlDataReader objDataReader = null;
			string strSQL;
			// Output slot for both sqlFindField calls, first the lodged date and then the RPD
			// English text. Each use reads it only when its own call returned true, so a value
			// left from the first lookup is never shown by the second.
			object value = null;
			string strPD;
			// Region attributes filled by FindCountryAndRegion from the postcode. They stay empty
			// when no property row is found, and only the new-survey branch reads them, copying
			// them into RegionTextBox and Region2; an existing survey takes its region from the
			// stored row instead.
			string strAttribute1 = "";
			string strAttribute2 = "";
			string strSelectSQL = "";

			// The hourglass stays on for the whole load and is switched off only on the last line,
			// after EnableControls has run on the final values.
			SAP2005General.ShowHourglass(true);

            // Load the static values
            objSAP.LoadStaticValues();

			// Held false from here until the end of the method, where it is set back to true;
			// these are the only two places in this method that change it, so code checking it
			// during the load sees false.
			fInvoke_SelectImprovement = false;
			// Starts from an empty improvements object, so a survey without saved improvements
			// never shows the previous property's measures. Its measures are not applicable, so a
			// second Calculate finds none of them cancelled.
			imOld = new RdSAP2009.SAP2009Calculations.SAP2009Improvements { A_Status = "Not Applicable", B_Status = "Not Applicable", C_Status = "Not Applicable", D_Status = "Not Applicable", E_Status = "Not Applicable", F_Status = "Not Applicable", G_Status = "Not Applicable", H_Status = "Not Applicable", I_Status = "Not Applicable", J_Status = "Not Applicable", K_Status = "Not Applicable",
				L_Status = "Not Applicable", M_Status = "Not Applicable", N_Status = "Not Applicable", O_Status = "Not Applicable", P_Status = "Not Applicable", Q_Status = "Not Applicable", R_Status = "Not Applicable", S_Status = "Not Applicable", T_Status = "Not Applicable", U_Status = "Not Applicable", V_Status = "Not Applicable" };

			// Force all the Energy Ratings to be recalculated
			fEnergyRatingsCalculated = false;
			// ForceIndexChange
			tcMain_SelectedIndexChanged(new Object(), new EventArgs());

			// 16/10/13 List items harmonisation
			SAP2005General.FillListPA(ref CloneType, new string[]{"Lodged", "Unlodged", "Cloned", "Converted", "Lodged & Updated"});
			// CloneType is filled with its five fixed entries before EnableCB receives it together
			// with its label and false. Its value is set later, from the stored integer through
			// GetCloneType for an existing survey, or to a fixed text for a new one.
			SAP2005General.EnableCB(ref CloneType, false, ref lblCloneType);

			// Fill Related Party Disclosure dropdown
			strSelectSQL = "SELECT EnglishText FROM ED_RPD ORDER BY Code";
			// The RPD dropdown gets every EnglishText from ED_RPD in Code order. An existing
			// survey later sets RPD.Text to the text matched by its stored code, and a new survey
			// to a fixed default text.
			objSQL.FillListDB(ref RPD, strSelectSQL);

			strSelectSQL = "SELECT Code, Circumstance FROM ED_Addenda ORDER BY Code";
			// Addenda receives the Code and Circumstance of every ED_Addenda row in Code order,
			// before LoadAddenda or ClearAddenda works on it further down, so both of those act on
			// a freshly filled list.
			objSQL.FillListViewDB(ref Addenda, strSelectSQL);

			// intIndex2 is a tcMain page index and intTemp a page index shared by the five
			// property-details sub tab controls. Both get a value on every path through the chain
			// below before they are used.
			int intIndex2;
			int intTemp;

            // Picks the main tab (intIndex2) and the property-details sub tab (intTemp). Normal
            // mode always opens the survey details tab on the general sub tab. Batch mode opens
            // the tab for the item being batch-applied. Any mode not listed below keeps the
            // survey details tab and the general sub tab.
            if (fModeNormal) // Normal Mode
            {
                intIndex2 = intSurveyDetailsIndex;
                intTemp = intPropertyDetails_GeneralIndex; // Sub Tabs
            }
            else
            {
                // Default tab
                intIndex2 = intSurveyDetailsIndex;
                intTemp = intPropertyDetails_GeneralIndex;

                // Walls, ground floor and roof all share the main property details tab and differ
                // only in the sub tab.
                if ((intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.Walls) | (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.GroundFloor) | (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.Roof))
                {
                    intIndex2 = intPropertyDetailsMainIndex;
                    // Only these three modes change the sub tab. For example, Roof mode gives
                    // tcMain the main property details page and every property-details sub tab
                    // control its roof page, while the main tab is the same for all three.
                    if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.Walls)
                    {
                        intTemp = intPropertyDetails_WallsIndex; // Sub Tabs
                    } 
                    else if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.GroundFloor) 
                    {
                        intTemp = intPropertyDetails_FloorsIndex; // Sub Tabs
                    } 
                    else if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.Roof) 
                    {
                        intTemp = intPropertyDetails_RoofIndex; // Sub Tabs
                    }
                } 
                else if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.Windows) 
                {
                    // Windows, heating, water and lighting modes leave intTemp at the general sub
                    // tab set above and move only the main tab.
                    intIndex2 = intWindowsIndex;
                } 
                else if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.MainHeating) 
                {
                    // Improvement measures G and H below resolve to the same tab.
                    intIndex2 = intMainHeating1Index;
                }
                else if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.SecondaryHeating)
                {
                    intIndex2 = intSecondaryHeatingIndex;
                }
                else if ((intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureC) | (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureF)) 
                {
                    // Measures C and F, and N further down, all open the water heating page. Each
                    // test compares against different single modes, so the order of the branches
                    // does not change the result.
                    intIndex2 = intWaterHeatingIndex;
                } 
                else if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureE)
                {
                    // Measure E here and measures U and V further down all open the lighting page.
                    intIndex2 = intLightingIndex;
                }
                else if ((intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureG) | (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureH)) 
                {
                    intIndex2 = intMainHeating1Index;
                }
                else if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureN) 
                {
                    intIndex2 = intWaterHeatingIndex;
                }
                else if ((intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureU) | (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureV))
                {
                    intIndex2 = intLightingIndex;
                }
            }

			// The page chosen by the chain is applied once, after the whole decision, rather than
			// inside each branch.
			tcMain.SelectedIndex = intIndex2;
			// The same sub tab index goes to the main part and to all four extension sub tab
			// controls, which relies on the five controls listing their pages in the same order.
			// In Walls mode, for example, all five open on their walls page.
			tcPropertyDetailsMain.SelectedIndex = intTemp;
			tcPropertyDetailsExt1.SelectedIndex = intTemp;
			tcPropertyDetailsExt2.SelectedIndex = intTemp;
			tcPropertyDetailsExt3.SelectedIndex = intTemp;
			tcPropertyDetailsExt4.SelectedIndex = intTemp;
			// intLastIndex starts equal to the page just selected on tcMain.
			intLastIndex = intIndex2;

			// Clearing first means only the single item chosen below ends up selected; a batch
			// mode that no branch below names leaves no item selected at all.
			lvMain.SelectedItems.Clear();

            // These tests repeat the tab chain above and select the lvMain item whose index equals
            // the tcMain page chosen there. A batch mode added to one chain needs a matching
            // branch in the other for the list and the tabs to agree.
            if (fModeNormal) // Normal Mode
            {
                // The first item must exist. Every index used in this chain has to be within
                // lvMain.Items, or an ArgumentOutOfRangeException is thrown.
                lvMain.Items[intSurveyDetailsIndex].Selected = true;
            }
            else if ((intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.Walls) | (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.GroundFloor) | (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.Roof)) 
            {
                lvMain.Items[intPropertyDetailsMainIndex].Selected = true;
            } 
            else if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.Windows) 
            {
                lvMain.Items[intWindowsIndex].Selected = true;
            } 
            else if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.MainHeating) 
            {
                lvMain.Items[intMainHeating1Index].Selected = true;
            }
            else if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.SecondaryHeating)
            {
                lvMain.Items[intSecondaryHeatingIndex].Selected = true;
            }
            else if ((intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureC) | (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureF)) 
            {
                lvMain.Items[intWaterHeatingIndex].Selected = true;
            } 
            else if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureE)
            {
                lvMain.Items[intLightingIndex].Selected = true;
            }
            else if ((intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureG) | (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureH)) 
            {
                lvMain.Items[intMainHeating1Index].Selected = true;
            }
            else if (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureN) 
            {
                lvMain.Items[intWaterHeatingIndex].Selected = true;
            }
            else if ((intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureU) | (intBatchApplyMode == RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureV))
            {
                lvMain.Items[intLightingIndex].Selected = true;
            }

			// Disable the previous button
			btnPrevious.Enabled = false;

			SurveyDate.Focus();

			// Initialise the HeatingValues co
			objHeatingValues = objSAP.InitHeatingValues(2);
			// objHeatingValues, created on the line above with the argument 2, has slots 1 and 2
			// written below, either from the stored columns or as zeros; slot 0 is never written
			// here. objHeatingControls is replaced here and not touched again in this method.
			objHeatingControls = objSAP.InitHeatingControls();

			// The arguments are copied into form fields before any query, because every filter
			// string below and objGeneral use intPropertyCode rather than the parameter.
			intPropertyCode = intPropertyCode2;
			fNewSurvey = fNewSurvey2;

			objGeneral.SetPropertyCode(intPropertyCode);

			// SaveReports is ticked on every load, new or existing, whatever state the previous
			// property left it in.
			SaveReports.Checked = true;

			// Each filter is the text of a condition on the property code; for property code 1234
			// it reads PropertyCode = 1234. The same text is rebuilt before each later read.
			strSQL = "PropertyCode = " + intPropertyCode;
			// When no property row matches, Address1 and Postcode keep whatever they held before
			// and FindCountryAndRegion is not called, so both region attributes stay empty.
			if (objSQL.sqlOpenDR(ref objDataReader, "Surveys - Properties", "", strSQL))
			{
				// Convert.ToString turns a DBNull column into an empty string, so a missing
				// address or postcode shows as blank rather than throwing.
				Address1.Text = System.Convert.ToString(objDataReader["Address1"]);
				Postcode.Text = System.Convert.ToString(objDataReader["Postcode"]);
				// The reader is closed before the region lookup, so the variable is free for the
				// P_Data_RDSAP read further down.
				objSQL.sqlCloseDR(ref objDataReader);

				// Runs on the postcode just shown; its two outputs are used only by the new-survey
				// defaults near the end.
				FindCountryAndRegion(Postcode.Text, ref strAttribute1, ref strAttribute2);
			}

			// A false fNewSurvey reads the stored survey for this property. A true value skips
			// every remaining database read and takes the defaults branch at the end.
			if (!fNewSurvey)
			{
				// Find the Success Date in the Sap - Lodged database
				strSQL = "PropertyCode = " + intPropertyCode;
				// The sort argument LodgedID DESC puts the highest LodgedID first, so the date
				// shown comes from the latest lodgement row for this property.
				if (objSQL2.sqlFindField("Sap - Lodged", "LodgedDate", ref value, strSQL, "LodgedID DESC"))
				{
					lblSuccessDate.Visible = true;
					SuccessDate.Visible = true;
					// The stored value goes through Convert.ToDateTime and is formatted as a
					// two-digit day, a two-digit month and a four-digit year, separated by
					// slashes.
					SuccessDate.Text = System.Convert.ToDateTime(value).ToString("dd/MM/yyyy");
				} 
				else 
				{
					// With no lodgement row the label and the date are hidden and the text
					// emptied, so nothing from a previous property remains visible.
					lblSuccessDate.Visible = false;
					SuccessDate.Visible = false;
					SuccessDate.Text = "";
				}

				strSQL = "PropertyCode = " + intPropertyCode;
				// A single row per property is read. When it is missing, none of the survey
				// controls below are written in this branch, and the improvements read further
				// down still runs.
				if (objSQL.sqlOpenDR(ref objDataReader, "P_Data_RDSAP", "", strSQL))
				{
					if (System.Convert.ToDouble(objDataReader["SAPvalue"]) == 0 && System.Convert.ToDouble(objDataReader["EIvalue"]) == 0)
					{
						// Clear out the Ratings
						SAPrating.Text = "";
						EIrating.Text = "";
						CO2emissions.Text = "";
					} 
					else 
					{
						if(fTestVersion) 
						{
							// In the test build each rating is the band text followed by the raw
							// value passed through objGeneral.RoundUp with 4, so the
							// full-precision figure can be compared with the stored rating.
							SAPrating.Text = System.Convert.ToString(objDataReader["SAPband"]) + objGeneral.RoundUp(System.Convert.ToDouble(objDataReader["SAPvalue"]), 4);
							EIrating.Text = System.Convert.ToString(objDataReader["EIband"]) + objGeneral.RoundUp(System.Convert.ToDouble(objDataReader["EIvalue"]), 4);
						} 
						else 
						{
							// Outside the test build the band text is joined directly to the
							// stored SAPrating and EIrating columns, with no rounding done here.
							SAPrating.Text = System.Convert.ToString(objDataReader["SAPband"]) + System.Convert.ToString(objDataReader["SAPrating"]);
							EIrating.Text = System.Convert.ToString(objDataReader["EIband"]) + System.Convert.ToString(objDataReader["EIrating"]);
						}

						// CO2 emissions are shown for both builds, but only when at least one of
						// the two rating values is non-zero.
						CO2emissions.Text = System.Convert.ToString(objDataReader["CO2emissions"]);
					}

					// The stored RPD column holds a code, not the text; for code 3 the filter
					// reads Code = 3 and the English text is looked up in ED_RPD.
					strSQL = "Code = " + System.Convert.ToString(objDataReader["RPD"]);
					// objSQL2 runs this lookup because objSQL's reader is still open on the survey
					// row and is read again straight after.
					if (objSQL2.sqlFindField("ED_RPD", "EnglishText", ref value, strSQL))
					{
						strPD = System.Convert.ToString(value);
					} 
					else 
					{
						// An unmatched code gives RPD an empty text instead of leaving the
						// previous property's value.
						strPD = "";
					}

					// 16/10/13 List items harmonisation - display textual value corresponding to numeric value
					CloneType.Text = SAP2005.GetCloneType(Convert.ToInt32(objDataReader["CloneType"]));
					
					// SurveyDate needs a real date in the row: Convert.ToDateTime throws on
					// DBNull, as Convert.ToBoolean does for every check box filled below.
					SurveyDate.Value = System.Convert.ToDateTime(objDataReader["SurveyDate"]);
					TransactionType.Text = System.Convert.ToString(objDataReader["TransactionType"]);
					WelshEPC.Checked = System.Convert.ToBoolean(objDataReader["WelshEPC"]);
					ScotlandCR.Checked = System.Convert.ToBoolean(objDataReader["ScotlandCR"]);
					ScotlandER.Checked = System.Convert.ToBoolean(objDataReader["ScotlandER"]);
					// RPD gets the text found by the lookup above, now that the row's other survey
					// flags are set.
					RPD.Text = strPD;

					// LoadAddenda receives the open reader, so it has to stay before the
					// sqlCloseDR call at the end of this block.
					LoadAddenda(objDataReader);

					// Region, dwelling types, ventilation, room counts and terrain are all written
					// before Region_Changed is called, so that call works on the loaded values
					// rather than on the previous property's.
					RegionTextBox.Text = System.Convert.ToString(objDataReader["Region"]);
					Region2.Text = System.Convert.ToString(objDataReader["Region2"]);
					DwellingType1.Text = System.Convert.ToString(objDataReader["DwellingType1"]);
					DwellingType2.Text = System.Convert.ToString(objDataReader["DwellingType2"]);
					DwellingType3.Text = System.Convert.ToString(objDataReader["DwellingType3"]);
					VentilationType.Text = System.Convert.ToString(objDataReader["VentilationType"]);
					NoOfRooms.Text = System.Convert.ToString(objDataReader["NoOfRooms"]);
					NoOfHeatedRooms.Text = System.Convert.ToString(objDataReader["NoOfHeatedRooms"]);
					TerrainType.Text = System.Convert.ToString(objDataReader["TerrainType"]);
					// Region_Changed is called directly, since assigning Text does not raise a
					// change event in WinForms when the text is already equal to the new value.
					Region_Changed();

					// Main building fabric: age band and storeys, then main wall, alternative
					// wall, ground and first floor, roof and rooms-in-roof, each copied as text
					// from the column of the same name.
					AgeBandMain.Text = System.Convert.ToString(objDataReader["AgeBandMain"]);
					NoOfStoreys.Text = System.Convert.ToString(objDataReader["NoOfStoreys"]);
					WallConstructionMain.Text = System.Convert.ToString(objDataReader["WallConstructionMain"]);
					WallInsulationMain.Text = System.Convert.ToString(objDataReader["WallInsulationMain"]);
					WallInsulationEvidenceMain.Text = System.Convert.ToString(objDataReader["WallInsulationEvidenceMain"]);

					WallLocationAlt.Text = System.Convert.ToString(objDataReader["WallLocationAlt"]);
					WallConstructionAlt.Text = System.Convert.ToString(objDataReader["WallConstructionAlt"]);
					WallInsulationAlt.Text = System.Convert.ToString(objDataReader["WallInsulationAlt"]);
					WallInsulationEvidenceAlt.Text = System.Convert.ToString(objDataReader["WallInsulationEvidenceAlt"]);
					WallAreaAlt.Text = System.Convert.ToString(objDataReader["WallAreaAlt"]);

					GroundFloorType.Text = System.Convert.ToString(objDataReader["GroundFloorType"]);
					GroundFloorConstruction.Text = System.Convert.ToString(objDataReader["GroundFloorConstruction"]);
					GroundFloorInsulation.Text = System.Convert.ToString(objDataReader["GroundFloorInsulation"]);
					GroundFloorInsulationEvidence.Text = System.Convert.ToString(objDataReader["GroundFloorInsulationEvidence"]);

					FirstFloorType.Text = System.Convert.ToString(objDataReader["FirstFloorType"]);

					RoofConstructionMain.Text = System.Convert.ToString(objDataReader["RoofConstructionMain"]);
					// Check boxes take Convert.ToBoolean of the column, which accepts a bit column
					// and throws on DBNull.
					RoofAccessMain.Checked = System.Convert.ToBoolean(objDataReader["RoofAccessMain"]);
					RoofInsulationTypeMain.Text = System.Convert.ToString(objDataReader["RoofInsulationTypeMain"]);
					RoofInsulationExtraMain.Checked = System.Convert.ToBoolean(objDataReader["RoofInsulationExtraMain"]);
					RoofInsulationThicknessMain.Text = System.Convert.ToString(objDataReader["RoofInsulationThicknessMain"]);
					RoofInsulationEvidenceMain.Text = System.Convert.ToString(objDataReader["RoofInsulationEvidenceMain"]);
					AgeBandRoof.Text = System.Convert.ToString(objDataReader["AgeBandRoof"]);

					RoomsInRoofInsulationTypeMain.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationTypeMain"]);
					RoomsInRoofInsulationThicknessMain.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationThicknessMain"]);
					RoomsInRoofWallInsulationThicknessMain.Text = System.Convert.ToString(objDataReader["RoomsInRoofWallInsulationThicknessMain"]);
					RoomsInRoofInsulationEvidenceMain.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationEvidenceMain"]);

					// The four extension blocks repeat the main fabric fields with the suffixes
					// none, 2, 3 and 4 on both control and column names. A new extension field
					// needs a column and a line in each block, plus the matching default in the
					// new-survey branch.
					AgeBandExtension.Text = System.Convert.ToString(objDataReader["AgeBandExtension"]);
					NoOfStoreysExtension.Text = System.Convert.ToString(objDataReader["NoOfStoreysExtension"]);
					WallConstructionExtension.Text = System.Convert.ToString(objDataReader["WallConstructionExtension"]);
					WallInsulationExtension.Text = System.Convert.ToString(objDataReader["WallInsulationExtension"]);
					WallInsulationEvidenceExtension.Text = System.Convert.ToString(objDataReader["WallInsulationEvidenceExtension"]);

					GroundFloorTypeExtension.Text = System.Convert.ToString(objDataReader["GroundFloorTypeExtension"]);
					GroundFloorConstructionExtension.Text = System.Convert.ToString(objDataReader["GroundFloorConstructionExtension"]);
					GroundFloorInsulationExtension.Text = System.Convert.ToString(objDataReader["GroundFloorInsulationExtension"]);
					GroundFloorInsulationEvidenceExtension.Text = System.Convert.ToString(objDataReader["GroundFloorInsulationEvidenceExtension"]);

					RoofConstructionExtension.Text = System.Convert.ToString(objDataReader["RoofConstructionExtension"]);
					RoofAccessExtension.Checked = System.Convert.ToBoolean(objDataReader["RoofAccessExtension"]);
					RoofInsulationTypeExtension.Text = System.Convert.ToString(objDataReader["RoofInsulationTypeExtension"]);
					RoofInsulationExtraExtension.Checked = System.Convert.ToBoolean(objDataReader["RoofInsulationExtraExtension"]);
					RoofInsulationThicknessExtension.Text = System.Convert.ToString(objDataReader["RoofInsulationThicknessExtension"]);
					RoofInsulationEvidenceExtension.Text = System.Convert.ToString(objDataReader["RoofInsulationEvidenceExtension"]);
					AgeBandRoofExtension.Text = System.Convert.ToString(objDataReader["AgeBandRoofExtension"]);

					RoomsInRoofInsulationTypeExtension.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationTypeExtension"]);
					RoomsInRoofInsulationThicknessExtension.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationThicknessExtension"]);
					RoomsInRoofWallInsulationThicknessExtension.Text = System.Convert.ToString(objDataReader["RoomsInRoofWallInsulationThicknessExtension"]);
					RoomsInRoofInsulationEvidenceExtension.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationEvidenceExtension"]);

					// 03/09/10 v1.7.2
					AgeBandExtension2.Text = System.Convert.ToString(objDataReader["AgeBandExtension2"]);
					// Second extension, the same shape as the first with the suffix 2.
					NoOfStoreysExtension2.Text = System.Convert.ToString(objDataReader["NoOfStoreysExtension2"]);
					WallConstructionExtension2.Text = System.Convert.ToString(objDataReader["WallConstructionExtension2"]);
					WallInsulationExtension2.Text = System.Convert.ToString(objDataReader["WallInsulationExtension2"]);
					WallInsulationEvidenceExtension2.Text = System.Convert.ToString(objDataReader["WallInsulationEvidenceExtension2"]);

					GroundFloorTypeExtension2.Text = System.Convert.ToString(objDataReader["GroundFloorTypeExtension2"]);
					GroundFloorConstructionExtension2.Text = System.Convert.ToString(objDataReader["GroundFloorConstructionExtension2"]);
					GroundFloorInsulationExtension2.Text = System.Convert.ToString(objDataReader["GroundFloorInsulationExtension2"]);
					GroundFloorInsulationEvidenceExtension2.Text = System.Convert.ToString(objDataReader["GroundFloorInsulationEvidenceExtension2"]);

					RoofConstructionExtension2.Text = System.Convert.ToString(objDataReader["RoofConstructionExtension2"]);
					RoofAccessExtension2.Checked = System.Convert.ToBoolean(objDataReader["RoofAccessExtension2"]);
					RoofInsulationTypeExtension2.Text = System.Convert.ToString(objDataReader["RoofInsulationTypeExtension2"]);
					RoofInsulationExtraExtension2.Checked = System.Convert.ToBoolean(objDataReader["RoofInsulationExtraExtension2"]);
					RoofInsulationThicknessExtension2.Text = System.Convert.ToString(objDataReader["RoofInsulationThicknessExtension2"]);
					RoofInsulationEvidenceExtension2.Text = System.Convert.ToString(objDataReader["RoofInsulationEvidenceExtension2"]);
					AgeBandRoofExtension2.Text = System.Convert.ToString(objDataReader["AgeBandRoofExtension2"]);

					RoomsInRoofInsulationTypeExtension2.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationTypeExtension2"]);
					RoomsInRoofInsulationThicknessExtension2.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationThicknessExtension2"]);
					RoomsInRoofWallInsulationThicknessExtension2.Text = System.Convert.ToString(objDataReader["RoomsInRoofWallInsulationThicknessExtension2"]);
					RoomsInRoofInsulationEvidenceExtension2.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationEvidenceExtension2"]);
					// End 03/09/10

					// Ver 1.1 03/09/10
					AgeBandExtension3.Text = System.Convert.ToString(objDataReader["AgeBandExtension3"]);
					// Third extension, the same shape with the suffix 3.
					NoOfStoreysExtension3.Text = System.Convert.ToString(objDataReader["NoOfStoreysExtension3"]);
					WallConstructionExtension3.Text = System.Convert.ToString(objDataReader["WallConstructionExtension3"]);
					WallInsulationExtension3.Text = System.Convert.ToString(objDataReader["WallInsulationExtension3"]);
					WallInsulationEvidenceExtension3.Text = System.Convert.ToString(objDataReader["WallInsulationEvidenceExtension3"]);

					GroundFloorTypeExtension3.Text = System.Convert.ToString(objDataReader["GroundFloorTypeExtension3"]);
					GroundFloorConstructionExtension3.Text = System.Convert.ToString(objDataReader["GroundFloorConstructionExtension3"]);
					GroundFloorInsulationExtension3.Text = System.Convert.ToString(objDataReader["GroundFloorInsulationExtension3"]);
					GroundFloorInsulationEvidenceExtension3.Text = System.Convert.ToString(objDataReader["GroundFloorInsulationEvidenceExtension3"]);

					RoofConstructionExtension3.Text = System.Convert.ToString(objDataReader["RoofConstructionExtension3"]);
					RoofAccessExtension3.Checked = System.Convert.ToBoolean(objDataReader["RoofAccessExtension3"]);
					RoofInsulationTypeExtension3.Text = System.Convert.ToString(objDataReader["RoofInsulationTypeExtension3"]);
					RoofInsulationExtraExtension3.Checked = System.Convert.ToBoolean(objDataReader["RoofInsulationExtraExtension3"]);
					RoofInsulationThicknessExtension3.Text = System.Convert.ToString(objDataReader["RoofInsulationThicknessExtension3"]);
					RoofInsulationEvidenceExtension3.Text = System.Convert.ToString(objDataReader["RoofInsulationEvidenceExtension3"]);
					AgeBandRoofExtension3.Text = System.Convert.ToString(objDataReader["AgeBandRoofExtension3"]);

					RoomsInRoofInsulationTypeExtension3.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationTypeExtension3"]);
					RoomsInRoofInsulationThicknessExtension3.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationThicknessExtension3"]);
					RoomsInRoofWallInsulationThicknessExtension3.Text = System.Convert.ToString(objDataReader["RoomsInRoofWallInsulationThicknessExtension3"]);
					RoomsInRoofInsulationEvidenceExtension3.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationEvidenceExtension3"]);

					//Ver 1.1 03/09/10
					AgeBandExtension4.Text = System.Convert.ToString(objDataReader["AgeBandExtension4"]);
					// Fourth extension, the same shape with the suffix 4.
					NoOfStoreysExtension4.Text = System.Convert.ToString(objDataReader["NoOfStoreysExtension4"]);
					WallConstructionExtension4.Text = System.Convert.ToString(objDataReader["WallConstructionExtension4"]);
					WallInsulationExtension4.Text = System.Convert.ToString(objDataReader["WallInsulationExtension4"]);
					WallInsulationEvidenceExtension4.Text = System.Convert.ToString(objDataReader["WallInsulationEvidenceExtension4"]);

					GroundFloorTypeExtension4.Text = System.Convert.ToString(objDataReader["GroundFloorTypeExtension4"]);
					GroundFloorConstructionExtension4.Text = System.Convert.ToString(objDataReader["GroundFloorConstructionExtension4"]);
					GroundFloorInsulationExtension4.Text = System.Convert.ToString(objDataReader["GroundFloorInsulationExtension4"]);
					GroundFloorInsulationEvidenceExtension4.Text = System.Convert.ToString(objDataReader["GroundFloorInsulationEvidenceExtension4"]);

					RoofConstructionExtension4.Text = System.Convert.ToString(objDataReader["RoofConstructionExtension4"]);
					RoofAccessExtension4.Checked = System.Convert.ToBoolean(objDataReader["RoofAccessExtension4"]);
					RoofInsulationTypeExtension4.Text = System.Convert.ToString(objDataReader["RoofInsulationTypeExtension4"]);
					RoofInsulationExtraExtension4.Checked = System.Convert.ToBoolean(objDataReader["RoofInsulationExtraExtension4"]);
					RoofInsulationThicknessExtension4.Text = System.Convert.ToString(objDataReader["RoofInsulationThicknessExtension4"]);
					RoofInsulationEvidenceExtension4.Text = System.Convert.ToString(objDataReader["RoofInsulationEvidenceExtension4"]);
					AgeBandRoofExtension4.Text = System.Convert.ToString(objDataReader["AgeBandRoofExtension4"]);

					RoomsInRoofInsulationTypeExtension4.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationTypeExtension4"]);
					RoomsInRoofInsulationThicknessExtension4.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationThicknessExtension4"]);
					RoomsInRoofWallInsulationThicknessExtension4.Text = System.Convert.ToString(objDataReader["RoomsInRoofWallInsulationThicknessExtension4"]);
					RoomsInRoofInsulationEvidenceExtension4.Text = System.Convert.ToString(objDataReader["RoomsInRoofInsulationEvidenceExtension4"]);

					// Window fields are loaded in an order that matters: the multiple-glazing
					// check box and its handler come first, then the percentage and its refresh,
					// and only after that the glazing type and installation values that those
					// calls prepare.
					WindowAreaMain.Text = System.Convert.ToString(objDataReader["WindowAreaMain"]);
					DoubleGlazingMultipleMain.Checked = System.Convert.ToBoolean(objDataReader["DoubleGlazingMultipleMain"]);
					// The handler is called directly because setting Checked to the value it
					// already has raises no CheckedChanged event, so the dependent controls would
					// otherwise keep the previous property's state.
					DoubleGlazingMultipleMain_CheckedChanged(new Object(), new EventArgs());

					DoubleGlazingPercentageMain.Text = System.Convert.ToString(objDataReader["DoubleGlazingPercentageMain"]);
					// Enable and default the Double Glazing Info
					DoubleGlazingPercentageMain_Changed();

					// Written after DoubleGlazingPercentageMain_Changed, so any default that
					// refresh applies is replaced by the stored type and installation values.
					DoubleGlazingTypeMain.Text = System.Convert.ToString(objDataReader["DoubleGlazingTypeMain"]);
					DoubleGlazingInstalledMain.Text = System.Convert.ToString(objDataReader["DoubleGlazingInstalledMain"]);
					// Twelve window rows follow, each with a location, type, area and rooflight
					// flag read from columns numbered 1 to 12.
					WindowLocation1.Text = System.Convert.ToString(objDataReader["WindowLocation1"]);
					WindowLocation2.Text = System.Convert.ToString(objDataReader["WindowLocation2"]);
					WindowLocation3.Text = System.Convert.ToString(objDataReader["WindowLocation3"]);
					WindowLocation4.Text = System.Convert.ToString(objDataReader["WindowLocation4"]);
					WindowLocation5.Text = System.Convert.ToString(objDataReader["WindowLocation5"]);
					WindowLocation6.Text = System.Convert.ToString(objDataReader["WindowLocation6"]);
					WindowLocation7.Text = System.Convert.ToString(objDataReader["WindowLocation7"]);
					WindowLocation8.Text = System.Convert.ToString(objDataReader["WindowLocation8"]);
					WindowLocation9.Text = System.Convert.ToString(objDataReader["WindowLocation9"]);
					WindowLocation10.Text = System.Convert.ToString(objDataReader["WindowLocation10"]);
					WindowLocation11.Text = System.Convert.ToString(objDataReader["WindowLocation11"]);
					WindowLocation12.Text = System.Convert.ToString(objDataReader["WindowLocation12"]);

					WindowType1.Text = System.Convert.ToString(objDataReader["WindowType1"]);
					WindowType2.Text = System.Convert.ToString(objDataReader["WindowType2"]);
					WindowType3.Text = System.Convert.ToString(objDataReader["WindowType3"]);
					WindowType4.Text = System.Convert.ToString(objDataReader["WindowType4"]);
					WindowType5.Text = System.Convert.ToString(objDataReader["WindowType5"]);
					WindowType6.Text = System.Convert.ToString(objDataReader["WindowType6"]);
					WindowType7.Text = System.Convert.ToString(objDataReader["WindowType7"]);
					WindowType8.Text = System.Convert.ToString(objDataReader["WindowType8"]);
					WindowType9.Text = System.Convert.ToString(objDataReader["WindowType9"]);
					WindowType10.Text = System.Convert.ToString(objDataReader["WindowType10"]);
					WindowType11.Text = System.Convert.ToString(objDataReader["WindowType11"]);
					WindowType12.Text = System.Convert.ToString(objDataReader["WindowType12"]);

					WindowArea1.Text = System.Convert.ToString(objDataReader["WindowArea1"]);
					WindowArea2.Text = System.Convert.ToString(objDataReader["WindowArea2"]);
					WindowArea3.Text = System.Convert.ToString(objDataReader["WindowArea3"]);
					WindowArea4.Text = System.Convert.ToString(objDataReader["WindowArea4"]);
					WindowArea5.Text = System.Convert.ToString(objDataReader["WindowArea5"]);
					WindowArea6.Text = System.Convert.ToString(objDataReader["WindowArea6"]);
					WindowArea7.Text = System.Convert.ToString(objDataReader["WindowArea7"]);
					WindowArea8.Text = System.Convert.ToString(objDataReader["WindowArea8"]);
					WindowArea9.Text = System.Convert.ToString(objDataReader["WindowArea9"]);
					WindowArea10.Text = System.Convert.ToString(objDataReader["WindowArea10"]);
					WindowArea11.Text = System.Convert.ToString(objDataReader["WindowArea11"]);
					WindowArea12.Text = System.Convert.ToString(objDataReader["WindowArea12"]);

					// Rooflight flags are Boolean columns, so all twelve must be non-null for
					// Convert.ToBoolean to succeed.
					Rooflight1.Checked = System.Convert.ToBoolean(objDataReader["Rooflight1"]);
					Rooflight2.Checked = System.Convert.ToBoolean(objDataReader["Rooflight2"]);
					Rooflight3.Checked = System.Convert.ToBoolean(objDataReader["Rooflight3"]);
					Rooflight4.Checked = System.Convert.ToBoolean(objDataReader["Rooflight4"]);
					Rooflight5.Checked = System.Convert.ToBoolean(objDataReader["Rooflight5"]);
					Rooflight6.Checked = System.Convert.ToBoolean(objDataReader["Rooflight6"]);
					Rooflight7.Checked = System.Convert.ToBoolean(objDataReader["Rooflight7"]);
					Rooflight8.Checked = System.Convert.ToBoolean(objDataReader["Rooflight8"]);
					Rooflight9.Checked = System.Convert.ToBoolean(objDataReader["Rooflight9"]);
					Rooflight10.Checked = System.Convert.ToBoolean(objDataReader["Rooflight10"]);
					Rooflight11.Checked = System.Convert.ToBoolean(objDataReader["Rooflight11"]);
					Rooflight12.Checked = System.Convert.ToBoolean(objDataReader["Rooflight12"]);

					// DimensionType is set before the floor measurements that it applies to.
					DimensionType.Text = System.Convert.ToString(objDataReader["DimensionType"]);

					// Floor dimensions for the ground to seventh floor are copied as area, height
					// and perimeter, followed by a single roof floor area; the four extension
					// blocks below repeat exactly this layout.
					GroundFloorArea.Text = System.Convert.ToString(objDataReader["GroundFloorArea"]);
					GroundFloorHeight.Text = System.Convert.ToString(objDataReader["GroundFloorHeight"]);
					GroundFloorPerimeter.Text = System.Convert.ToString(objDataReader["GroundFloorPerimeter"]);

					FirstFloorArea.Text = System.Convert.ToString(objDataReader["FirstFloorArea"]);
					FirstFloorHeight.Text = System.Convert.ToString(objDataReader["FirstFloorHeight"]);
					FirstFloorPerimeter.Text = System.Convert.ToString(objDataReader["FirstFloorPerimeter"]);

					SecondFloorArea.Text = System.Convert.ToString(objDataReader["SecondFloorArea"]);
					SecondFloorHeight.Text = System.Convert.ToString(objDataReader["SecondFloorHeight"]);
					SecondFloorPerimeter.Text = System.Convert.ToString(objDataReader["SecondFloorPerimeter"]);

					ThirdFloorArea.Text = System.Convert.ToString(objDataReader["ThirdFloorArea"]);
					ThirdFloorHeight.Text = System.Convert.ToString(objDataReader["ThirdFloorHeight"]);
					ThirdFloorPerimeter.Text = System.Convert.ToString(objDataReader["ThirdFloorPerimeter"]);

					FourthFloorArea.Text = System.Convert.ToString(objDataReader["FourthFloorArea"]);
					FourthFloorHeight.Text = System.Convert.ToString(objDataReader["FourthFloorHeight"]);
					FourthFloorPerimeter.Text = System.Convert.ToString(objDataReader["FourthFloorPerimeter"]);

					FifthFloorArea.Text = System.Convert.ToString(objDataReader["FifthFloorArea"]);
					FifthFloorHeight.Text = System.Convert.ToString(objDataReader["FifthFloorHeight"]);
					FifthFloorPerimeter.Text = System.Convert.ToString(objDataReader["FifthFloorPerimeter"]);

					SixthFloorArea.Text = System.Convert.ToString(objDataReader["SixthFloorArea"]);
					SixthFloorHeight.Text = System.Convert.ToString(objDataReader["SixthFloorHeight"]);
					SixthFloorPerimeter.Text = System.Convert.ToString(objDataReader["SixthFloorPerimeter"]);

					SeventhFloorArea.Text = System.Convert.ToString(objDataReader["SeventhFloorArea"]);
					SeventhFloorHeight.Text = System.Convert.ToString(objDataReader["SeventhFloorHeight"]);
					SeventhFloorPerimeter.Text = System.Convert.ToString(objDataReader["SeventhFloorPerimeter"]);

					RoofFloorArea.Text = System.Convert.ToString(objDataReader["RoofFloorArea"]);

					// First extension dimensions, the same nine floors and roof area with the
					// suffix Extension.
					GroundFloorAreaExtension.Text = System.Convert.ToString(objDataReader["GroundFloorAreaExtension"]);
					GroundFloorHeightExtension.Text = System.Convert.ToString(objDataReader["GroundFloorHeightExtension"]);
					GroundFloorPerimeterExtension.Text = System.Convert.ToString(objDataReader["GroundFloorPerimeterExtension"]);

					FirstFloorAreaExtension.Text = System.Convert.ToString(objDataReader["FirstFloorAreaExtension"]);
					FirstFloorHeightExtension.Text = System.Convert.ToString(objDataReader["FirstFloorHeightExtension"]);
					FirstFloorPerimeterExtension.Text = System.Convert.ToString(objDataReader["FirstFloorPerimeterExtension"]);

					SecondFloorAreaExtension.Text = System.Convert.ToString(objDataReader["SecondFloorAreaExtension"]);
					SecondFloorHeightExtension.Text = System.Convert.ToString(objDataReader["SecondFloorHeightExtension"]);
					SecondFloorPerimeterExtension.Text = System.Convert.ToString(objDataReader["SecondFloorPerimeterExtension"]);

					ThirdFloorAreaExtension.Text = System.Convert.ToString(objDataReader["ThirdFloorAreaExtension"]);
					ThirdFloorHeightExtension.Text = System.Convert.ToString(objDataReader["ThirdFloorHeightExtension"]);
					ThirdFloorPerimeterExtension.Text = System.Convert.ToString(objDataReader["ThirdFloorPerimeterExtension"]);

					FourthFloorAreaExtension.Text = System.Convert.ToString(objDataReader["FourthFloorAreaExtension"]);
					FourthFloorHeightExtension.Text = System.Convert.ToString(objDataReader["FourthFloorHeightExtension"]);
					FourthFloorPerimeterExtension.Text = System.Convert.ToString(objDataReader["FourthFloorPerimeterExtension"]);

					FifthFloorAreaExtension.Text = System.Convert.ToString(objDataReader["FifthFloorAreaExtension"]);
					FifthFloorHeightExtension.Text = System.Convert.ToString(objDataReader["FifthFloorHeightExtension"]);
					FifthFloorPerimeterExtension.Text = System.Convert.ToString(objDataReader["FifthFloorPerimeterExtension"]);

					SixthFloorAreaExtension.Text = System.Convert.ToString(objDataReader["SixthFloorAreaExtension"]);
					SixthFloorHeightExtension.Text = System.Convert.ToString(objDataReader["SixthFloorHeightExtension"]);
					SixthFloorPerimeterExtension.Text = System.Convert.ToString(objDataReader["SixthFloorPerimeterExtension"]);

					SeventhFloorAreaExtension.Text = System.Convert.ToString(objDataReader["SeventhFloorAreaExtension"]);
					SeventhFloorHeightExtension.Text = System.Convert.ToString(objDataReader["SeventhFloorHeightExtension"]);
					SeventhFloorPerimeterExtension.Text = System.Convert.ToString(objDataReader["SeventhFloorPerimeterExtension"]);

					RoofFloorAreaExtension.Text = System.Convert.ToString(objDataReader["RoofFloorAreaExtension"]);

					// 03/09/10 v1.7.2
					GroundFloorAreaExtension2.Text = System.Convert.ToString(objDataReader["GroundFloorAreaExtension2"]);
					GroundFloorHeightExtension2.Text = System.Convert.ToString(objDataReader["GroundFloorHeightExtension2"]);
					GroundFloorPerimeterExtension2.Text = System.Convert.ToString(objDataReader["GroundFloorPerimeterExtension2"]);

					FirstFloorAreaExtension2.Text = System.Convert.ToString(objDataReader["FirstFloorAreaExtension2"]);
					FirstFloorHeightExtension2.Text = System.Convert.ToString(objDataReader["FirstFloorHeightExtension2"]);
					FirstFloorPerimeterExtension2.Text = System.Convert.ToString(objDataReader["FirstFloorPerimeterExtension2"]);

					SecondFloorAreaExtension2.Text = System.Convert.ToString(objDataReader["SecondFloorAreaExtension2"]);
					SecondFloorHeightExtension2.Text = System.Convert.ToString(objDataReader["SecondFloorHeightExtension2"]);
					SecondFloorPerimeterExtension2.Text = System.Convert.ToString(objDataReader["SecondFloorPerimeterExtension2"]);

					ThirdFloorAreaExtension2.Text = System.Convert.ToString(objDataReader["ThirdFloorAreaExtension2"]);
					ThirdFloorHeightExtension2.Text = System.Convert.ToString(objDataReader["ThirdFloorHeightExtension2"]);
					ThirdFloorPerimeterExtension2.Text = System.Convert.ToString(objDataReader["ThirdFloorPerimeterExtension2"]);

					FourthFloorAreaExtension2.Text = System.Convert.ToString(objDataReader["FourthFloorAreaExtension2"]);
					FourthFloorHeightExtension2.Text = System.Convert.ToString(objDataReader["FourthFloorHeightExtension2"]);
					FourthFloorPerimeterExtension2.Text = System.Convert.ToString(objDataReader["FourthFloorPerimeterExtension2"]);

					FifthFloorAreaExtension2.Text = System.Convert.ToString(objDataReader["FifthFloorAreaExtension2"]);
					FifthFloorHeightExtension2.Text = System.Convert.ToString(objDataReader["FifthFloorHeightExtension2"]);
					FifthFloorPerimeterExtension2.Text = System.Convert.ToString(objDataReader["FifthFloorPerimeterExtension2"]);

					SixthFloorAreaExtension2.Text = System.Convert.ToString(objDataReader["SixthFloorAreaExtension2"]);
					SixthFloorHeightExtension2.Text = System.Convert.ToString(objDataReader["SixthFloorHeightExtension2"]);
					SixthFloorPerimeterExtension2.Text = System.Convert.ToString(objDataReader["SixthFloorPerimeterExtension2"]);

					SeventhFloorAreaExtension2.Text = System.Convert.ToString(objDataReader["SeventhFloorAreaExtension2"]);
					SeventhFloorHeightExtension2.Text = System.Convert.ToString(objDataReader["SeventhFloorHeightExtension2"]);
					SeventhFloorPerimeterExtension2.Text = System.Convert.ToString(objDataReader["SeventhFloorPerimeterExtension2"]);

					RoofFloorAreaExtension2.Text = System.Convert.ToString(objDataReader["RoofFloorAreaExtension2"]);
					// End 03/09/10

					// Ver 1.1 03/09/10
					GroundFloorAreaExtension3.Text = System.Convert.ToString(objDataReader["GroundFloorAreaExtension3"]);
					GroundFloorHeightExtension3.Text = System.Convert.ToString(objDataReader["GroundFloorHeightExtension3"]);
					GroundFloorPerimeterExtension3.Text = System.Convert.ToString(objDataReader["GroundFloorPerimeterExtension3"]);

					FirstFloorAreaExtension3.Text = System.Convert.ToString(objDataReader["FirstFloorAreaExtension3"]);
					FirstFloorHeightExtension3.Text = System.Convert.ToString(objDataReader["FirstFloorHeightExtension3"]);
					FirstFloorPerimeterExtension3.Text = System.Convert.ToString(objDataReader["FirstFloorPerimeterExtension3"]);

					SecondFloorAreaExtension3.Text = System.Convert.ToString(objDataReader["SecondFloorAreaExtension3"]);
					SecondFloorHeightExtension3.Text = System.Convert.ToString(objDataReader["SecondFloorHeightExtension3"]);
					SecondFloorPerimeterExtension3.Text = System.Convert.ToString(objDataReader["SecondFloorPerimeterExtension3"]);

					ThirdFloorAreaExtension3.Text = System.Convert.ToString(objDataReader["ThirdFloorAreaExtension3"]);
					ThirdFloorHeightExtension3.Text = System.Convert.ToString(objDataReader["ThirdFloorHeightExtension3"]);
					ThirdFloorPerimeterExtension3.Text = System.Convert.ToString(objDataReader["ThirdFloorPerimeterExtension3"]);

					FourthFloorAreaExtension3.Text = System.Convert.ToString(objDataReader["FourthFloorAreaExtension3"]);
					FourthFloorHeightExtension3.Text = System.Convert.ToString(objDataReader["FourthFloorHeightExtension3"]);
					FourthFloorPerimeterExtension3.Text = System.Convert.ToString(objDataReader["FourthFloorPerimeterExtension3"]);

					FifthFloorAreaExtension3.Text = System.Convert.ToString(objDataReader["FifthFloorAreaExtension3"]);
					FifthFloorHeightExtension3.Text = System.Convert.ToString(objDataReader["FifthFloorHeightExtension3"]);
					FifthFloorPerimeterExtension3.Text = System.Convert.ToString(objDataReader["FifthFloorPerimeterExtension3"]);

					SixthFloorAreaExtension3.Text = System.Convert.ToString(objDataReader["SixthFloorAreaExtension3"]);
					SixthFloorHeightExtension3.Text = System.Convert.ToString(objDataReader["SixthFloorHeightExtension3"]);
					SixthFloorPerimeterExtension3.Text = System.Convert.ToString(objDataReader["SixthFloorPerimeterExtension3"]);

					SeventhFloorAreaExtension3.Text = System.Convert.ToString(objDataReader["SeventhFloorAreaExtension3"]);
					SeventhFloorHeightExtension3.Text = System.Convert.ToString(objDataReader["SeventhFloorHeightExtension3"]);
					SeventhFloorPerimeterExtension3.Text = System.Convert.ToString(objDataReader["SeventhFloorPerimeterExtension3"]);

					RoofFloorAreaExtension3.Text = System.Convert.ToString(objDataReader["RoofFloorAreaExtension3"]);

					GroundFloorAreaExtension4.Text = System.Convert.ToString(objDataReader["GroundFloorAreaExtension4"]);
					GroundFloorHeightExtension4.Text = System.Convert.ToString(objDataReader["GroundFloorHeightExtension4"]);
					GroundFloorPerimeterExtension4.Text = System.Convert.ToString(objDataReader["GroundFloorPerimeterExtension4"]);

					FirstFloorAreaExtension4.Text = System.Convert.ToString(objDataReader["FirstFloorAreaExtension4"]);
					FirstFloorHeightExtension4.Text = System.Convert.ToString(objDataReader["FirstFloorHeightExtension4"]);
					FirstFloorPerimeterExtension4.Text = System.Convert.ToString(objDataReader["FirstFloorPerimeterExtension4"]);

					SecondFloorAreaExtension4.Text = System.Convert.ToString(objDataReader["SecondFloorAreaExtension4"]);
					SecondFloorHeightExtension4.Text = System.Convert.ToString(objDataReader["SecondFloorHeightExtension4"]);
					SecondFloorPerimeterExtension4.Text = System.Convert.ToString(objDataReader["SecondFloorPerimeterExtension4"]);

					ThirdFloorAreaExtension4.Text = System.Convert.ToString(objDataReader["ThirdFloorAreaExtension4"]);
					ThirdFloorHeightExtension4.Text = System.Convert.ToString(objDataReader["ThirdFloorHeightExtension4"]);
					ThirdFloorPerimeterExtension4.Text = System.Convert.ToString(objDataReader["ThirdFloorPerimeterExtension4"]);

					FourthFloorAreaExtension4.Text = System.Convert.ToString(objDataReader["FourthFloorAreaExtension4"]);
					FourthFloorHeightExtension4.Text = System.Convert.ToString(objDataReader["FourthFloorHeightExtension4"]);
					FourthFloorPerimeterExtension4.Text = System.Convert.ToString(objDataReader["FourthFloorPerimeterExtension4"]);

					FifthFloorAreaExtension4.Text = System.Convert.ToString(objDataReader["FifthFloorAreaExtension4"]);
					FifthFloorHeightExtension4.Text = System.Convert.ToString(objDataReader["FifthFloorHeightExtension4"]);
					FifthFloorPerimeterExtension4.Text = System.Convert.ToString(objDataReader["FifthFloorPerimeterExtension4"]);

					SixthFloorAreaExtension4.Text = System.Convert.ToString(objDataReader["SixthFloorAreaExtension4"]);
					SixthFloorHeightExtension4.Text = System.Convert.ToString(objDataReader["SixthFloorHeightExtension4"]);
					SixthFloorPerimeterExtension4.Text = System.Convert.ToString(objDataReader["SixthFloorPerimeterExtension4"]);

					SeventhFloorAreaExtension4.Text = System.Convert.ToString(objDataReader["SeventhFloorAreaExtension4"]);
					SeventhFloorHeightExtension4.Text = System.Convert.ToString(objDataReader["SeventhFloorHeightExtension4"]);
					SeventhFloorPerimeterExtension4.Text = System.Convert.ToString(objDataReader["SeventhFloorPerimeterExtension4"]);

					RoofFloorAreaExtension4.Text = System.Convert.ToString(objDataReader["RoofFloorAreaExtension4"]);
					// End Ver 1.1 03/09/10

					PrimaryHeatingType1.Text = System.Convert.ToString(objDataReader["PrimaryHeatingType1"]);
					// Both heating type texts for the first main system are set before
					// BoilerSelect, whose text then decides which further columns are read.
					PrimaryHeatingType2.Text = System.Convert.ToString(objDataReader["PrimaryHeatingType2"]);

					BoilerSelect.Text = System.Convert.ToString(objDataReader["BoilerSelect"]);
					// For a database-sourced boiler, manufacturer, model and version come from the
					// row and PrimaryHeatingType3 and 4 are made not applicable; otherwise it is
					// the other way round. Exactly one of the two sets is taken from the stored
					// columns on each load.
					if(SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text)) 
					{
						BoilerManufacturer.Text = System.Convert.ToString(objDataReader["BoilerManufacturer"]);
						BoilerModel.Text = System.Convert.ToString(objDataReader["BoilerModel"]);
						BoilerVersion.Text = System.Convert.ToString(objDataReader["BoilerVersion"]);
						SAP2005General.MakeListNA(ref PrimaryHeatingType3);
						SAP2005General.MakeListNA(ref PrimaryHeatingType4);
					} 
					else 
					{
						// 16/10/13 List items harmonisation - dependent lists
						SAP2005General.MakeListNA(ref BoilerManufacturer);
						SAP2005General.MakeListNA(ref BoilerModel);
						SAP2005General.MakeListNA(ref BoilerVersion);
						// In this branch the stored boiler identity columns are ignored, just as
						// PrimaryHeatingType3 and 4 are ignored in the database branch.
						PrimaryHeatingType3.Text = System.Convert.ToString(objDataReader["PrimaryHeatingType3"]);
						PrimaryHeatingType4.Text = System.Convert.ToString(objDataReader["PrimaryHeatingType4"]);
					}

					// Controls, flue, fan and emitter of the first system are read whichever
					// boiler source branch ran.
					PrimaryHeatingControlType.Text = System.Convert.ToString(objDataReader["PrimaryHeatingControlType"]);
					FlueType.Text = System.Convert.ToString(objDataReader["FlueType"]);
					FanAssistedPresent.Checked = System.Convert.ToBoolean(objDataReader["FanAssistedPresent"]);
					PrimaryHeatingEmitterType.Text = System.Convert.ToString(objDataReader["PrimaryHeatingEmitterType"]);

					NoOfOpenChimneys.Text = System.Convert.ToString(objDataReader["NoOfOpenChimneys"]);

					// 16/10/13 List items harmonisation - dependent lists
					MeterType.Text = System.Convert.ToString(objDataReader["MeterType"]);
					// Meter type and mains gas availability are read straight after the first
					// system's heating fields.
					MainsGasAvailable.Checked = System.Convert.ToBoolean(objDataReader["MainsGasAvailable"]);
					// End MeterType and MainsGasAvailable

					PrimaryHeatingType1_2.Text = System.Convert.ToString(objDataReader["PrimaryHeatingType1_2"]);
					PrimaryHeatingType2_2.Text = System.Convert.ToString(objDataReader["PrimaryHeatingType2_2"]);

					// The second main system mirrors the first with _2 names, and the same
					// IsBoilerEfficiencySourceDatabase test on BoilerSelect_2 picks which set of
					// _2 columns is used.
					BoilerSelect_2.Text = System.Convert.ToString(objDataReader["BoilerSelect_2"]);
					if(SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect_2.Text)) 
					{
						// 16/10/13 List items harmonisation - dependent lists
						BoilerManufacturer_2.Text = System.Convert.ToString(objDataReader["BoilerManufacturer_2"]);
						BoilerModel_2.Text = System.Convert.ToString(objDataReader["BoilerModel_2"]);
						BoilerVersion_2.Text = System.Convert.ToString(objDataReader["BoilerVersion_2"]);
						SAP2005General.MakeListNA(ref PrimaryHeatingType3_2);
						SAP2005General.MakeListNA(ref PrimaryHeatingType4_2);
					} 
					else 
					{
						SAP2005General.MakeListNA(ref BoilerManufacturer_2);
						SAP2005General.MakeListNA(ref BoilerModel_2);
						SAP2005General.MakeListNA(ref BoilerVersion_2);
						PrimaryHeatingType3_2.Text = System.Convert.ToString(objDataReader["PrimaryHeatingType3_2"]);
						PrimaryHeatingType4_2.Text = System.Convert.ToString(objDataReader["PrimaryHeatingType4_2"]);
					}

					// The DHW-only flag and its handler come before BoilerFraction_2, so the
					// stored fraction is written after the handler has set up that control.
					BoilerDHWOnly_2.Checked = System.Convert.ToBoolean(objDataReader["BoilerDHWOnly_2"]);
					BoilerDHWOnly_2_CheckedChanged(new Object(), new EventArgs());
					BoilerFraction_2.Text = System.Convert.ToString(objDataReader["BoilerFraction_2"]);
					PrimaryHeatingControlType_2.Text = System.Convert.ToString(objDataReader["PrimaryHeatingControlType_2"]);
					FlueType_2.Text = System.Convert.ToString(objDataReader["FlueType_2"]);
					FanAssistedPresent_2.Checked = System.Convert.ToBoolean(objDataReader["FanAssistedPresent_2"]);
					PrimaryHeatingEmitterType_2.Text = System.Convert.ToString(objDataReader["PrimaryHeatingEmitterType_2"]);

					// CHP fuel, fraction and both efficiencies, then the mains distribution type,
					// are copied with no dependent refresh call.
					CHPfuel.Text = System.Convert.ToString(objDataReader["CHPfuel"]);
					CHPFraction.Text = System.Convert.ToString(objDataReader["CHPFraction"]);
					CHPElectricalEfficiency.Text = System.Convert.ToString(objDataReader["CHPElectricalEfficiency"]);
					CHPHeatEfficiency.Text = System.Convert.ToString(objDataReader["CHPHeatEfficiency"]);

					MainsDistributionType.Text = System.Convert.ToString(objDataReader["MainsDistributionType"]);

					// Secondary heating is two text fields here; its heating and fuel codes go
					// into objHeatingValues further down.
					SecondaryHeatingType1.Text = System.Convert.ToString(objDataReader["SecondaryHeatingType1"]);
					SecondaryHeatingType2.Text = System.Convert.ToString(objDataReader["SecondaryHeatingType2"]);

					// WaterHeatingType is set before RefreshWaterHeating and every other water
					// field after it, so the stored values replace whatever defaults the refresh
					// applies.
					WaterHeatingType.Text = System.Convert.ToString(objDataReader["WaterHeatingType"]);

					// Enable and default the Water Heating Info
					RefreshWaterHeating();

					ElectricImmersionSeparateCylinder.Checked = System.Convert.ToBoolean(objDataReader["ElectricImmersionSeparateCylinder"]);
					ElectricImmersionOffPeak.Checked = System.Convert.ToBoolean(objDataReader["ElectricImmersionOffPeak"]);

					WaterHeatingFuel.Text = System.Convert.ToString(objDataReader["WaterHeatingFuel"]);
					CylinderSize.Text = System.Convert.ToString(objDataReader["CylinderSize"]);
					CylinderInsulationType.Text = System.Convert.ToString(objDataReader["CylinderInsulationType"]);
					CylinderInsulationThickness.Text = System.Convert.ToString(objDataReader["CylinderInsulationThickness"]);
					CylinderStatPresent.Checked = System.Convert.ToBoolean(objDataReader["CylinderStatPresent"]);
					SolarHeatingPresent.Checked = System.Convert.ToBoolean(objDataReader["SolarHeatingPresent"]);

					// DHW-only source fields are plain text copies; the DHW-only heating and fuel
					// codes are read into objHeatingValues below.
					DHWOnlySource.Text = System.Convert.ToString(objDataReader["DHWOnlySource"]);
					DHWOnlyFuel.Text = System.Convert.ToString(objDataReader["DHWOnlyFuel"]);
					DHWOnlyHeatEfficiency.Text = System.Convert.ToString(objDataReader["DHWOnlyHeatEfficiency"]);
					DHWOnlyElectricalEfficiency.Text = System.Convert.ToString(objDataReader["DHWOnlyElectricalEfficiency"]);
					DHWOnlyFraction.Text = System.Convert.ToString(objDataReader["DHWOnlyFraction"]);
					DHWOnlyCharging.Text = System.Convert.ToString(objDataReader["DHWOnlyCharging"]);
					DHWOnlyMainsDistributionType.Text = System.Convert.ToString(objDataReader["DHWOnlyMainsDistributionType"]);

					// Lighting counts are copied as text; LELPercentage is the stored column and
					// is not computed here from NoOfLights and NoOfLEL.
					NoOfLights.Text = System.Convert.ToString(objDataReader["NoOfLights"]);
					NoOfLEL.Text = System.Convert.ToString(objDataReader["NoOfLEL"]);
					LELPercentage.Text = System.Convert.ToString(objDataReader["LELPercentage"]);

					// The PV check box is read from the column PVpresent. Each PV handler runs
					// straight after its own check box, and the PV figures are written only after
					// both have run.
					PVPresent.Checked = System.Convert.ToBoolean(objDataReader["PVpresent"]);
					// 03/09/10 PV correct rounding then do this
					PVpresent_CheckedChanged(new Object(), new EventArgs());

					PVKnown.Checked = System.Convert.ToBoolean(objDataReader["PVKnown"]);
					PVKnown_CheckedChanged(new Object(), new EventArgs());

					PVPower.Text = System.Convert.ToString(objDataReader["PVPower"]);
					PVAngle.Text = System.Convert.ToString(objDataReader["PVAngle"]);
					PVOrientation.Text = System.Convert.ToString(objDataReader["PVOrientation"]);
					PVShading.Text = System.Convert.ToString(objDataReader["PVShading"]);
					PVPercentage.Text = System.Convert.ToString(objDataReader["PVpercentage"]);

					// Wind turbine and fixed air conditioning flags get no handler call here;
					// EnableControls at the end of the method is the only later step.
					WTPresent.Checked = System.Convert.ToBoolean(objDataReader["WTPresent"]);
					FixedAirConditioningPresent.Checked = System.Convert.ToBoolean(objDataReader["FixedAirConditioningPresent"]);

					// Conservatory type, area, perimeter, height and double glazing are copied as
					// stored.
					ConservatoryType.Text = System.Convert.ToString(objDataReader["ConservatoryType"]);
					ConservatoryArea.Text = System.Convert.ToString(objDataReader["ConservatoryArea"]);
					ConservatoryPerimeter.Text = System.Convert.ToString(objDataReader["ConservatoryPerimeter"]);
					ConservatoryHeight.Text = System.Convert.ToString(objDataReader["ConservatoryHeight"]);
					ConservatoryDoubleGlazed.Checked = System.Convert.ToBoolean(objDataReader["ConservatoryDoubleGlazed"]);

					// Block corridor fields are read as text; the new-survey branch instead
					// disables these controls and sets zeros.
					BlockCorridorType.Text = System.Convert.ToString(objDataReader["BlockCorridorType"]);
					BlockWallLength.Text = System.Convert.ToString(objDataReader["BlockWallLength"]);
					BlockFloorLevel.Text = System.Convert.ToString(objDataReader["BlockFloorLevel"]);
					BlockNoOfStoreys.Text = System.Convert.ToString(objDataReader["BlockNoOfStoreys"]);
					BlockFloorType.Text = System.Convert.ToString(objDataReader["BlockFloorType"]);

					// Comments is the last control filled; everything after it goes into
					// objHeatingValues rather than onto the form.
					Comments.Text = System.Convert.ToString(objDataReader["Comments"]);

					objHeatingValues.lngBoilerCode[1] = System.Convert.ToInt32(objDataReader["BoilerCode"]);
					objHeatingValues.lngHeatingCodePrimary[1] = System.Convert.ToInt32(objDataReader["HeatingCodePrimary"]);
					objHeatingValues.lngFuelCodePrimary[1] = System.Convert.ToInt32(objDataReader["FuelCodePrimary"]);
					objHeatingValues.lngHeatingCodeControls[1] = System.Convert.ToInt32(objDataReader["HeatingCodeControls"]);
					objHeatingValues.dblBoilerEfficiency[1] = System.Convert.ToDouble(objDataReader["BoilerEfficiency"]);

					// Slot 2 holds the same five values for the _2 system.
					objHeatingValues.lngBoilerCode[2] = System.Convert.ToInt32(objDataReader["BoilerCode_2"]);
					objHeatingValues.lngHeatingCodePrimary[2] = System.Convert.ToInt32(objDataReader["HeatingCodePrimary_2"]);
					objHeatingValues.lngFuelCodePrimary[2] = System.Convert.ToInt32(objDataReader["FuelCodePrimary_2"]);
					objHeatingValues.lngHeatingCodeControls[2] = System.Convert.ToInt32(objDataReader["HeatingCodeControls_2"]);
					objHeatingValues.dblBoilerEfficiency[2] = System.Convert.ToDouble(objDataReader["BoilerEfficiency_2"]);

					// Secondary, water and DHW-only codes are single values rather than per-system
					// slots.
					objHeatingValues.lngHeatingCodeSecondary = System.Convert.ToInt32(objDataReader["HeatingCodeSecondary"]);
					objHeatingValues.lngFuelCodeSecondary = System.Convert.ToInt32(objDataReader["FuelCodeSecondary"]);
					objHeatingValues.lngHeatingCodeWater = System.Convert.ToInt32(objDataReader["HeatingCodeWater"]);
					objHeatingValues.lngFuelCodeWater = System.Convert.ToInt32(objDataReader["FuelCodeWater"]);
					objHeatingValues.lngDHWOnlyHeatingCode = System.Convert.ToInt32(objDataReader["DHWOnlyHeatingCode"]);
					objHeatingValues.lngDHWOnlyFuelCode = System.Convert.ToInt32(objDataReader["DHWOnlyFuelCode"]);
					objHeatingValues.fHeatingSeparate = System.Convert.ToBoolean(objDataReader["HeatingSeparate"]);

					// Closed only when the row was opened; the variable is then reused for the
					// improvements read.
					objSQL.sqlCloseDR(ref objDataReader);
				}

				// Now prepare the Energy Efficiency Improvement Recommendations
				// This emulates the structure in the RdSAP Fortran programme
				strSQL = "PropertyCode = " + intPropertyCode;
				// The improvements row is read whether or not the P_Data_RDSAP row was found.
				if (objSQL.sqlOpenDR(ref objDataReader, "P_Improvements_RdSAP", "", strSQL)) 
				{
					// imOld is passed by ref and filled from the reader, replacing the all Not
					// Applicable object built at the top.
					objSAP.ReadReducedEnergyImprovementMeasures(objDataReader, ref imOld);
					objSQL.sqlCloseDR(ref objDataReader);
					// Records that imOld was filled from the database before LoadImprovements
					// shows it.
					fImprovementsFound = true;
					LoadImprovements(imOld);
				} 
				else 
				{
					// Without an improvements row imOld stays the Not Applicable object from the
					// top and the improvement controls are cleared.
					fImprovementsFound = false;
					ClearImprovements();
				}
			}
            else // if Survey mode is NEW
            {
				// New survey: ratings are emptied and the lodged date hidden, because no stored
				// row exists to fill them.
				SAPrating.Text = "";
				EIrating.Text = "";
				CO2emissions.Text = "";
				lblSuccessDate.Visible = false;
				SuccessDate.Visible = false;
				SuccessDate.Text = "";
				// DateTime.Now gives the current local date and time as the survey date.
				SurveyDate.Value = System.DateTime.Now;
				
				// 16/10/13 List items harmonisation using init() and clone default value
				CloneType.Text = "UnLodged";

				// 16/10/13 List items harmonisation using init() and clone default value
				TransactionType.Text = "Rental (Social)";
				// End TransactionType

				WelshEPC.Checked = false;
				ScotlandCR.Checked = false;
				ScotlandER.Checked = false;
				// A new survey has no stored code to look up, so RPD gets a fixed text and the
				// Addenda selection is reset.
				RPD.Text = "No related party";
				ClearAddenda();
				// Region fields take the attributes derived from the postcode, or empty strings
				// when no property row was found; Region_Changed then runs on them.
				RegionTextBox.Text = strAttribute1;
				Region2.Text = strAttribute2;
				Region_Changed();
				DwellingType1.Text = System.String.Empty;
				// DwellingType1 gets an empty text while the two dependent dwelling lists go
				// through ClearList.
				SAP2005General.ClearList(ref DwellingType2);
				SAP2005General.ClearList(ref DwellingType3);
				// Ventilation defaults to Natural and both room counts to 0.
				VentilationType.Text = "Natural";
				NoOfRooms.Text = "0";
				NoOfHeatedRooms.Text = "0";
				TerrainType.Text = System.String.Empty;

				AgeBandMain.Text = System.String.Empty;
				NoOfStoreys.Text = "";
				WallConstructionMain.Text = System.String.Empty;
				SAP2005General.ClearList(ref WallInsulationMain);
				SAP2005General.ClearList(ref WallInsulationEvidenceMain);
				// Alternative wall, first floor and roof age band start as Not Applicable, while
				// the main wall, ground floor and roof lists are cleared for entry.
				WallLocationAlt.Text = "Not Applicable";
				GroundFloorType.Text = System.String.Empty;
				SAP2005General.ClearList(ref GroundFloorConstruction);
				SAP2005General.ClearList(ref GroundFloorInsulation);
				SAP2005General.ClearList(ref GroundFloorInsulationEvidence);
				FirstFloorType.Text = "Not Applicable";
				RoofConstructionMain.Text = System.String.Empty;
				RoofAccessMain.Checked = false;
				SAP2005General.ClearList(ref RoofInsulationTypeMain);
				RoofInsulationExtraMain.Checked = false;
				SAP2005General.ClearList(ref RoofInsulationThicknessMain);
				SAP2005General.ClearList(ref RoofInsulationEvidenceMain);
				AgeBandRoof.Text = "Not Applicable";
                // Rooms-in-roof lists for the main part go through MakeListNA.
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationTypeMain);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationThicknessMain);
                SAP2005General.MakeListNA(ref RoomsInRoofWallInsulationThicknessMain);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationEvidenceMain);
				AgeBandExtension.Text = "Not Applicable";
                // Each extension starts as Not Applicable, with its storey count fixed at 0
                // through MakeListNonSelectable; extensions 2, 3 and 4 below repeat this pattern.
                SAP2005General.MakeListNonSelectable(ref NoOfStoreysExtension, "0");
                SAP2005General.MakeListNA(ref WallConstructionExtension);
                SAP2005General.MakeListNA(ref WallInsulationExtension);
                SAP2005General.MakeListNA(ref WallInsulationEvidenceExtension);
                SAP2005General.MakeListNA(ref GroundFloorTypeExtension);
                SAP2005General.MakeListNA(ref GroundFloorConstructionExtension);
                SAP2005General.MakeListNA(ref GroundFloorInsulationExtension);
                SAP2005General.MakeListNA(ref GroundFloorInsulationEvidenceExtension);
                SAP2005General.MakeListNA(ref RoofConstructionExtension);
				RoofAccessExtension.Checked = false;
                SAP2005General.MakeListNA(ref RoofInsulationTypeExtension);
				RoofInsulationExtraExtension.Checked = false;
                SAP2005General.MakeListNA(ref RoofInsulationThicknessExtension);
                SAP2005General.MakeListNA(ref RoofInsulationEvidenceExtension);
				AgeBandRoofExtension.Text = "Not Applicable";
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationTypeExtension);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationThicknessExtension);
                SAP2005General.MakeListNA(ref RoomsInRoofWallInsulationThicknessExtension);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationEvidenceExtension);

				// 03/09/10
				AgeBandExtension2.Text = "Not Applicable";
                SAP2005General.MakeListNonSelectable(ref NoOfStoreysExtension2, "0");
                SAP2005General.MakeListNA(ref WallConstructionExtension2);
                SAP2005General.MakeListNA(ref WallInsulationExtension2);
                SAP2005General.MakeListNA(ref WallInsulationEvidenceExtension2);
                SAP2005General.MakeListNA(ref GroundFloorTypeExtension2);
                SAP2005General.MakeListNA(ref GroundFloorConstructionExtension2);
                SAP2005General.MakeListNA(ref GroundFloorInsulationExtension2);
                SAP2005General.MakeListNA(ref GroundFloorInsulationEvidenceExtension2);
                SAP2005General.MakeListNA(ref RoofConstructionExtension2);
				RoofAccessExtension2.Checked = false;
                SAP2005General.MakeListNA(ref RoofInsulationTypeExtension2);
				RoofInsulationExtraExtension2.Checked = false;
                SAP2005General.MakeListNA(ref RoofInsulationThicknessExtension2);
                SAP2005General.MakeListNA(ref RoofInsulationEvidenceExtension2);
				AgeBandRoofExtension2.Text = "Not Applicable";
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationTypeExtension2);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationThicknessExtension2);
                SAP2005General.MakeListNA(ref RoomsInRoofWallInsulationThicknessExtension2);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationEvidenceExtension2);

				// 16/11/10 'Ext3' - Ver 1.1
				AgeBandExtension3.Text = "Not Applicable";
                SAP2005General.MakeListNonSelectable(ref NoOfStoreysExtension3, "0");
                SAP2005General.MakeListNA(ref WallConstructionExtension3);
                SAP2005General.MakeListNA(ref WallInsulationExtension3);
                SAP2005General.MakeListNA(ref WallInsulationEvidenceExtension3);
                SAP2005General.MakeListNA(ref GroundFloorTypeExtension3);
                SAP2005General.MakeListNA(ref GroundFloorConstructionExtension3);
                SAP2005General.MakeListNA(ref GroundFloorInsulationExtension3);
                SAP2005General.MakeListNA(ref GroundFloorInsulationEvidenceExtension3);
                SAP2005General.MakeListNA(ref RoofConstructionExtension3);
				RoofAccessExtension3.Checked = false;
                SAP2005General.MakeListNA(ref RoofInsulationTypeExtension3);
				RoofInsulationExtraExtension3.Checked = false;
                SAP2005General.MakeListNA(ref RoofInsulationThicknessExtension3);
                SAP2005General.MakeListNA(ref RoofInsulationEvidenceExtension3);
				AgeBandRoofExtension3.Text = "Not Applicable";
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationTypeExtension3);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationThicknessExtension3);
                SAP2005General.MakeListNA(ref RoomsInRoofWallInsulationThicknessExtension3);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationEvidenceExtension3);

				AgeBandExtension4.Text = "Not Applicable";
                SAP2005General.MakeListNonSelectable(ref NoOfStoreysExtension4, "0");
                SAP2005General.MakeListNA(ref WallConstructionExtension4);
                SAP2005General.MakeListNA(ref WallInsulationExtension4);
                SAP2005General.MakeListNA(ref WallInsulationEvidenceExtension4);
                SAP2005General.MakeListNA(ref GroundFloorTypeExtension4);
                SAP2005General.MakeListNA(ref GroundFloorConstructionExtension4);
                SAP2005General.MakeListNA(ref GroundFloorInsulationExtension4);
                SAP2005General.MakeListNA(ref GroundFloorInsulationEvidenceExtension4);
                SAP2005General.MakeListNA(ref RoofConstructionExtension4);
				RoofAccessExtension4.Checked = false;
                SAP2005General.MakeListNA(ref RoofInsulationTypeExtension4);
				RoofInsulationExtraExtension4.Checked = false;
                SAP2005General.MakeListNA(ref RoofInsulationThicknessExtension4);
                SAP2005General.MakeListNA(ref RoofInsulationEvidenceExtension4);
				AgeBandRoofExtension4.Text = "Not Applicable";
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationTypeExtension4);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationThicknessExtension4);
                SAP2005General.MakeListNA(ref RoomsInRoofWallInsulationThicknessExtension4);
                SAP2005General.MakeListNA(ref RoomsInRoofInsulationEvidenceExtension4);
				// End 03/09/10 - Ver 1.1

				WindowAreaMain.Text = "Typical";
				// The glazing check box is unticked and its handler and the percentage refresh run
				// in the same order as in the load branch, before type and installation are set to
				// Not Applicable.
				DoubleGlazingMultipleMain.Checked = false;
				DoubleGlazingMultipleMain_CheckedChanged(new Object(), new EventArgs());
				DoubleGlazingPercentageMain.Text = "0";
				DoubleGlazingPercentageMain_Changed();
				DoubleGlazingTypeMain.Text = "Not Applicable";
				DoubleGlazingInstalledMain.Text = "Not Applicable";
				// All twelve window locations start as Not Applicable.
				WindowLocation1.Text = "Not Applicable";
				WindowLocation2.Text = "Not Applicable";
				WindowLocation3.Text = "Not Applicable";
				WindowLocation4.Text = "Not Applicable";
				WindowLocation5.Text = "Not Applicable";
				WindowLocation6.Text = "Not Applicable";
				WindowLocation7.Text = "Not Applicable";
				WindowLocation8.Text = "Not Applicable";
				WindowLocation9.Text = "Not Applicable";
				WindowLocation10.Text = "Not Applicable";
				WindowLocation11.Text = "Not Applicable";
				WindowLocation12.Text = "Not Applicable";
				
				DimensionType.Text = System.String.Empty;

				// Every floor's area, height and perimeter, for the main part and all four
				// extensions, starts at 0, as does each roof floor area.
				GroundFloorArea.Text = "0";
				GroundFloorHeight.Text = "0";
				GroundFloorPerimeter.Text = "0";

				FirstFloorArea.Text = "0";
				FirstFloorHeight.Text = "0";
				FirstFloorPerimeter.Text = "0";

				SecondFloorArea.Text = "0";
				SecondFloorHeight.Text = "0";
				SecondFloorPerimeter.Text = "0";

				ThirdFloorArea.Text = "0";
				ThirdFloorHeight.Text = "0";
				ThirdFloorPerimeter.Text = "0";

				FourthFloorArea.Text = "0";
				FourthFloorHeight.Text = "0";
				FourthFloorPerimeter.Text = "0";

				FifthFloorArea.Text = "0";
				FifthFloorHeight.Text = "0";
				FifthFloorPerimeter.Text = "0";

				SixthFloorArea.Text = "0";
				SixthFloorHeight.Text = "0";
				SixthFloorPerimeter.Text = "0";

				SeventhFloorArea.Text = "0";
				SeventhFloorHeight.Text = "0";
				SeventhFloorPerimeter.Text = "0";

				RoofFloorArea.Text = "0";

				GroundFloorAreaExtension.Text = "0";
				GroundFloorHeightExtension.Text = "0";
				GroundFloorPerimeterExtension.Text = "0";

				FirstFloorAreaExtension.Text = "0";
				FirstFloorHeightExtension.Text = "0";
				FirstFloorPerimeterExtension.Text = "0";

				SecondFloorAreaExtension.Text = "0";
				SecondFloorHeightExtension.Text = "0";
				SecondFloorPerimeterExtension.Text = "0";

				ThirdFloorAreaExtension.Text = "0";
				ThirdFloorHeightExtension.Text = "0";
				ThirdFloorPerimeterExtension.Text = "0";

				FourthFloorAreaExtension.Text = "0";
				FourthFloorHeightExtension.Text = "0";
				FourthFloorPerimeterExtension.Text = "0";

				FifthFloorAreaExtension.Text = "0";
				FifthFloorHeightExtension.Text = "0";
				FifthFloorPerimeterExtension.Text = "0";

				SixthFloorAreaExtension.Text = "0";
				SixthFloorHeightExtension.Text = "0";
				SixthFloorPerimeterExtension.Text = "0";

				SeventhFloorAreaExtension.Text = "0";
				SeventhFloorHeightExtension.Text = "0";
				SeventhFloorPerimeterExtension.Text = "0";

				RoofFloorAreaExtension.Text = "0";

				GroundFloorAreaExtension2.Text = "0";
				GroundFloorHeightExtension2.Text = "0";
				GroundFloorPerimeterExtension2.Text = "0";

				FirstFloorAreaExtension2.Text = "0";
				FirstFloorHeightExtension2.Text = "0";
				FirstFloorPerimeterExtension2.Text = "0";

				SecondFloorAreaExtension2.Text = "0";
				SecondFloorHeightExtension2.Text = "0";
				SecondFloorPerimeterExtension2.Text = "0";

				ThirdFloorAreaExtension2.Text = "0";
				ThirdFloorHeightExtension2.Text = "0";
				ThirdFloorPerimeterExtension2.Text = "0";

				FourthFloorAreaExtension2.Text = "0";
				FourthFloorHeightExtension2.Text = "0";
				FourthFloorPerimeterExtension2.Text = "0";

				FifthFloorAreaExtension2.Text = "0";
				FifthFloorHeightExtension2.Text = "0";
				FifthFloorPerimeterExtension2.Text = "0";

				SixthFloorAreaExtension2.Text = "0";
				SixthFloorHeightExtension2.Text = "0";
				SixthFloorPerimeterExtension2.Text = "0";

				SeventhFloorAreaExtension2.Text = "0";
				SeventhFloorHeightExtension2.Text = "0";
				SeventhFloorPerimeterExtension2.Text = "0";

				RoofFloorAreaExtension2.Text = "0";

				GroundFloorAreaExtension3.Text = "0";
				GroundFloorHeightExtension3.Text = "0";
				GroundFloorPerimeterExtension3.Text = "0";

				FirstFloorAreaExtension3.Text = "0";
				FirstFloorHeightExtension3.Text = "0";
				FirstFloorPerimeterExtension3.Text = "0";

				SecondFloorAreaExtension3.Text = "0";
				SecondFloorHeightExtension3.Text = "0";
				SecondFloorPerimeterExtension3.Text = "0";

				ThirdFloorAreaExtension3.Text = "0";
				ThirdFloorHeightExtension3.Text = "0";
				ThirdFloorPerimeterExtension3.Text = "0";

				FourthFloorAreaExtension3.Text = "0";
				FourthFloorHeightExtension3.Text = "0";
				FourthFloorPerimeterExtension3.Text = "0";

				FifthFloorAreaExtension3.Text = "0";
				FifthFloorHeightExtension3.Text = "0";
				FifthFloorPerimeterExtension3.Text = "0";

				SixthFloorAreaExtension3.Text = "0";
				SixthFloorHeightExtension3.Text = "0";
				SixthFloorPerimeterExtension3.Text = "0";

				SeventhFloorAreaExtension3.Text = "0";
				SeventhFloorHeightExtension3.Text = "0";
				SeventhFloorPerimeterExtension3.Text = "0";

				RoofFloorAreaExtension3.Text = "0";

				GroundFloorAreaExtension4.Text = "0";
				GroundFloorHeightExtension4.Text = "0";
				GroundFloorPerimeterExtension4.Text = "0";

				FirstFloorAreaExtension4.Text = "0";
				FirstFloorHeightExtension4.Text = "0";
				FirstFloorPerimeterExtension4.Text = "0";

				SecondFloorAreaExtension4.Text = "0";
				SecondFloorHeightExtension4.Text = "0";
				SecondFloorPerimeterExtension4.Text = "0";

				ThirdFloorAreaExtension4.Text = "0";
				ThirdFloorHeightExtension4.Text = "0";
				ThirdFloorPerimeterExtension4.Text = "0";

				FourthFloorAreaExtension4.Text = "0";
				FourthFloorHeightExtension4.Text = "0";
				FourthFloorPerimeterExtension4.Text = "0";

				FifthFloorAreaExtension4.Text = "0";
				FifthFloorHeightExtension4.Text = "0";
				FifthFloorPerimeterExtension4.Text = "0";

				SixthFloorAreaExtension4.Text = "0";
				SixthFloorHeightExtension4.Text = "0";
				SixthFloorPerimeterExtension4.Text = "0";

				SeventhFloorAreaExtension4.Text = "0";
				SeventhFloorHeightExtension4.Text = "0";
				SeventhFloorPerimeterExtension4.Text = "0";

				RoofFloorAreaExtension4.Text = "0";

				// The first main system defaults to an individual heating system, and its boiler
				// lists are cleared together with their labels.
				PrimaryHeatingType1.Text = "Individual heating system";
				PrimaryHeatingType2.Text = System.String.Empty;

				SAP2005General.ClearList(ref BoilerSelect, ref lblBoilerSelect);
				SAP2005General.ClearList(ref BoilerManufacturer, ref lblBoilerManufacturer);
				SAP2005General.ClearList(ref BoilerModel, ref lblBoilerModel);
				SAP2005General.ClearList(ref BoilerVersion, ref lblBoilerVersion);

				SAP2005General.ClearList(ref PrimaryHeatingType3);
				SAP2005General.ClearList(ref PrimaryHeatingType4);
				SAP2005General.ClearList(ref PrimaryHeatingControlType);
				FlueType.Text = System.String.Empty;
				FanAssistedPresent.Checked = false;
				PrimaryHeatingEmitterType.Text = System.String.Empty;
				// No open chimneys, no meter type and no mains gas are the defaults.
				NoOfOpenChimneys.Text = "0";
				MeterType.Text = System.String.Empty;
				MainsGasAvailable.Checked = false;

				// Added `None' for PrimaryHeatingType1 - 3.0.8 - 26/02/02
				PrimaryHeatingType1_2.Text = "None";
				// The second main system defaults to None, and every _2 control is made not
				// applicable or disabled together with its label.
				SAP2005General.MakeListNA(ref PrimaryHeatingType2_2, ref lblPrimaryHeatingType2_2);

				// Disable all the Secondary Heating widgets
                SAP2005General.MakeListNA(ref BoilerSelect_2, ref lblBoilerSelect_2);
                SAP2005General.MakeListNA(ref BoilerManufacturer_2, ref lblBoilerManufacturer_2);
                SAP2005General.MakeListNA(ref BoilerModel_2, ref lblBoilerModel_2);
                SAP2005General.MakeListNA(ref BoilerVersion_2, ref lblBoilerVersion_2);

                SAP2005General.MakeListNA(ref PrimaryHeatingType3_2);
                SAP2005General.MakeListNA(ref PrimaryHeatingType4_2);
				SAP2005General.EnableChk(ref BoilerDHWOnly_2, false, ref lblBoilerDHWOnly_2);
                SAP2005General.EnableTB(ref BoilerFraction_2, false, ref lblBoilerFraction_2);
				// BoilerFraction_2 gets 0 after being passed to EnableTB with false, so its text
				// is set regardless of that call.
				BoilerFraction_2.Text = "0";

                SAP2005General.MakeListNA(ref PrimaryHeatingControlType_2);
                SAP2005General.MakeListNA(ref FlueType_2, ref lblFlueType_2);
				SAP2005General.EnableChk(ref FanAssistedPresent_2, false, ref lblFanAssistedPresent_2);
                SAP2005General.MakeListNA(ref PrimaryHeatingEmitterType_2, ref lblPrimaryHeatingEmitterType_2);

                // CHP fuel is made not applicable and its three numeric boxes are passed to
                // EnableTB with false and set to 0.
                SAP2005General.MakeListNA(ref CHPfuel, ref lblCHPfuel);
				SAP2005General.EnableTB(ref CHPHeatEfficiency, false, ref lblCHPHeatEfficiency);
				CHPHeatEfficiency.Text = "0";
                SAP2005General.EnableTB(ref CHPElectricalEfficiency, false, ref lblCHPElectricalEfficiency);
				CHPElectricalEfficiency.Text = "0";
				SAP2005General.EnableTB(ref CHPFraction, false, ref lblCHPFraction);
				CHPFraction.Text = "0";

                SAP2005General.MakeListNA(ref MainsDistributionType, ref lblMainsDistributionType);

				// Secondary and water heating start empty, with no RefreshWaterHeating call in
				// this branch.
				SecondaryHeatingType1.Text = System.String.Empty;
				SecondaryHeatingType2.Text = System.String.Empty;

				WaterHeatingType.Text = System.String.Empty;
				WaterHeatingFuel.Text = System.String.Empty;

				ElectricImmersionSeparateCylinder.Checked = false;
				ElectricImmersionOffPeak.Checked = false;
				// Cylinder lists are cleared and the immersion, cylinder stat and solar flags
				// unticked.
				SAP2005General.ClearList(ref CylinderSize);
				SAP2005General.ClearList(ref CylinderInsulationType);
				SAP2005General.ClearList(ref CylinderInsulationThickness);
				CylinderStatPresent.Checked = false;
				SolarHeatingPresent.Checked = false;

				// DHW-only lists start as Not Applicable and its numeric fields as 0.
				DHWOnlySource.Text = "Not Applicable";
				DHWOnlyFuel.Text = "Not Applicable";
				DHWOnlyHeatEfficiency.Text = "0";
				DHWOnlyFraction.Text = "0";
				DHWOnlyElectricalEfficiency.Text = "0";
				DHWOnlyCharging.Text = "Not Applicable";
				DHWOnlyMainsDistributionType.Text = "Not Applicable";

				// Lighting counts and the low-energy percentage start at 0.
				NoOfLights.Text = "0";
				NoOfLEL.Text = "0";
				LELPercentage.Text = "0";

				PVPresent.Checked = false;
				// PV is unticked and its handler run straight away, as in the load branch.
				PVpresent_CheckedChanged(new Object(), new EventArgs());
				WTPresent.Checked = false;
				FixedAirConditioningPresent.Checked = false;

				ConservatoryType.Text = "No Conservatory";

                SAP2005General.MakeListNA(ref BlockCorridorType);
                // Block corridor controls are passed to their enable helpers with false and their
                // numeric fields set to 0.
                SAP2005General.EnableTB(ref BlockWallLength, false);
                BlockWallLength.Text = "0";
                SAP2005General.EnableCB(ref BlockFloorLevel, false);
				BlockFloorLevel.Text = "0";
                SAP2005General.EnableCB(ref BlockNoOfStoreys, false);
                BlockNoOfStoreys.Text = "0";
                SAP2005General.MakeListNA(ref BlockFloorType);

				Comments.Text = System.String.Empty;

				// Both slots and every scalar in objHeatingValues are zeroed, covering the same
				// fields the load branch reads from the database.
				objHeatingValues.lngBoilerCode[1] = 0;
				objHeatingValues.lngHeatingCodePrimary[1] = 0;
				objHeatingValues.lngFuelCodePrimary[1] = 0;
				objHeatingValues.lngHeatingCodeControls[1] = 0;
				objHeatingValues.dblBoilerEfficiency[1] = 0.0;
				objHeatingValues.lngBoilerCode[2] = 0;
				objHeatingValues.lngHeatingCodePrimary[2] = 0;
				objHeatingValues.lngFuelCodePrimary[2] = 0;
				objHeatingValues.lngHeatingCodeControls[2] = 0;
				objHeatingValues.dblBoilerEfficiency[2] = 0.0;
				objHeatingValues.lngHeatingCodeSecondary = 0;
				objHeatingValues.lngFuelCodeSecondary = 0;
				objHeatingValues.lngHeatingCodeWater = 0;
				objHeatingValues.lngFuelCodeWater = 0;
				objHeatingValues.lngDHWOnlyHeatingCode = 0;
				objHeatingValues.lngDHWOnlyFuelCode = 0;
				objHeatingValues.fHeatingSeparate = false;

				// A new survey never loads improvements, so imOld stays the Not Applicable object
				// built at the top.
				fImprovementsFound = false;
				ClearImprovements();
			}

			// EnableControls runs once, after whichever branch ran, on the final control values.
			EnableControls();
			// Restores the flag cleared at the start of the load.
			fInvoke_SelectImprovement = true;
			SAP2005General.ShowHourglass(false);
		}
	}
}
