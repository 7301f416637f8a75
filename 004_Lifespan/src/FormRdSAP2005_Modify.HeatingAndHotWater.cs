/*
 * Keeps the heating and hot-water fields of the modify form consistent as the user picks boilers,
 * heating types, water heating, cylinders and secondary heating. Each handler queries SAP 2005
 * lookup tables through SAP2005SqlInterface and copies the matched row into shared form fields
 * such as boiler code, efficiency, group, combi and fan flags, and heating and fuel codes. It then
 * refills, locks or sets to N/A the dependent drop-down lists. The boiler handlers set
 * intSelectedGroup, which later picks both the controls list and the control heating code. When
 * fCascade is set, some handlers call the next handler directly (type 3 to type 4 to meter type,
 * and secondary type 1 to water heating), so dependent fields are rebuilt in one pass. A lookup
 * that finds no row falls back to a "0" code, empty text or "Not Applicable".
 */
using System;
using System.Windows.Forms;
using Lifespan.Common;
using System.Data.SqlClient;

namespace Lifespan
{
	public partial class FormRdSAP2005_Modify: Form
	{
		#region SQL command		
		/// <summary>
		/// Builds a quoted SQL string literal for a WHERE clause by passing the value through
		/// SqlHelpers.SafeSqlLiteral and wrapping the result in single quotes. For example, if
		/// SafeSqlLiteral leaves Radiators unchanged, the result is 'Radiators'. The secondary
		/// heating code lookup uses this helper, while the other handlers here use the database
		/// object's sqlText.
		/// </summary>
		private string SqlText(string strValue)
		{
			return "'" + SqlHelpers.SafeSqlLiteral(strValue) + "'";
		}
		#endregion

