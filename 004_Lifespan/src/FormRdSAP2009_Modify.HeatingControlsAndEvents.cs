/*
 * Handles the main-heating part of this form. Most handlers read the heating combo boxes through
 * objHeatingControls, look up rows in the SAP database tables, and write the results into
 * per-instance arrays in objHeatingValues. They then decide which dependent lists and checkboxes
 * are offered or locked. The integer instance picks the slot in those arrays: handlers wired to
 * the first set of controls pass 1, and the "_2" handlers pass 2. A system is set by one of two
 * routes: a product-database item chosen by manufacturer, model and version, or a table system
 * chosen through cascading lists, where type 3 fills type 4 and type 4 loads the attributes. The
 * heating group that either route stores later filters the control-code lookup.
 */
using System;
using System.Windows.Forms;
using System.Data.SqlClient;
namespace Lifespan
{
	public partial class FormRdSAP2009_Modify : System.Windows.Forms.Form
	{

        #region "Forms Event Code - Specific"

        /// <summary>
        /// Runs only when fuel, manufacturer, model and version are all chosen and cbBoilerSelect
        /// names a product database. It reads one matching product row and copies its fields into
        /// objHeatingValues for this instance. It then locks or re-offers the water heating, flue,
        /// emitter and fan-assisted controls to agree with that product. If any guard value is
        /// empty, nothing is looked up or cleared; only the hourglass is toggled.
        /// </summary>
        private void BoilerVersion_Changed(int intInstance)
		{
            // Event code to run when the BoilerVersion SelectedIndexChanged or TextChanged is triggered
            // Search is performed on the main database
            // Parameter 1 - Index of instance
            SAP2005SqlInterface sapSqlInterface = new SAP2005SqlInterface();
            string strBoilerDatabase = null;
            string strFuel = null;
            string strSearchDatabase = string.Empty;
            // Stays empty unless a heat pump row is read; it then holds EmitterType and drives
            // both the heating group and the emitter list after the reader is closed.
            string strProductCategory = string.Empty;
            SqlDataReader dr = null;

			SelectMainHeatingSystem(intInstance);
			
			// Shown before the guard and hidden only at the very end, so it covers the lookup, the
			// no-match reset and the case where the guard fails.
			SAP2005General.ShowHourglass(true);
			
			// Converts heating type and fuel to the SAP value for bottled gas
			strFuel = SAP2009.ChangeFuelToGasOrLPG(objHeatingControls.cbPrimaryHeatingType2.Text);
			
			// Every later branch compares this text with exact names such as "Product Database
			// (Heat Pumps)", so a selection matching none of them gets no type-specific fields.
			strBoilerDatabase = objHeatingControls.cbBoilerSelect.Text;

            // The single & evaluates every operand, so IsBoilerEfficiencySourceDatabase is called
            // even when an earlier text is empty; all five conditions must still hold for the
            // search to run.
            if (objHeatingControls.cbPrimaryHeatingType2.Text != "" & SAP2009.IsBoilerEfficiencySourceDatabase(strBoilerDatabase) & objHeatingControls.cbBoilerManufacturer.Text != "" & objHeatingControls.cbBoilerModel.Text != "" & objHeatingControls.cbBoilerVersion.Text != "")
            {
                // The fuel filter also accepts rows whose Fuel is "Unknown", so a product listed
                // without a fuel still matches. Example: fuel F, brand B, model M and version V
                // give (Fuel = F OR Fuel = Unknown) AND Brand = B AND Model = M AND Version = V,
                // each value formatted by sqlText.
                strSearchDatabase += "(Fuel = " + sapSqlInterface.sqlText(strFuel) + " OR Fuel = " + sapSqlInterface.sqlText("Unknown") + ") AND ";
                strSearchDatabase += "Brand = " + sapSqlInterface.sqlText(objHeatingControls.cbBoilerManufacturer.Text) + " AND ";
                strSearchDatabase += "Model = "+ sapSqlInterface.sqlText(objHeatingControls.cbBoilerModel.Text) + " AND ";
                // Heat pump rows are matched on the VersionRDSAP column; every other product table
                // is matched on Version.
                if (strBoilerDatabase == "Product Database (Heat Pumps)")
                {
                    strSearchDatabase += "VersionRDSAP = " + sapSqlInterface.sqlText(objHeatingControls.cbBoilerVersion.Text);
                }
                else
                {
                    strSearchDatabase += "Version = " + sapSqlInterface.sqlText(objHeatingControls.cbBoilerVersion.Text);
                }

                // The table name comes from strBoilerTableName for this instance, not from
                // strBoilerDatabase. After a true result the code reads columns straight from the
                // current row, so only one matching row is used.
                if (sapSqlInterface.sqlOpenDR(ref dr, objHeatingValues.strBoilerTableName[intInstance], "", strSearchDatabase))
                {
                    //Need to treat database responses differently based on which database has been selected
                    objHeatingValues.lngBoilerCode[intInstance] = System.Convert.ToInt32(dr["BoilerCode"]);

                    // Micro-cogeneration and heat pump products store 0 here. Gas-LPG-Oil and
                    // cooker boilers take EfficiencyWinter, and any other product database, such
                    // as Solid Fuel, takes the Efficiency column. Both columns are turned into a
                    // string first and then parsed as a double.
                    if (strBoilerDatabase == "Product Database (Micro-Cogeneration)" || strBoilerDatabase == "Product Database (Heat Pumps)")
                    {
                        objHeatingValues.dblBoilerEfficiency[intInstance] = 0;
                    }
                    else if (strBoilerDatabase == "Product Database (Gas-LPG-Oil)" || strBoilerDatabase == "Product Database (Cooker Boilers)")
                    {
                        objHeatingValues.dblBoilerEfficiency[intInstance] = System.Convert.ToDouble(System.Convert.ToString(dr["EfficiencyWinter"]));
                    }
                    else
                    {
                        objHeatingValues.dblBoilerEfficiency[intInstance] = System.Convert.ToDouble(System.Convert.ToString(dr["Efficiency"]));
                    }

                    // Each of the five branches sets the same twelve per-instance fields. Where a
                    // table has no such data, the field is set to "Not Applicable", 0 or false, so
                    // nothing from a previously chosen product survives in those fields.
                    if (strBoilerDatabase == "Product Database (Gas-LPG-Oil)")
                    {
                        objHeatingValues.strMainType[intInstance] = System.Convert.ToString(dr["MainType"]);
                        objHeatingValues.strStoreType[intInstance] = System.Convert.ToString(dr["StoreType"]);
                        objHeatingValues.dblStoreVolume[intInstance] = System.Convert.ToDouble(dr["StoreVolume"]);
                        objHeatingValues.strStoreInsulationType[intInstance] = System.Convert.ToString(dr["StoreInsulationType"]);
                        // Convert.ToInt32 rounds the thickness to a whole number before it is
                        // stored in the double array; for example, 12.6 becomes 13 and 12.5
                        // becomes 12.
                        objHeatingValues.dblStoreInsulationThickness[intInstance] = System.Convert.ToInt32(dr["StoreInsulationThickness"]);
                        objHeatingValues.strLastYearOfManufacture[intInstance] = System.Convert.ToString(dr["LastYearOfManufacture"]);
                        // Only the exact text "Condensing" sets the flag; any other value,
                        // including a different letter case, gives false. FanAssistance likewise
                        // must be exactly "Yes".
                        objHeatingValues.fCondensing[intInstance] = System.Convert.ToString(dr["Condensing"]) == "Condensing";

                        objHeatingValues.fAutoFanAssisted[intInstance] = System.Convert.ToString(dr["FanAssistance"]) == "Yes";

						objHeatingValues.dblBoilerECase[intInstance] = 0;
						objHeatingValues.dblBoilerEWater[intInstance] = 0;
                        objHeatingValues.strServiceProvision[intInstance] = "Not Applicable";
                        objHeatingValues.strHWVessel[intInstance] = "Not Applicable";
                    }
                    else if (strBoilerDatabase == "Product Database (Solid Fuel)")
                    {
                        objHeatingValues.strMainType[intInstance] = System.Convert.ToString(dr["MainType"]);
                        objHeatingValues.strStoreType[intInstance] = "Not Applicable";
                        objHeatingValues.dblStoreVolume[intInstance] = 0;
                        objHeatingValues.strStoreInsulationType[intInstance] = "Not Applicable";
                        objHeatingValues.dblStoreInsulationThickness[intInstance] = 0;
                        objHeatingValues.strLastYearOfManufacture[intInstance] = "Not Applicable";
                        objHeatingValues.fCondensing[intInstance] = false;
                        
                        objHeatingValues.fAutoFanAssisted[intInstance] = System.Convert.ToString(dr["FanAssistance"]) == "Yes";

						objHeatingValues.dblBoilerECase[intInstance] = 0;
						objHeatingValues.dblBoilerEWater[intInstance] = 0;

						objHeatingValues.strServiceProvision[intInstance] = "Not Applicable";
                        objHeatingValues.strHWVessel[intInstance] = "Not Applicable";
                    }
                    else if (strBoilerDatabase == "Product Database (Cooker Boilers)")
                    {
                        objHeatingValues.strMainType[intInstance] = System.Convert.ToString(dr["MainType"]);
                        objHeatingValues.strStoreType[intInstance] = "Not Applicable";
                        objHeatingValues.dblStoreVolume[intInstance] = 0;
                        objHeatingValues.strStoreInsulationType[intInstance] = "Not Applicable";
                        objHeatingValues.dblStoreInsulationThickness[intInstance] = 0;
                        objHeatingValues.strLastYearOfManufacture[intInstance] = System.Convert.ToString(dr["LastYearOfManufacture"]);
                        objHeatingValues.fCondensing[intInstance] = System.Convert.ToString(dr["Condensing"]) == "Condensing";

                        objHeatingValues.fAutoFanAssisted[intInstance] = System.Convert.ToString(dr["FanAssistance"]) == "Yes";
                        
                        // Cooker boilers are the only product type that fill ECase and EWater,
                        // from the CaseLoss and OutputPower columns; the other four branches store
                        // 0.
                        objHeatingValues.dblBoilerECase[intInstance] = System.Convert.ToDouble(dr["CaseLoss"]);
                        objHeatingValues.dblBoilerEWater[intInstance] = System.Convert.ToDouble(dr["OutputPower"]);

						objHeatingValues.strServiceProvision[intInstance] = "Not Applicable";
                        objHeatingValues.strHWVessel[intInstance] = "Not Applicable";
                    }
                    else if (strBoilerDatabase == "Product Database (Micro-Cogeneration)")
                    {
                        // Micro-cogeneration and heat pumps get a fixed MainType label rather than
                        // a column value. Unlike the other types, they take ServiceProvision and
                        // HWVessel from the row, and these later decide whether water heating
                        // comes from the package.
                        objHeatingValues.strMainType[intInstance] = "Micro-Cogeneration";
                        objHeatingValues.strStoreType[intInstance] = "Not Applicable";
                        objHeatingValues.dblStoreVolume[intInstance] = 0;
                        objHeatingValues.strStoreInsulationType[intInstance] = "Not Applicable";
                        objHeatingValues.dblStoreInsulationThickness[intInstance] = 0;
                        objHeatingValues.strLastYearOfManufacture[intInstance] = "Not Applicable";
                        objHeatingValues.fCondensing[intInstance] = System.Convert.ToString(dr["Condensing"]) == "Condensing";
                        objHeatingValues.fAutoFanAssisted[intInstance] = false;

						objHeatingValues.dblBoilerECase[intInstance] = 0;
						objHeatingValues.dblBoilerEWater[intInstance] = 0;

						objHeatingValues.strServiceProvision[intInstance] = System.Convert.ToString(dr["ServiceProvision"]);
                        objHeatingValues.strHWVessel[intInstance] = System.Convert.ToString(dr["HWVessel"]);
                    }
                    else if (strBoilerDatabase == "Product Database (Heat Pumps)")
                    {
                        // EmitterType is copied into a local string because the heating group and
                        // emitter list are decided after the reader is closed.
                        strProductCategory = dr["EmitterType"].ToString();
                        objHeatingValues.strMainType[intInstance] = "Heat Pump";
                        objHeatingValues.strStoreType[intInstance] = "Not Applicable";
                        objHeatingValues.dblStoreVolume[intInstance] = 0;
                        objHeatingValues.strStoreInsulationType[intInstance] = "Not Applicable";
                        objHeatingValues.dblStoreInsulationThickness[intInstance] = 0;
                        objHeatingValues.strLastYearOfManufacture[intInstance] = "Not Applicable";
                        objHeatingValues.fCondensing[intInstance] = false;
                        objHeatingValues.fAutoFanAssisted[intInstance] = false;

						objHeatingValues.dblBoilerECase[intInstance] = 0;
						objHeatingValues.dblBoilerEWater[intInstance] = 0;

						objHeatingValues.strServiceProvision[intInstance] = System.Convert.ToString(dr["ServiceProvision"]);
                        objHeatingValues.strHWVessel[intInstance] = System.Convert.ToString(dr["HWVessel"]);
                    }

                    // FlueType is read for every product database, so each product table queried
                    // here needs that column.
                    objHeatingValues.strFlueType[intInstance] = System.Convert.ToString(dr["FlueType"]);

                    // These five flags are otherwise filled from SAP_HeatingSystems by
                    // PrimaryHeatingType4_Changed. A product match clears them, and the heating
                    // code is zeroed after the reader closes, so table-route values do not carry
                    // over.
                    objHeatingValues.fWarmAir[intInstance] = false;
                    objHeatingValues.fFanAssisted[intInstance] = false;
                    objHeatingValues.fAutoCombi[intInstance] = false;
                    objHeatingValues.fCombi[intInstance] = false;
                    objHeatingValues.fStorageCombi[intInstance] = false;

                    //Close the database
                    sapSqlInterface.sqlCloseDR(ref dr);


                    //For the rest of the calculations we will need to ensure the following boiler efficiency settings are set for the appropriate database table
                    objHeatingValues.lngHeatingCodePrimary[intInstance] = 0;

                    
                    // Water heating is tied to a micro-cogeneration or heat pump product only when
                    // IsPackageHWPresent accepts its ServiceProvision and its HWVessel is exactly
                    // "Integral". Solid fuel and cooker boilers have no branch here, so their
                    // water heating controls are left as they were.
                    if (strBoilerDatabase == "Product Database (Micro-Cogeneration)")
                    {
                        if (SAP2009.IsPackageHWPresent(objHeatingValues.strServiceProvision[intInstance]) && objHeatingValues.strHWVessel[intInstance] == "Integral")
                        {
                            SAP2005General.MakeListNonSelectable(ref WaterHeatingType, "From micro-cogeneration", ref lblWaterHeatingType);
                        }
                    }
                    else if (strBoilerDatabase == "Product Database (Heat Pumps)")
                    {
                        if (SAP2009.IsPackageHWPresent(objHeatingValues.strServiceProvision[intInstance]) && objHeatingValues.strHWVessel[intInstance] == "Integral")
                        {
                            SAP2005General.MakeListNonSelectable(ref WaterHeatingType, "From heat pump", ref lblWaterHeatingType);
                        }
                    }
                    else if (strBoilerDatabase == "Product Database (Gas-LPG-Oil)")
                    {
                        // The tests run in this order: a StoreType containing "Storage Combination
                        // Boiler" wins over an exact "CPSU", and both win over a MainType of
                        // "Combi". Any other boiler re-enables the label and fills in "From main
                        // heating system" only when the list text is empty, so a choice already
                        // made is kept.
                        if (objHeatingValues.strStoreType[intInstance].Contains("Storage Combination Boiler"))
                        {
                            // SAP 2009
                            SAP2005General.MakeListNonSelectable(ref WaterHeatingType, "From storage combi boiler", ref lblWaterHeatingType);
                        }
                        else if (SAP2005General.NullToZLS(objHeatingValues.strStoreType[intInstance]) == "CPSU")
                        {
                            // SAP 2009 4H0
                            SAP2005General.MakeListNonSelectable(ref WaterHeatingType, "From CPSU", ref lblWaterHeatingType);
                        }
                        else if (objHeatingValues.strMainType[intInstance] == "Combi")
                        {

                            SAP2005General.MakeListNonSelectable(ref WaterHeatingType, "From combi boiler", ref lblWaterHeatingType);
                        }
                        else
                        {

                            lblWaterHeatingType.Enabled = true;
                            if (WaterHeatingType.Text == "")
                            {
                                WaterHeatingType.Enabled = true;
                                WaterHeatingType.Text = "From main heating system";
                            }
                        }
                    }
                    // Heat pumps whose emitter is "Warm air system" go to the WarmAir group and
                    // other heat pumps go to Heating; every other product database gives Boilers.
                    // PrimaryHeatingControlType_Changed later filters its control lookup by this
                    // group.
                    if (strBoilerDatabase == "Product Database (Heat Pumps)")
                    {
                        if (strProductCategory == "Warm air system")
                        {
                            objHeatingValues.intPrimaryHeatingGroup[intInstance] = (int)RdSAP2009.SAP2009Tables.sapHeatingSystemsGroup.WarmAir;
                        }
                        else
                        {
                            objHeatingValues.intPrimaryHeatingGroup[intInstance] = (int)RdSAP2009.SAP2009Tables.sapHeatingSystemsGroup.Heating;
                        }
                    }
                    else
                    {
                        objHeatingValues.intPrimaryHeatingGroup[intInstance] = (int)RdSAP2009.SAP2009Tables.sapHeatingSystemsGroup.Boilers;
                    }                   

                    // A product flue of "Open", "Room Sealed" or "None" is passed to
                    // MakeListNonSelectable. Any other value, including an empty column,
                    // re-enables the label and offers Open and Room Sealed.
                    if (objHeatingValues.strFlueType[intInstance] == "Open")
                    {
                        SAP2005General.MakeListNonSelectable(ref objHeatingControls.cbFlueType, "Open", ref objHeatingControls.lblFlueType);
                    }
                    else if (objHeatingValues.strFlueType[intInstance] == "Room Sealed")
                    {
                        SAP2005General.MakeListNonSelectable(ref objHeatingControls.cbFlueType, "Room Sealed", ref objHeatingControls.lblFlueType);
                    }
                    else if (objHeatingValues.strFlueType[intInstance] == "None")
                    {
                        SAP2005General.MakeListNonSelectable(ref objHeatingControls.cbFlueType, "None", ref objHeatingControls.lblFlueType);
                    }
                    else
                    {
                        objHeatingControls.lblFlueType.Enabled = true;
                        SAP2005General.FillListPA(ref objHeatingControls.cbFlueType, "Open", "Room Sealed");
                    }


                    if (strBoilerDatabase == "Product Database (Heat Pumps)")
                    {
                        // A heat pump's own emitter type is passed to MakeListNonSelectable when
                        // it is one of the four known categories; otherwise the user picks from
                        // Radiators, Underfloor and Fan coil units. Non-heat-pump products always
                        // get a choice.
                        if (strProductCategory == "Radiators" | strProductCategory == "Underfloor" | strProductCategory == "Fan coil units" | strProductCategory == "Warm air system")
                        {
                            objHeatingControls.lblPrimaryHeatingEmitterType.Enabled = false;
                            SAP2005General.MakeListNonSelectable(ref objHeatingControls.cbPrimaryHeatingEmitterType, strProductCategory);
                        }
                        else
                        {
                            objHeatingControls.lblPrimaryHeatingEmitterType.Enabled = true;
                            SAP2005General.FillListPA(ref objHeatingControls.cbPrimaryHeatingEmitterType, "Radiators", "Underfloor", "Fan coil units");
                        }
                    }
                    else
                    {
                        objHeatingControls.lblPrimaryHeatingEmitterType.Enabled = true;

						// Instance 1 is offered Radiators and Underfloor, and any other instance
						// also gets "Not relevant (supplies DHW only)".
						// PrimaryHeatingType4_Changed applies the same rule.
						if (intInstance == 1)
						{
                            SAP2005General.FillListPA(ref objHeatingControls.cbPrimaryHeatingEmitterType, "Radiators", "Underfloor");
						}
						else
						{
							SAP2005General.FillListPA(ref objHeatingControls.cbPrimaryHeatingEmitterType, "Radiators", "Underfloor", "Not relevant (supplies DHW only)");
						}
                    }

                    // For product systems the fan-assisted checkbox and label are disabled, and
                    // the tick simply mirrors the FanAssistance value read from the row.
                    objHeatingControls.lblFanAssistedPresent.Enabled = false;
                    objHeatingControls.chkFanAssistedPresent.Enabled = false;
                    objHeatingControls.chkFanAssistedPresent.Checked = objHeatingValues.fAutoFanAssisted[intInstance];

                    // Both refreshes run last, after objHeatingValues and the dependent lists have
                    // been set for this product.
                    RefreshMainHeatingControls(intInstance);
                    RefreshWaterHeating();
                }
                else
                {
                    // When no row matches, the product fields, flue type and the five table flags
                    // are reset to empty values. The heating code, the heating group and the
                    // controls are not changed on this path.
                    objHeatingValues.lngBoilerCode[intInstance] = 0;
                    objHeatingValues.dblBoilerEfficiency[intInstance] = 0;
                    objHeatingValues.strMainType[intInstance] = "Not Applicable";
                    objHeatingValues.strStoreType[intInstance] = "Not Applicable";
                    objHeatingValues.dblStoreVolume[intInstance] = 0;
                    objHeatingValues.strStoreInsulationType[intInstance] = "Not Applicable";
                    objHeatingValues.dblStoreInsulationThickness[intInstance] = 0;
                    objHeatingValues.strLastYearOfManufacture[intInstance] = "Not Applicable";
                    objHeatingValues.fCondensing[intInstance] = false;
                    objHeatingValues.strMainType[intInstance] = "Not Applicable";
                    objHeatingValues.fAutoFanAssisted[intInstance] = false;

					objHeatingValues.dblBoilerECase[intInstance] = 0;
					objHeatingValues.dblBoilerEWater[intInstance] = 0;

					objHeatingValues.strServiceProvision[intInstance] = "Not Applicable";
                    objHeatingValues.strHWVessel[intInstance] = "Not Applicable";
                    objHeatingValues.strFlueType[intInstance] = "Not Applicable";
                    objHeatingValues.fWarmAir[intInstance] = false;
                    objHeatingValues.fFanAssisted[intInstance] = false;
                    objHeatingValues.fAutoCombi[intInstance] = false;
                    objHeatingValues.fCombi[intInstance] = false;
                    objHeatingValues.fStorageCombi[intInstance] = false;
                }
            }

            // Reached after the match, the no-match reset and the failed guard alike.
            SAP2005General.ShowHourglass(false);
        }

