/*
 * Drives the cascade of main-heating dropdowns on the RdSAP form for main heating 1 or 2, chosen
 * by intInstance. The chain runs heating type, then fuel, then boiler data source, then
 * manufacturer, then model, then version. Each handler starts with
 * SelectMainHeatingSystem(intInstance) and then works through objHeatingControls. It fills the
 * next list, from fixed arrays or from SQL queries, and clears or marks N/A the lists further
 * down. It writes codes and flags into the objHeatingValues arrays indexed by intInstance. The
 * fuel and boiler-source handlers set strBoilerTableName, which the manufacturer and model queries
 * later read as their table.
 */
using System.Windows.Forms;
using static RdSAP2009.SAP2009Calculations;

namespace Lifespan
{
	public partial class FormRdSAP2009_Modify : Form
	{
		#region " PrimaryHeatingType1_Changed() - Section 4b1 - Primary Heating System"
		/// <summary>
		/// Handles a change of main heating type for instance 1 or 2. It takes one of three
		/// branches: None, a community scheme, or any other system. When instance 1 becomes None or
		/// a community scheme, it also wipes main heating 2 back to None at the end.
		/// </summary>
		private void PrimaryHeatingType1_Changed(int intInstance)
		{
			string strHeatingSelect = null;
			// Set only when instance 1 changes to None or to a community scheme. The block near
			// the end then resets every instance 2 value and control, so a second main system
			// cannot outlive the first.
			bool blnResetBoilerFraction = false;
			
			SelectMainHeatingSystem(intInstance);
			
			// Read after SelectMainHeatingSystem so that the text comes from the combo box of the
			// instance being edited.
			strHeatingSelect = objHeatingControls.cbPrimaryHeatingType1.Text;
			// An empty selection does nothing beyond the SelectMainHeatingSystem call. No
			// hourglass is shown and no values change.
			if (strHeatingSelect != "")
			{
                SAP2005General.ShowHourglass(true);
                EnableControls();

                // None branch: stores placeholder codes for this instance and marks every
                // dependent list N/A, so later calculations see no system.
                if (strHeatingSelect == "None")
                {
                    if (intInstance == 1)
                        blnResetBoilerFraction = true;

                    //instance of item changed is 1st Main heating
                    if (intInstance == 1)
                    {
                        //meed enable controls as Main heating is changing to None, this means other controls may not be enabled/disabled.
                        EnableControls();
                    }

                    #region "Clear associated lists and set to N/A"
                    // The boiler code and efficiency drop to 0, while the heating, fuel and
                    // control codes take 699, 699 and 2699. The same four-plus-one set is written
                    // to index 2 in the reset block below, so keep the two in step.
                    objHeatingValues.lngBoilerCode[intInstance] = 0;
                    objHeatingValues.lngHeatingCodePrimary[intInstance] = 699;
                    objHeatingValues.lngFuelCodePrimary[intInstance] = 699;
                    objHeatingValues.lngHeatingCodeControls[intInstance] = 2699;
                    objHeatingValues.dblBoilerEfficiency[intInstance] = 0;

                    // Everything below the heating type in this instance's cascade is made N/A:
                    // fuel, boiler source, manufacturer, model, version, and both boiler-type
                    // lists.
                    SAP2005General.MakeListNA(ref objHeatingControls.cbPrimaryHeatingType2, ref objHeatingControls.lblPrimaryHeatingType2);
                    SAP2005General.MakeListNA(ref objHeatingControls.cbBoilerSelect, ref objHeatingControls.lblBoilerSelect);
                    SAP2005General.MakeListNA(ref objHeatingControls.cbBoilerManufacturer, ref objHeatingControls.lblBoilerManufacturer);
                    SAP2005General.MakeListNA(ref objHeatingControls.cbBoilerModel, ref objHeatingControls.lblBoilerModel);
                    SAP2005General.MakeListNA(ref objHeatingControls.cbBoilerVersion, ref objHeatingControls.lblBoilerVersion);
                    SAP2005General.MakeListNA(ref objHeatingControls.cbPrimaryHeatingType3);
                    SAP2005General.MakeListNA(ref objHeatingControls.cbPrimaryHeatingType4);

                    // With main heating 2 gone, its DHW-only checkbox and fraction box are
                    // disabled. The fraction is forced to "0" and fHeatingSeparate is cleared, so
                    // no share of heat remains on a missing second system.
                    if (intInstance == 2)
                    {
                        SAP2005General.EnableChk(ref BoilerDHWOnly_2, false, ref lblBoilerDHWOnly_2);
                        SAP2005General.EnableTB(ref BoilerFraction_2, false, ref lblBoilerFraction_2);
                        BoilerFraction_2.Text = "0";
                        objHeatingValues.fHeatingSeparate = false;
                    }

                    SAP2005General.MakeListNA(ref objHeatingControls.cbPrimaryHeatingControlType);
                    SAP2005General.MakeListNA(ref objHeatingControls.cbFlueType, ref objHeatingControls.lblFlueType);
                    SAP2005General.EnableChk(ref objHeatingControls.chkFanAssistedPresent, false, ref objHeatingControls.lblFanAssistedPresent);
                    SAP2005General.MakeListNA(ref objHeatingControls.cbPrimaryHeatingEmitterType, ref objHeatingControls.lblPrimaryHeatingEmitterType);

                    // The CHP and mains distribution controls are reset only for instance 1,
                    // because only the first main system can be a community scheme that fills
                    // them.
                    if (intInstance == 1)
                    {
                        SAP2005General.MakeListNA(ref CHPfuel, ref lblCHPfuel);
                        SAP2005General.EnableTB(ref CHPFraction, false, ref lblCHPFraction);
                        CHPFraction.Text = "0";
                        SAP2005General.EnableTB(ref CHPElectricalEfficiency, false, ref lblCHPElectricalEfficiency);
                        CHPElectricalEfficiency.Text = "0";
                        SAP2005General.EnableTB(ref CHPHeatEfficiency, false, ref lblCHPHeatEfficiency);
                        CHPHeatEfficiency.Text = "0";
                        SAP2005General.MakeListNA(ref MainsDistributionType, ref lblMainsDistributionType);
                    }

                    // Group 1 is the value every None path writes, here and for index 2 in the
                    // reset block.
                    objHeatingValues.intPrimaryHeatingGroup[intInstance] = 1;

                    // Per-instance boiler detail strings become "Not Applicable" and the numeric
                    // and flag fields become 0 or false, so stale data from a previous selection
                    // cannot reach the calculation.
                    objHeatingValues.strLastYearOfManufacture[intInstance] = "Not Applicable";
                    objHeatingValues.strMainType[intInstance] = "Not Applicable";
                    objHeatingValues.strFlueType[intInstance] = "Not Applicable";
                    objHeatingValues.strStoreType[intInstance] = "Not Applicable";
                    objHeatingValues.dblStoreVolume[intInstance] = 0;
                    objHeatingValues.strStoreInsulationType[intInstance] = "Not Applicable";
                    objHeatingValues.dblStoreInsulationThickness[intInstance] = 0;
                    objHeatingValues.dblBoilerECase[intInstance] = 0;
                    objHeatingValues.dblBoilerEWater[intInstance] = 0;
                    objHeatingValues.strServiceProvision[intInstance] = "Not Applicable";
                    objHeatingValues.strHWVessel[intInstance] = "Not Applicable";
                    objHeatingValues.fAutoFanAssisted[intInstance] = false;
                    objHeatingValues.fWarmAir[intInstance] = false;
                    objHeatingValues.fCondensing[intInstance] = false;
                    objHeatingValues.fFanAssisted[intInstance] = false;
                    objHeatingValues.fAutoCombi[intInstance] = false;
                    objHeatingValues.fCombi[intInstance] = false;
                    objHeatingValues.fStorageCombi[intInstance] = false;
                    #endregion
                }
                else if (SAP2009.IsMH_Community(strHeatingSelect))
                {
                    // Community branch: the heating code is fixed by scheme type, the fuel list is
                    // narrowed, the efficiency is preset, and product database selection is locked
                    // out. For instance 1 it also fills the CHP, distribution and water heating
                    // controls.
                    if (intInstance == 1)
                        blnResetBoilerFraction = true;

                    EnableControls();

                    //code to use for community heating (in non community heating this is system type code)
                    if (strHeatingSelect == "Community scheme - boilers")
                    {
                        // "Community scheme - boilers" and any unrecognised community entry both
                        // map to 301. CHP maps to 302 and heat pump maps to 304.
                        objHeatingValues.lngHeatingCodePrimary[intInstance] = 301;
                    }
                    else if (strHeatingSelect == "Community scheme - CHP")
                    {
                        objHeatingValues.lngHeatingCodePrimary[intInstance] = 302;
                    }
                    else if (strHeatingSelect == "Community scheme - heat pump")
                    {
                        objHeatingValues.lngHeatingCodePrimary[intInstance] = 304;
                    }
                    else //community boilers
                    {
                        objHeatingValues.lngHeatingCodePrimary[intInstance] = 301;
                    }

                    //heat pumps are special case
                    if (strHeatingSelect == "Community scheme - heat pump")
                    {
                        // A community heat pump can only run on electricity, so the fuel list is
                        // locked to that one value instead of offering a choice.
                        SAP2005General.MakeListNonSelectable(ref objHeatingControls.cbPrimaryHeatingType2, "Electricity", ref objHeatingControls.lblPrimaryHeatingType2);
                    }
                    else
                    {
                        // Other community schemes offer eight fuels. This is a shorter list than
                        // the one offered for individual systems in the last branch.
                        objHeatingControls.lblPrimaryHeatingType2.Enabled = true;
                        //main fuel type
                        SAP2005General.FillListPA(ref objHeatingControls.cbPrimaryHeatingType2, new string[] {"Gas",
                                                                                                              "LPG",
                                                                                                              "Oil",
                                                                                                              "B30D",
                                                                                                              "House coal",
                                                                                                              "Waste combustion",
                                                                                                              "Biomass",
                                                                                                              "Biogas (landfill or sewage gas)"
                                  });
                    }

                    //don't from product database for community-fired boilers
                    SAP2005General.MakeListNonSelectable(ref objHeatingControls.cbBoilerSelect, "Manufacturers Data - SEDBUK 2009", ref objHeatingControls.lblBoilerSelect);
                    // The data source is locked to "Manufacturers Data - SEDBUK 2009", so the
                    // manufacturer, model and version lists have nothing to offer and are made
                    // N/A.
                    SAP2005General.MakeListNA(ref objHeatingControls.cbBoilerManufacturer, ref objHeatingControls.lblBoilerManufacturer);
                    SAP2005General.MakeListNA(ref objHeatingControls.cbBoilerModel, ref objHeatingControls.lblBoilerModel);
                    SAP2005General.MakeListNA(ref objHeatingControls.cbBoilerVersion, ref objHeatingControls.lblBoilerVersion);

                    //value of SEDBUK 2009 to use for community boilers, or 300SC for heat pumps (special condition)
                    if (strHeatingSelect == "Community scheme - heat pump")
                    {
                        objHeatingValues.dblBoilerEfficiency[intInstance] = 300;
                    }
                    else
                    {
                        // Every community scheme other than the heat pump gets an efficiency of
                        // 80. The heat pump gets 300.
                        objHeatingValues.dblBoilerEfficiency[intInstance] = 80;
                    }

                    //copy selected value to controls further down the screen.
                    SAP2005General.MakeListNonSelectable(ref objHeatingControls.cbPrimaryHeatingType3, strHeatingSelect);
                    // The first boiler-type list repeats the community selection. The second is
                    // fixed to "Community htg boilers" whichever scheme was picked.
                    SAP2005General.MakeListNonSelectable(ref objHeatingControls.cbPrimaryHeatingType4, "Community htg boilers");  //community-fired for all cases

                    // Group 3 is written before RefreshMainHeatingControls runs on the next line.
                    objHeatingValues.intPrimaryHeatingGroup[intInstance] = 3;   //community scheme - not group 1 or 2

                    RefreshMainHeatingControls(intInstance);

                    // Flue, fan-assisted and emitter inputs are switched off after the refresh,
                    // because a community scheme has no per-dwelling flue or emitter choice here.
                    SAP2005General.MakeListNA(ref objHeatingControls.cbFlueType, ref objHeatingControls.lblFlueType);
                    SAP2005General.EnableChk(ref objHeatingControls.chkFanAssistedPresent, false, ref objHeatingControls.lblFanAssistedPresent);
                    SAP2005General.MakeListNA(ref objHeatingControls.cbPrimaryHeatingEmitterType, ref objHeatingControls.lblPrimaryHeatingEmitterType);

                    //CHP -fuel
                    if (strHeatingSelect == "Community scheme - CHP")
                    {
                        // Only the CHP scheme needs a CHP fuel, offered from the same eight fuels
                        // as the main fuel list. The other schemes mark it N/A.
                        lblCHPfuel.Enabled = true;
                        //main fuel type
                        SAP2005General.FillListPA(ref CHPfuel, new string[] {"Gas",
                                                                             "LPG",
                                                                             "Oil",
                                                                             "B30D",
                                                                             "House coal",
                                                                             "Waste combustion",
                                                                             "Biomass",
                                                                             "Biogas (landfill or sewage gas)"
                        });
                    }
                    else
                    {
                        SAP2005General.MakeListNA(ref CHPfuel, ref lblCHPfuel);
                    }
                    //pos CHP
                    SAP2005General.EnableTB(ref CHPFraction, false, ref lblCHPFraction);
                    // The three CHP boxes stay disabled in every community case. Only their text
                    // changes below.
                    SAP2005General.EnableTB(ref CHPElectricalEfficiency, false, ref lblCHPElectricalEfficiency);
                    SAP2005General.EnableTB(ref CHPHeatEfficiency, false, ref lblCHPHeatEfficiency);

                    // For a CHP scheme the disabled boxes show the preset values 0.35, 25 and 50.
                    // For boilers or a heat pump all three are "0".
                    if (strHeatingSelect == "Community scheme - CHP")
                    {
                        CHPFraction.Text = "0.35";
                        CHPElectricalEfficiency.Text = "25";
                        CHPHeatEfficiency.Text = "50";
                    }
                    else
                    {
                        CHPFraction.Text = "0";
                        CHPElectricalEfficiency.Text = "0";
                        CHPHeatEfficiency.Text = "0";
                    }



                    // The mains distribution type is locked to a single fixed description for all
                    // community schemes.
                    SAP2005General.MakeListNonSelectable(ref MainsDistributionType, "Pre-insulated mains piping system installed in 1990 or earlier, low temperature distribution (100C or below), full flow system", ref lblMainsDistributionType);



                    //water heating (disable further changes should remain From community scheme)
                    objHeatingValues.lngHeatingCodeWater = 901;
                    // Water heating takes code 901 and is locked to "From community scheme".
                    // lngHeatingCodeWater has no instance index, so this one value is shared by
                    // both main systems.
                    SAP2005General.MakeListNonSelectable(ref WaterHeatingType, "From community scheme", ref lblWaterHeatingType);


                    #region "Clear associated lists and set to N/A"
                    // Unlike the None branch, the boiler, fuel and control codes are left as they
                    // are here, and the heating code and efficiency were set above. Only the
                    // boiler detail fields are cleared.
                    objHeatingValues.strLastYearOfManufacture[intInstance] = "Not Applicable";
                    objHeatingValues.strMainType[intInstance] = "Not Applicable";
                    objHeatingValues.strFlueType[intInstance] = "Not Applicable";
                    objHeatingValues.strStoreType[intInstance] = "Not Applicable";
                    objHeatingValues.dblStoreVolume[intInstance] = 0;
                    objHeatingValues.strStoreInsulationType[intInstance] = "Not Applicable";
                    objHeatingValues.dblStoreInsulationThickness[intInstance] = 0;
                    objHeatingValues.dblBoilerECase[intInstance] = 0;
                    objHeatingValues.dblBoilerEWater[intInstance] = 0;

                    objHeatingValues.strServiceProvision[intInstance] = "Not Applicable";
                    objHeatingValues.strHWVessel[intInstance] = "Not Applicable";
                    objHeatingValues.fAutoFanAssisted[intInstance] = false;
                    objHeatingValues.fWarmAir[intInstance] = false;
                    objHeatingValues.fCondensing[intInstance] = false;
                    objHeatingValues.fFanAssisted[intInstance] = false;

                    objHeatingValues.fAutoCombi[intInstance] = false;
                    objHeatingValues.fCombi[intInstance] = false;
                    objHeatingValues.fStorageCombi[intInstance] = false;
                    #endregion
                }
                else
                {
                    // Any other system: instance 1 gets its controls re-enabled. The fuel list is
                    // then filled with the full individual-system range of 21 fuels, including
                    // electricity and the wood fuels.
                    if (intInstance == 1)
                    {
                        EnableControls();
                    }

                    objHeatingControls.lblPrimaryHeatingType2.Enabled = true;
                    //main fuel type
                    SAP2005General.FillListPA(ref objHeatingControls.cbPrimaryHeatingType2, new string[] {"Gas",
                                                                                                          "LNG",
                                                                                                          "LPG",
                                                                                                          "Bottled LPG",
                                                                                                          "LPG (subject to Special Condition 18)",
                                                                                                          "Oil",
                                                                                                          "Biodiesel from any biomass source",
                                                                                                          "Biodiesel from used cooking oil",
                                                                                                          "Rapeseed oil",
                                                                                                          "Mineral oil or liquid biofuel",
                                                                                                          "B30K",
                                                                                                          "Bioethanol from any biomass source",
                                                                                                          "House coal",
                                                                                                          "Smokeless fuel",
                                                                                                          "Anthracite nuts",
                                                                                                          "Anthracite grains",
                                                                                                          "Electricity",
                                                                                                          "Wood logs",
                                                                                                          "Wood pellets",
                                                                                                          "Wood chips",
                                                                                                          "Dual fuel (mineral and wood)"
                                  });

                    // A real second main system enables its DHW-only checkbox and heat fraction
                    // box, and sets fHeatingSeparate. This mirrors the None branch, which clears
                    // all three.
                    if (intInstance == 2)
                    {
                        SAP2005General.EnableChk(ref BoilerDHWOnly_2, true, ref lblBoilerDHWOnly_2);
                        SAP2005General.EnableTB(ref BoilerFraction_2, true, ref lblBoilerFraction_2);
                        // The community branch leaves fHeatingSeparate untouched. Only the None
                        // branch and this branch change it.
                        objHeatingValues.fHeatingSeparate = true;
                    }

                    #region "Clear associated lists and set to N/A"
                    // Moving instance 1 away from a community scheme clears the CHP inputs and
                    // mains distribution, which only the community branch fills.
                    if (intInstance == 1)
                    {
                        SAP2005General.MakeListNA(ref CHPfuel, ref lblCHPfuel);
                        SAP2005General.EnableTB(ref CHPFraction, false, ref lblCHPFraction);
                        CHPFraction.Text = "0";
                        SAP2005General.EnableTB(ref CHPElectricalEfficiency, false, ref lblCHPElectricalEfficiency);
                        CHPElectricalEfficiency.Text = "0";
                        SAP2005General.EnableTB(ref CHPHeatEfficiency, false, ref lblCHPHeatEfficiency);
                        CHPHeatEfficiency.Text = "0";

                        SAP2005General.MakeListNA(ref MainsDistributionType, ref lblMainsDistributionType);
                    }
                    #endregion
                }
			
				//clean up main heating 2 if main heating 1 was changed and reset fractions
				if (blnResetBoilerFraction)
				{
					// Instance 2 is reset directly by index and by its _2 controls, not through
					// objHeatingControls. That object currently points at instance 1's controls.
					objHeatingValues.lngBoilerCode[2] = 0;
					objHeatingValues.lngHeatingCodePrimary[2] = 699;
					objHeatingValues.lngFuelCodePrimary[2] = 699;
                    objHeatingValues.lngHeatingCodeControls[2] = 2699;
					objHeatingValues.dblBoilerEfficiency[2] = 0;
					
					// The instance 2 type combo is set to "None" and all of its dependent lists
					// are made N/A, so the screen matches the cleared values.
					PrimaryHeatingType1_2.Text = "None";
					SAP2005General.MakeListNA(ref PrimaryHeatingType2_2, ref lblPrimaryHeatingType2_2);
					SAP2005General.MakeListNA(ref BoilerSelect_2, ref lblBoilerSelect_2);
					SAP2005General.MakeListNA(ref BoilerManufacturer_2, ref lblBoilerManufacturer_2);
					SAP2005General.MakeListNA(ref BoilerModel_2, ref lblBoilerModel_2);
					SAP2005General.MakeListNA(ref BoilerVersion_2, ref lblBoilerVersion_2);
					SAP2005General.MakeListNA(ref PrimaryHeatingType3_2);
					SAP2005General.MakeListNA(ref PrimaryHeatingType4_2);
					SAP2005General.MakeListNA(ref PrimaryHeatingControlType_2);
					SAP2005General.MakeListNA(ref FlueType_2, ref lblFlueType_2);
					SAP2005General.EnableChk(ref FanAssistedPresent_2, false, ref lblFanAssistedPresent_2);
					SAP2005General.MakeListNA(ref PrimaryHeatingEmitterType_2, ref lblPrimaryHeatingEmitterType_2);

                    // Group 1 for index 2 matches what the None branch writes for an instance set
                    // to None.
                    objHeatingValues.intPrimaryHeatingGroup[2] = 1;

                    #region "Clear associated lists and set to N/A"
                    objHeatingValues.strLastYearOfManufacture[2] = "Not Applicable";
                    objHeatingValues.strMainType[2] = "Not Applicable";
                    objHeatingValues.strFlueType[2] = "Not Applicable";
                    objHeatingValues.strStoreType[2] = "Not Applicable";
                    objHeatingValues.dblStoreVolume[2] = 0;
                    objHeatingValues.strStoreInsulationType[2] = "Not Applicable";
                    objHeatingValues.dblStoreInsulationThickness[2] = 0;
                    objHeatingValues.dblBoilerECase[2] = 0;
                    objHeatingValues.dblBoilerEWater[2] = 0;
                    objHeatingValues.strServiceProvision[2] = "Not Applicable";
                    objHeatingValues.strHWVessel[2] = "Not Applicable";
                    objHeatingValues.fAutoFanAssisted[2] = false;
                    objHeatingValues.fWarmAir[2] = false;
                    objHeatingValues.fCondensing[2] = false;
                    objHeatingValues.fFanAssisted[2] = false;
                    objHeatingValues.fAutoCombi[2] = false;
                    objHeatingValues.fCombi[2] = false;
                    objHeatingValues.fStorageCombi[2] = false;
                    #endregion
                }
                // The hourglass is only turned on inside the non-empty check, so it is turned off
                // inside the same block.
                SAP2005General.ShowHourglass(false);
			}
		}
		#endregion

