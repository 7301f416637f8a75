/*
 * Keeps the dependent inputs of a batch-apply form consistent while the user picks window, wall,
 * roof and primary-heating details. Each change handler rebuilds the combo boxes that depend on
 * the edited one, using fixed lists from SAP2005General or SQL queries run through
 * SAP2005SqlInterface. When fCascade is set, a handler calls the next one itself, so one change
 * flows down a chain: roof construction to insulation type, and heating type to fuel, boiler
 * source, manufacturer, model and version. The handlers share form fields such as
 * HeatingCodePrimary, FuelCodePrimary, BoilerCode, BoilerTableName and the strSelected/fSelected
 * values. The manufacturer and model queries read BoilerTableName, so it must already have been
 * set by the fuel or boiler-source handler.
 */
using System;
using System.Windows.Forms;
using System.Data.SqlClient;
namespace Lifespan
{
	public partial class FormRdSAP2005_BatchApply : System.Windows.Forms.Form
	{
		/// <summary>
		/// Sends the main window-area controls through the shared WindowAreaChanged logic.
		/// </summary>
		private void WindowAreaMain_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			WindowAreaChanged(WindowAreaMain, DoubleGlazingTypeMain, DoubleGlazingMultipleMain, DoubleGlazingPercentageMain, DoubleGlazingInstalledMain);
		}