        /// <summary>
        /// Builds a PDF about the selected product for this instance and opens it. It takes the
        /// property address from "Surveys - Properties", adds the boiler selection and the stored
        /// BoilerCode, and passes both objects to SAP2009Outputs.Save. If no property row matches,
        /// the project object keeps its unset address fields and the PDF is still written.
        /// </summary>
        private void ViewProductDetails(int intInstance)
		{
			// Event code to run when the ViewBoilerDetails button is clicked
			// Provides a printout of selected boiler details in the Boilers table
			
			SAP2005SqlInterface objsapSQLInterface = new SAP2005SqlInterface();
            RdSAP2009.SAP2009Outputs objsapOutput = new RdSAP2009.SAP2009Outputs();
            RdSAP2009.SAP2009Calculations.SAP2009Project objsapSAPProject = new RdSAP2009.SAP2009Calculations.SAP2009Project();
            RdSAP2009.SAP2009Calculations.SAP2009Data objsapSAPData = new RdSAP2009.SAP2009Calculations.SAP2009Data();
            
            string strOutputPath = null;
            SqlDataReader dr = null;

            string strTableName = "Surveys - Properties";
            // intPropertyCode is appended as a number, so the filter reads, for example,
            // PropertyCode = 42.
            string strSearchDatabase = "PropertyCode = " + intPropertyCode;
            if (objsapSQLInterface.sqlOpenDR(ref dr, strTableName, "", strSearchDatabase))
            {
                objsapSAPProject.UPRN = System.Convert.ToString(dr["UPRN"]);
                objsapSAPProject.Address1 = System.Convert.ToString(dr["Address1"]);
                objsapSAPProject.Address2 = System.Convert.ToString(dr["Address2"]);
                // Address3 has no column behind it and is always blank. SurveyDate comes from the
                // form's date control, not from the database row.
                objsapSAPProject.Address3 = "";
                objsapSAPProject.Town = System.Convert.ToString(dr["Town"]);
                objsapSAPProject.County = System.Convert.ToString(dr["County"]);
                objsapSAPProject.PostCode = System.Convert.ToString(dr["Postcode"]);
                objsapSAPProject.SurveyDate = SurveyDate.Value.ToShortDateString();

                objsapSQLInterface.sqlCloseDR(ref dr);
            }

            objsapSAPData.SAPSystem = "Existing Dwelling";

            // Instance 1 reads BoilerSelect and any other instance reads BoilerSelect_2; both come
            // straight from the form, not through objHeatingControls.
            if (intInstance == 1)
            {
                objsapSAPData.BoilerSelect = BoilerSelect.Text;
            }
            else
            {
                objsapSAPData.BoilerSelect = BoilerSelect_2.Text;
            }
            // This is 0 both when no product matched and when the system came from the table
            // route, because both of those paths store 0 in this slot.
            objsapSAPData.BoilerCode = objHeatingValues.lngBoilerCode[intInstance];

            // The folder is nested as TempPath, then strOutputDir, then the project label, and
            // each level is created before the file is written. Example: instance 2 writes
            // TempPath\strOutputDir\label\BoilerDetails2.pdf.
            strOutputPath = System.IO.Path.Combine(SystemSettings.TempPath, strOutputDir);
            objGeneral.CreateFolder(strOutputPath);

            //Use the project 'label' to identify a folder for the outputs
            string strProjectFolder = objGeneral.GetProjectLabel();

            //Create a folder for the project
            strOutputPath = System.IO.Path.Combine(strOutputPath, strProjectFolder);
            objGeneral.CreateFolder(strOutputPath);

			// The instance number in the file name keeps the two heating systems' PDFs apart.
			string strOutputName = "BoilerDetails" + intInstance.ToString() + ".pdf";
			string strOutputFile = strOutputPath + "\\" + strOutputName;

            // The output type is cast from intLightingIndex. The saved path is then passed to
            // Process.Start so it can be shown.
            objsapOutput.Save(strOutputFile, (RdSAP2009.SAP2009Outputs.sapOutputType)intLightingIndex, objsapSAPProject, objsapSAPData);
            
            //Show the boiler output PDF to the user
            System.Diagnostics.Process.Start(strOutputFile);
		}