		#region " PrimaryHeatingType2_Changed() - Section 4b2 - Primary Heating System"
		/// <summary>
		/// Handles a change of main fuel. It looks up the fuel code, ties the mains-gas checkbox to
		/// a gas choice, offers boiler data sources that suit the fuel class and instance, and
		/// refreshes the meter type list for instance 1.
		/// </summary>
		private void PrimaryHeatingType2_Changed(int intInstance)
		{
			SAP2005SqlInterface objSql = new SAP2005SqlInterface();
			string strTableName = null;
			string strFieldName = null;
			string strWhere = null;
			object objReadField = null;

			SelectMainHeatingSystem(intInstance);

			string strHeatingType1 = objHeatingControls.cbPrimaryHeatingType1.Text;
			string strHeatingType2 = objHeatingControls.cbPrimaryHeatingType2.Text;
			// A None heating type gives fuel code 699, the same value PrimaryHeatingType1_Changed
			// writes. When either the type or the fuel is empty, the code becomes 0 at the final
			// else.
			if (strHeatingType1 == "None")
			{
                objHeatingValues.lngFuelCodePrimary[intInstance] = 699;
			}
			else if (strHeatingType1 != "" && strHeatingType2 != "")
			{
                SAP2005General.ShowHourglass(true);
                // Three fuel names are renamed to their community scheme form before the price
                // table lookup; all others are looked up as returned. For example, "Biomass" is
                // looked up as "Community scheme - biomass". The renaming happens whether or not
                // the heating type is a community scheme.
                string strFuel = SAP2009.GetPrimaryFuelType(strHeatingType2);
                string strCommSchmeType;
                if (strFuel == "Household waste")
                {
                    strCommSchmeType = "Community scheme - waste combustion";        //'waste combustion'
                }
                else if (strFuel == "Biomass")
                {
                    strCommSchmeType = "Community scheme - biomass";
                }
                else if (strFuel == "Biogas (landfill)")
                {
                    strCommSchmeType = "Community scheme - biogas";        //biogas
                }
                else
                {
                    strCommSchmeType = strFuel; //defaults should work
                }

				// The fuel code is read from the FuelCode column of Product_FuelPrices, matched on
				// FuelType.
				strTableName = "Product_FuelPrices";
				strFieldName = "FuelCode";
                strWhere = "FuelType = " + objSql.sqlText(strCommSchmeType);
				
				if (objSql.sqlFindField(strTableName, strFieldName, ref objReadField, strWhere))
				{
					objHeatingValues.lngFuelCodePrimary[intInstance] = System.Convert.ToInt32(objReadField);
				}
				else
				{
					// When no row matches, the fuel code becomes 0.
					objHeatingValues.lngFuelCodePrimary[intInstance] = 0;
				}

                // Choosing "Gas" forces mains gas to be available: the box is ticked and locked.
                // Other fuels unlock the box but leave its tick as it was.
                if (strHeatingType2 == "Gas")
				{
					lblMainsGasAvailable.Enabled = false;
					MainsGasAvailable.Enabled = false;
					MainsGasAvailable.Checked = true;
				}
				else
				{
					lblMainsGasAvailable.Enabled = true;
					MainsGasAvailable.Enabled = true;
				}
				
				//all the other than communinty scheme options
				if (!(SAP2009.IsMH_Community(strHeatingType1)))
				{
					if (SAP2009.IsMH_Fuel_GasOil(strHeatingType2) || (SAP2009.IsMH_Fuel_Solid(strHeatingType2) || SAP2009.IsMH_Fuel_Electric(strHeatingType2)))
					{
						//if any gas or oil fuel use sedbuk datatable
                        if (SAP2009.IsMH_Fuel_GasOil(strHeatingType2))
						{
							objHeatingControls.lblBoilerSelect.Enabled = true;
							// Instance 1 may use cooker boilers and micro-cogeneration data.
							// Instance 2 is limited to the gas/LPG/oil database and Table 4b.
							if (intInstance == 1)
							{
                                //Allow cooker and chp boilers to be used for main heating 1
								SAP2005General.FillListPA(ref objHeatingControls.cbBoilerSelect, new string[] {"Product Database (Gas-LPG-Oil)",
                                                                                                               "Product Database (Cooker Boilers)",
                                                                                                               "Product Database (Micro-Cogeneration)",
                                                                                                               "SAP 2009 Table 4b"
                                      });
							}
							else
							{
								//chp boilers can only for main heating 1
								SAP2005General.FillListPA(ref objHeatingControls.cbBoilerSelect, new string[] {"Product Database (Gas-LPG-Oil)",
                                                                                                               "SAP 2009 Table 4b"
                                      });
							}
                            // Each fuel class sets a default product table. BoilerSelect_Changed
                            // may overwrite it when a specific database source is picked.
                            objHeatingValues.strBoilerTableName[intInstance] = "Product_MH_GasOil";
						}
						else if (SAP2009.IsMH_Fuel_Solid(strHeatingType2))
						{
							objHeatingControls.lblBoilerSelect.Enabled = true;
							SAP2005General.FillListPA(ref objHeatingControls.cbBoilerSelect, new string[] {"Product Database (Solid Fuel)",
                                                                                                           "SAP 2009 Table 4b"
                                  });
                            objHeatingValues.strBoilerTableName[intInstance] = "Product_MH_SolidFuel";
						}
						else if (SAP2009.IsMH_Fuel_Electric(strHeatingType2))
						{
							objHeatingControls.lblBoilerSelect.Enabled = true;
							// Heat pump product data is offered only for instance 1. Instance 2
							// with an electric fuel can only use SAP 2009 Table 4b.
							if (intInstance == 1)
							{
								//Allow heat pumps for main heating 1
								SAP2005General.FillListPA(ref objHeatingControls.cbBoilerSelect, new string[] {"Product Database (Heat Pumps)",
                                                                                                               "SAP 2009 Table 4b" });
							}
							else
							{
								//heat pumps can only be selected for main heating 1
								SAP2005General.FillListPA(ref objHeatingControls.cbBoilerSelect, new string[] { "SAP 2009 Table 4b" });
							}
                            objHeatingValues.strBoilerTableName[intInstance] = "Product_MH_HeatPump";
						}
					}
				}
                SAP2005General.ShowHourglass(false);
			}
			else
			{
				// Reached when the heating type is empty or the fuel is empty, and then the fuel
				// code is 0.
				objHeatingValues.lngFuelCodePrimary[intInstance] = 0;
			}
			
			//metering
			if (intInstance == 1 && strHeatingType2 != "Electricity")
			{
                SAP2005General.SaveCBText(MeterType);

                // Scotland adds a "24-hour" meter option. The refill sits between SaveCBText and
                // RestoreCBText so the earlier meter choice can be put back into the new list.
                if (RegionTextBox.Text == "Scotland")
                {
                    SAP2005General.FillListPA(ref MeterType, new string[] { "Single", "Dual", "24-hour", "Unknown" });
                }
                else
                {
                    SAP2005General.FillListPA(ref MeterType, new string[] { "Single", "Dual", "Unknown" });
                }

                SAP2005General.RestoreCBText(ref MeterType);
			}
		}
		#endregion