		private void DoubleGlazingPercentageMain_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			DoubleGlazingPercentageChanged(ref DoubleGlazingPercentageMain, ref DoubleGlazingTypeMain, ref DoubleGlazingInstalledMain);
		}

		/// <summary>
		/// Rebuilds glazing type and install date from the glazing percentage. A percentage of "0"
		/// marks both lists not applicable and stops there. Otherwise the type list is rebuilt, and
		/// only a "Double" type gets a region-worded install-date list.
		/// </summary>
		private void DoubleGlazingPercentageChanged(ref System.Windows.Forms.ComboBox cbDoubleGlazingPercentage, ref System.Windows.Forms.ComboBox cbDoubleGlazingType, ref System.Windows.Forms.ComboBox cbDoubleGlazingInstalled)
		{
			string sYear = null;
			string sTest = null;
			// This is an exact text match, so an empty percentage does not count as zero and takes
			// the refill path.
			if (cbDoubleGlazingPercentage.Text == "0") {
				SAP2005General.MakeListNA(ref cbDoubleGlazingType);
				SAP2005General.MakeListNA(ref cbDoubleGlazingInstalled);
				return;
			}
			// The current type is saved before the list is refilled and written back at 34, so the
			// user's choice survives the rebuild.
			string argstrOldValue = cbDoubleGlazingType.Text;
			SAP2005General.FillListPA(ref cbDoubleGlazingType, new string[] {
				"Double",
				"Triple",
				"Secondary"
			});
			cbDoubleGlazingType.Text = argstrOldValue;
			if (cbDoubleGlazingType.Text == "Double") {
				// The region picks which year label the date choices use. Any other region text,
				// empty included, falls back to the England and Wales year.
				if (PropertyRegion == "England and Wales") {
					sTest = lsYearEW;
				} else if (PropertyRegion == "Scotland") {
					sTest = lsYearScotland;
				} else if (PropertyRegion == "Northern Ireland") {
					sTest = lsYearNI;
				} else {
					sTest = lsYearEW;
				}
				// The old selection is rewritten before the list is rebuilt so it can be selected
				// again at 51 under the current region's wording. For example, "A] Pre " +
				// lsYearScotland becomes "A] Pre " + lsYearEW when the region is England and
				// Wales.
				sYear = ChangeYear(cbDoubleGlazingInstalled.Text);
				SAP2005General.FillListPA(ref cbDoubleGlazingInstalled, new string[] {
					"A] Pre " + sTest,
					"B] " + sTest + " or Later",
					"C] Unknown Date"
				});
				cbDoubleGlazingInstalled.Text = sYear;
			} else {
				// Triple and Secondary glazing, or no type at all, have no install-date choice.
				SAP2005General.MakeListNA(ref cbDoubleGlazingInstalled);
			}
		}
		/// <summary>
		/// Acts only when the window area is at either extreme or the multiple-glazing box is
		/// checked. In that case glazing percentage, type and install date are forced to zero or
		/// not applicable and locked. In every other case it does nothing and re-enables none of
		/// these controls.
		/// </summary>
		private void WindowAreaChanged(System.Windows.Forms.ComboBox cbWindowArea, System.Windows.Forms.ComboBox cbDoubleGlazingType, System.Windows.Forms.CheckBox cbDoubleGlazingMultiple, System.Windows.Forms.ComboBox cbDoubleGlazingPercentage, System.Windows.Forms.ComboBox cbDoubleGlazingInstalled)
		{
			// The non-short-circuit | evaluates all three operands, which is harmless because each
			// is a plain comparison.
			if (cbWindowArea.Text == "Much Less than Typical" | cbWindowArea.Text == "Much Greater than Typical" | cbDoubleGlazingMultiple.Checked) {
				// Only the extreme window areas also clear and lock the multiple-glazing box. When
				// the box itself triggered this branch, it stays checked and enabled.
				if (cbWindowArea.Text == "Much Less than Typical" | cbWindowArea.Text == "Much Greater than Typical") {
					cbDoubleGlazingMultiple.Checked = false;
					cbDoubleGlazingMultiple.Enabled = false;
				}
				cbDoubleGlazingPercentage.Text = "0";
				cbDoubleGlazingPercentage.Enabled = false;
				// The Main100 control is disabled whatever controls were passed in.
				DoubleGlazingPercentageMain100.Enabled = false;
				SAP2005General.MakeListNA(ref cbDoubleGlazingType);
				SAP2005General.MakeListNA(ref cbDoubleGlazingInstalled);
			}
		}
		/// <summary>
		/// Rewrites install-date text so any region's year label becomes the current region's
		/// label. It replaces all three known year strings in turn, so text already in the current
		/// region's wording passes through unchanged.
		/// </summary>
		private string ChangeYear(string strInstalled)
		{
			string strYear = null;
			string sTest = null;
			// strYear holds the region name here, not a year.
			strYear = PropertyRegion;
			if (strYear == "England and Wales") {
				sTest = lsYearEW;
			} else if (strYear == "Scotland") {
				sTest = lsYearScotland;
			} else if (strYear == "Northern Ireland") {
				sTest = lsYearNI;
			} else {
				sTest = lsYearEW;
			}
			strInstalled = strInstalled.Replace(lsYearEW, sTest);
			strInstalled = strInstalled.Replace(lsYearScotland, sTest);
			strInstalled = strInstalled.Replace(lsYearNI, sTest);
			return strInstalled;
		}
		private void WallConstructionMain_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			FillWallInsulation(WallConstructionMain, WallInsulationMain);
		}

		/// <summary>
		/// Turns the wall construction text into one of four outcomes. Solid types (1) get four
		/// insulation options, Cavity (2) also gets "Filled Cavity", Timber Frame and Not
		/// Applicable (3) become not applicable, and any other text (0) clears the list.
		/// </summary>
		private void FillWallInsulation(System.Windows.Forms.ComboBox cbWallConstruction, System.Windows.Forms.ComboBox cbWallInsulation)
		{
			int intChoice = 0;
			// Matching is exact, so a label with different spelling or case falls to the default
			// branch and clears the list.
			switch (cbWallConstruction.Text) {
				case "Not Applicable":
					intChoice = 3;
					break;
				case "Stone (Granite or Whin)":
					intChoice = 1;
					break;
				case "Stone (Sandstone)":
					intChoice = 1;
					break;
				case "Solid Brick":
					intChoice = 1;
					break;
				case "Cavity":
					intChoice = 2;
					break;
				case "Timber Frame":
					intChoice = 3;
					break;
				case "System Build":
					intChoice = 1;
					break;
				default:
					intChoice = 0;
					break;
			}
			if (intChoice == 1) {
				SAP2005General.FillListPA(ref cbWallInsulation, new string[] {
					"External",
					"Internal",
					"As Built",
					"Unknown"
				});
			} else if (intChoice == 2) {
				SAP2005General.FillListPA(ref cbWallInsulation, new string[] {
					"Filled Cavity",
					"External",
					"Internal",
					"As Built",
					"Unknown"
				});
			} else if (intChoice == 3) {
				SAP2005General.MakeListNA(ref cbWallInsulation);
			} else {
				SAP2005General.ClearList(ref cbWallInsulation);
			}
		}
		/// <summary>
		/// Only slate or tile pitched roofs enable roof access, and that branch leaves its checked
		/// state alone. Every other construction unchecks and locks it. Thatched roofs share the
		/// pitched insulation list, flat roofs get a flat-roof list, a dwelling above makes the
		/// list not applicable, and unmatched text clears it.
		/// </summary>
		private void RoofConstructionMain_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (RoofConstructionMain.Text == "Pitched (Slates or Tiles)") {
				RoofAccessMain.Enabled = true;
				SAP2005General.FillListPA(ref RoofInsulationTypeMain, new string[] {
					"None",
					"Between Joists",
					"Between Rafters",
					"Unknown"
				});
			} else if (RoofConstructionMain.Text == "Pitched (Thatched)") {
				RoofAccessMain.Checked = false;
				RoofAccessMain.Enabled = false;
				SAP2005General.FillListPA(ref RoofInsulationTypeMain, new string[] {
					"None",
					"Between Joists",
					"Between Rafters",
					"Unknown"
				});
			} else if (RoofConstructionMain.Text == "Flat") {
				RoofAccessMain.Checked = false;
				RoofAccessMain.Enabled = false;
				SAP2005General.FillListPA(ref RoofInsulationTypeMain, new string[] {
					"None",
					"Flat Roof Insulation",
					"Unknown"
				});
			} else if (RoofConstructionMain.Text == "Another Dwelling Above") {
				RoofAccessMain.Checked = false;
				RoofAccessMain.Enabled = false;
				SAP2005General.MakeListNA(ref RoofInsulationTypeMain);
			} else {
				RoofAccessMain.Checked = false;
				RoofAccessMain.Enabled = false;
				SAP2005General.ClearList(ref RoofInsulationTypeMain);
			}
			// Under cascade, the insulation-type handler runs right away so thickness, evidence
			// and the extra box follow the new list. The dummy sender and args go unused there.
			if (fCascade) {
				RoofInsulationTypeMain_SelectedIndexChanged(new object(), new System.EventArgs());
			}
		}
		/// <summary>
		/// Has three outcomes. Between Joists offers a thickness list and evidence, and locks the
		/// extra box off. Each other listed value, including the "Not Applicable" text, makes
		/// thickness not applicable, gives evidence only to rafters or flat-roof insulation, and
		/// enables the extra box. Anything else, such as empty text, clears both lists and locks
		/// the extra box off.
		/// </summary>
		private void RoofInsulationTypeMain_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (RoofInsulationTypeMain.Text == "Between Joists") {
				SAP2005General.FillListPA(ref RoofInsulationThicknessMain, new string[] {
					"12mm",
					"25mm",
					"50mm",
					"75mm",
					"100mm",
					"150mm",
					"200mm",
					"250mm",
					"300mm",
					"Unknown"
				});
				SAP2005General.FillListPA(ref RoofInsulationEvidenceMain, new string[] {
					"Observed",
					"Documentary"
				});
				RoofInsulationExtraMain.Checked = false;
				RoofInsulationExtraMain.Enabled = false;
			} else if (RoofInsulationTypeMain.Text == "None" | RoofInsulationTypeMain.Text == "Between Rafters" | RoofInsulationTypeMain.Text == "Flat Roof Insulation" | RoofInsulationTypeMain.Text == "Unknown" | RoofInsulationTypeMain.Text == "Not Applicable") {
				SAP2005General.MakeListNA(ref RoofInsulationThicknessMain);
				if (RoofInsulationTypeMain.Text == "Between Rafters" | RoofInsulationTypeMain.Text == "Flat Roof Insulation") {
					SAP2005General.FillListPA(ref RoofInsulationEvidenceMain, new string[] {
						"Observed",
						"Documentary"
					});
				} else {
					SAP2005General.MakeListNA(ref RoofInsulationEvidenceMain);
				}
				RoofInsulationExtraMain.Enabled = true;
			} else {
				SAP2005General.ClearList(ref RoofInsulationThicknessMain);
				SAP2005General.ClearList(ref RoofInsulationEvidenceMain);
				RoofInsulationExtraMain.Checked = false;
				RoofInsulationExtraMain.Enabled = false;
			}
		}
		/// <summary>
		/// Empty heating-type text changes nothing. Otherwise the handler takes one of three
		/// branches (None, community scheme, or individual system), then cascades to the fuel
		/// handler.
		/// </summary>
		private void PrimaryHeatingType1_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string sSQLCommand = null;
			string strHeatingSystem = null;
			strHeatingSystem = PrimaryHeatingType1.Text;
			if (strHeatingSystem != "") {
				// No heating: the heating, fuel, control and boiler codes are set to fixed values,
				// every dependent list becomes not applicable, and all the strSelected/fSelected
				// values are reset, with the group at 1.
				if (strHeatingSystem == "None") {
					SAP2005.GetBoilerDatabaseVersion(ref BoilerDatabaseVersion, ref BoilerDatabaseDate);
					BoilerCode = "0";
					HeatingCodePrimary = "699";
					FuelCodePrimary = "699";
					HeatingCodeControls = "2699";
					SAP2005General.MakeListNA(ref PrimaryHeatingType2RDSAP);
					SAP2005General.MakeListNA(ref BoilerSelect);
					SAP2005General.MakeListNA(ref BoilerManufacturer);
					SAP2005General.MakeListNA(ref BoilerModel);
					SAP2005General.MakeListNA(ref BoilerVersion);
					BoilerEfficiency.Enabled = false;
					BoilerEfficiency.Text = "0";
					SAP2005General.MakeListNA(ref PrimaryHeatingType3);
					SAP2005General.MakeListNA(ref PrimaryHeatingType4);
					SAP2005General.MakeListNA(ref PrimaryHeatingControlType);
					SAP2005General.MakeListNA(ref FlueType);
					FanAssistedPresent.Checked = false;
					FanAssistedPresent.Enabled = false;
					SAP2005General.MakeListNA(ref PrimaryHeatingEmitterType);
					// With no heating system, meter type and mains gas stay editable because no
					// fuel choice drives them.
					MeterType.Enabled = true;
					MainsGasAvailable.Enabled = true;
					SAP2005General.MakeListNA(ref CHPfuel);
					SAP2005General.MakeListNA(ref MainsDistributionType);
					CHPfuel.Enabled = false;
					MainsDistributionType.Enabled = false;
					CHPFraction.Text = "0";
					CHPElectricalEfficiency.Text = "0";
					CHPHeatEfficiency.Text = "0";
					// A second version lookup fills the strSelected/objSelected pair, separate
					// from the BoilerDatabaseVersion pair filled at 230.
					SAP2005.GetBoilerDatabaseVersion(ref strSelectedBoilerDatabaseVersion, ref objSelectedBoilerDatabaseDate);
					lngSelectedBoilerCode = 0;
					strSelectedStoreType = "Not Applicable";
					dblSelectedStoreVolume = 0;
					strSelectedStoreInsulationType = "Not Applicable";
					intSelectedStoreInsulationThickness = 0;
					strSelectedLastYearOfManufacture = "Not Applicable";
					strSelectedMainType = "Not Applicable";
					strSelectedFlueType = "Not Applicable";
					dblSelectedBoilerEfficiency = 0;
					intSelectedGroup = 1;
					fSelectedAutoFanAssisted = false;
					fSelectedWarmAir = false;
					fSelectedCondensing = false;
					fSelectedFanAssisted = false;
					fSelectedAutoCombi = false;
					fSelectedCombi = false;
					fSelectedStorageCombi = false;
				} else if (SAP2005.IsCommunity(strHeatingSystem)) {
					SAP2005General.FillListPA(ref PrimaryHeatingType2RDSAP, new string[] {
						"Gas",
						"LPG",
						"Oil",
						"House coal",
						"Smokeless fuel",
						"Anthracite nuts",
						"Anthracite grains",
						"Electricity",
						"Wood logs",
						"Wood pellets",
						"Wood chips",
						"Dual fuel (mineral and wood)",
						"Household waste",
						"Biomass",
						"Biogas (landfill)"
					});
					SAP2005General.MakeListNonSelectable(ref BoilerSelect, "Manufacturers Declared Value");
					SAP2005General.MakeListNA(ref BoilerManufacturer);
					SAP2005General.MakeListNA(ref BoilerModel);
					SAP2005General.MakeListNA(ref BoilerVersion);
					BoilerEfficiency.Enabled = false;
					if (strHeatingSystem == "Community scheme - heat pump") {
						BoilerEfficiency.Text = dblEfficiencyCommunityHeatPump.ToString();
					} else {
						BoilerEfficiency.Text = dblEfficiencyCommunity.ToString();
					}
					SAP2005General.MakeListNonSelectable(ref PrimaryHeatingType3, strHeatingSystem);
					SAP2005General.MakeListNonSelectable(ref PrimaryHeatingType4, "Community htg boilers");
					// Loads the control types for group 3 only, leaving out rows flagged
					// ExcludeRDSAP, in ControlOrder order. The literal 3 matches the group stored
					// at 316.
					sSQLCommand = "";
					sSQLCommand += "SELECT DISTINCT ControlType, ControlOrder ";
					sSQLCommand += "FROM [983 RdSAP2005-SAP - Heating System Controls] ";
					sSQLCommand += "WHERE (";
					sSQLCommand += "[Group] = " + 3 + " AND ";
					sSQLCommand += "ExcludeRDSAP = 0";
					sSQLCommand += ") ";
					sSQLCommand += "ORDER BY ControlOrder";
					SAP2005SqlInterface sqlInterface = new SAP2005SqlInterface();
					sqlInterface.FillListDB(ref PrimaryHeatingControlType, sSQLCommand);
					intSelectedGroup = 3;
					if (strHeatingSystem == "Community scheme - heat pump") {
						dblSelectedBoilerEfficiency = dblEfficiencyCommunityHeatPump;
					} else {
						dblSelectedBoilerEfficiency = dblEfficiencyCommunity;
					}
					fSelectedAutoFanAssisted = false;
					fSelectedWarmAir = false;
					fSelectedCondensing = false;
					// Only a CHP scheme gets a fuel list and the default fraction and efficiencies
					// (0.35, 25 and 50), and only this branch queries the distribution types.
					// Other community schemes zero these fields.
					if (strHeatingSystem == "Community scheme - CHP") {
						SAP2005General.FillListPA(ref CHPfuel, new string[] {
							"Gas",
							"LPG",
							"Oil",
							"House coal",
							"Smokeless fuel",
							"Anthracite nuts",
							"Anthracite grains",
							"Electricity",
							"Wood logs",
							"Wood pellets",
							"Wood chips",
							"Dual fuel (mineral and wood)",
							"Household waste",
							"Biomass",
							"Biogas (landfill)"
						});
						CHPfuel.Enabled = true;
						CHPFraction.Text = "0.35";
						CHPElectricalEfficiency.Text = "25";
						CHPHeatEfficiency.Text = "50";
						sSQLCommand = string.Empty;
						sSQLCommand += "SELECT DISTINCT MainsDistributionType ";
						sSQLCommand += "FROM [983 RdSAP2005-SAP - Distribution Loss Factor] ";
						sSQLCommand += "ORDER BY MainsDistributionType";
						sqlInterface.FillListDB(ref MainsDistributionType, sSQLCommand);
					} else {
						SAP2005General.MakeListNA(ref CHPfuel);
						CHPfuel.Enabled = false;
						CHPFraction.Text = "0";
						CHPElectricalEfficiency.Text = "0";
						CHPHeatEfficiency.Text = "0";
					}
					// Every community scheme gets the same fixed distribution text. The CHP fields
					// are locked even for CHP, so their defaults cannot be edited here.
					MainsDistributionType.Text = "Mains, up to 100C, pre-ins, pre 1990";
					MainsDistributionType.Enabled = false;
					CHPFraction.Enabled = false;
					CHPElectricalEfficiency.Enabled = false;
					CHPHeatEfficiency.Enabled = false;
					// Water heating is set to the community option whenever the primary system is
					// a community scheme.
					WaterHeatingType.Text = "Community htg/CHP";
					SAP2005General.MakeListNA(ref FlueType);
					SAP2005General.MakeListNA(ref PrimaryHeatingEmitterType);
					FanAssistedPresent.Checked = false;
					FanAssistedPresent.Enabled = false;
					// Picks the heating code by scheme. A community name not matched here falls
					// back to the boiler scheme's code.
					if (strHeatingSystem == "Community scheme - boilers") {
						HeatingCodePrimary = "301";
					} else if (strHeatingSystem == "Community scheme - CHP") {
						HeatingCodePrimary = "302";
					} else if (strHeatingSystem == "Community scheme - heat pump") {
						HeatingCodePrimary = "304";
					} else {
						HeatingCodePrimary = "301";
					}
					SAP2005.GetBoilerDatabaseVersion(ref BoilerDatabaseVersion, ref BoilerDatabaseDate);
					BoilerCode = "0";
				} else {
					// Individual systems get the 12 fuels without the community-only ones, and all
					// CHP values are zeroed and locked. The boiler-source list is built later by
					// the fuel handler.
					SAP2005General.FillListPA(ref PrimaryHeatingType2RDSAP, new string[] {
						"Gas",
						"LPG",
						"Oil",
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
					CHPFraction.Text = "0";
					CHPElectricalEfficiency.Text = "0";
					CHPHeatEfficiency.Text = "0";
					CHPFraction.Enabled = false;
					CHPElectricalEfficiency.Enabled = false;
					CHPHeatEfficiency.Enabled = false;
					SAP2005General.MakeListNA(ref CHPfuel);
					SAP2005General.MakeListNA(ref MainsDistributionType);
				}
				// The cascade runs for all three branches, so the fuel handler also sees the None
				// case and the community case.
				if (fCascade) {
					PrimaryHeatingType2RDSAP_SelectedIndexChanged(new object(), new System.EventArgs());
				}
			}
		}
		/// <summary>
		/// Works out FuelCodePrimary from the chosen fuel and, for individual systems, builds the
		/// boiler-source list. None returns early with its fixed code and does not cascade. If
		/// either the heating or fuel text is empty, the fuel code becomes "0".
		/// </summary>
		private void PrimaryHeatingType2RDSAP_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			SAP2005SqlInterface sqlInterface = new SAP2005SqlInterface();
			string strTable = null;
			string strField = null;
			string strCriteria = null;
			object objBoilerCode = null;
			string strFuelType = null;
			string strHeatingSystem = null;
			string strFuelType1 = null;
			long lngCountBE = 0;
			long lngCountSF = 0;
			long lngCountCogen = 0;
			bool fDBs = false;
			strHeatingSystem = PrimaryHeatingType1.Text;
			strFuelType1 = PrimaryHeatingType2RDSAP.Text;
			if (strHeatingSystem == "None") {
				FuelCodePrimary = "699";
				return;
			}
			if (strHeatingSystem != "" & strFuelType1 != "") {
				// The three community-only fuels are renamed to their community-scheme fuel types
				// before the price lookup. For example, "Biomass" looks up "Community scheme -
				// biomass".
				strFuelType = SAP2005.GetPrimaryFuelType(PrimaryHeatingType2);
				if (strFuelType == "Household waste") {
					strFuelType = "Community scheme - waste combustion";
				} else if (strFuelType == "Biomass") {
					strFuelType = "Community scheme - biomass";
				} else if (strFuelType == "Biogas (landfill)") {
					strFuelType = "Community scheme - biogas";
				}
				strTable = "983 RdSAP2005-SAP - Fuel Prices";
				strField = "FuelCode";
				strCriteria = "FuelType = " + sqlInterface.sqlText(strFuelType);
				// When a matching row is found, its FuelCode is returned in objBoilerCode. When
				// none is found, the fuel code is "0".
				if (sqlInterface.sqlFindField(strTable, strField, ref objBoilerCode, strCriteria, "")) {
					FuelCodePrimary = objBoilerCode.ToString();
				} else {
					FuelCodePrimary = "0";
				}
				// Gas forces mains gas to checked and locks it. Other fuels unlock the box but
				// keep whatever it held.
				if (strFuelType1 == "Gas") {
					MainsGasAvailable.Enabled = false;
					MainsGasAvailable.Checked = true;
				} else {
					MainsGasAvailable.Enabled = true;
				}
				// Community schemes skip the boiler-source logic and the cascade, because the type
				// handler already fixed their source.
				if (!(SAP2005.IsCommunity(strHeatingSystem))) {
					// Databases count as available when either the fuel family's own table or the
					// cogeneration table has rows. For example, gas with 0 boiler rows and 5 cogen
					// rows gives fDBs true, and the list offers the Gas-LPG-Oil database,
					// Micro-Cogeneration and Table 4b.
					if (SAP2005.IsGasOil(strFuelType1) | SAP2005.IsSolidFuel(strFuelType1)) {
						if (SAP2005.IsGasOil(strFuelType1)) {
							lngCountBE = sqlInterface.sqlCount("983 RdSAP2005-SAP - Boiler Efficiency", "");
							lngCountCogen = sqlInterface.sqlCount("983 RdSAP2005-SAP - Boiler Efficiency Cogen", "");
							fDBs = lngCountBE + lngCountCogen > 0;
						} else if (SAP2005.IsSolidFuel(strFuelType1)) {
							lngCountSF = sqlInterface.sqlCount("983 RdSAP2005-SAP - Boiler Efficiency Solid Fuel", "");
							lngCountCogen = sqlInterface.sqlCount("983 RdSAP2005-SAP - Boiler Efficiency Cogen", "");
							fDBs = lngCountSF + lngCountCogen > 0;
						}
						if (SAP2005.IsGasOil(strFuelType1)) {
							if (lngCountCogen > 0) {
								SAP2005General.FillListPA(ref BoilerSelect, new string[] {
									"Boiler Efficiency Database (Gas-LPG-Oil)",
									"Boiler Efficiency Database (Micro-Cogeneration)",
									"SAP 2005 Table 4b"
								});
							} else {
								SAP2005General.FillListPA(ref BoilerSelect, new string[] {
									"Boiler Efficiency Database (Gas-LPG-Oil)",
									"SAP 2005 Table 4b"
								});
							}
							// The default table follows the fuel family, and
							// BoilerSelect_SelectedIndexChanged may replace it with the table for
							// the source the user picks.
							BoilerTableName = "983 RdSAP2005-SAP - Boiler Efficiency";
						} else if (SAP2005.IsSolidFuel(strFuelType1)) {
							if (lngCountCogen > 0) {
								SAP2005General.FillListPA(ref BoilerSelect, new string[] {
									"Boiler Efficiency Database (Solid Fuel)",
									"Boiler Efficiency Database (Micro-Cogeneration)",
									"SAP 2005 Table 4b"
								});
							} else {
								SAP2005General.FillListPA(ref BoilerSelect, new string[] {
									"Boiler Efficiency Database (Solid Fuel)",
									"SAP 2005 Table 4b"
								});
							}
							BoilerTableName = "983 RdSAP2005-SAP - Boiler Efficiency Solid Fuel";
						}
					}
					// Fuels that are neither gas/oil nor solid, or families whose tables are all
					// empty, offer only Table 4b and leave the table name empty.
					if (!fDBs) {
						SAP2005General.FillListPA(ref BoilerSelect, new string[] {
							"SAP 2005 Table 4b"
						});
						BoilerTableName = "";
					}
					if (fCascade) {
						BoilerSelect_SelectedIndexChanged(new object(), new System.EventArgs());
					}
				}
			} else {
				FuelCodePrimary = "0";
			}
		}

		/// <summary>
		/// First arranges the panels for the chosen source, then fills the lists that depend on it.
		/// Database sources show the database panel with the main heating panel moved just below
		/// it. Declared values and Table 4b show the list panel instead.
		/// </summary>
		private void BoilerSelect_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			SAP2005SqlInterface sqlInterface = new SAP2005SqlInterface();
			string strHeatingSystem = null;
			string strFuelType = null;
			string strBoilerSelect = null;
			string strBoilerDatabaseVersion = "217";
			string strBoilerDatabaseDate = "31/05/2007";
			string sSQLCommand = null;
			strHeatingSystem = PrimaryHeatingType1.Text;
			strFuelType = PrimaryHeatingType2RDSAP.Text;
			strBoilerSelect = BoilerSelect.Text;
			// The local version and date are passed by ref so the title shows whatever values the
			// lookup supplies.
			SAP2005.GetBoilerDatabaseVersion(ref strBoilerDatabaseVersion, ref strBoilerDatabaseDate);
			if (SAP2005.IsBoilerEfficiencySourceDatabase(strBoilerSelect)) {
				BoilerDatabasePanel.Visible = true;
				BoilerListPanel.Visible = false;
				MainHeatingPanel.Top = BoilerDatabasePanel.Top + BoilerDatabasePanel.Height;
				BoilerDatabaseTitle.Text = "Boiler Database - V4 (Rev " + strBoilerDatabaseVersion + ", " + strBoilerDatabaseDate + ")";
			} else if (strBoilerSelect == "Manufacturers Declared Value") {
				BoilerDatabasePanel.Visible = false;
				BoilerListPanel.Visible = true;
				MainHeatingPanel.Top = BoilerListPanel.Top + BoilerListPanel.Height;
				BoilerDatabaseTitle.Text = "Manufacturers Details";
			} else {
				BoilerDatabasePanel.Visible = false;
				BoilerListPanel.Visible = true;
				MainHeatingPanel.Top = BoilerListPanel.Top + BoilerListPanel.Height;
				BoilerDatabaseTitle.Text = "Boiler Database - V4 (Rev " + strBoilerDatabaseVersion + ", " + strBoilerDatabaseDate + ")";
			}
			// The lists are filled only for an individual system whose heating, fuel and source
			// texts are all non-empty. Because && short-circuits, IsCommunity runs only when the
			// system is not None.
			if (strHeatingSystem != "None" && !SAP2005.IsCommunity(strHeatingSystem) && strHeatingSystem != "" && strFuelType != "" && strBoilerSelect != "") {
				// Table 4b drops any database boiler by zeroing the codes and loads the boiler
				// types that match this heating type and fuel, leaving out rows flagged
				// ExcludeRDSAP.
				if (strBoilerSelect == "SAP 2005 Table 4b") {
					SAP2005General.MakeListNA(ref BoilerManufacturer);
					SAP2005General.MakeListNA(ref BoilerModel);
					SAP2005General.MakeListNA(ref BoilerVersion);
					lngSelectedBoilerCode = 0;
					BoilerCode = "0";
					BoilerEfficiency.Enabled = false;
					PrimaryHeatingType3.Enabled = true;
					PrimaryHeatingType4.Enabled = true;
					sSQLCommand = "";
					sSQLCommand += "SELECT DISTINCT BoilerType ";
					sSQLCommand += "FROM [983 RdSAP2005-Sap - Heating Systems] ";
					sSQLCommand += "WHERE (";
					sSQLCommand += "PrimaryHeatingType = " + sqlInterface.sqlText(strHeatingSystem) + " AND ";
					sSQLCommand += "PrimaryHeatingFuelRDSAP = " + sqlInterface.sqlText(strFuelType) + " AND ";
					sSQLCommand += "ExcludeRDSAP = 0";
					sSQLCommand += ") ";
					sSQLCommand += "ORDER BY BoilerType";
					sqlInterface.FillListDB(ref PrimaryHeatingType3, sSQLCommand);
					if (fCascade) {
						PrimaryHeatingType3_SelectedIndexChanged(new object(), new System.EventArgs());
					}
				} else if (SAP2005.IsBoilerEfficiencySourceDatabase(strBoilerSelect)) {
					// Sets the table name from the chosen source. A source name not listed keeps
					// the table name set by the fuel handler.
					if (strBoilerSelect == "Boiler Efficiency Database (Gas-LPG-Oil)") {
						BoilerTableName = "983 RdSAP2005-SAP - Boiler Efficiency";
					} else if (strBoilerSelect == "Boiler Efficiency Database (Solid Fuel)") {
						BoilerTableName = "983 RdSAP2005-SAP - Boiler Efficiency Solid Fuel";
					} else if (strBoilerSelect == "Boiler Efficiency Database (Cooker Boilers)") {
						BoilerTableName = "983 RdSAP2005-SAP - Boiler Efficiency Cooker";
					} else if (strBoilerSelect == "Boiler Efficiency Database (Micro-Cogeneration)") {
						BoilerTableName = "983 RdSAP2005-SAP - Boiler Efficiency Cogen";
					}
					BoilerManufacturer.Enabled = true;
					BoilerModel.Enabled = true;
					BoilerVersion.Enabled = true;
					BoilerEfficiency.Enabled = false;
					SAP2005General.MakeListNA(ref PrimaryHeatingType3);
					SAP2005General.MakeListNA(ref PrimaryHeatingType4);
					// The brand query uses the table chosen above and the fuel text from
					// PrimaryHeatingType2RDSAP. The table name is bracketed and the values go
					// through sqlText.
					sSQLCommand = "";
					sSQLCommand += "SELECT DISTINCT Brand ";
					sSQLCommand += "FROM [" + BoilerTableName + "] ";
					sSQLCommand += "WHERE (Fuel = " + sqlInterface.sqlText(strFuelType) + ") ";
					sSQLCommand += "ORDER BY Brand";
					sqlInterface.FillListDB(ref BoilerManufacturer, sSQLCommand);
					if (fCascade) {
						BoilerManufacturer_SelectedIndexChanged(new object(), new System.EventArgs());
					}
				}
			}
		}
		/// <summary>
		/// Loads the models for the chosen brand and fuel from BoilerTableName, so this handler
		/// depends on the table name already being set. For sources other than a database, the
		/// model becomes not applicable.
		/// </summary>
		private void BoilerManufacturer_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string sSQLCommand = "";
			if (PrimaryHeatingType2RDSAP.Text != "" & BoilerManufacturer.Text != "") {
				if (SAP2005.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text)) {
					SAP2005General.ShowHourglass(true);
					SAP2005SqlInterface sqlInterface = new SAP2005SqlInterface();
					sSQLCommand += "SELECT DISTINCT Model ";
					sSQLCommand += "FROM [" + BoilerTableName + "] ";
					sSQLCommand += "WHERE (";
					sSQLCommand += "Fuel = " + sqlInterface.sqlText(PrimaryHeatingType2RDSAP.Text) + " AND ";
					sSQLCommand += "Brand = " + sqlInterface.sqlText(BoilerManufacturer.Text);
					sSQLCommand += ") ";
					sSQLCommand += "ORDER BY Model";
					sqlInterface.FillListDB(ref BoilerModel, sSQLCommand);
					// The version list is cleared so versions from the previously chosen model do
					// not stay offered.
					SAP2005General.ClearList(ref BoilerVersion);
					if (fCascade) {
						SAP2005General.ShowHourglass(false);
					}
				} else {
					SAP2005General.MakeListNA(ref BoilerModel);
				}
				if (fCascade) {
					BoilerModel_SelectedIndexChanged(new object(), new System.EventArgs());
				}
			}
		}
		/// <summary>
		/// Loads the versions for the fuel, brand and model, without DISTINCT, in Version order. A
		/// single result is selected automatically.
		/// </summary>
		private void BoilerModel_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string sSQLCommand = "";
			if (PrimaryHeatingType2RDSAP.Text != "" & BoilerManufacturer.Text != "" & BoilerModel.Text != "") {
				if (SAP2005.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text)) {
					SAP2005General.ShowHourglass(true);
					SAP2005SqlInterface sqlInterface = new SAP2005SqlInterface();
					sSQLCommand += "SELECT Version ";
					sSQLCommand += "FROM [" + BoilerTableName + "] ";
					sSQLCommand += "WHERE (";
					sSQLCommand += "Fuel = " + sqlInterface.sqlText(PrimaryHeatingType2RDSAP.Text) + " AND ";
					sSQLCommand += "Brand = " + sqlInterface.sqlText(BoilerManufacturer.Text) + " AND ";
					sSQLCommand += "Model = " + sqlInterface.sqlText(BoilerModel.Text);
					sSQLCommand += ") ";
					sSQLCommand += "ORDER BY Version";
					sqlInterface.FillListDB(ref BoilerVersion, sSQLCommand);
					if (BoilerVersion.Items.Count == 1) {
						// Setting SelectedIndex to 0 from no selection raises the version box's
						// SelectedIndexChanged event.
						BoilerVersion.SelectedIndex = 0;
					}
					if (fCascade) {
						SAP2005General.ShowHourglass(false);
					}
				} else {
					SAP2005General.MakeListNA(ref BoilerVersion);
				}
				// The cascade also runs on the non-database path, so a not-applicable version
				// still reaches the version handler.
				if (fCascade) {
					BoilerVersion_SelectedIndexChanged(new object(), new System.EventArgs());
				}
			}
		}
	}
}