        /// <summary>
        /// Refills the fourth cascading list with the BoilerOptions that SAP_HeatingSystems lists
        /// for the chosen type, fuel and boiler type, skipping rows with ExcludeRDSAP set. Nothing
        /// happens when type 1 is "None", empty or a community system, or when type 2 or type 3 is
        /// empty.
        /// </summary>
        private void PrimaryHeatingType3_Changed(int intInstance)
		{
			// Event code for when PrimaryHeatingType3 SelectedIndexChanged or TextChanged event is triggered
			// Database search is performed on the main database tables

            SAP2005SqlInterface objsapSQLInterface = new SAP2005SqlInterface();
            string strHeatingFuel = null;
            string strSQL = null;
			
			SelectMainHeatingSystem(intInstance);
			
			// Converts heating type and fuel to the SAP value for bottled gas
			strHeatingFuel = SAP2009.ChangeFuelToGasOrLPG(objHeatingControls.cbPrimaryHeatingType2.Text);
			
			if(objHeatingControls.cbPrimaryHeatingType1.Text != "None" & ! SAP2009.IsMH_Community(objHeatingControls.cbPrimaryHeatingType1.Text) & objHeatingControls.cbPrimaryHeatingType1.Text != "" & objHeatingControls.cbPrimaryHeatingType2.Text != ""& objHeatingControls.cbPrimaryHeatingType3.Text != "")
			{
				SAP2005General.ShowHourglass(true);
							
				// Find the HeatingSystems which match the the selected items and where the BoilerEfficiency is Database or 'Manufacturer's Data'
				strSQL = string.Empty;
				// Example: type T, fuel F and boiler type B give SELECT BoilerOptions FROM
				// SAP_HeatingSystems WHERE (PrimaryHeatingType = T AND PrimaryHeatingFuel = F AND
				// BoilerType = B AND ExcludeRDSAP = 0) ORDER BY BoilerOptions, with each value
				// formatted by sqlText.
				strSQL += "SELECT BoilerOptions ";
				strSQL += "FROM SAP_HeatingSystems ";
				strSQL += "WHERE (";
				strSQL += "PrimaryHeatingType = " + objsapSQLInterface.sqlText(objHeatingControls.cbPrimaryHeatingType1.Text) + " AND ";
				// The fuel compared is the value returned by ChangeFuelToGasOrLPG, not the raw
				// type 2 text.
				strSQL += "PrimaryHeatingFuel = " + objsapSQLInterface.sqlText(strHeatingFuel) + " AND ";
				strSQL += "BoilerType = " + objsapSQLInterface.sqlText(objHeatingControls.cbPrimaryHeatingType3.Text) + " AND ";
                strSQL += "ExcludeRDSAP = 0";
	            strSQL += ") ";
	            strSQL += "ORDER BY BoilerOptions";
		        objsapSQLInterface.FillListDB(ref objHeatingControls.cbPrimaryHeatingType4, strSQL);

                SAP2005General.ShowHourglass(false);  
			}
		}