		/// <summary>
		/// Applies a boiler picked from a boiler efficiency database. It looks up the row matching
		/// fuel, brand, model and version in BoilerTableName, copies its columns into the
		/// selected-boiler fields, and then adjusts the water heating, flue, emitter, fan-assisted
		/// and controls lists. The lookup runs only when all four texts are non-empty and
		/// SAP2005.IsBoilerEfficiencySourceDatabase accepts BoilerSelect.
		/// </summary>
		private void BoilerVersion_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			// Runs before the guard below, so the water heating refresh happens even when the
			// boiler lookup is skipped.
			RefreshWaterHeating();
			string strWhere = "";
			SAP2005SqlInterface objSAP2005Database;
			SqlDataReader objData = null;
			objSAP2005Database = new SAP2005SqlInterface();
			if (PrimaryHeatingType2RDSAP.Text != "" && SAP2005.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text) && BoilerManufacturer.Text != "" && BoilerModel.Text != "" && BoilerVersion.Text != "")
			{
				// Builds a chain of ANDed equality tests from the four lists, for example Fuel =
				// '…' AND Brand = '…' AND Model = '…' AND Version = '…'; the last term carries no
				// trailing AND.
				strWhere = strWhere + "Fuel = " + objSAP2005Database.sqlText(PrimaryHeatingType2RDSAP.Text) + " AND ";
				strWhere = strWhere + "Brand = " + objSAP2005Database.sqlText(BoilerManufacturer.Text) + " AND ";
				strWhere = strWhere + "Model = " + objSAP2005Database.sqlText(BoilerModel.Text) + " AND ";
				strWhere = strWhere + "Version = " + objSAP2005Database.sqlText(BoilerVersion.Text);
				// Columns are read from objData straight after a true result, so this branch
				// depends on sqlOpenDR leaving the reader on a matching row.
				if (objSAP2005Database.sqlOpenDR(ref objData, BoilerTableName, "", strWhere, "", 0))
				{
					// Loads the current boiler database version and date into the selected-boiler
					// copies; the next lines also copy them into BoilerDatabaseVersion and
					// BoilerDatabaseDate.
					SAP2005.GetBoilerDatabaseVersion(ref strSelectedBoilerDatabaseVersion, ref objSelectedBoilerDatabaseDate);
					lngSelectedBoilerCode = Convert.ToInt64(objData["BoilerCode"]);
					BoilerCode = objData["BoilerCode"].ToString();
					BoilerDatabaseVersion = strSelectedBoilerDatabaseVersion;
					BoilerDatabaseDate = objSelectedBoilerDatabaseDate.ToString();
					// A database boiler is identified by BoilerCode, so the primary heating code
					// is set to "0". The table path in PrimaryHeatingType4_SelectedIndexChanged
					// does the reverse: it sets BoilerCode to "0" and reads HeatingCode.
					HeatingCodePrimary = "0";
					lngSelectedManufacturerCode = Convert.ToInt64(objData["ManufacturerCode"]);
					// Micro-cogeneration rows get an efficiency of 0 instead of a value read from
					// the Efficiency column.
					if (BoilerSelect.Text == "Boiler Efficiency Database (Micro-Cogeneration)")
					{
						dblSelectedBoilerEfficiency = 0;
					}
					else
					{
						dblSelectedBoilerEfficiency = Convert.ToDouble(objData["Efficiency"].ToString());
					}
					// Each database source reads a different set of columns, and whatever a source
					// does not supply is filled with "Not Applicable", 0 or false. Gas-LPG-Oil
					// reads the store details, the last year of manufacture, the condensing flag
					// and fan assistance.
					if (BoilerSelect.Text == "Boiler Efficiency Database (Gas-LPG-Oil)")
					{
						strSelectedStoreType = objData["StoreType"].ToString();
						dblSelectedStoreVolume = Convert.ToDouble(objData["StoreVolume"]);
						strSelectedStoreInsulationType = objData["StoreInsulationType"].ToString();
						intSelectedStoreInsulationThickness = Convert.ToInt16(objData["StoreInsulationThickness"]);
						strSelectedLastYearOfManufacture = objData["LastYearOfManufacture"].ToString();
						// Text columns become booleans by exact match: only "Condensing" makes a
						// boiler condensing, and only "Yes" makes it fan-assisted.
						fSelectedCondensing = (objData["Condensing"].ToString() == "Condensing");
						fSelectedAutoFanAssisted = (objData["FanAssistance"].ToString() == "Yes");
						fSelectedBoilerECase = 0;
						fSelectedBoilerEWater = 0;
					}
					else if (BoilerSelect.Text == "Boiler Efficiency Database (Solid Fuel)")
					{
						// For solid fuel there is no store and no condensing; the row supplies
						// only fan assistance.
						strSelectedStoreType = "Not Applicable";
						dblSelectedStoreVolume = 0;
						strSelectedStoreInsulationType = "Not Applicable";
						intSelectedStoreInsulationThickness = 0;
						strSelectedLastYearOfManufacture = "Not Applicable";
						fSelectedCondensing = false;
						fSelectedAutoFanAssisted = (objData["FanAssistance"].ToString() == "Yes");
						fSelectedBoilerECase = 0;
						fSelectedBoilerEWater = 0;
					}
					else if (BoilerSelect.Text == "Boiler Efficiency Database (Cooker Boilers)")
					{
						// Cooker boilers have no store fields, but they read CaseLoss and
						// OutputPower as integers into fSelectedBoilerECase and
						// fSelectedBoilerEWater.
						strSelectedStoreType = "Not Applicable";
						dblSelectedStoreVolume = 0;
						strSelectedStoreInsulationType = "Not Applicable";
						intSelectedStoreInsulationThickness = 0;
						strSelectedLastYearOfManufacture = objData["LastYearOfManufacture"].ToString();
						fSelectedCondensing = (objData["Condensing"].ToString() == "Condensing");
						fSelectedAutoFanAssisted = (objData["FanAssistance"].ToString() == "Yes");
						fSelectedBoilerECase = Convert.ToInt32(objData["CaseLoss"]);
						fSelectedBoilerEWater = Convert.ToInt32(objData["OutputPower"]);						
					}
					else
					{
						// Any other source, micro-cogeneration included, takes only the condensing
						// flag from the row and is never treated as fan-assisted.
						strSelectedStoreType = "Not Applicable";
						dblSelectedStoreVolume = 0;
						strSelectedStoreInsulationType = "Not Applicable";
						intSelectedStoreInsulationThickness = 0;
						strSelectedLastYearOfManufacture = "Not Applicable";
						fSelectedCondensing = (objData["Condensing"].ToString() == "Condensing");
						fSelectedAutoFanAssisted = false;
						fSelectedBoilerECase = 0;
						fSelectedBoilerEWater = 0;
					}
					// Main type and flue type come from the matched row whatever the source. The
					// warm-air, fan-assisted and combi flags are set from table rows only in
					// PrimaryHeatingType4_SelectedIndexChanged, so they are cleared here.
					strSelectedMainType = objData["MainType"].ToString();
					strSelectedFlueType = objData["FlueType"].ToString();
					fSelectedWarmAir = false;
					fSelectedFanAssisted = false;
					fSelectedAutoCombi = false;
					fSelectedCombi = false;
					fSelectedStorageCombi = false;
				}
				else
				{
					// No matching row: every selected-boiler field is reset to empty, zero, "0" or
					// "Not Applicable", so nothing from an earlier selection carries over.
					strSelectedBoilerDatabaseVersion = "";
					objSelectedBoilerDatabaseDate = null;
					lngSelectedBoilerCode = 0;
					BoilerCode = "0";
					HeatingCodePrimary = "0";
					lngSelectedManufacturerCode = 0;
					dblSelectedBoilerEfficiency = 0;
					strSelectedStoreType = "Not Applicable";
					dblSelectedStoreVolume = 0;
					strSelectedStoreInsulationType = "Not Applicable";
					intSelectedStoreInsulationThickness = 0;
					strSelectedLastYearOfManufacture = "Not Applicable";
					fSelectedCondensing = false;
					strSelectedMainType = "Not Applicable";
					fSelectedAutoFanAssisted = false;
					strSelectedFlueType = "Not Applicable";
					fSelectedWarmAir = false;
					fSelectedFanAssisted = false;
					fSelectedAutoCombi = false;
					fSelectedCombi = false;
					fSelectedStorageCombi = false;
				}
				// The reader is closed on both paths before any list or text box is changed.
				objSAP2005Database.sqlCloseDR(ref objData);
				// BoilerEfficiency is written only for the solid fuel, micro-cogeneration and
				// gas-LPG-oil sources; for cooker boilers the text box keeps its previous value.
				if (BoilerSelect.Text == "Boiler Efficiency Database (Solid Fuel)")
				{
					BoilerEfficiency.Text = dblSelectedBoilerEfficiency.ToString();
				}
				else if (BoilerSelect.Text == "Boiler Efficiency Database (Micro-Cogeneration)")
				{
					BoilerEfficiency.Text = dblSelectedBoilerEfficiency.ToString();
					if (strSelectedStoreType == "Within")
					{
						SAP2005General.MakeListNonSelectable(ref WaterHeatingTypeRDSAP, "Micro-Cogeneration");
					}
				}
				else if (BoilerSelect.Text == "Boiler Efficiency Database (Gas-LPG-Oil)")
				{
					BoilerEfficiency.Text = dblSelectedBoilerEfficiency.ToString();
					// The store type decides the water heating. A store type containing "Storage
					// Combination Boiler" locks the list to "Storage combi boiler", "CPSU" locks
					// it to CPSU, and a main type of "Combi" locks it to "Combi boiler". Otherwise
					// an empty water heating type defaults to "From main heating system". Because
					// the store type is tested first, a storage combi whose main type is also
					// Combi is locked to storage combi.
					if (strSelectedStoreType.Contains("Storage Combination Boiler"))
					{
						SAP2005General.MakeListNonSelectable(ref WaterHeatingTypeRDSAP, "Storage combi boiler");
					}
					else if (SAP2005General.NullToZLS(strSelectedStoreType) == "CPSU")
					{
						SAP2005General.MakeListNonSelectable(ref WaterHeatingTypeRDSAP, "CPSU");
					}
					else if (strSelectedMainType == "Combi")
					{
						SAP2005General.MakeListNonSelectable(ref WaterHeatingTypeRDSAP, "Combi boiler");
					}
					else
					{
						if (WaterHeatingType.Text == "")
						{
							WaterHeatingType.Text = "From main heating system";
						}
					}
				}
				// Database boilers are always placed in group 1. That group drives the controls
				// query below and the control code lookup in
				// PrimaryHeatingControlType_SelectedIndexChanged.
				intSelectedGroup = 1;
				// A known flue type fixes FlueType to that single value; any other text lets the
				// user choose between Open and Room Sealed.
				if ((strSelectedFlueType == "Open"))
				{
					SAP2005General.MakeListNonSelectable(ref FlueType, "Open");
				}
				else if ((strSelectedFlueType == "Room Sealed"))
				{
					SAP2005General.MakeListNonSelectable(ref FlueType, "Room Sealed");
				}
				else
				{
					SAP2005General.FillListPA(ref FlueType, new string[]{"Open", "Room Sealed"});
				}
				
				SAP2005General.FillListPA(ref PrimaryHeatingEmitterType, new string[]{"Radiators", "Underfloor"});
				// The fan-assisted box is locked and mirrors the row's fan assistance flag, so the
				// user cannot override the database value.
				FanAssistedPresent.Enabled = false;
				FanAssistedPresent.Checked = fSelectedAutoFanAssisted;
				if (fSelectedAutoFanAssisted)
				{
					FanAssistedPresent.Checked = true;
				}
				

				// strWhere is reused to hold a complete SELECT statement for FillListDB, listing
				// each distinct control type of the group in ControlOrder order while leaving out
				// rows excluded from RdSAP.
				strWhere = "";
				strWhere += "SELECT DISTINCT ControlType, ControlOrder ";
				strWhere += "FROM [983 RdSAP2005-Sap - Heating System Controls] ";
				strWhere += "WHERE (";
				strWhere += "[Group] = " + intSelectedGroup + " AND ";
				strWhere += "ExcludeRDSAP = 0";
				strWhere += ") ";
				strWhere += "ORDER BY ControlOrder";
				objSAP2005Database.FillListDB(ref PrimaryHeatingControlType, strWhere);
			}
		}
		/// <summary>
		/// Fills PrimaryHeatingType4 with the distinct boiler options for the chosen heating type,
		/// fuel and boiler type. Nothing happens when the type is "None", when SAP2005.IsCommunity
		/// accepts it, or when any of the three levels is empty.
		/// </summary>
		private void PrimaryHeatingType3_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			string strWhere = "";
			if (PrimaryHeatingType1.Text != "None" & !SAP2005.IsCommunity(PrimaryHeatingType1.Text) && PrimaryHeatingType1.Text != "" && PrimaryHeatingType2RDSAP.Text != "" && PrimaryHeatingType3.Text != "")
			{
				SAP2005General.ShowHourglass(true);
				SAP2005SqlInterface objSAP2005Database = new SAP2005SqlInterface();
				strWhere += "SELECT DISTINCT BoilerOptions ";
				strWhere += "FROM [983 RdSAP2005-Sap - Heating Systems] ";
				strWhere += "WHERE (";
				strWhere = strWhere + "PrimaryHeatingType = " + objSAP2005Database.sqlText(PrimaryHeatingType1.Text) + " AND ";
				strWhere = strWhere + "PrimaryHeatingFuelRDSAP = " + objSAP2005Database.sqlText(PrimaryHeatingType2RDSAP.Text) + " AND ";
				strWhere = strWhere + "BoilerType = " + objSAP2005Database.sqlText(PrimaryHeatingType3.Text) + " AND ";
				strWhere += "ExcludeRDSAP = 0";
				strWhere += ") ";
				strWhere += "ORDER BY BoilerOptions";
				objSAP2005Database.FillListDB(ref PrimaryHeatingType4, strWhere);
				// Under fCascade the option handler is called directly, so the fields that depend
				// on the first listed option are rebuilt at once.
				if (fCascade)
				{
					PrimaryHeatingType4_SelectedIndexChanged(new object(), new System.EventArgs());
				}
				if (fCascade)
				{
					SAP2005General.ShowHourglass(false);
				}
			}
		}
		/// <summary>
		/// Applies a table-based selection, either "SAP 2005 Table 4b" or "Manufacturers Declared
		/// Value". It reads the Heating Systems row for the four heating levels, stores its group,
		/// flags and heating code, and from them sets the flue, fan-assisted, emitter, meter type,
		/// water heating and controls lists. Any other BoilerSelect value, or an empty level,
		/// changes nothing except the final RefreshWaterHeating.
		/// </summary>
		private void PrimaryHeatingType4_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			string strWhere = "";
			string BoilerSelection = null;
			// This local string shadows the form's WaterHeatingTypeRDSAP list; inside this method
			// it holds the WaterHeatingType text captured at the start.
			string WaterHeatingTypeRDSAP = null;
			string strTableName = null;
			SAP2005SqlInterface objSAP2005Database;
			SqlDataReader objData = null;
			bool fNDHW = false;
			bool fDUHW = false;
			bool fDUHWOnly = false;

			SAP2005General.ShowHourglass(true);
			if (PrimaryHeatingType1.Text != "None" && !SAP2005.IsCommunity(PrimaryHeatingType1.Text) && PrimaryHeatingType1.Text != "" && PrimaryHeatingType2RDSAP.Text != "" && PrimaryHeatingType3.Text != "" && PrimaryHeatingType4.Text != "")
			{
				objSAP2005Database = new SAP2005SqlInterface();
				BoilerSelection = BoilerSelect.Text;
				WaterHeatingTypeRDSAP = SAP2005General.NullToZLS(WaterHeatingType.Text);
				if (BoilerSelection == "SAP 2005 Table 4b" || BoilerSelection == "Manufacturers Declared Value")
				{
					strTableName = "983 RdSAP2005-SAP - Heating Systems";
					strWhere = "";
					strWhere = strWhere + "PrimaryHeatingType = " + objSAP2005Database.sqlText(PrimaryHeatingType1.Text) + " AND ";
					strWhere = strWhere + "PrimaryHeatingFuelRDSAP = " + objSAP2005Database.sqlText(PrimaryHeatingType2RDSAP.Text) + " AND ";
					strWhere = strWhere + "BoilerType = " + objSAP2005Database.sqlText(PrimaryHeatingType3.Text) + " AND ";
					strWhere = strWhere + "BoilerOptions = " + objSAP2005Database.sqlText(PrimaryHeatingType4.Text) + " AND ";
					strWhere += "ExcludeRDSAP = 0";
					// This path never sets a boiler code, so the code and the store, flue and main
					// type details are cleared before the lookup.
					lngSelectedBoilerCode = 0;
					SAP2005.GetBoilerDatabaseVersion(ref strSelectedBoilerDatabaseVersion, ref objSelectedBoilerDatabaseDate);
					strSelectedStoreType = "Not Applicable";
					dblSelectedStoreVolume = 0;
					strSelectedStoreInsulationType = "Not Applicable";
					intSelectedStoreInsulationThickness = 0;
					strSelectedLastYearOfManufacture = "Not Applicable";
					strSelectedMainType = "Not Applicable";
					strSelectedFlueType = "Not Applicable";
					fSelectedBoilerECase = 0;
					fSelectedBoilerEWater = 0;
					if (objSAP2005Database.sqlOpenDR(ref objData, strTableName, "", strWhere, "", 0))
					{
						// Only Table 4b takes its efficiency from the row. For a manufacturer's
						// declared value, dblSelectedBoilerEfficiency keeps its previous value
						// when a row is found, and is set to 0 only when none is.
						if (BoilerSelection == "SAP 2005 Table 4b")
						{
							dblSelectedBoilerEfficiency = Convert.ToDouble(objData["Efficiency"]);
						}
						intSelectedGroup = Convert.ToInt32(objData["Group"]);
						fSelectedAutoFanAssisted = Convert.ToBoolean(objData["AutoFanAssisted"]);
						fSelectedWarmAir = Convert.ToBoolean(objData["WarmAir"]);
						fSelectedCondensing = Convert.ToBoolean(objData["Condensing"]);
						fSelectedFanAssisted = Convert.ToBoolean(objData["FanAssisted"]);
						fSelectedAutoCombi = Convert.ToBoolean(objData["AutoCombi"]);
						fSelectedCombi = Convert.ToBoolean(objData["Combi"]);
						fSelectedStorageCombi = Convert.ToBoolean(objData["StorageCombi"]);
						// HeatingCode and PrimaryHeatingFuel from the row become
						// HeatingCodePrimary and PrimaryHeatingType2; the water heating and
						// secondary heating handlers pass PrimaryHeatingType2 to
						// SAP2005.GetPrimaryFuelType.
						HeatingCodePrimary = objData["HeatingCode"].ToString();
						PrimaryHeatingType2 = objData["PrimaryHeatingFuel"].ToString();
					}
					else
					{
						// No row: group 0 with every flag false. Below, this makes the flue and
						// emitter lists N/A and clears and locks the fan-assisted box, unless the
						// boiler type is "Gas boilers post 1998".
						dblSelectedBoilerEfficiency = 0;
						intSelectedGroup = 0;
						fSelectedAutoFanAssisted = false;
						fSelectedWarmAir = false;
						fSelectedCondensing = false;
						fSelectedFanAssisted = false;
						fSelectedAutoCombi = false;
						fSelectedCombi = false;
						fSelectedStorageCombi = false;
						HeatingCodePrimary = "0";
						PrimaryHeatingType2 = "";
					}
					objSAP2005Database.sqlCloseDR(ref objData);
					// The version and date are written straight into BoilerDatabaseVersion and
					// BoilerDatabaseDate here; the earlier call filled only the selected-boiler
					// copies.
					SAP2005.GetBoilerDatabaseVersion(ref BoilerDatabaseVersion, ref BoilerDatabaseDate);
					BoilerCode = "0";
					if (BoilerSelection == "SAP 2005 Table 4b")
					{
						BoilerEfficiency.Text = dblSelectedBoilerEfficiency.ToString();
					}
					// Picks the flue choices by group. Group 1 offers Open or Room Sealed unless
					// SAP2005.IsElectric accepts the fuel, and group 5 offers them unless the
					// option is "Electricaire system". Any other group offers them only for auto
					// fan-assisted rows. For example, group 5 with "Electricaire system" gives
					// N/A.
					if (intSelectedGroup == 1)
					{
						if (!SAP2005.IsElectric(PrimaryHeatingType2RDSAP.Text))
						{
							SAP2005General.FillListPA(ref FlueType, new string[]{"Open", "Room Sealed"});
						}
						else
						{
							SAP2005General.MakeListNA(ref FlueType);
						}
					}
					else if (intSelectedGroup == 5)
					{
						if (PrimaryHeatingType4.Text != "Electricaire system")
						{
							SAP2005General.FillListPA(ref FlueType, new string[]{"Open", "Room Sealed"});
						}
						else
						{
							SAP2005General.MakeListNA(ref FlueType);
						}
					}
					else
					{
						if (fSelectedAutoFanAssisted)
						{
							SAP2005General.FillListPA(ref FlueType, new string[]{"Open", "Room Sealed"});
						}
						else
						{
							SAP2005General.MakeListNA(ref FlueType);
						}
					}
					// The fan-assisted box is always editable for "Gas boilers post 1998".
					// Otherwise it is forced on and locked for auto fan-assisted rows, editable
					// for fan-assisted rows, and forced off and locked for the rest.
					if (PrimaryHeatingType3.Text == "Gas boilers post 1998")
					{
						FanAssistedPresent.Enabled = true;
					}
					else
					{
						if (fSelectedAutoFanAssisted)
						{
							FanAssistedPresent.Checked = true;
							FanAssistedPresent.Enabled = false;
						}
						else if (fSelectedFanAssisted)
						{
							FanAssistedPresent.Enabled = true;
						}
						else
						{
							FanAssistedPresent.Checked = false;
							FanAssistedPresent.Enabled = false;
						}
					}
					// Emitter choices (Radiators or Underfloor) are offered only for groups 1 and
					// 2; every other group, including 0 after a failed lookup, gets N/A.
					if (intSelectedGroup == 1 || intSelectedGroup == 2)
					{
						SAP2005General.FillListPA(ref PrimaryHeatingEmitterType, new string[]{"Radiators", "Underfloor"});
					}
					else
					{
						SAP2005General.MakeListNA(ref PrimaryHeatingEmitterType);
					}
					// For electric heating, the meter list reflects which tariff variants of the
					// same system exist. A "standard" row adds Single, a 7-hour or 10-hour
					// off-peak row adds Dual, and the Scotland region adds 24-hour, with "Unknown"
					// always first. Example: standard and 10-hour rows exist and the region is not
					// Scotland, which gives Unknown, Single, Dual.
					if (PrimaryHeatingType2RDSAP.Text == "Electricity")
					{
						strTableName = "983 RdSAP2005-SAP - Heating Systems";
						strWhere = "";
						strWhere = strWhere + "PrimaryHeatingType = " + objSAP2005Database.sqlText(PrimaryHeatingType1.Text) + " AND ";
						strWhere = strWhere + "PrimaryHeatingFuel = " + objSAP2005Database.sqlText("Electricity (standard)") + " AND ";
						strWhere = strWhere + "BoilerType = " + objSAP2005Database.sqlText(PrimaryHeatingType3.Text) + " AND ";
						strWhere = strWhere + "BoilerOptions = " + objSAP2005Database.sqlText(PrimaryHeatingType4.Text) + " AND ";
						strWhere += "ExcludeRDSAP = 0";
						if (objSAP2005Database.sqlHasRecords(strTableName, strWhere))
						{
							fNDHW = true;
						}
						strWhere = "";
						strWhere = strWhere + "PrimaryHeatingType = " + objSAP2005Database.sqlText(PrimaryHeatingType1.Text) + " AND ";
						strWhere = strWhere + "PrimaryHeatingFuel = " + objSAP2005Database.sqlText("Electricity (7-hour off-peak)") + " AND ";
						strWhere = strWhere + "BoilerType = " + objSAP2005Database.sqlText(PrimaryHeatingType3.Text) + " AND ";
						strWhere = strWhere + "BoilerOptions = " + objSAP2005Database.sqlText(PrimaryHeatingType4.Text) + " AND ";
						strWhere += "ExcludeRDSAP = 0";
						if (objSAP2005Database.sqlHasRecords(strTableName, strWhere))
						{
							fDUHW = true;
							// fDUHWOnly records only the 7-hour match, so the 10-hour query is
							// skipped when Dual is already certain.
							fDUHWOnly = true;
						}
						if (!fDUHWOnly)
						{
							strWhere = "";
							strWhere = strWhere + "PrimaryHeatingType = " + objSAP2005Database.sqlText(PrimaryHeatingType1.Text) + " AND ";
							strWhere = strWhere + "PrimaryHeatingFuel = " + objSAP2005Database.sqlText("Electricity (10-hour off-peak)") + " AND ";
							strWhere = strWhere + "BoilerType = " + objSAP2005Database.sqlText(PrimaryHeatingType3.Text) + " AND ";
							strWhere = strWhere + "BoilerOptions = " + objSAP2005Database.sqlText(PrimaryHeatingType4.Text) + " AND ";
							strWhere += "ExcludeRDSAP = 0";
							if (objSAP2005Database.sqlHasRecords(strTableName, strWhere))
							{
								fDUHW = true;
							}
						}
						SAP2005General.FillListPA(ref MeterType, new string[]{"Unknown"});
						if (fNDHW)
						{
							MeterType.Items.Add("Single");
						}
						if (fDUHW)
						{
							MeterType.Items.Add("Dual");
						}
						if (PropertyRegion.Text == "Scotland")
						{
							MeterType.Items.Add("24-hour");
						}
						// SaveMeterType is put back into the rebuilt list. Under fCascade the
						// meter type handler then runs straight away.
						MeterType.Text = SaveMeterType;
						if (fCascade)
						{
							MeterType_SelectedIndexChanged(new object(), new System.EventArgs());
						}
					}

					// Reconciles the water heating with the combi flags. An auto combi forces
					// "Combi boiler", but a storage combi keeps "Combi boiler" or "Storage combi
					// boiler" if one is already chosen. A plain combi turns "Storage combi boiler"
					// into "From main heating system", and a non-combi turns either combi choice
					// into it. Each test uses the text captured at the start, not a value written
					// in this block.
					if (fSelectedAutoCombi)
					{
						if (fSelectedStorageCombi)
						{
							if (WaterHeatingTypeRDSAP != "Combi boiler" & WaterHeatingTypeRDSAP != "Storage combi boiler")
							{
								WaterHeatingType.Text = "Combi boiler";
							}
						}
						else
						{
							WaterHeatingType.Text = "Combi boiler";
						}
					}
					else if (fSelectedCombi)
					{
						if (!fSelectedStorageCombi)
						{
							if (WaterHeatingTypeRDSAP == "Storage combi boiler")
							{
								WaterHeatingType.Text = "From main heating system";
							}
						}
					}
					else
					{
						if (WaterHeatingTypeRDSAP == "Combi boiler" | WaterHeatingTypeRDSAP == "Storage combi boiler")
						{
							WaterHeatingType.Text = "From main heating system";
						}
					}
					// Rebuilds the controls list for the current group; this also runs after a
					// failed lookup, when the group is 0.
					strWhere = "";
					strWhere += "SELECT DISTINCT ControlType, ControlOrder ";
					strWhere += "FROM [983 RdSAP2005-Sap - Heating System Controls] ";
					strWhere += "WHERE (";
					strWhere += "[Group] = " + intSelectedGroup + " AND ";
					strWhere += "ExcludeRDSAP = 0";
					strWhere += ") ";
					strWhere += "ORDER BY ControlOrder";
					objSAP2005Database.FillListDB(ref PrimaryHeatingControlType, strWhere);
				}
			}
			if (fCascade)
			{
				SAP2005General.ShowHourglass(false);
			}
			// Runs last on every path, after the boiler fields have been updated.
			RefreshWaterHeating();
		}
		/// <summary>
		/// Maps the user-facing water heating choice to the stored WaterHeatingType text. From that
		/// text it derives the water heating code, the fuel and its fuel code, and which cylinder,
		/// cylinder stat and solar controls apply. Everything after the mapping reads the stored
		/// text, so the three electric immersion choices are tested in their longer forms.
		/// </summary>
		private void WaterHeatingTypeRDSAP_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			string strTable = null;
			string strMatch = null;
			string strWhere = null;
			object objLookup = null;
			string primaryHeatingType2 = null;
			string secondaryHeatingType1 = null;
			string primaryFuelType = null;
			string secondaryFuelType = null;
			string waterHeatingFuel = null;
			string waterHeatingType = null;
			string cylinderSize = null;
			string cylinderInsulationType = null;
			string cylinderInsulationThickness = null;

			// The cylinder insulation values captured here are tested after the lists are
			// refilled, so their defaults apply only when they were empty beforehand; the cylinder
			// size test reads the list's current text instead.
			waterHeatingType = WaterHeatingTypeRDSAP.Text;
			cylinderSize = CylinderSize.Text;
			cylinderInsulationType = CylinderInsulationType.Text;
			cylinderInsulationThickness = CylinderInsulationThickness.Text;

			// Three choices are renamed, for example "Electric single immersion" becomes "Elec
			// single immersion (7-hour off-peak)"; any other text is copied unchanged.
			if(waterHeatingType == "Electric immersion")
			{
				WaterHeatingType.Text = "Elec standard immersion";
			}
			else if(waterHeatingType == "Electric single immersion")
			{
				WaterHeatingType.Text = "Elec single immersion (7-hour off-peak)";
			}
			else if(waterHeatingType == "Electric dual immersion")
			{
				WaterHeatingType.Text = "Elec dual immersion (7-hour off-peak)";
			}
			else
			{
				WaterHeatingType.Text = waterHeatingType;
			}
			waterHeatingType = WaterHeatingType.Text;
			// Assigns a fixed code to each water heating type: "None" gets "999" and any unmatched
			// or empty type gets "0". The immersion test comes before the instantaneous test, so
			// the first match wins.
			if ((waterHeatingType == "From main heating system" || waterHeatingType == "Community htg/CHP" || waterHeatingType == "Combi boiler" || waterHeatingType == "Storage combi boiler" || waterHeatingType == "CPSU" || waterHeatingType == "Electric CPSU"))
			{
				HeatingCodeWater.Text = "901";
			}
			else if(waterHeatingType == "From secondary heating system")
			{
				HeatingCodeWater.Text = "902";
			}
			else if(SAP2005.IsElectricImmersion(waterHeatingType))
			{
				HeatingCodeWater.Text = "903";
			}
			else if(waterHeatingType == "Gas Back Boiler")
			{
				HeatingCodeWater.Text = "904";
			}
			else if(waterHeatingType == "Heat exchanger (pre-1998)")
			{
				HeatingCodeWater.Text = "905";
			}
			else if(waterHeatingType == "Heat exchanger (post-1998)")
			{
				HeatingCodeWater.Text = "906";
			}
			else if(waterHeatingType == "Gas single point")
			{
				HeatingCodeWater.Text = "907";
			}
			else if(waterHeatingType == "Gas multi point")
			{
				HeatingCodeWater.Text = "908";
			}
			else if(SAP2005.IsElectricInstantaneous(waterHeatingType))
			{
				HeatingCodeWater.Text = "909";
			}
			else if(waterHeatingType == "None")
			{
				HeatingCodeWater.Text = "999";
			}
			else
			{
				HeatingCodeWater.Text = "0";
			}
			// "None" gives the fuel "None" with code 0. Any other non-empty type derives its fuel
			// from the primary fuel (taken from PrimaryHeatingType2), the secondary fuel and the
			// water type through SAP2005 helpers, then looks up FuelCode in the Fuel Prices table.
			// A missing row or an empty type clears the fuel and sets code "0".
			if(waterHeatingType == "None")
			{
				WaterHeatingFuel.Text = "None";
				FuelCodeWater.Text = "0";
			}
			else if(waterHeatingType != "")
			{
				primaryHeatingType2 = PrimaryHeatingType2;
				secondaryHeatingType1 = SecondaryHeatingType1.Text;
				primaryFuelType = SAP2005.GetPrimaryFuelType(primaryHeatingType2);
				secondaryFuelType = SAP2005.GetSecondaryFuelType(primaryFuelType, secondaryHeatingType1);
				waterHeatingFuel = SAP2005.GetWaterFuelType(primaryFuelType, "Not Applicable", secondaryFuelType, waterHeatingType);
				SAP2005SqlInterface objSAP2005Database = new SAP2005SqlInterface();
				strTable = "983 RdSAP2005-SAP - Fuel Prices";
				strMatch = "FuelCode";
				strWhere = "FuelType = " + objSAP2005Database.sqlText(waterHeatingFuel);
				if(objSAP2005Database.sqlFindField(strTable, strMatch, ref objLookup, strWhere, ""))
				{
					WaterHeatingFuel.Text = waterHeatingFuel;
					FuelCodeWater.Text = objLookup.ToString();
				}
				else
				{
					WaterHeatingFuel.Text = "";
					FuelCodeWater.Text = "0";
				}
			}
			else
			{
				WaterHeatingFuel.Text = "";
				FuelCodeWater.Text = "0";
			}
			// These types make all three cylinder lists N/A; any other type refills them with the
			// full option sets.
			if (waterHeatingType == "None" || waterHeatingType == "Community htg/CHP" || SAP2005.IsInstantaneous(waterHeatingType) || (waterHeatingType == "Combi boiler" || waterHeatingType == "Storage combi boiler" || waterHeatingType == "CPSU" || waterHeatingType == "Electric CPSU"))
			{
				SAP2005General.MakeListNA(ref CylinderSize);
				SAP2005General.MakeListNA(ref CylinderInsulationType);
				SAP2005General.MakeListNA(ref CylinderInsulationThickness);
			}
			else
			{
				SAP2005General.FillListPA(ref CylinderSize, new string[]{"No Access", "None", "Normal (90-130 litres)", "Medium (131-170 litres)", "Large (Greater than 170 litres)"});
				SAP2005General.FillListPA(ref CylinderInsulationType, new string[]{"No Access", "None", "Foam", "Jacket"});
				SAP2005General.FillListPA(ref CylinderInsulationThickness, new string[]{"12mm", "25mm", "38mm", "50mm", "80mm", "120mm", "160mm"});
			}
			// For these types, empty cylinder fields get defaults: Foam insulation, 25mm
			// thickness, and size Large for a 7-hour off-peak immersion or Normal otherwise.
			// Example: "Elec dual immersion (7-hour off-peak)" with no size gets "Large (Greater
			// than 170 litres)".
			if (waterHeatingType == "From main heating system" || waterHeatingType == "From secondary heating system" || SAP2005.IsElectricImmersion(waterHeatingType) || SAP2005.IsHeatExchanger(waterHeatingType) || waterHeatingType == "Gas Back Boiler")
			{
				if(CylinderSize.Text == "")
				{
					if(waterHeatingType.Contains("immersion (7-hour off-peak)"))
					{
						CylinderSize.Text = "Large (Greater than 170 litres)";
					}
					else
					{
						CylinderSize.Text = "Normal (90-130 litres)";
					}
				}
				if(cylinderInsulationType == "")
				{
					CylinderInsulationType.Text = "Foam";
				}
				if(cylinderInsulationThickness == "")
				{
					CylinderInsulationThickness.Text = "25mm";
				}
				// An immersion heater forces the cylinder stat on and locks it; the other cylinder
				// types leave it editable.
				if (SAP2005.IsElectricImmersion(waterHeatingType))
				{
					CylinderStatPresent.Enabled = false;
					CylinderStatPresent.Checked = true;
				}
				else
				{
					CylinderStatPresent.Enabled = true;
				}
				SolarHeatingPresent.Enabled = true;
			}
			else if(waterHeatingType == "CPSU" || waterHeatingType == "Electric CPSU")
			{
				
				// CPSU types, like the final catch-all branch, clear and lock both the cylinder
				// stat and the solar boxes. The combi branch enables both and leaves their checked
				// state unchanged.
				CylinderStatPresent.Enabled = false;
				CylinderStatPresent.Checked = false;
				SolarHeatingPresent.Enabled = false;
				SolarHeatingPresent.Checked = false;
			}
			else if(waterHeatingType == "Combi boiler" || waterHeatingType == "Storage combi boiler")
			{
				CylinderStatPresent.Enabled = true;
				SolarHeatingPresent.Enabled = true;
			}
			else
			{
				CylinderStatPresent.Enabled = false;
				CylinderStatPresent.Checked = false;
				SolarHeatingPresent.Enabled = false;
				SolarHeatingPresent.Checked = false;
			}
		}
		/// <summary>
		/// Responds to a cylinder size change for the cylinder types tested below. None or No
		/// Access fixes the insulation type to the same value and locks the cylinder stat, which is
		/// checked only for an immersion with No Access. Any real size restores the insulation list
		/// and unlocks the stat.
		/// </summary>
		private void CylinderSize_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			string waterHeatingType = null;
			string cylinderSize = null;
			waterHeatingType = WaterHeatingTypeRDSAP.Text;
			cylinderSize = CylinderSize.Text;
			if (waterHeatingType == "From main heating system" || waterHeatingType == "From secondary heating system" || SAP2005.IsElectricImmersion(waterHeatingType) || SAP2005.IsHeatExchanger(waterHeatingType) || waterHeatingType == "Gas Back Boiler")
			{
				if(cylinderSize == "None")
				{
					SAP2005General.MakeListNonSelectable(ref CylinderInsulationType, "None");
					CylinderStatPresent.Enabled = false;
					CylinderStatPresent.Checked = false;
				}
				else if(cylinderSize == "No Access")
				{
					SAP2005General.MakeListNonSelectable(ref CylinderInsulationType, "No Access");
					CylinderStatPresent.Enabled = false;
					if (SAP2005.IsElectricImmersion(waterHeatingType))
					{
						CylinderStatPresent.Checked = true;
					}
					else
					{
						CylinderStatPresent.Checked = false;
					}
				}
				else
				{
					SAP2005General.FillListPA(ref CylinderInsulationType, new string[]{"No Access", "None", "Foam", "Jacket"});
					CylinderStatPresent.Enabled = true;
				}
				// Called directly so the thickness list follows the insulation type just set,
				// rather than waiting for a change event.
				CylinderInsulationType_SelectedIndexChanged(new System.Object(), new System.EventArgs());
			}
		}
		/// <summary>
		/// Makes the thickness list N/A when the insulation is None or No Access, otherwise fills
		/// it with the full list; this applies only to the cylinder types tested. The local strings
		/// shadow the WaterHeatingType and CylinderInsulationType controls, which is why the list
		/// is read through this.
		/// </summary>
		private void CylinderInsulationType_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			string WaterHeatingType = null;
			string CylinderInsulationType = null;
			WaterHeatingType = WaterHeatingTypeRDSAP.Text;
			CylinderInsulationType = this.CylinderInsulationType.Text;
			if (WaterHeatingType == "From main heating system" || WaterHeatingType == "From secondary heating system" || SAP2005.IsElectricImmersion(WaterHeatingType) || SAP2005.IsHeatExchanger(WaterHeatingType) || WaterHeatingType == "Gas Back Boiler")
			{
				if(CylinderInsulationType == "None" || CylinderInsulationType == "No Access")
				{
					SAP2005General.MakeListNA(ref CylinderInsulationThickness);
				}
				else
				{
					SAP2005General.FillListPA(ref CylinderInsulationThickness, new string[]{"12mm", "25mm", "38mm", "50mm", "80mm", "120mm", "160mm"});
				}
			}
		}
		/// <summary>
		/// Looks up the fuel code of the secondary fuel, which SAP2005.GetSecondaryFuelType derives
		/// from the primary fuel and the secondary type. It then fills SecondaryHeatingType2 with
		/// the distinct subtypes in Order2 order. "None" makes the subtype list N/A instead. Under
		/// fCascade the water heating handler reruns, because the water fuel depends on the
		/// secondary fuel.
		/// </summary>
		private void SecondaryHeatingType1_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			string strTable = null;
			string strMatch = null;
			string strWhere = null;
			object objLookup = null;
			string primaryFuelType = null;
			string selectedSecondaryFuelType = null;

			SAP2005General.ShowHourglass(true);
			if(SecondaryHeatingType1.Text != "None")
			{
				SAP2005SqlInterface objSAP2005Database = new SAP2005SqlInterface();
				primaryFuelType = SAP2005.GetPrimaryFuelType(PrimaryHeatingType2);
				selectedSecondaryFuelType = SAP2005.GetSecondaryFuelType(primaryFuelType, SecondaryHeatingType1.Text);
				strTable = "983 RdSAP2005-SAP - Fuel Prices";
				strMatch = "FuelCode";
				strWhere = "FuelType = " + objSAP2005Database.sqlText(selectedSecondaryFuelType);
				if(objSAP2005Database.sqlFindField(strTable, strMatch, ref objLookup, strWhere, ""))
				{
					FuelCodeSecondary.Text = objLookup.ToString();
				}
				else
				{
					FuelCodeSecondary.Text = "0";
				}
				string strWhere1 = "";
				strWhere1 += "SELECT DISTINCT HeatingType2, Order2 ";
				strWhere1 += "FROM [983 RdSAP2005-Sap - Secondary Heating] ";
				strWhere1 += "WHERE (HeatingType1 = " + objSAP2005Database.sqlText(SecondaryHeatingType1.Text) + " AND ExcludeRDSAP = 0) ";
				strWhere1 += "ORDER BY Order2";
				objSAP2005Database.FillListDB(ref SecondaryHeatingType2, strWhere1);
				SecondaryHeatingType2.Enabled = true;
			}
			else if (SecondaryHeatingType1.Text == "None")
			{
				SAP2005General.MakeListNA(ref SecondaryHeatingType2);
			}
			if (fCascade)
			{
				WaterHeatingTypeRDSAP_SelectedIndexChanged(new System.Object(), new System.EventArgs());
			}
			SAP2005General.ShowHourglass(false);
		}
		/// <summary>
		/// Previous and Next both go through NavigateMenu, with false for backward and true for
		/// forward.
		/// </summary>
		private void MenuItemPrevious_Click(System.Object sender, System.EventArgs e)
		{
			NavigateMenu(false);
		}
		private void MenuItemNext_Click(System.Object sender, System.EventArgs e)
		{
			NavigateMenu(true);
		}
		/// <summary>
		/// Wall length is editable only for "Unheated Corridor"; any other corridor type resets it
		/// to "0" and locks it.
		/// </summary>
		private void BlockCorridorType_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			if (BlockCorridorType.Text == "Unheated Corridor")
			{
				BlockWallLength.Enabled = true;
			}
			else
			{
				BlockWallLength.Text = "0";
				BlockWallLength.Enabled = false;
			}
		}
		/// <summary>
		/// Sets the control heating code to "2699" when there is no primary heating. Otherwise it
		/// looks up HeatingCode by intSelectedGroup and control type, giving "0" when the control
		/// type is empty, is "Not Applicable" or has no matching row. The group comes from the
		/// boiler handlers, so this result depends on them having run first.
		/// </summary>
		private void PrimaryHeatingControlType_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			string strTable = null;
			string strMatch = null;
			string strWhere = null;
			object objLookup = null;
			if(PrimaryHeatingType1.Text == "None")
			{
				HeatingCodeControls = "2699";
			}
			else
			{
				if (PrimaryHeatingControlType.Text != "" & PrimaryHeatingControlType.Text != "Not Applicable")
				{
					SAP2005SqlInterface objSAP2005Database = new SAP2005SqlInterface();
					strTable = "983 RdSAP2005-SAP - Heating System Controls";
					strMatch = "HeatingCode";
					strWhere = "[Group] = " + intSelectedGroup + " AND ControlType = " + objSAP2005Database.sqlText(PrimaryHeatingControlType.Text) + " AND ExcludeRdSAP = 0";
					if(objSAP2005Database.sqlFindField(strTable, strMatch, ref objLookup, strWhere, ""))
					{
						HeatingCodeControls = objLookup.ToString();
					}
					else
					{
						HeatingCodeControls = "0";
					}
				}
				else
				{
					HeatingCodeControls = "0";
				}
			}
		}
		/// <summary>
		/// Looks up the secondary heating code from both levels; it is "0" when either level is
		/// empty, when the first is "None", or when no row matches.
		/// </summary>
		private void SecondaryHeatingType2_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			string strTable;
			string strMatch;
			string strWhere;
			object objLookup = null;
			string secondaryHeatingType1 = SecondaryHeatingType1.Text;
			string secondaryHeatingType2 = SecondaryHeatingType2.Text;
			if(secondaryHeatingType1 != "" && secondaryHeatingType1 != "None" && secondaryHeatingType2 != "")
			{
				Core.Utilities.CreateSqlServer();
				SAP2005SqlInterface objSAP2005Database = new SAP2005SqlInterface();
				strTable = "983 RdSAP2005-SAP - Secondary Heating";
				strMatch = "HeatingCode";
				strWhere = "HeatingType1 = " + SqlText(secondaryHeatingType1) + " AND HeatingType2 = " + SqlText(secondaryHeatingType2);
				if(objSAP2005Database.sqlFindField(strTable, strMatch, ref objLookup, strWhere, ""))
				{
					HeatingCodeSecondary.Text = objLookup.ToString();
				}
				else
				{
					HeatingCodeSecondary.Text = "0";
				}
			}
			else
			{
				HeatingCodeSecondary.Text = "0";
			}
		}
		/// <summary>
		/// Upper-cases the postcode as it is typed. Replacing Text moves the caret, so Select is
		/// called from the end of the text to put the caret back after the last character.
		/// </summary>
		private void Postcode_TextChanged(object sender, EventArgs e)
		{
			Postcode.Text = Postcode.Text.ToUpper();
			Postcode.Select(Postcode.Text.Length, 1);
		}
	}
}