		#region " BoilerSelect_Changed() - Section 4b3 - Primary Heating System"
		/// <summary>
		/// Handles a change of boiler data source. It shows the panel for database lookup or list
		/// selection, then fills either the Table 4b boiler-type list or the manufacturer list from
		/// the chosen product table.
		/// </summary>
		private void BoilerSelect_Changed(int intInstance)
		{
			SAP2005SqlInterface objSql = new SAP2005SqlInterface();
			
            string strHeatingType1 = null;
            string strHeatingType2 = null;
            string strBoilerSelect = null;
            string strSql = null;

			SelectMainHeatingSystem(intInstance);
            SAP2005General.ShowHourglass(true);
			strHeatingType1 = objHeatingControls.cbPrimaryHeatingType1.Text;
			// The fuel is passed through ChangeFuelToGasOrLPG before it is used in the queries.
			// The manufacturer and model handlers do the same, so all three filter products on the
			// same fuel value.
			strHeatingType2 = SAP2009.ChangeFuelToGasOrLPG(objHeatingControls.cbPrimaryHeatingType2.Text);
			strBoilerSelect = objHeatingControls.cbBoilerSelect.Text;
			
			// None hides all three panels. A database source shows the database panel, and any
			// other source shows the boiler list panel. Both the SEDBUK branch and the final else
			// show the same panels.
			if (strHeatingType1 == "None")
			{
				objHeatingControls.tlpBoilerDatabase.Visible = false;
				objHeatingControls.tlpBoilerList.Visible = false;
				objHeatingControls.tlpMainHeatingOptions.Visible = false;
			}
			else
			{
				if (SAP2009.IsBoilerEfficiencySourceDatabase(strBoilerSelect))
				{
					objHeatingControls.tlpBoilerDatabase.Visible = true;
					objHeatingControls.tlpBoilerList.Visible = false;
					objHeatingControls.tlpMainHeatingOptions.Visible = true;
				}
				else if (strBoilerSelect == "Manufacturers Data - SEDBUK 2009")
				{
					objHeatingControls.tlpBoilerDatabase.Visible = false;
					objHeatingControls.tlpBoilerList.Visible = true;
					objHeatingControls.tlpMainHeatingOptions.Visible = true;
				}
				else
				{
					objHeatingControls.tlpBoilerDatabase.Visible = false;
					objHeatingControls.tlpBoilerList.Visible = true;
					objHeatingControls.tlpMainHeatingOptions.Visible = true;
				}
			}
			
			// Lists are filled only for an individual system with type, fuel and source all
			// chosen. Community schemes and None only get the panel changes above.
			if (strHeatingType1 != "None" && !(SAP2009.IsMH_Community(strHeatingType1)) && strHeatingType1 != "" && strHeatingType2 != "" && strBoilerSelect != "")
			{
                // Table 4b: no specific product is involved, so the product lists are made N/A and
                // the boiler code is reset to 0.
                if (strBoilerSelect == "SAP 2009 Table 4b")
				{
					SAP2005General.MakeListNA(ref objHeatingControls.cbBoilerManufacturer, ref objHeatingControls.lblBoilerManufacturer);
					SAP2005General.MakeListNA(ref objHeatingControls.cbBoilerModel, ref objHeatingControls.lblBoilerModel);
					SAP2005General.MakeListNA(ref objHeatingControls.cbBoilerVersion, ref objHeatingControls.lblBoilerVersion);

                    objHeatingValues.lngBoilerCode[intInstance] = 0;
					
					//fill list of combustion types
                    strSql = "SELECT DISTINCT BoilerType " +
                             "FROM SAP_HeatingSystems " +
                             "WHERE (" +
                             "PrimaryHeatingType = " + objSql.sqlText(strHeatingType1) + " AND " +
                             "PrimaryHeatingFuel = " + objSql.sqlText(strHeatingType2) + " AND " +
                             "ExcludeRDSAP = 0" + ") " +
                             "ORDER BY BoilerType";

					// Boiler types come from SAP_HeatingSystems rows that match both the heating
					// type and the converted fuel and have ExcludeRDSAP = 0. They are distinct and
					// sorted, and they fill the first boiler-type list.
					objSql.FillListDB(ref objHeatingControls.cbPrimaryHeatingType3, strSql);

					// The second boiler-type list is emptied because it depends on the first-list
					// choice the user has not yet made.
					SAP2005General.ClearList(ref objHeatingControls.cbPrimaryHeatingType4);
				}
				else if (SAP2009.IsBoilerEfficiencySourceDatabase(strBoilerSelect))
				{
                    // Each database source names its product table. A source text that matches
                    // none of the five keeps the table name PrimaryHeatingType2_Changed set for
                    // the fuel.
                    if (strBoilerSelect == "Product Database (Gas-LPG-Oil)")
                    {
                        objHeatingValues.strBoilerTableName[intInstance] = "Product_MH_GasOil";
                    }
                    else if (strBoilerSelect == "Product Database (Solid Fuel)")
                    {
                         objHeatingValues.strBoilerTableName[intInstance] = "Product_MH_SolidFuel";
                    }
                    else if (strBoilerSelect == "Product Database (Cooker Boilers)")
                    {
                        objHeatingValues.strBoilerTableName[intInstance] = "Product_MH_Cooker";
                    }
                    else if (strBoilerSelect == "Product Database (Micro-Cogeneration)")
                    {
                        objHeatingValues.strBoilerTableName[intInstance] = "Product_MH_Cogen";
                    }
                    else if (strBoilerSelect == "Product Database (Heat Pumps)")
                    {
                        objHeatingValues.strBoilerTableName[intInstance] = "Product_MH_HeatPump";
                    }

					// The table name is wrapped in square brackets. Brands are distinct and
					// include products whose Fuel is "Unknown". For example, with fuel "Gas",
					// brands with Fuel "Gas" or Fuel "Unknown" are both listed.
					strSql = string.Empty;
					strSql += "SELECT DISTINCT Brand ";
					strSql += "FROM [" + objHeatingValues.strBoilerTableName[intInstance] + "] ";
                    strSql += "WHERE (Fuel = " + objSql.sqlText(strHeatingType2) + " OR Fuel = " + objSql.sqlText("Unknown") + ") ";
					strSql += "ORDER BY Brand";
					
					objSql.FillListDB(ref objHeatingControls.cbBoilerManufacturer, strSql);
					
					// Model and version are cleared, not made N/A, because they will be filled
					// once a manufacturer is picked.
					SAP2005General.ClearList(ref objHeatingControls.cbBoilerModel, ref objHeatingControls.lblBoilerModel);
					SAP2005General.ClearList(ref objHeatingControls.cbBoilerVersion, ref objHeatingControls.lblBoilerVersion);

					// Both boiler-type lists are made N/A because a product database entry
					// replaces the Table 4b type selection.
					SAP2005General.MakeListNA(ref objHeatingControls.cbPrimaryHeatingType3);
					SAP2005General.MakeListNA(ref objHeatingControls.cbPrimaryHeatingType4);
				}
			}
            SAP2005General.ShowHourglass(false);
		}
		#endregion