		/// <summary>
		/// Loads the attributes of one SAP_HeatingSystems row for the four chosen list values and
		/// derives from them the flue, fan-assisted, emitter, meter and water heating controls. The
		/// lookup runs only when cbBoilerSelect is "SAP 2009 Table 4b" or one of the two
		/// manufacturers-data options; other selections change nothing. For community systems only
		/// the water heating refresh runs.
		/// </summary>
		private void PrimaryHeatingType4_Changed(int intInstance)
		{
			// Event code for when PrimaryHeatingType4 SelectedIndexChanged or TextChanged event is triggered
			// Database search is performed on the main database tables
			
			string strBoilerType = null;
			string strHeatingFuel = null;
			string strBoilerEfficiencyType = null;
			string strWaterHeatingType = null;
			string strTableName = null;
			string strSearchDatabase = string.Empty;
            SAP2005SqlInterface objsapSQLInterface = new SAP2005SqlInterface();
            SqlDataReader dr = null;
						
			// Both tariff flags start false, so without a matching electric row the meter list
			// offers only "Unknown", plus "24-hour" in Scotland.
			bool blnMeterTariffStandard = false;
			bool blnMeterTariff7Or10 = false;
			// Stays false when no heating row matches, which makes the flue list not applicable.
			bool blnFlue = false;
						
			SelectMainHeatingSystem(intInstance);
			
			SAP2005General.ShowHourglass(true);
			
			if(objHeatingControls.cbPrimaryHeatingType1.Text != "None" & ! SAP2009.IsMH_Community(objHeatingControls.cbPrimaryHeatingType1.Text) & objHeatingControls.cbPrimaryHeatingType1.Text != ""& objHeatingControls.cbPrimaryHeatingType2.Text != ""& objHeatingControls.cbPrimaryHeatingType3.Text != ""& objHeatingControls.cbPrimaryHeatingType4.Text != "")
			{
				strBoilerType = objHeatingControls.cbPrimaryHeatingType1.Text;
				strHeatingFuel = SAP2009.ChangeFuelToGasOrLPG(objHeatingControls.cbPrimaryHeatingType2.Text);
				strBoilerEfficiencyType = objHeatingControls.cbBoilerSelect.Text;
				// The water heating text is captured before any control changes below, so the
				// combi tests compare against the choice that was there before.
				strWaterHeatingType = WaterHeatingType.Text;

                if (strBoilerEfficiencyType == "SAP 2009 Table 4b" || strBoilerEfficiencyType == "Manufacturers Data - SEDBUK 2009" || strBoilerEfficiencyType == "Manufacturers Data - SEDBUK 2005")
				{
					strTableName = "SAP_HeatingSystems";
                    strSearchDatabase = string.Empty;
					strSearchDatabase += "PrimaryHeatingType = " + objsapSQLInterface.sqlText(strBoilerType) + " AND ";
					strSearchDatabase += "PrimaryHeatingFuel = " + objsapSQLInterface.sqlText(strHeatingFuel) + " AND ";
					strSearchDatabase += "BoilerType = " + objsapSQLInterface.sqlText(objHeatingControls.cbPrimaryHeatingType3.Text) + " AND ";
					strSearchDatabase += "BoilerOptions = " + objsapSQLInterface.sqlText(objHeatingControls.cbPrimaryHeatingType4.Text) + " AND ";
                    strSearchDatabase += "ExcludeRDSAP = 0";
			
					// The table route clears the product-database fields so details from a
					// previously matched product do not remain.
					objHeatingValues.lngBoilerCode[intInstance] = 0;
					objHeatingValues.strStoreType[intInstance] = "Not Applicable";
					objHeatingValues.dblStoreVolume[intInstance] = 0;
					objHeatingValues.strStoreInsulationType[intInstance] = "Not Applicable";
					objHeatingValues.dblStoreInsulationThickness[intInstance] = 0;
					objHeatingValues.strLastYearOfManufacture[intInstance] = "Not Applicable";
					objHeatingValues.strMainType[intInstance] = "Not Applicable";
					objHeatingValues.strFlueType[intInstance] = "Not Applicable";
					objHeatingValues.dblBoilerECase[intInstance] = 0;
					objHeatingValues.dblBoilerEWater[intInstance] = 0;

					//Search the database
					if (objsapSQLInterface.sqlOpenDR(ref dr, strTableName, "", strSearchDatabase))
					{
						objHeatingValues.lngHeatingCodePrimary[intInstance] = System.Convert.ToInt32(dr["HeatingCode"]);
						// Only the Table 4b option takes EfficiencyWinter from the row; with the
						// manufacturers-data options, a matched row leaves dblBoilerEfficiency as
						// it already was.
						if (strBoilerEfficiencyType == "SAP 2009 Table 4b")
						{
                            objHeatingValues.dblBoilerEfficiency[intInstance] = System.Convert.ToDouble(dr["EfficiencyWinter"]);
						}

                        //Get the attributes
                        objHeatingValues.intPrimaryHeatingGroup[intInstance] = System.Convert.ToInt32(dr["Group"]);
                        // Convert.ToBoolean turns a nonzero number or the text "True" into true.
                        // The Group value read just above is the heating group that the
                        // control-code lookup filters on later.
                        objHeatingValues.fAutoFanAssisted[intInstance] = System.Convert.ToBoolean(dr["AutoFanAssisted"]);
                        objHeatingValues.fWarmAir[intInstance] = System.Convert.ToBoolean(dr["WarmAir"]);
                        objHeatingValues.fCondensing[intInstance] = System.Convert.ToBoolean(dr["Condensing"]);
                        objHeatingValues.fFanAssisted[intInstance] = System.Convert.ToBoolean(dr["FanAssisted"]);
                        objHeatingValues.fAutoCombi[intInstance] = System.Convert.ToBoolean(dr["AutoCombi"]);
                        objHeatingValues.fCombi[intInstance] = System.Convert.ToBoolean(dr["Combi"]);
                        objHeatingValues.fStorageCombi[intInstance] = System.Convert.ToBoolean(dr["StorageCombi"]);
                        blnFlue = System.Convert.ToBoolean(dr["Flue"]);
					}
					else
					{
						// When no row matches, every attribute and the heating code fall back to 0
						// or false, leaving the group at 0.
						objHeatingValues.lngHeatingCodePrimary[intInstance] = 0;
						objHeatingValues.dblBoilerEfficiency[intInstance] = 0;
						objHeatingValues.intPrimaryHeatingGroup[intInstance] = 0;
						objHeatingValues.fAutoFanAssisted[intInstance] = false;
						objHeatingValues.fWarmAir[intInstance] = false;
						objHeatingValues.fCondensing[intInstance] = false;
						objHeatingValues.fFanAssisted[intInstance] = false;
						objHeatingValues.fAutoCombi[intInstance] = false;
						objHeatingValues.fCombi[intInstance] = false;
						objHeatingValues.fStorageCombi[intInstance] = false;
					}

                    // Closed after either outcome, before the control updates that use only the
                    // stored values and blnFlue.
                    objsapSQLInterface.sqlCloseDR(ref dr);


					if (blnFlue)
					{
						objHeatingControls.lblFlueType.Enabled = true;
						SAP2005General.FillListPA(ref objHeatingControls.cbFlueType, "Open", "Room Sealed");
					}
					else
					{
						SAP2005General.MakeListNA(ref objHeatingControls.cbFlueType, ref objHeatingControls.lblFlueType);
					}
					
					// If boiler type is Post 1998 then may not be Auto Fan Assisted
					if (objHeatingControls.cbPrimaryHeatingType3.Text == "Gas boilers post 1998")
					{
						// The tests run in order, so a "Gas boilers post 1998" selection leaves
						// the checkbox editable even when the row says AutoFanAssisted. Otherwise,
						// an auto fan-assisted system is ticked and locked, a fan-assisted one is
						// editable with its tick unchanged, and any other is unticked and locked.
						objHeatingControls.lblFanAssistedPresent.Enabled = true;
						objHeatingControls.chkFanAssistedPresent.Enabled = true;
					}
                    else if (objHeatingValues.fAutoFanAssisted[intInstance])
					{
						objHeatingControls.lblFanAssistedPresent.Enabled = false;
						objHeatingControls.chkFanAssistedPresent.Checked = true;
						objHeatingControls.chkFanAssistedPresent.Enabled = false;
					}
                    else if (objHeatingValues.fFanAssisted[intInstance])
					{
						objHeatingControls.lblFanAssistedPresent.Enabled = true;
						objHeatingControls.chkFanAssistedPresent.Enabled = true;
					}
					else
					{
						objHeatingControls.lblFanAssistedPresent.Enabled = false;
						objHeatingControls.chkFanAssistedPresent.Checked = false;
						objHeatingControls.chkFanAssistedPresent.Enabled = false;
					}
					
					// Only the Boilers and Heating groups get an emitter choice; every other
					// group, including 0 after a failed lookup, gets MakeListNA.
					if (objHeatingValues.intPrimaryHeatingGroup[intInstance] == (int)RdSAP2009.SAP2009Tables.sapHeatingSystemsGroup.Boilers | objHeatingValues.intPrimaryHeatingGroup[intInstance] == (int)RdSAP2009.SAP2009Tables.sapHeatingSystemsGroup.Heating)
					{
						objHeatingControls.lblPrimaryHeatingEmitterType.Enabled = true;
						if (intInstance == 1)
						{
                            SAP2005General.FillListPA(ref objHeatingControls.cbPrimaryHeatingEmitterType, "Radiators", "Underfloor");
						}
						else
						{
							SAP2005General.FillListPA(ref objHeatingControls.cbPrimaryHeatingEmitterType, "Radiators", "Underfloor", "Not relevant (supplies DHW only)");
						}
					}
					else
					{
						SAP2005General.MakeListNA(ref objHeatingControls.cbPrimaryHeatingEmitterType, ref objHeatingControls.lblPrimaryHeatingEmitterType);
					}
					
					// CASE: primary heating fuel is electric (store or direct)
					if (objHeatingControls.cbPrimaryHeatingType2.Text == "Electricity" & intInstance == 1)
					{
						// Runs only for the first heating system whose raw type 2 text is
						// "Electricity". It repeats the earlier filter with the literal fuel
						// "Electricity" to read the row's tariff columns.
						strTableName = "SAP_HeatingSystems";
						strSearchDatabase = string.Empty;
						strSearchDatabase += "PrimaryHeatingType = " + objsapSQLInterface.sqlText(strBoilerType) + " AND ";
						strSearchDatabase += "PrimaryHeatingFuel = " + objsapSQLInterface.sqlText("Electricity") + " AND ";
						strSearchDatabase += "BoilerType = " + objsapSQLInterface.sqlText(objHeatingControls.cbPrimaryHeatingType3.Text) + " AND ";
						strSearchDatabase += "BoilerOptions = " + objsapSQLInterface.sqlText(objHeatingControls.cbPrimaryHeatingType4.Text) + " AND ";
                        strSearchDatabase += "ExcludeRDSAP = 0";

						// Determines the meter types associated with the chosen system selection
						if (objsapSQLInterface.sqlOpenDR(ref dr, strTableName, "", strSearchDatabase))
						{
							// TariffStandard allows "Single", and either Tariff7 or Tariff10
							// allows "Dual".
							if (System.Convert.ToBoolean(dr["TariffStandard"]))
							{
								blnMeterTariffStandard = true;
							}
                            if (System.Convert.ToBoolean(dr["Tariff7"]) || System.Convert.ToBoolean(dr["Tariff10"]))
							{
								blnMeterTariff7Or10 = true;
							}
							objsapSQLInterface.sqlCloseDR(ref dr);
						}
						
                        // SaveCBText and RestoreCBText bracket the refill so the meter type shown
                        // before can be put back after the new items are added. Example: a
                        // Scottish dwelling whose row has TariffStandard and Tariff10 set gets
                        // Unknown, Single, Dual and 24-hour.
                        Lifespan.SAP2005General.SaveCBText(MeterType);
						lblMeterType.Enabled = true;
						SAP2005General.FillListPA(ref MeterType, "Unknown");
						if (blnMeterTariffStandard)
						{
							MeterType.Items.Add("Single");
						}
						if (blnMeterTariff7Or10)
						{
							MeterType.Items.Add("Dual");
						}
                        // The 24-hour option depends only on the region text being exactly
                        // "Scotland", not on the row's tariff columns.
                        if (RegionTextBox.Text == "Scotland")
                        {
                            MeterType.Items.Add("24-hour");
                        }
                        Lifespan.SAP2005General.RestoreCBText(ref MeterType);
					}
					
					// Water heating is changed only for auto-combi systems; for any other system
					// only the label is enabled here.
					lblWaterHeatingType.Enabled = true;
					// Will determine Water Heating Type if combi
                    if (objHeatingValues.fAutoCombi[intInstance])
					{
                        if (objHeatingValues.fStorageCombi[intInstance])
						{
							// Both branches lock the list to "From storage combi boiler", so a
							// storage combi always ends up there.
							if (strWaterHeatingType != "From combi boiler" & strWaterHeatingType != "From storage combi boiler")
							{
								SAP2005General.MakeListNonSelectable(ref WaterHeatingType, "From storage combi boiler", ref lblWaterHeatingType);
							}
							else 
							{
								// SAP 2009 Addition
								SAP2005General.MakeListNonSelectable(ref WaterHeatingType, "From storage combi boiler", ref lblWaterHeatingType);
							}
						}
						else
						{
							// A non-storage combi resets only a leftover "From storage combi
							// boiler" choice to "From main heating system" and keeps any other
							// choice.
							if (objHeatingValues.fCombi[intInstance])
							{
								// Gas instantaneous can be under WETS as 'From main'
                                if (objHeatingValues.fStorageCombi[intInstance] == false & strWaterHeatingType == "From storage combi boiler")
								{
									lblWaterHeatingType.Enabled = true;
									WaterHeatingType.Enabled = true;
									WaterHeatingType.Text = "From main heating system";
								}
							}
							else
							{
								// Apply changes to the combi boiler will have applied here
								if (strWaterHeatingType == "From combi boiler" | strWaterHeatingType == "From storage combi boiler")
								{
									// Neither kind of combi applies, so an earlier combi-derived
									// choice is replaced with "From main heating system".
									lblWaterHeatingType.Enabled = true;
									WaterHeatingType.Enabled = true;
									WaterHeatingType.Text = "From main heating system";
								}
							}
						}
					}
					// These refreshes are skipped when cbBoilerSelect is not a table or
					// manufacturers-data option, because they sit inside that branch.
					RefreshMainHeatingControls(intInstance);
					RefreshWaterHeating();
				}
			}
			else if(SAP2009.IsMH_Community(objHeatingControls.cbPrimaryHeatingType1.Text))
			{
				RefreshWaterHeating();
			}	
			
			// Reached on every path, matching the unconditional ShowHourglass(true) above.
			SAP2005General.ShowHourglass(false);
		}
		
