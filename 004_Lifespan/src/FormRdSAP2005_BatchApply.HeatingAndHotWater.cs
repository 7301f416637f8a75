/*
 * Event handlers for a batch-apply form that keep the heating and hot-water choices consistent
 * while the user picks options. Each selection runs lookups through a new SAP2005SqlInterface and
 * copies the matched row into shared form state (intSelectedGroup, the fSelected flags, the
 * strSelected store fields and the heating codes). It then refills, fixes or disables the
 * dependent lists and checkboxes. Primary heating flows from type 3 to type 4, then to the meter
 * type, and ends in RefreshWaterHeating, while boiler-database choices enter through
 * BoilerVersion. The intSelectedGroup value set by either path later filters the control list, the
 * control code lookup and the secondary list. fCascade decides whether a handler calls the next
 * one in the chain and whether it turns the hourglass off.
 */
using Lifespan;

using Lifespan.Core;
using System;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace Lifespan
{
	public partial class FormRdSAP2005_BatchApply : System.Windows.Forms.Form
	{
		#region Boiler Model

		/// <summary>
		/// Acts only when the fuel, a boiler-database source, manufacturer, model and version are
		/// all filled in. It looks up that exact boiler and copies its columns into the
		/// selected-boiler fields; when no row is found it resets them to zero, false or "Not
		/// Applicable". It then constrains the water heating and flue lists, fixes the group at 1
		/// and reloads the control list. RefreshWaterHeating is called first, so it sees the state
		/// from before this lookup.
		/// </summary>
		private void BoilerVersion_SelectedIndexChanged(object sender, EventArgs e)
		{
			RefreshWaterHeating();
			string sqlWhere = "";
			SqlDataReader dr = null;
			// One interface instance serves both the boiler lookup and the control-list fill at
			// the end of the method.
			SAP2005SqlInterface SAP2005Sql = new SAP2005SqlInterface();

			// if all fields are correct...
			if (this.PrimaryHeatingType2RDSAP.Text != "" & SAP2005.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text) & BoilerManufacturer.Text != "" & BoilerModel.Text != "" & BoilerVersion.Text != "")
			{
				// SQL to open the dataset
				sqlWhere = sqlWhere + "Fuel = " + SAP2005Sql.sqlText(PrimaryHeatingType2RDSAP.Text) + " AND ";
				// The criteria are joined with AND, so a row must match fuel, brand, model and
				// version together; each text value goes through sqlText before it is
				// concatenated.
				sqlWhere = sqlWhere + "Brand = " + SAP2005Sql.sqlText(BoilerManufacturer.Text) + " AND ";
				sqlWhere = sqlWhere + "Model = " + SAP2005Sql.sqlText(BoilerModel.Text) + " AND ";
				sqlWhere = sqlWhere + "Version = " + SAP2005Sql.sqlText(BoilerVersion.Text);
				// The boolean result picks the branch: true reads the boiler's columns, false
				// clears every selected-boiler field so that no value from an earlier boiler
				// survives.
				if (SAP2005Sql.sqlOpenDR(ref dr, this.BoilerTableName, "", sqlWhere, "", 0))
				{
					// The database version and date are captured only when a row matches, then
					// copied into BoilerDatabaseVersion and BoilerDatabaseDate just below.
					SAP2005.GetBoilerDatabaseVersion(ref strSelectedBoilerDatabaseVersion, ref objSelectedBoilerDatabaseDate);

					this.lngSelectedBoilerCode = Convert.ToInt64(dr["BoilerCode"]);
					this.BoilerCode = dr["BoilerCode"].ToString();
					this.BoilerDatabaseVersion = strSelectedBoilerDatabaseVersion;
					this.BoilerDatabaseDate = objSelectedBoilerDatabaseDate.ToString();
					// On this path HeatingCodePrimary is "0" in both branches; only
					// PrimaryHeatingType4_SelectedIndexChanged fills it from the HeatingCode
					// column.
					this.HeatingCodePrimary = "0";
					this.lngSelectedManufacturerCode = Convert.ToInt64(dr["ManufacturerCode"]);
					// Micro-cogeneration boilers get an efficiency of 0 without reading the
					// Efficiency column. The other sources parse that column through its string
					// form, so a non-numeric value raises a FormatException.
					if (BoilerSelect.Text == "Boiler Efficiency Database (Micro-Cogeneration)")
					{
						this.dblSelectedBoilerEfficiency = 0;
					}
					else
					{
						this.dblSelectedBoilerEfficiency = Convert.ToDouble(dr["Efficiency"].ToString());
					}
					// Only the Gas-LPG-Oil source reads the store, manufacture-year, condensing
					// and fan columns. Solid Fuel reads only FanAssistance, and any other source
					// reads only Condensing; the store fields that are not read get "Not
					// Applicable" or 0.
					if (BoilerSelect.Text == "Boiler Efficiency Database (Gas-LPG-Oil)")
					{
						this.strSelectedStoreType = dr["StoreType"].ToString();
						this.dblSelectedStoreVolume = Convert.ToDouble(dr["StoreVolume"]);
						this.strSelectedStoreInsulationType = dr["StoreInsulationType"].ToString();
						this.intSelectedStoreInsulationThickness = Convert.ToInt16(dr["StoreInsulationThickness"]);
						this.strSelectedLastYearOfManufacture = dr["LastYearOfManufacture"].ToString();
						// The flags come from exact text matches: Condensing must read
						// "Condensing" and FanAssistance must read "Yes". Any other text,
						// including a different case, gives false.
						this.fSelectedCondensing = dr["Condensing"].ToString() == "Condensing";
						this.fSelectedAutoFanAssisted = dr["FanAssistance"].ToString() == "Yes";
					}
					else if (BoilerSelect.Text == "Boiler Efficiency Database (Solid Fuel)")
					{
						this.strSelectedStoreType = "Not Applicable";
						this.dblSelectedStoreVolume = 0;
						this.strSelectedStoreInsulationType = "Not Applicable";
						this.intSelectedStoreInsulationThickness = 0;
						this.strSelectedLastYearOfManufacture = "Not Applicable";
						this.fSelectedCondensing = false;
						this.fSelectedAutoFanAssisted = dr["FanAssistance"].ToString() == "Yes";
					}
					else
					{
						this.strSelectedStoreType = "Not Applicable";
						this.dblSelectedStoreVolume = 0;
						this.strSelectedStoreInsulationType = "Not Applicable";
						this.intSelectedStoreInsulationThickness = 0;
						this.strSelectedLastYearOfManufacture = "Not Applicable";
						this.fSelectedCondensing = dr["Condensing"].ToString() == "Condensing";
						this.fSelectedAutoFanAssisted = false;
					}
					// MainType and FlueType are read for every source. The combi and warm-air
					// flags are always cleared here, so the water heating limits below are driven
					// by the store type and main type text instead.
					this.strSelectedMainType = dr["MainType"].ToString();
					this.strSelectedFlueType = dr["FlueType"].ToString();
					this.fSelectedWarmAir = false;
					this.fSelectedFanAssisted = false;
					this.fSelectedAutoCombi = false;
					this.fSelectedCombi = false;
					this.fSelectedStorageCombi = false;
				}
				else
				{
					// The failed-lookup branch leaves strSelectedFlueType as "Not Applicable",
					// which later makes the flue list offer both choices.
					this.strSelectedBoilerDatabaseVersion = "";
					this.objSelectedBoilerDatabaseDate = null;
					this.lngSelectedBoilerCode = 0;
					this.BoilerCode = "0";
					this.HeatingCodePrimary = "0";
					this.lngSelectedManufacturerCode = 0;
					this.dblSelectedBoilerEfficiency = 0;
					this.strSelectedStoreType = "Not Applicable";
					this.dblSelectedStoreVolume = 0;
					this.strSelectedStoreInsulationType = "Not Applicable";
					this.intSelectedStoreInsulationThickness = 0;
					this.strSelectedLastYearOfManufacture = "Not Applicable";
					this.fSelectedCondensing = false;
					this.strSelectedMainType = "Not Applicable";
					this.fSelectedAutoFanAssisted = false;
					this.strSelectedFlueType = "Not Applicable";
					this.fSelectedWarmAir = false;
					this.fSelectedFanAssisted = false;
					this.fSelectedAutoCombi = false;
					this.fSelectedCombi = false;
					this.fSelectedStorageCombi = false;

				}
				// The reader is closed before any control is touched, whichever branch ran.
				SAP2005Sql.sqlCloseDR(ref dr);

				// Every source writes the stored efficiency into the box. Only the
				// micro-cogeneration and Gas-LPG-Oil sources go on to restrict
				// WaterHeatingTypeRDSAP.
				if (BoilerSelect.Text == "Boiler Efficiency Database (Solid Fuel)")
				{
					//' Just enable the Efficiency Field for Solid Fuel boilers
					this.BoilerEfficiency.Text = this.dblSelectedBoilerEfficiency.ToString();
				}
				else if (BoilerSelect.Text == "Boiler Efficiency Database (Micro-Cogeneration)")
				{
					this.BoilerEfficiency.Text = this.dblSelectedBoilerEfficiency.ToString();

					if (this.strSelectedStoreType == "Within")
					{
						SAP2005General.MakeListNonSelectable(ref this.WaterHeatingTypeRDSAP, "Micro-Cogeneration");
					}
				}
				else if (BoilerSelect.Text == "Boiler Efficiency Database (Gas-LPG-Oil)")
				{
					BoilerEfficiency.Text = this.dblSelectedBoilerEfficiency.ToString();
					// The tests run in order and the first match wins: a store type containing
					// "Storage Combination Boiler", then "CPSU", then a "Combi" main type. If none
					// applies and WaterHeatingType is empty, it defaults to "From main heating
					// system".
					if (this.strSelectedStoreType.Contains("Storage Combination Boiler"))
					{
						SAP2005General.MakeListNonSelectable(ref this.WaterHeatingTypeRDSAP, "Storage combi boiler");
						//' Allow store combis
					}
					else if (SAP2005General.NullToZLS(this.strSelectedStoreType) == "CPSU")
					{
						SAP2005General.MakeListNonSelectable(ref this.WaterHeatingTypeRDSAP, "CPSU");
					}
					else if (this.strSelectedMainType == "Combi")
					{
						SAP2005General.MakeListNonSelectable(ref this.WaterHeatingTypeRDSAP, "Combi boiler");
					}
					else if (WaterHeatingType.Text == "")
					{
						this.WaterHeatingType.Text = "From main heating system";
					}
				}

				// The boiler-database path always uses group 1, which both the control query below
				// and PrimaryHeatingControlType_SelectedIndexChanged filter on.
				intSelectedGroup = 1;

				// populate the appropriate flue types
				if (this.strSelectedFlueType == "Open")
				{
					SAP2005General.MakeListNonSelectable(ref this.FlueType, "Open");
				}
				else if (this.strSelectedFlueType == "Room Sealed")
				{
					SAP2005General.MakeListNonSelectable(ref this.FlueType, "Room Sealed");
				}
				else
				{
					SAP2005General.FillListPA(ref this.FlueType, new string[] { "Open", "Room Sealed" });
				}

				SAP2005General.FillListPA(ref this.PrimaryHeatingEmitterType, new string[] { "Radiators", "Underfloor" });


				// The checkbox is disabled so the fan assistance taken from the boiler row cannot
				// be changed by hand.
				FanAssistedPresent.Enabled = false;
				FanAssistedPresent.Checked = fSelectedAutoFanAssisted;
				if (fSelectedAutoFanAssisted)
				{
					FanAssistedPresent.Checked = true;
				}

				// adjust controls as required
				sqlWhere = "";
				// The whole SELECT is built here and passed to FillListDB. It returns distinct
				// ControlType and ControlOrder pairs sorted by ControlOrder and skips rows flagged
				// ExcludeRDSAP; the group is concatenated as a number, for example "[Group] = 1
				// AND ExcludeRDSAP = 0".
				sqlWhere += "SELECT DISTINCT ControlType, ControlOrder ";
				sqlWhere += "FROM [983 RdSAP2005-Sap - Heating System Controls] ";
				sqlWhere += "WHERE (";
				sqlWhere += "[Group] = " + intSelectedGroup + " AND ";
				sqlWhere += "ExcludeRDSAP = 0";
				sqlWhere += ") ";
				sqlWhere += "ORDER BY ControlOrder";

				SAP2005Sql.FillListDB(ref this.PrimaryHeatingControlType, sqlWhere);
			}
		}
		#endregion

		#region PrimaryHeatingType3

		/// <summary>
		/// When heating type 1 is neither "None", community nor empty, and the fuel and type 3 are
		/// set, fills PrimaryHeatingType4 with the distinct BoilerOptions for that combination.
		/// With fCascade set it then reruns the type-4 logic at once, so the lists further down
		/// follow the new option list.
		/// </summary>
		private void PrimaryHeatingType3_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string sqlWhere = "";

			// first populate the fourth combo box
			if (PrimaryHeatingType1.Text != "None" & !SAP2005.IsCommunity(this.PrimaryHeatingType1.Text) & PrimaryHeatingType1.Text != "")
			{
				if (PrimaryHeatingType2RDSAP.Text != "" & PrimaryHeatingType3.Text != "")
				{
					SAP2005General.ShowHourglass(true);

					SAP2005SqlInterface SAP2005Sql = new SAP2005SqlInterface();
					// All three earlier selections plus the ExcludeRDSAP flag narrow the option
					// list, sorted alphabetically by BoilerOptions.
					sqlWhere += "SELECT DISTINCT BoilerOptions ";
					sqlWhere += "FROM [983 RdSAP2005-Sap - Heating Systems] ";
					sqlWhere += "WHERE (";
					sqlWhere += "PrimaryHeatingType = " + SAP2005Sql.sqlText(this.PrimaryHeatingType1.Text) + " AND ";
					sqlWhere += "PrimaryHeatingFuelRDSAP = " + SAP2005Sql.sqlText(this.PrimaryHeatingType2RDSAP.Text) + " AND ";
					sqlWhere += "BoilerType = " + SAP2005Sql.sqlText(this.PrimaryHeatingType3.Text) + " AND ";
					sqlWhere += "ExcludeRDSAP = 0";
					sqlWhere += ") ";
					sqlWhere += "ORDER BY BoilerOptions";
					SAP2005Sql.FillListDB(ref this.PrimaryHeatingType4, sqlWhere);

					// cascade the changes to the subsequent box
					if (fCascade)
					{
						// The sender and EventArgs are throwaway objects that the handler never
						// reads; the call only reruns its logic against the refilled list.
						PrimaryHeatingType4_SelectedIndexChanged(new object(), new System.EventArgs());
					}

					if (fCascade)
					{
						SAP2005General.ShowHourglass(false);
					}
				}
			}
		}
		#endregion

		#region PrimaryHeatingType4
		/// <summary>
		/// For the "SAP 2005 Table 4b" and "Manufacturers Declared Value" sources, reads the
		/// Heating Systems row for the four selections. It stores the row's group, flags, heating
		/// code and fuel, and from them sets the flue, fan, emitter, meter, water heating and
		/// control lists. Other sources leave that state unchanged here. RefreshWaterHeating runs
		/// at the end even when the guards fail.
		/// </summary>
		private void PrimaryHeatingType4_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string strBoilerDataSelect = null;
			string strTableName = null;
			string sqlWhere = "";
			SqlDataReader dr = null;
			bool singleRate = false;
			bool offPeakSelected = false;
			bool off10PeakSelected = false;
			SAP2005SqlInterface SAP2005Sql;

			// The hourglass is shown on every call and is hidden at the end only under fCascade.
			SAP2005General.ShowHourglass(true);

			// Make sure all fields are OK
			if (this.PrimaryHeatingType1.Text != "None" & !SAP2005.IsCommunity(this.PrimaryHeatingType1.Text) & PrimaryHeatingType1.Text != "")
			{
				if (PrimaryHeatingType2RDSAP.Text != "" & PrimaryHeatingType3.Text != "" & PrimaryHeatingType4.Text != "")
				{
					SAP2005Sql = new SAP2005SqlInterface();
					strBoilerDataSelect = BoilerSelect.Text;
					// The current water heating type is captured before anything changes, so the
					// combi rules below compare against the earlier choice.
					var strSelectedWaterHeatingType = SAP2005General.NullToZLS(WaterHeatingType.Text);

					// Boiler-database sources are excluded here; their data comes from
					// BoilerVersion_SelectedIndexChanged.
					if (strBoilerDataSelect == "SAP 2005 Table 4b" | strBoilerDataSelect == "Manufacturers Declared Value")
					{
						// Retrieve boiler characteristics from the heating systems table
						strTableName = "983 RdSAP2005-SAP - Heating Systems";
						sqlWhere = "";
						sqlWhere += "PrimaryHeatingType = " + SAP2005Sql.sqlText(this.PrimaryHeatingType1.Text) + " AND ";
						sqlWhere += "PrimaryHeatingFuelRDSAP = " + SAP2005Sql.sqlText(this.PrimaryHeatingType2RDSAP.Text) + " AND ";
						sqlWhere += "BoilerType = " + SAP2005Sql.sqlText(this.PrimaryHeatingType3.Text) + " AND ";
						sqlWhere += "BoilerOptions = " + SAP2005Sql.sqlText(this.PrimaryHeatingType4.Text) + " AND ";
						sqlWhere += "ExcludeRDSAP = 0";

						// Defaults
						this.lngSelectedBoilerCode = 0;
						SAP2005.GetBoilerDatabaseVersion(ref strSelectedBoilerDatabaseVersion, ref objSelectedBoilerDatabaseDate);

						this.strSelectedStoreType = "Not Applicable";
						this.dblSelectedStoreVolume = 0;
						this.strSelectedStoreInsulationType = "Not Applicable";
						this.intSelectedStoreInsulationThickness = 0;
						this.strSelectedLastYearOfManufacture = "Not Applicable";
						this.strSelectedMainType = "Not Applicable";
						this.strSelectedFlueType = "Not Applicable";

						if (SAP2005Sql.sqlOpenDR(ref dr, strTableName, "", sqlWhere, "", 0))
						{
							// Only Table 4b takes its efficiency from the row. With "Manufacturers
							// Declared Value" a matched row keeps the earlier
							// dblSelectedBoilerEfficiency, and the efficiency box below is not
							// overwritten.
							if (strBoilerDataSelect == "SAP 2005 Table 4b")
							{
								this.dblSelectedBoilerEfficiency = Convert.ToDouble(dr["Efficiency"]);
							}

							this.intSelectedGroup = Convert.ToInt32(dr["Group"]);
							this.fSelectedAutoFanAssisted = Convert.ToBoolean(dr["AutoFanAssisted"]);
							this.fSelectedWarmAir = Convert.ToBoolean(dr["WarmAir"]);
							this.fSelectedCondensing = Convert.ToBoolean(dr["Condensing"]);
							this.fSelectedFanAssisted = Convert.ToBoolean(dr["FanAssisted"]);
							this.fSelectedAutoCombi = Convert.ToBoolean(dr["AutoCombi"]);
							this.fSelectedCombi = Convert.ToBoolean(dr["Combi"]);
							this.fSelectedStorageCombi = Convert.ToBoolean(dr["StorageCombi"]);
							this.HeatingCodePrimary = dr["HeatingCode"].ToString();
							// PrimaryHeatingType2 gets the table's PrimaryHeatingFuel column
							// rather than the RdSAP fuel label. GetPrimaryFuelType later reads
							// this field when the water and secondary fuels are worked out.
							this.PrimaryHeatingType2 = dr["PrimaryHeatingFuel"].ToString();
						}
						else
						{
							this.dblSelectedBoilerEfficiency = 0;
							this.intSelectedGroup = 0;
							this.fSelectedAutoFanAssisted = false;
							this.fSelectedWarmAir = false;
							this.fSelectedCondensing = false;
							this.fSelectedFanAssisted = false;
							this.fSelectedAutoCombi = false;
							this.fSelectedCombi = false;
							this.fSelectedStorageCombi = false;
							this.HeatingCodePrimary = "0";
							this.PrimaryHeatingType2 = "";
						}
						SAP2005Sql.sqlCloseDR(ref dr);
						// BoilerDatabaseVersion and BoilerDatabaseDate are filled directly by ref
						// here, unlike the database path, which copies them from the strSelected
						// fields.
						SAP2005.GetBoilerDatabaseVersion(ref BoilerDatabaseVersion, ref BoilerDatabaseDate);
						BoilerCode = "0";

						if (strBoilerDataSelect == "SAP 2005 Table 4b")
						{
							BoilerEfficiency.Text = dblSelectedBoilerEfficiency.ToString();
						}
						// update flue options
						if (intSelectedGroup == 1)
						{
							if (!SAP2005.IsElectric(PrimaryHeatingType2RDSAP.Text))
							{
								SAP2005General.FillListPA(ref FlueType, new string[] { "Open", "Room Sealed" });
							}
							else
							{
								SAP2005General.MakeListNA(ref FlueType);
							}
						}
						else if (intSelectedGroup == 5)
						{
							SAP2005General.FillListPA(ref FlueType, new string[] { "Open", "Room Sealed" });

						}
						else if (fSelectedAutoFanAssisted)
						{
							SAP2005General.FillListPA(ref FlueType, new string[] { "Open", "Room Sealed" });
						}
						else
						{
							SAP2005General.MakeListNA(ref FlueType);
						}
						// Make the check boxes selectable/deselectable as required.
						if (PrimaryHeatingType3.Text == "Gas boilers post 1998")
						{
							FanAssistedPresent.Enabled = true;
						}
						else if (fSelectedAutoFanAssisted)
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

						// Emitter choices apply only to groups 1 and 2; every other group gets a
						// not-applicable list.
						if (intSelectedGroup == 1 | intSelectedGroup == 2)
						{
							SAP2005General.FillListPA(ref PrimaryHeatingEmitterType, new string[] { "Radiators", "Underfloor" });
						}
						else
						{
							SAP2005General.MakeListNA(ref PrimaryHeatingEmitterType);
						}

						// Find electricity record
						if (PrimaryHeatingType2RDSAP.Text == "Electricity")
						{
							// Electricity (standard)
							strTableName = "983 RdSAP2005-SAP - Heating Systems";
							sqlWhere = "";
							sqlWhere += "PrimaryHeatingType = " + SAP2005Sql.sqlText(this.PrimaryHeatingType1.Text) + " AND ";
							sqlWhere += "PrimaryHeatingFuel = " + SAP2005Sql.sqlText("Electricity (standard)") + " AND ";
							sqlWhere += "BoilerType = " + SAP2005Sql.sqlText(this.PrimaryHeatingType3.Text) + " AND ";
							sqlWhere += "BoilerOptions = " + SAP2005Sql.sqlText(this.PrimaryHeatingType4.Text) + " AND ";
							sqlWhere += "ExcludeRDSAP = 0";

							if (SAP2005Sql.sqlHasRecords(strTableName, sqlWhere))
							{
								singleRate = true;
							}

							// Electricity (7-hour off-peak)
							strTableName = "983 RdSAP2005-SAP - Heating Systems";
							sqlWhere = "";
							sqlWhere += "PrimaryHeatingType = " + SAP2005Sql.sqlText(this.PrimaryHeatingType1.Text) + " AND ";
							sqlWhere += "PrimaryHeatingFuel = " + SAP2005Sql.sqlText("Electricity (7-hour off-peak)") + " AND ";
							sqlWhere += "BoilerType = " + SAP2005Sql.sqlText(this.PrimaryHeatingType3.Text) + " AND ";
							sqlWhere += "BoilerOptions = " + SAP2005Sql.sqlText(this.PrimaryHeatingType4.Text) + " AND ";
							sqlWhere += "ExcludeRDSAP = 0";

							if (SAP2005Sql.sqlHasRecords(strTableName, sqlWhere))
							{
								offPeakSelected = true;
								off10PeakSelected = true;
							}

							// Electricity (10-hour off-peak)
							if (!offPeakSelected)
							{
								strTableName = "983 RdSAP2005-SAP - Heating Systems";
								sqlWhere = "";
								sqlWhere += "PrimaryHeatingType = " + SAP2005Sql.sqlText(this.PrimaryHeatingType1.Text) + " AND ";
								sqlWhere += "PrimaryHeatingFuel = " + SAP2005Sql.sqlText("Electricity (10-hour off-peak)") + " AND ";
								sqlWhere += "BoilerType = " + SAP2005Sql.sqlText(this.PrimaryHeatingType3.Text) + " AND ";
								sqlWhere += "BoilerOptions = " + SAP2005Sql.sqlText(this.PrimaryHeatingType4.Text) + " AND ";
								sqlWhere += "ExcludeRDSAP = 0";

								if (SAP2005Sql.sqlHasRecords(strTableName, sqlWhere))
								{
									off10PeakSelected = true;
								}
							}

							SAP2005General.FillListPA(ref MeterType, new string[] { "Unknown" });
							if (singleRate)
							{
								MeterType.Items.Add("Single");
							}
							if (off10PeakSelected)
							{
								MeterType.Items.Add("Dual");
							}
							if (PropertyRegion == "Scotland")
							{
								MeterType.Items.Add("24-hour");
							}
							// SaveMeterType is written back after the refill, so the earlier meter
							// choice is restored against the new list before the cascade runs.
							MeterType.Text = SaveMeterType;
							if (fCascade)
							{
								MeterType_SelectedIndexChanged(new object(), new EventArgs());
							}
						}

						// update water heating type
						if (fSelectedAutoCombi)
						{
							if (fSelectedStorageCombi)
							{
								if (strSelectedWaterHeatingType != "Combi boiler" & strSelectedWaterHeatingType != "Storage combi boiler")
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
								if (strSelectedWaterHeatingType == "Storage combi boiler")
								{
									WaterHeatingType.Text = "From main heating system";
								}
							}
						}
						else
						{
							if (strSelectedWaterHeatingType == "Combi boiler" | strSelectedWaterHeatingType == "Storage combi boiler")
							{
								WaterHeatingType.Text = "From main heating system";
							}
						}

						// update controls
						sqlWhere = "";
						sqlWhere += "SELECT DISTINCT ControlType, ControlOrder ";
						sqlWhere += "FROM [983 RdSAP2005-Sap - Heating System Controls] ";
						sqlWhere += "WHERE (";
						sqlWhere += "[Group] = " + intSelectedGroup + " AND ";
						sqlWhere += "ExcludeRDSAP = 0";
						sqlWhere += ") ";
						sqlWhere += "ORDER BY ControlOrder";

						SAP2005Sql.FillListDB(ref PrimaryHeatingControlType, sqlWhere);
					}
				}
			}
			if (fCascade)
			{
				SAP2005General.ShowHourglass(false);
			}
			// This runs on every call, after all the state above has been updated.
			RefreshWaterHeating();
		}
		#endregion

		#region WaterHeatingType
		/// <summary>
		/// Maps the RdSAP water-heating label to the internal WaterHeatingType, then derives its
		/// heating code, fuel and fuel code. Finally it enables, fills or locks the cylinder lists
		/// and the cylinder-stat and solar checkboxes to suit that type.
		/// </summary>
		private void WaterHeatingTypeRDSAP_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string strTableName = null;
			string strFieldName = null;
			string sqlWhere = null;
			object objHeatingFuelCode = null;
			string strPrimaryHeatingType2 = null;
			string strSecondaryHeatingType1 = null;
			string strPrimaryFuel = null;
			string strSecondaryFuel = null;
			string strHeatingFuel = null;
			string strWaterHeatingType = null;
			string strWaterHeatingTypeRDSAP = null;
			string strListWaterHeatingSize = null;
			string strListWaterHeatingInsulationType = null;
			string strListWaterHeatingInsulationThickness = null;

			// make sure flags are appropriately set
			strWaterHeatingTypeRDSAP = WaterHeatingTypeRDSAP.Text;
			strListWaterHeatingSize = CylinderSize.Text;
			// The insulation type and thickness are read before the lists are refilled below, so
			// their defaults apply only when they were empty beforehand.
			strListWaterHeatingInsulationType = CylinderInsulationType.Text;
			strListWaterHeatingInsulationThickness = CylinderInsulationThickness.Text;

			// Only the three electric immersion labels are renamed, for example "Electric single
			// immersion" becomes "Elec single immersion (7-hour off-peak)". Every other label is
			// copied through unchanged.
			switch (strWaterHeatingTypeRDSAP)
			{
				case "Electric immersion":
					{
						WaterHeatingType.Text = "Elec standard immersion";
						break;
					}
				case "Electric single immersion":
					{
						WaterHeatingType.Text = "Elec single immersion (7-hour off-peak)";
						break;
					}
				case "Electric dual immersion":
					{
						WaterHeatingType.Text = "Elec dual immersion (7-hour off-peak)";
						break;
					}
				default:
					WaterHeatingType.Text = strWaterHeatingTypeRDSAP;
					break;
			}

			strWaterHeatingType = WaterHeatingType.Text;
			// Cases are tried in order, the fixed labels first and then the IsElectricImmersion
			// and IsElectricInstantaneous guards at their positions. A label matching none of them
			// gets code "0".
			switch (strWaterHeatingType)
			{
				case "From main heating system":
				case "Community htg/CHP":
				case "Combi boiler":
				case "Storage combi boiler":
				case "CPSU":
				case "Electric CPSU":
					{
						HeatingCodeWater.Text = "901";
						break;
					}
				case "From secondary heating system":
					{
						HeatingCodeWater.Text = "902";
						break;
					}
				case var _ when SAP2005.IsElectricImmersion(strWaterHeatingType):
					{
						HeatingCodeWater.Text = "903";
						break;
					}
				case "Gas Back Boiler":
					{
						HeatingCodeWater.Text = "904";
						break;
					}
				case "Heat exchanger (pre-1998)":
					{
						HeatingCodeWater.Text = "905";
						break;
					}
				case "Heat exchanger (post-1998)":
					{
						HeatingCodeWater.Text = "906";
						break;
					}
				case "Gas single point":
					{
						HeatingCodeWater.Text = "907";
						break;
					}
				case "Gas multi point":
					{
						HeatingCodeWater.Text = "908";
						break;
					}
				case var _ when SAP2005.IsElectricInstantaneous(strWaterHeatingType):
					{
						HeatingCodeWater.Text = "909";
						break;
					}
				case "None":
					{
						HeatingCodeWater.Text = "999";
						break;
					}
				default:
					HeatingCodeWater.Text = "0";
					break;
			}

			// "None" gives fuel "None" with code 0, and an empty type clears both fields. Any
			// other type derives its fuel from the primary fuel (based on PrimaryHeatingType2 from
			// the type-4 handler), the secondary fuel and the water type, then looks up its
			// FuelCode in Fuel Prices; with no match the fuel is cleared and the code set to 0.
			if (strWaterHeatingType == "None")
			{
				WaterHeatingFuel.Text = "None";
				FuelCodeWater.Text = "0";
			}
			else if (strWaterHeatingType != "")
			{
				strPrimaryHeatingType2 = PrimaryHeatingType2;
				strSecondaryHeatingType1 = SecondaryHeatingType1.Text;
				strPrimaryFuel = SAP2005.GetPrimaryFuelType(strPrimaryHeatingType2);
				strSecondaryFuel = SAP2005.GetSecondaryFuelType(strPrimaryFuel, strSecondaryHeatingType1);
				strHeatingFuel = SAP2005.GetWaterFuelType(strPrimaryFuel, "Not Applicable", strSecondaryFuel, strWaterHeatingType);

				// Get code for Database selection
				SAP2005SqlInterface SAP2005Sql = new SAP2005SqlInterface();
				strTableName = "983 RdSAP2005-SAP - Fuel Prices";
				strFieldName = "FuelCode";
				sqlWhere = "FuelType = " + SAP2005Sql.sqlText(strHeatingFuel);

				if (SAP2005Sql.sqlFindField(strTableName, strFieldName, ref objHeatingFuelCode, sqlWhere, ""))
				{
					WaterHeatingFuel.Text = strHeatingFuel;
					FuelCodeWater.Text = objHeatingFuelCode.ToString();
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

			// Types with no separate cylinder (none, community, instantaneous, combi and CPSU) get
			// not-applicable cylinder lists. All other types get the full size, insulation and
			// thickness choices.
			if (strWaterHeatingType == "None" | strWaterHeatingType == "Community htg/CHP" | SAP2005.IsInstantaneous(strWaterHeatingType) | strWaterHeatingType == "Combi boiler" | strWaterHeatingType == "Storage combi boiler" | strWaterHeatingType == "CPSU" | strWaterHeatingType == "Electric CPSU")
			{
				SAP2005General.MakeListNA(ref CylinderSize);
				SAP2005General.MakeListNA(ref CylinderInsulationType);
				SAP2005General.MakeListNA(ref CylinderInsulationThickness);
			}
			else
			{
				SAP2005General.FillListPA(ref CylinderSize, new string[] { "No Access", "None", "Normal (90-130 litres)", "Medium (131-170 litres)", "Large (Greater than 170 litres)" });
				SAP2005General.FillListPA(ref CylinderInsulationType, new string[] { "No Access", "None", "Foam", "Jacket" });
				SAP2005General.FillListPA(ref CylinderInsulationThickness, new string[] { "12mm", "25mm", "38mm", "50mm", "80mm", "120mm", "160mm" });
			}
			
			// Handle the cylinder types
			if (strWaterHeatingType == "From main heating system" | strWaterHeatingType == "From secondary heating system" | SAP2005.IsElectricImmersion(strWaterHeatingType) | SAP2005.IsHeatExchanger(strWaterHeatingType) | strWaterHeatingType == "Gas Back Boiler")
			{
				if (CylinderSize.Text == "")
				{
					// For example, "Electric dual immersion" is mapped earlier to "Elec dual
					// immersion (7-hour off-peak)", which contains this text, so the cylinder
					// becomes Large.
					if (strWaterHeatingType.Contains("immersion (7-hour off-peak)"))
					{
						CylinderSize.Text = "Large (Greater than 170 litres)";
					}
					else
					{
						CylinderSize.Text = "Normal (90-130 litres)";
					}
				}

				if (strListWaterHeatingInsulationType == "")
				{
					CylinderInsulationType.Text = "Foam";
				}

				if (strListWaterHeatingInsulationThickness == "")
				{
					CylinderInsulationThickness.Text = "25mm";
				}
				// Immersion heaters force the cylinder stat checked and locked; the other
				// cylinder-fed types leave it editable.
				if (SAP2005.IsElectricImmersion(strWaterHeatingType))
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
			else if (strWaterHeatingType == "CPSU" || strWaterHeatingType == "Electric CPSU")
			{
				CylinderStatPresent.Enabled = false;
				CylinderStatPresent.Checked = false;

				SolarHeatingPresent.Enabled = false;
				SolarHeatingPresent.Checked = false;
			}
			else if (strWaterHeatingType == "Combi boiler" | strWaterHeatingType == "Storage combi boiler")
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
		#endregion

		#region PrimaryHeatingControlType
		/// <summary>
		/// Derives HeatingCodeControls. A primary type of "None" gives the fixed "2699"; otherwise
		/// the code is looked up by the current intSelectedGroup and the control type. An empty
		/// control, "Not Applicable" or a missing row gives "0", so the group must already be set
		/// by a boiler or heating selection.
		/// </summary>
		private void PrimaryHeatingControlType_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string strTableName = null;
			string strFieldName = null;
			string sqlWhere = null;
			object objHeatingCode = null;

			if (PrimaryHeatingType1.Text == "None")
			{
				HeatingCodeControls = "2699";
			}
			else
			{
				if (PrimaryHeatingControlType.Text != "" & PrimaryHeatingControlType.Text != "Not Applicable")
				{
					SAP2005SqlInterface SAP2005Sql = new SAP2005SqlInterface();
					strTableName = "983 RdSAP2005-SAP - Heating System Controls";
					strFieldName = "HeatingCode";
					// The group filter is the same one used to fill the control list, so a control
					// picked from that list normally finds its row here.
					sqlWhere = "[Group] = " + intSelectedGroup + " AND ControlType = " + SAP2005Sql.sqlText(this.PrimaryHeatingControlType.Text) + " AND ExcludeRdSAP = 0";

					if (SAP2005Sql.sqlFindField(strTableName, strFieldName, ref objHeatingCode, sqlWhere, ""))
					{
						HeatingCodeControls = objHeatingCode.ToString();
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
		#endregion

		#region Secondary Heating

		/// <summary>
		/// Unless the secondary type is "None", finds the secondary fuel code from the primary fuel
		/// and the chosen secondary type, then fills the second secondary list. "None" marks that
		/// list not applicable. With fCascade set, the water heating handler reruns because the
		/// water fuel depends on the secondary fuel.
		/// </summary>
		private void SecondaryHeatingType1_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string strTableName = null;
			string strFieldName = null;
			string sqlWhere = null;
			object objHeatingFuelCode = null;
			string strPrimaryFuel = null;
			string strSecondaryFuel = null;

			SAP2005General.ShowHourglass(true);
			if (SecondaryHeatingType1.Text != "None")
			{
				SAP2005SqlInterface SAP2005Sql = new SAP2005SqlInterface();
				strPrimaryFuel = SAP2005.GetPrimaryFuelType(PrimaryHeatingType2);
				strSecondaryFuel = SAP2005.GetSecondaryFuelType(strPrimaryFuel, SecondaryHeatingType1.Text);
				strTableName = "983 RdSAP2005-SAP - Fuel Prices";
				strFieldName = "FuelCode";
				sqlWhere = "FuelType = " + SAP2005Sql.sqlText(strSecondaryFuel);

				if (SAP2005Sql.sqlFindField(strTableName, strFieldName, ref objHeatingFuelCode, sqlWhere, ""))
				{
					FuelCodeSecondary.Text = objHeatingFuelCode.ToString();
				}
				else
				{
					FuelCodeSecondary.Text = "0";
				}

				// strTableName is reused to hold a complete SELECT, which FillListDB runs as
				// given; rows are sorted by Order2 and ExcludeRDSAP rows are left out.
				strTableName = "";
				strTableName += "SELECT DISTINCT HeatingType2, Order2 ";
				strTableName += "FROM [983 RdSAP2005-Sap - Secondary Heating] ";
				strTableName += "WHERE (HeatingType1 = " + SAP2005Sql.sqlText(SecondaryHeatingType1.Text) + " AND ExcludeRDSAP = 0) ";
				strTableName += "ORDER BY Order2";

				SAP2005Sql.FillListDB(ref SecondaryHeatingType2, strTableName);
				SecondaryHeatingType2.Enabled = true;
			}
			else if (SecondaryHeatingType1.Text == "None")
			{
				//Clear combo boxes
				SAP2005General.MakeListNA(ref SecondaryHeatingType2);
			}

			if (fCascade)
			{
				WaterHeatingTypeRDSAP_SelectedIndexChanged(new object(), new EventArgs());
			}

			SAP2005General.ShowHourglass(false);

		}

		/// <summary>
		/// Sets HeatingCodeSecondary from the HeatingCode of the row matching both secondary
		/// selections. A blank type, a type 1 of "None" or a missing row gives "0". This lookup has
		/// no ExcludeRDSAP filter and quotes its values with the form's own SqlText.
		/// </summary>
		private void SecondaryHeatingType2_SelectedIndexChanged(object sender, System.EventArgs e)
		{

			string strHeatingType1 = SecondaryHeatingType1.Text;
			string strHeatingType2 = SecondaryHeatingType2.Text;
			if (strHeatingType1 != "" & strHeatingType1 != "None" & strHeatingType2 != "")
			{
				// Get code for Database selection
				Core.Utilities.CreateSqlServer();

				SAP2005SqlInterface SAP2005Sql = new SAP2005SqlInterface();
				string strTableName = "983 RdSAP2005-SAP - Secondary Heating";
				string strFieldName = "HeatingCode";
				string sqlWhere = "HeatingType1 = " + this.SqlText(strHeatingType1) + " AND HeatingType2 = " + this.SqlText(strHeatingType2);
				object objHeatingCode = null;

				if (SAP2005Sql.sqlFindField(strTableName, strFieldName, ref objHeatingCode, sqlWhere, ""))
				{
					this.HeatingCodeSecondary.Text = objHeatingCode.ToString();
				}
				else
				{
					this.HeatingCodeSecondary.Text = "0";
				}
			}
			else
			{
				this.HeatingCodeSecondary.Text = "0";
			}
		}

		private string SqlText(string strValue)
		{
			// Wrap a string in single quotes and escape inner quotes so user-controlled
			// strings cannot break out of the surrounding literal.
			return "'" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(strValue) + "'";
		}
		#endregion

		#region CylinderSize
		/// <summary>
		/// Acts only for cylinder-fed water types. A size of "None" or "No Access" is passed to
		/// MakeListNonSelectable for the insulation list and locks the cylinder stat, which stays
		/// ticked only for an immersion with "No Access". Any other size restores the full
		/// insulation list and enables the stat. The insulation handler then always reruns so the
		/// thickness list follows.
		/// </summary>
		private void CylinderSize_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string strWaterHeatingTypeRDSAP = WaterHeatingTypeRDSAP.Text;
			string strListWaterHeatingSize = CylinderSize.Text;

			if (strWaterHeatingTypeRDSAP == "From main heating system" | strWaterHeatingTypeRDSAP == "From secondary heating system" | SAP2005.IsElectricImmersion(strWaterHeatingTypeRDSAP) | SAP2005.IsHeatExchanger(strWaterHeatingTypeRDSAP) | strWaterHeatingTypeRDSAP == "Gas Back Boiler")
			{
				if (strListWaterHeatingSize == "None")
				{
					SAP2005General.MakeListNonSelectable(ref CylinderInsulationType, "None");
					CylinderStatPresent.Enabled = false;
					CylinderStatPresent.Checked = false;
				}
				else if (strListWaterHeatingSize == "No Access")
				{
					SAP2005General.MakeListNonSelectable(ref CylinderInsulationType, "No Access");
					CylinderStatPresent.Enabled = false;
					if (SAP2005.IsElectricImmersion(strWaterHeatingTypeRDSAP))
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
					SAP2005General.FillListPA(ref CylinderInsulationType, new string[] { "No Access", "None", "Foam", "Jacket" });
					CylinderStatPresent.Enabled = true;
				}

				CylinderInsulationType_SelectedIndexChanged(new object(), new EventArgs());
			}
		}
		#endregion

		#region CylinderInsulationType
		/// <summary>
		/// For cylinder-fed types, an insulation of "None" or "No Access" makes the thickness not
		/// applicable; any other value restores the seven thickness choices.
		/// </summary>
		private void CylinderInsulationType_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string strWaterHeatingTypeRDSAP = WaterHeatingTypeRDSAP.Text;
			string strListWaterHeatingInsulationType = CylinderInsulationType.Text;

			if (strWaterHeatingTypeRDSAP == "From main heating system" | strWaterHeatingTypeRDSAP == "From secondary heating system" | SAP2005.IsElectricImmersion(strWaterHeatingTypeRDSAP) | SAP2005.IsHeatExchanger(strWaterHeatingTypeRDSAP) | strWaterHeatingTypeRDSAP == "Gas Back Boiler")
			{
				if (strListWaterHeatingInsulationType == "None" | strListWaterHeatingInsulationType == "No Access")
				{
					SAP2005General.MakeListNA(ref CylinderInsulationThickness);
				}
				else
				{
					SAP2005General.FillListPA(ref CylinderInsulationThickness, new string[] { "12mm", "25mm", "38mm", "50mm", "80mm", "120mm", "160mm" });
				}
			}
		}
		#endregion

		#region RefreshSecondaryHeating
		/// <summary>
		/// Reloads the first secondary-heating list sorted by Order1. Group 4 drops the "None"
		/// entry, and this query has no ExcludeRDSAP filter.
		/// </summary>
		private void RefreshSecondaryHeating()
		{
			SAP2005SqlInterface SAP2005Sql = new SAP2005SqlInterface();
			string strTableName = "SELECT DISTINCT HeatingType1, Order1 ";
			strTableName += "FROM [983 RdSAP2005-Sap - Secondary Heating] ";
			if (intSelectedGroup == 4)
			{
				strTableName += "WHERE (HeatingType1 <> 'None') ";
			}
			strTableName += "ORDER BY Order1";
			SAP2005Sql.FillListDB(ref SecondaryHeatingType1, strTableName);
		}

		#endregion
	}
}