		#region " BoilerManufacturer_Changed() - Section 4b5 - Primary Heating System"
		/// <summary>
		/// Fills the model list for the chosen manufacturer from the product table stored for this
		/// instance, and clears the version list.
		/// </summary>
		private void BoilerManufacturer_Changed(int intInstance)
		{
			SAP2005SqlInterface objSql = new SAP2005SqlInterface();

            string strHeatingType2 = null;
            string strSql = string.Empty;
			
			SelectMainHeatingSystem(intInstance);
			
			strHeatingType2 = SAP2009.ChangeFuelToGasOrLPG(objHeatingControls.cbPrimaryHeatingType2.Text);

            // The guard tests the raw fuel text, while the query uses the converted value read
            // above.
            if (objHeatingControls.cbPrimaryHeatingType2.Text != "" && objHeatingControls.cbBoilerManufacturer.Text != "")
			{
				// A source that is not a product database has no models, so the model list is
				// marked N/A instead.
				if (SAP2009.IsBoilerEfficiencySourceDatabase(objHeatingControls.cbBoilerSelect.Text))
				{
                    SAP2005General.ShowHourglass(true);
					strSql = string.Empty;
					strSql += "SELECT DISTINCT Model ";
					// strBoilerTableName must already have been set by the fuel or boiler source
					// handler. Otherwise the query has no table to read.
					strSql += "FROM [" + objHeatingValues.strBoilerTableName[intInstance] + "] ";
                    strSql += "WHERE (";
					strSql += "(Fuel = " + objSql.sqlText(strHeatingType2) + " OR Fuel = " + objSql.sqlText("Unknown") + ") AND ";
					strSql += "Brand = " + objSql.sqlText(objHeatingControls.cbBoilerManufacturer.Text);
					strSql += ") ";
                    strSql += "ORDER BY Model";
					
					// Models use the same fuel-or-"Unknown" filter as the brand query, narrowed to
					// the chosen brand.
					objSql.FillListDB(ref objHeatingControls.cbBoilerModel, strSql, ref objHeatingControls.lblBoilerModel);
		
					// The version list is cleared so a version from a previous model cannot stay
					// selected.
					SAP2005General.ClearList(ref objHeatingControls.cbBoilerVersion, ref objHeatingControls.lblBoilerVersion);
                    SAP2005General.ShowHourglass(false);
				}
				else
				{
					SAP2005General.MakeListNA(ref objHeatingControls.cbBoilerModel, ref objHeatingControls.lblBoilerModel);
				}
			}
		}
		#endregion