		/// <summary>
		/// Recomputes the control code for this instance from SAP_HeatingSystemControls. It uses
		/// the heating group stored earlier, for example by BoilerVersion_Changed or
		/// PrimaryHeatingType4_Changed, together with the chosen control type. Type 1 "None" gives
		/// the None control code; an empty or "Not Applicable" control type, or no matching row,
		/// gives 0.
		/// </summary>
		private void PrimaryHeatingControlType_Changed(int intInstance)
		{
			// Event code for when PrimaryHeatingControlType SelectedIndexChanged TextChanged event
			// This is so that the searched heating code is updated
			
        SAP2005SqlInterface objsapSQLInterface = new SAP2005SqlInterface();

			SelectMainHeatingSystem(intInstance);
			
			if (objHeatingControls.cbPrimaryHeatingType1.Text == "None")
			{
                objHeatingValues.lngHeatingCodeControls[intInstance] = (int)RdSAP2009.SAP2009Tables.sapHeatingSystemControlCode.None;
			}
			else
			{
				if (objHeatingControls.cbPrimaryHeatingControlType.Text != string.Empty & objHeatingControls.cbPrimaryHeatingControlType.Text != "Not Applicable")
				{
                    string strTableName = "SAP_HeatingSystemControls";
                    string strFieldName = "HeatingCode";
                    // Group is bracketed because it is an SQL keyword. Example: group 2 and
                    // control type C give [Group] = 2 AND ControlType = C AND ExcludeRdSAP = 0,
                    // with C formatted by sqlText, and the HeatingCode found is stored.
                    string strFilter = "[Group] = " + objHeatingValues.intPrimaryHeatingGroup[intInstance] + " AND ControlType = " + objsapSQLInterface.sqlText(objHeatingControls.cbPrimaryHeatingControlType.Text)  + " AND ExcludeRdSAP = 0";
                    object varValue = null;
                    if (objsapSQLInterface.sqlFindField(strTableName, strFieldName, ref varValue, strFilter))
					{
                        objHeatingValues.lngHeatingCodeControls[intInstance] = System.Convert.ToInt32(varValue);
					}
					else
					{
						objHeatingValues.lngHeatingCodeControls[intInstance] = 0;
					}
				}
				else
				{
					objHeatingValues.lngHeatingCodeControls[intInstance] = 0;
				}
			}
		}
		
        

