using System;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan
{
	// Heating/boiler handlers adapted from FormRdSAP2005_BatchApply.FabricAndPrimaryHeating.cs; storey, roof, basement and PV handlers
	// written from the form's defaults (Form_Shown) and its validation (ValidateData).
	public partial class FormRdSAP2005_Modify : System.Windows.Forms.Form
	{
		private const double dblEfficiencyCommunity = 80.0;
		private const double dblEfficiencyCommunityHeatPump = 300.0;

		/// <summary>
		/// An empty main heating type changes nothing and does not cascade. "None" resets every
		/// heating field and code to its no-heating value. Community schemes get fixed efficiencies
		/// and a group 3 control list. All other systems only refill the fuel list and clear the
		/// CHP fields.
		/// </summary>
		private void PrimaryHeatingType1_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string sSQLCommand = null;
			string strHeatingSystem = null;
			strHeatingSystem = PrimaryHeatingType1.Text;
			if (strHeatingSystem != "") {
				if (strHeatingSystem == "None") {
					// The database version and date are read twice: once into the form's boiler
					// fields and once into the "selected" fields, so both sets agree after a
					// reset.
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
					MeterType.Enabled = true;
					MainsGasAvailable.Enabled = true;
					SAP2005General.MakeListNA(ref CHPfuel);
					SAP2005General.MakeListNA(ref MainsDistributionType);
					CHPfuel.Enabled = false;
					MainsDistributionType.Enabled = false;
					CHPFraction.Text = "0";
					CHPElectricalEfficiency.Text = "0";
					CHPHeatEfficiency.Text = "0";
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
					// Group 1 is paired with "None". Community schemes use group 3, matching the
					// controls query below.
					intSelectedGroup = 1;
					fSelectedAutoFanAssisted = false;
					fSelectedWarmAir = false;
					fSelectedCondensing = false;
					fSelectedFanAssisted = false;
					fSelectedAutoCombi = false;
					fSelectedCombi = false;
					fSelectedStorageCombi = false;
				} else if (SAP2005.IsCommunity(strHeatingSystem)) {
					// Community fuels include waste, biomass and biogas. The non-community list
					// below stops at dual fuel.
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
					// Community boilers have no database lookup, so the boiler source is shown as
					// a single fixed "Manufacturers Declared Value" entry.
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
					sSQLCommand = "";
					sSQLCommand += "SELECT DISTINCT ControlType, ControlOrder ";
					sSQLCommand += "FROM [983 RdSAP2005-SAP - Heating System Controls] ";
					sSQLCommand += "WHERE (";
					// The group is joined in as a constant, 3. This is the same value stored in
					// intSelectedGroup below.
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
						// These CHP defaults are a 0.35 heat fraction, 25% electrical efficiency
						// and 50% heat efficiency. They are shown but disabled further down, so
						// the user cannot edit them here.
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
					// This text is set for every community scheme. For schemes other than CHP the
					// distribution list was not refilled here, so the value may match no list
					// item.
					MainsDistributionType.Text = "Mains, up to 100C, pre-ins, pre 1990";
					MainsDistributionType.Enabled = false;
					CHPFraction.Enabled = false;
					CHPElectricalEfficiency.Enabled = false;
					CHPHeatEfficiency.Enabled = false;
					WaterHeatingType.Text = "Community htg/CHP";
					SAP2005General.MakeListNA(ref FlueType);
					SAP2005General.MakeListNA(ref PrimaryHeatingEmitterType);
					FanAssistedPresent.Checked = false;
					FanAssistedPresent.Enabled = false;
					// Any community type not listed explicitly falls back to code 301, the boiler
					// code.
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
				// The fuel handler runs even when the fuel list was just rebuilt, so fuel code and
				// boiler source are recalculated from whatever fuel text remains.
				if (fCascade) {
					PrimaryHeatingType2RDSAP_SelectedIndexChanged(new object(), new System.EventArgs());
				}
			}
		}
		/// <summary>
		/// This sets the primary fuel code from the fuel-prices table, or "0" when no row matches
		/// or either selection is empty. It also chooses which boiler sources to offer for
		/// non-community systems.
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
				// The fuel type comes from PrimaryHeatingType2, not the RdSAP list read above. The
				// three community-only fuels are then renamed to their community-scheme fuel types
				// before the lookup.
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
				if (sqlInterface.sqlFindField(strTable, strField, ref objBoilerCode, strCriteria, "")) {
					FuelCodePrimary = objBoilerCode.ToString();
				} else {
					FuelCodePrimary = "0";
				}
				// Gas as the main fuel implies mains gas, so the box is ticked and locked. Any
				// other fuel unlocks it but leaves its tick as it is.
				if (strFuelType1 == "Gas") {
					MainsGasAvailable.Enabled = false;
					MainsGasAvailable.Checked = true;
				} else {
					MainsGasAvailable.Enabled = true;
				}
				if (!(SAP2005.IsCommunity(strHeatingSystem))) {
					if (SAP2005.IsGasOil(strFuelType1) | SAP2005.IsSolidFuel(strFuelType1)) {
						if (SAP2005.IsGasOil(strFuelType1)) {
							// The row counts decide whether database sources are offered. When a
							// count is zero, that database is left out and only Table 4b may
							// remain.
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
					// fDBs stays false for fuels that are neither gas/oil nor solid fuel, and when
					// every counted table is empty. Both cases fall back to Table 4b alone with no
					// boiler table.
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

		private void BoilerSelect_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			SAP2005SqlInterface sqlInterface = new SAP2005SqlInterface();
			string strHeatingSystem = null;
			string strFuelType = null;
			string strBoilerSelect = null;
			// These are only starting values. The call below passes them by ref, so the title
			// shows whatever it leaves in them.
			string strBoilerDatabaseVersion = "217";
			string strBoilerDatabaseDate = "31/05/2007";
			string sSQLCommand = null;
			strHeatingSystem = PrimaryHeatingType1.Text;
			strFuelType = PrimaryHeatingType2RDSAP.Text;
			strBoilerSelect = BoilerSelect.Text;
			SAP2005.GetBoilerDatabaseVersion(ref strBoilerDatabaseVersion, ref strBoilerDatabaseDate);
			if (SAP2005.IsBoilerEfficiencySourceDatabase(strBoilerSelect)) {
				BoilerDatabasePanel.Visible = true;
				BoilerListPanel.Visible = false;
				// The main heating panel is moved to sit directly under whichever boiler panel is
				// visible. The panel must be shown before its position is used.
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
			// The lists below are refilled only for a real, non-community system with a fuel and a
			// source chosen. Otherwise only the panels and title change.
			if (strHeatingSystem != "None" && !SAP2005.IsCommunity(strHeatingSystem) && strHeatingSystem != "" && strFuelType != "" && strBoilerSelect != "") {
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
					// The table name is set again from the chosen source. A database source not
					// listed here keeps the table name from the fuel handler.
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
					sSQLCommand = "";
					sSQLCommand += "SELECT DISTINCT Brand ";
					sSQLCommand += "FROM [" + BoilerTableName + "] ";
					// Brands are filtered by the RdSAP fuel name, so the Fuel column of the chosen
					// table must use the same wording as the fuel list.
					sSQLCommand += "WHERE (Fuel = " + sqlInterface.sqlText(strFuelType) + ") ";
					sSQLCommand += "ORDER BY Brand";
					sqlInterface.FillListDB(ref BoilerManufacturer, sSQLCommand);
					if (fCascade) {
						BoilerManufacturer_SelectedIndexChanged(new object(), new System.EventArgs());
					}
				}
			}
		}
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
					// A new brand invalidates any earlier version list. It is emptied before
					// models are picked.
					SAP2005General.ClearList(ref BoilerVersion);
					// The hourglass is switched off only when cascading.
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
					// When exactly one version exists, it is selected automatically so the user
					// does not have to pick it.
					if (BoilerVersion.Items.Count == 1) {
						BoilerVersion.SelectedIndex = 0;
					}
					if (fCascade) {
						SAP2005General.ShowHourglass(false);
					}
				} else {
					SAP2005General.MakeListNA(ref BoilerVersion);
				}
				if (fCascade) {
					BoilerVersion_SelectedIndexChanged(new object(), new System.EventArgs());
				}
			}
		}

		/// <summary>Floors up to the storey count are asked for; the rest are 0 and locked.</summary>
		internal static void EnableStoreys(ComboBox cbStoreys, params Control[] aFloors)
		{
			int intStoreys = 0;
			int.TryParse(cbStoreys.Text, out intStoreys);
			// aFloors holds area, height and perimeter for each floor, ground floor first.
			for (int i = 0; i < aFloors.Length; i++)
			{
				bool fEnable = i / 3 < intStoreys;
				if (!fEnable) aFloors[i].Text = "0";
				aFloors[i].Enabled = fEnable;
			}
		}

		private void NoOfStoreys_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			EnableStoreys(NoOfStoreys, GroundFloorArea, GroundFloorHeight, GroundFloorPerimeter, FirstFloorArea, FirstFloorHeight, FirstFloorPerimeter,
				SecondFloorArea, SecondFloorHeight, SecondFloorPerimeter, ThirdFloorArea, ThirdFloorHeight, ThirdFloorPerimeter,
				FourthFloorArea, FourthFloorHeight, FourthFloorPerimeter, FifthFloorArea, FifthFloorHeight, FifthFloorPerimeter,
				SixthFloorArea, SixthFloorHeight, SixthFloorPerimeter, SeventhFloorArea, SeventhFloorHeight, SeventhFloorPerimeter);
		}

		private void NoOfStoreysExtension_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			EnableStoreys(NoOfStoreysExtension, GroundFloorAreaExtension, GroundFloorHeightExtension, GroundFloorPerimeterExtension, FirstFloorAreaExtension, FirstFloorHeightExtension, FirstFloorPerimeterExtension,
				SecondFloorAreaExtension, SecondFloorHeightExtension, SecondFloorPerimeterExtension, ThirdFloorAreaExtension, ThirdFloorHeightExtension, ThirdFloorPerimeterExtension,
				FourthFloorAreaExtension, FourthFloorHeightExtension, FourthFloorPerimeterExtension, FifthFloorAreaExtension, FifthFloorHeightExtension, FifthFloorPerimeterExtension,
				SixthFloorAreaExtension, SixthFloorHeightExtension, SixthFloorPerimeterExtension, SeventhFloorAreaExtension, SeventhFloorHeightExtension, SeventhFloorPerimeterExtension);
		}

		private void NoOfStoreysExtension2_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			EnableStoreys(NoOfStoreysExtension2, GroundFloorAreaExtension2, GroundFloorHeightExtension2, GroundFloorPerimeterExtension2, FirstFloorAreaExtension2, FirstFloorHeightExtension2, FirstFloorPerimeterExtension2,
				SecondFloorAreaExtension2, SecondFloorHeightExtension2, SecondFloorPerimeterExtension2, ThirdFloorAreaExtension2, ThirdFloorHeightExtension2, ThirdFloorPerimeterExtension2,
				FourthFloorAreaExtension2, FourthFloorHeightExtension2, FourthFloorPerimeterExtension2, FifthFloorAreaExtension2, FifthFloorHeightExtension2, FifthFloorPerimeterExtension2,
				SixthFloorAreaExtension2, SixthFloorHeightExtension2, SixthFloorPerimeterExtension2, SeventhFloorAreaExtension2, SeventhFloorHeightExtension2, SeventhFloorPerimeterExtension2);
		}

		/// <summary>
		/// A roof age band of "Not Applicable" means no rooms in the roof: their lists are Not Applicable and the
		/// room-in-roof floor area is 0. Otherwise the insulation types the rooms-in-roof handler knows are offered.
		/// </summary>
		internal static void AgeBandRoofChanged(ComboBox cbAgeBandRoof, ComboBox cbType, ComboBox cbThickness, ComboBox cbEvidence, Control tbRoofFloorArea)
		{
			if (cbAgeBandRoof.Text == "Not Applicable")
			{
				SAP2005General.MakeListNA(ref cbType);
				SAP2005General.MakeListNA(ref cbThickness);
				SAP2005General.MakeListNA(ref cbEvidence);
				tbRoofFloorArea.Text = "0";
				tbRoofFloorArea.Enabled = false;
			}
			else if (cbAgeBandRoof.Text != "")
			{
				if (!cbType.Enabled || cbType.Items.Count == 0)
				{
					SAP2005General.FillListPA(ref cbType, new string[] {"None", "Flat Ceiling Only", "All Elements", "Unknown"});
					SAP2005General.ClearList(ref cbThickness);
					SAP2005General.ClearList(ref cbEvidence);
				}
				tbRoofFloorArea.Enabled = true;
			}
		}

		private void AgeBandRoof_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			AgeBandRoofChanged(AgeBandRoof, RoomsInRoofInsulationTypeMain, RoomsInRoofInsulationThicknessMain, RoomsInRoofInsulationEvidenceMain, RoofFloorArea);
		}

		private void AgeBandRoofExtension_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			AgeBandRoofChanged(AgeBandRoofExtension, RoomsInRoofInsulationTypeExtension, RoomsInRoofInsulationThicknessExtension, RoomsInRoofInsulationEvidenceExtension, RoofFloorAreaExtension);
		}

		private void AgeBandRoofExtension2_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			AgeBandRoofChanged(AgeBandRoofExtension2, RoomsInRoofInsulationTypeExtension2, RoomsInRoofInsulationThicknessExtension2, RoomsInRoofInsulationEvidenceExtension2, RoofFloorAreaExtension2);
		}

		/// <summary>The extensions' roofs follow the same rules as the main roof (RoofConstructionMain_SelectedIndexChanged).</summary>
		internal static void RoofConstructionChanged(ComboBox cbConstruction, CheckBox chAccess, ComboBox cbInsulationType)
		{
			if (cbConstruction.Text == "Pitched (Slates or Tiles)")
			{
				chAccess.Enabled = true;
				SAP2005General.FillListPA(ref cbInsulationType, new string[] {"None", "Between Joists", "Between Rafters", "Unknown"});
				return;
			}
			chAccess.Checked = false;
			chAccess.Enabled = false;
			if (cbConstruction.Text == "Pitched (Thatched)")
				SAP2005General.FillListPA(ref cbInsulationType, new string[] {"None", "Between Joists", "Between Rafters", "Unknown"});
			else if (cbConstruction.Text == "Flat")
				SAP2005General.FillListPA(ref cbInsulationType, new string[] {"None", "Flat Roof Insulation", "Unknown"});
			else if (cbConstruction.Text == "Another Dwelling Above" || cbConstruction.Text == "Not Applicable")
				SAP2005General.MakeListNA(ref cbInsulationType);
			else
				SAP2005General.ClearList(ref cbInsulationType);
		}

		/// <summary>The extensions' roof insulation follows RoofInsulationTypeMain_SelectedIndexChanged.</summary>
		internal static void RoofInsulationTypeChanged(ComboBox cbInsulationType, ComboBox cbThickness, ComboBox cbEvidence, CheckBox chExtra)
		{
			string strType = cbInsulationType.Text;
			if (strType == "Between Joists")
			{
				SAP2005General.FillListPA(ref cbThickness, new string[] {"12mm", "25mm", "50mm", "75mm", "100mm", "150mm", "200mm", "250mm", "300mm", "Unknown"});
				SAP2005General.FillListPA(ref cbEvidence, new string[] {"Observed", "Documentary"});
				chExtra.Checked = false;
				chExtra.Enabled = false;
			}
			else if (strType == "None" || strType == "Between Rafters" || strType == "Flat Roof Insulation" || strType == "Unknown" || strType == "Not Applicable")
			{
				SAP2005General.MakeListNA(ref cbThickness);
				if (strType == "Between Rafters" || strType == "Flat Roof Insulation")
					SAP2005General.FillListPA(ref cbEvidence, new string[] {"Observed", "Documentary"});
				else
					SAP2005General.MakeListNA(ref cbEvidence);
				chExtra.Enabled = strType != "None" && strType != "Not Applicable";
				if (!chExtra.Enabled) chExtra.Checked = false;
			}
			else
			{
				SAP2005General.ClearList(ref cbThickness);
				SAP2005General.ClearList(ref cbEvidence);
				chExtra.Checked = false;
				chExtra.Enabled = false;
			}
		}

		private void RoofConstructionExtension_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			RoofConstructionChanged(RoofConstructionExtension, RoofAccessExtension, RoofInsulationTypeExtension);
			if (fCascade) RoofInsulationTypeExtension_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void RoofInsulationTypeExtension_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			RoofInsulationTypeChanged(RoofInsulationTypeExtension, RoofInsulationThicknessExtension, RoofInsulationEvidenceExtension, RoofInsulationExtraExtension);
		}

		private void RoofConstructionExtension2_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			RoofConstructionChanged(RoofConstructionExtension2, RoofAccessExtension2, RoofInsulationTypeExtension2);
			if (fCascade) RoofInsulationTypeExtension2_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void RoofInsulationTypeExtension2_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			RoofInsulationTypeChanged(RoofInsulationTypeExtension2, RoofInsulationThicknessExtension2, RoofInsulationEvidenceExtension2, RoofInsulationExtraExtension2);
		}

		/// <summary>
		/// Without a basement its dimensions are 0 and its floor lists Not Applicable; with one they are asked for.
		/// </summary>
		private void BasementPresent_CheckStateChanged(object sender, System.EventArgs e)
		{
			bool fBasement = BasementPresent.Checked;
			if (!fBasement)
			{
				BasementFloorArea.Text = "0";
				BasementFloorHeight.Text = "0";
				BasementFloorPerimeter.Text = "0";
				SAP2005General.MakeListNA(ref BasementFloorInsulation);
				SAP2005General.MakeListNA(ref BasementFloorInsulationEvidence);
			}
			else if (!BasementFloorInsulation.Enabled || BasementFloorInsulation.Items.Count == 0)
			{
				SAP2005General.FillListPA(ref BasementFloorInsulation, new string[] {"As Built", "Retro Fitted", "Unknown"});
				SAP2005General.ClearList(ref BasementFloorInsulationEvidence);
			}
			BasementFloorArea.Enabled = fBasement;
			BasementFloorHeight.Enabled = fBasement;
			BasementFloorPerimeter.Enabled = fBasement;
		}

		/// <summary>The PV percentage is asked for only when photovoltaics are present; otherwise it is 0.</summary>
		private void PVpresent_CheckStateChanged(object sender, System.EventArgs e)
		{
			if (!PVpresent.Checked) PVpercentage.Text = "0";
			PVpercentage.Enabled = PVpresent.Checked;
		}
	}
}