		#region " BoilerModel_Changed() - Section 4b6 - Primary Heating System"
		/// <summary>
		/// Fills the version list for the chosen manufacturer and model, and selects the only
		/// version automatically when there is just one.
		/// </summary>
		private void BoilerModel_Changed(int intInstance)
		{
			SAP2005SqlInterface objSql = new SAP2005SqlInterface();

            string strHeatingType2 = null;
            string strSql = string.Empty;
			
			SelectMainHeatingSystem(intInstance);
			
			strHeatingType2 = SAP2009.ChangeFuelToGasOrLPG(objHeatingControls.cbPrimaryHeatingType2.Text);
			
			if (objHeatingControls.cbPrimaryHeatingType2.Text != "" && objHeatingControls.cbBoilerManufacturer.Text != "" && objHeatingControls.cbBoilerModel.Text != "")
			{
				if (SAP2009.IsBoilerEfficiencySourceDatabase(objHeatingControls.cbBoilerSelect.Text))
				{
                    SAP2005General.ShowHourglass(true);
					strSql = string.Empty;
					// Heat pump rows are read from the VersionRDSAP column, and other product
					// tables from Version. In both cases the rows are sorted by the Version
					// column.
					if (objHeatingControls.cbBoilerSelect.Text == "Product Database (Heat Pumps)")
                    {
                        //different versions of sedbuk for heat pumps
                        strSql += "SELECT VersionRDSAP ";
                    }
                    else
                    {
                        strSql += "SELECT Version ";
                    }
					strSql += "FROM [" + objHeatingValues.strBoilerTableName[intInstance] + "] ";
					strSql += "WHERE (";
					// The filter repeats the fuel-or-"Unknown" and brand conditions from the model
					// query and adds the model, so only versions of that exact product are listed.
					strSql += "(Fuel = " + objSql.sqlText(strHeatingType2) + " OR Fuel = " + objSql.sqlText("Unknown") + ") AND ";
					strSql += "Brand = " + objSql.sqlText(objHeatingControls.cbBoilerManufacturer.Text) + " AND ";
					strSql += "Model = " + objSql.sqlText(objHeatingControls.cbBoilerModel.Text);
					strSql += ") ";
                    strSql += "ORDER BY Version";
					
					// Unlike the brand and model queries, this one has no DISTINCT, so every
					// matching row adds an entry.
					objSql.FillListDB(ref objHeatingControls.cbBoilerVersion, strSql, ref objHeatingControls.lblBoilerVersion);

                    // When exactly one version matches, it is selected so the user does not have
                    // to pick it. With zero or several versions, nothing is selected.
                    if (objHeatingControls.cbBoilerVersion.Items.Count == 1)
                    {
                        objHeatingControls.cbBoilerVersion.SelectedIndex = 0;
                    }                    
					SAP2005General.ShowHourglass(false);
				}
				else
				{
					// A source that is not a product database marks the version list N/A. This
					// only happens when fuel, manufacturer and model text are all non-empty.
					SAP2005General.MakeListNA(ref objHeatingControls.cbBoilerVersion, ref objHeatingControls.lblBoilerVersion);
				}
			}
		}
		#endregion

    }
}