        #region "Events"

        /// <summary>
        /// Handlers for the first system's controls all forward instance 1 to the shared workers
        /// above.
        /// </summary>
        private void PrimaryHeatingType1_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            PrimaryHeatingType1_Changed(1);
        }

        private void PrimaryHeatingType2_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            PrimaryHeatingType2_Changed(1);
        }

        private void BoilerSelect_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            BoilerSelect_Changed(1);
        }

        private void BoilerManufacturer_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            BoilerManufacturer_Changed(1);
        }

        private void BoilerModel_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            BoilerModel_Changed(1);
        }

        private void BoilerVersion_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            BoilerVersion_Changed(1);
        }

        private void ViewBoilerDetails_Click(object sender, System.EventArgs e)
        {
            ViewProductDetails(1); //View boiler details as a PDF
        }

        private void PrimaryHeatingType3_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            PrimaryHeatingType3_Changed(1);
        }

        private void PrimaryHeatingType4_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            PrimaryHeatingType4_Changed(1);
        }

        private void PrimaryHeatingControlType_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            PrimaryHeatingControlType_Changed(1);
        }

        /// <summary>
        /// Choosing an open flue raises a zero chimney count to 1. The test is on the exact text
        /// "0", so an empty box or any other count is left as it is.
        /// </summary>
        private void FlueType_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            if (FlueType.Text == "Open" && NoOfOpenChimneys.Text == "0")
            {
                NoOfOpenChimneys.Text = "1";
            }
        }

        /// <summary>
        /// A meter type change recomputes no heating values here; it only triggers the water
        /// heating refresh.
        /// </summary>
        private void MeterType_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            RefreshWaterHeating();//Auto changes the water heating due to possible db changes
        }

        /// <summary>
        /// The second system's handlers pass 2, so the same workers write slot 2 of each
        /// objHeatingValues array.
        /// </summary>
        private void PrimaryHeatingType1_2_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            PrimaryHeatingType1_Changed(2);

        }

        private void PrimaryHeatingType2_2_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            PrimaryHeatingType2_Changed(2);
        }

        #endregion

        #endregion

    }

}
