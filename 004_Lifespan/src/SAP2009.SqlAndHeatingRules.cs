/*
 * Holds the database plumbing and the string-matching rules used by this partial SAP2009 class.
 * One group turns a DataRow of improvement results into an SAP2009Improvements object and builds
 * insert or update SQL text for the improvements and energy-data tables. Another reads version
 * details through SAP2005SqlInterface. The remaining static predicates classify dwelling, heating,
 * hot-water, ventilation and fuel descriptions against fixed text labels, by exact equality or by
 * substring search, and two methods map a heating fuel label to the fuel-type label they return.
 * No instance state is shared: each predicate depends only on its arguments and on constants of
 * the class.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Common;

namespace Lifespan
{
	public partial class SAP2009
	{
        /// <summary>
        /// Converts a DataRow Object to a RdSAP2009Calculations.SAP2009Improvements
        /// </summary>
        static public RdSAP2009.SAP2009Calculations.SAP2009Improvements RdSAP2009Improvements_Return(DataRow drImprovementMeasures)
        {
            // Each column is read by name through the DataRow indexer, which throws
            // ArgumentException if the row's table lacks that column, so the source query must
            // supply every name below. The letter prefixes E, N, U and V each carry the same
            // twelve fields: record number, SAP and EI values, ratings, bands, indicative cost,
            // cost saving, SAP and EI change, and status. These are followed by six fields each
            // for the Current, Potential and Enhanced summaries, and ConvertAdapter handles each
            // cell's conversion.
            return new RdSAP2009.SAP2009Calculations.SAP2009Improvements
            {
                E_RecNumber = ConvertAdapter.ToInt32(drImprovementMeasures["E_RecNumber"]),
                E_SAPvalue = ConvertAdapter.ToDouble(drImprovementMeasures["E_SAPvalue"]),
                E_EIvalue = ConvertAdapter.ToDouble(drImprovementMeasures["E_EIvalue"]),
                E_SAPrating = ConvertAdapter.ToInt32(drImprovementMeasures["E_SAPrating"]),
                E_EIrating = ConvertAdapter.ToInt32(drImprovementMeasures["E_EIrating"]),
                E_SAPband = ConvertAdapter.ToString(drImprovementMeasures["E_SAPband"]),
                E_EIband = ConvertAdapter.ToString(drImprovementMeasures["E_EIband"]),
                E_IndicativeCost = ConvertAdapter.ToString(drImprovementMeasures["E_IndicativeCost"]),
                E_CostSaving = ConvertAdapter.ToInt32(drImprovementMeasures["E_CostSaving"]),
                E_SAPchange = ConvertAdapter.ToInt32(drImprovementMeasures["E_SAPchange"]),
                E_EIchange = ConvertAdapter.ToInt32(drImprovementMeasures["E_EIchange"]),
                E_Status = ConvertAdapter.ToString(drImprovementMeasures["E_Status"]),
                
                N_RecNumber = ConvertAdapter.ToInt32(drImprovementMeasures["N_RecNumber"]),
                N_SAPvalue = ConvertAdapter.ToDouble(drImprovementMeasures["N_SAPvalue"]),
                N_EIvalue = ConvertAdapter.ToDouble(drImprovementMeasures["N_EIvalue"]),
                N_SAPrating = ConvertAdapter.ToInt32(drImprovementMeasures["N_SAPrating"]),
                N_EIrating = ConvertAdapter.ToInt32(drImprovementMeasures["N_EIrating"]),
                N_SAPband = ConvertAdapter.ToString(drImprovementMeasures["N_SAPband"]),
                N_EIband = ConvertAdapter.ToString(drImprovementMeasures["N_EIband"]),
                N_IndicativeCost = ConvertAdapter.ToString(drImprovementMeasures["N_IndicativeCost"]),
                N_CostSaving = ConvertAdapter.ToInt32(drImprovementMeasures["N_CostSaving"]),
                N_SAPchange = ConvertAdapter.ToInt32(drImprovementMeasures["N_SAPchange"]),
                N_EIchange = ConvertAdapter.ToInt32(drImprovementMeasures["N_EIchange"]),
                N_Status = ConvertAdapter.ToString(drImprovementMeasures["N_Status"]),

                U_RecNumber = ConvertAdapter.ToInt32(drImprovementMeasures["U_RecNumber"]),
                U_SAPvalue = ConvertAdapter.ToDouble(drImprovementMeasures["U_SAPvalue"]),
                U_EIvalue = ConvertAdapter.ToDouble(drImprovementMeasures["U_EIvalue"]),
                U_SAPrating = ConvertAdapter.ToInt32(drImprovementMeasures["U_SAPrating"]),
                U_EIrating = ConvertAdapter.ToInt32(drImprovementMeasures["U_EIrating"]),
                U_SAPband = ConvertAdapter.ToString(drImprovementMeasures["U_SAPband"]),
                U_EIband = ConvertAdapter.ToString(drImprovementMeasures["U_EIband"]),
                U_IndicativeCost = ConvertAdapter.ToString(drImprovementMeasures["U_IndicativeCost"]),
                U_CostSaving = ConvertAdapter.ToInt32(drImprovementMeasures["U_CostSaving"]),
                U_SAPchange = ConvertAdapter.ToInt32(drImprovementMeasures["U_SAPchange"]),
                U_EIchange = ConvertAdapter.ToInt32(drImprovementMeasures["U_EIchange"]),
                U_Status = ConvertAdapter.ToString(drImprovementMeasures["U_Status"]),

                V_RecNumber = ConvertAdapter.ToInt32(drImprovementMeasures["V_RecNumber"]),
                V_SAPvalue = ConvertAdapter.ToDouble(drImprovementMeasures["V_SAPvalue"]),
                V_EIvalue = ConvertAdapter.ToDouble(drImprovementMeasures["V_EIvalue"]),
                V_SAPrating = ConvertAdapter.ToInt32(drImprovementMeasures["V_SAPrating"]),
                V_EIrating = ConvertAdapter.ToInt32(drImprovementMeasures["V_EIrating"]),
                V_SAPband = ConvertAdapter.ToString(drImprovementMeasures["V_SAPband"]),
                V_EIband = ConvertAdapter.ToString(drImprovementMeasures["V_EIband"]),
                V_IndicativeCost = ConvertAdapter.ToString(drImprovementMeasures["V_IndicativeCost"]),
                V_CostSaving = ConvertAdapter.ToInt32(drImprovementMeasures["V_CostSaving"]),
                V_SAPchange = ConvertAdapter.ToInt32(drImprovementMeasures["V_SAPchange"]),
                V_EIchange = ConvertAdapter.ToInt32(drImprovementMeasures["V_EIchange"]),
                V_Status = ConvertAdapter.ToString(drImprovementMeasures["V_Status"]),

                Current_SAPvalue = ConvertAdapter.ToDouble(drImprovementMeasures["Current_SAPvalue"]),
                Current_SAPrating = ConvertAdapter.ToInt32(drImprovementMeasures["Current_SAPrating"]),
                Current_SAPband = ConvertAdapter.ToString(drImprovementMeasures["Current_SAPband"]),
                Current_EIvalue = ConvertAdapter.ToDouble(drImprovementMeasures["Current_EIvalue"]),
                Current_EIrating = ConvertAdapter.ToInt32(drImprovementMeasures["Current_EIrating"]),
                Current_EIband = ConvertAdapter.ToString(drImprovementMeasures["Current_EIband"]),

                Potential_SAPvalue = ConvertAdapter.ToDouble(drImprovementMeasures["Potential_SAPvalue"]),
                Potential_SAPrating = ConvertAdapter.ToInt32(drImprovementMeasures["Potential_SAPrating"]),
                Potential_SAPband = ConvertAdapter.ToString(drImprovementMeasures["Potential_SAPband"]),
                Potential_EIvalue = ConvertAdapter.ToDouble(drImprovementMeasures["Potential_EIvalue"]),
                Potential_EIrating = ConvertAdapter.ToInt32(drImprovementMeasures["Potential_EIrating"]),
                Potential_EIband = ConvertAdapter.ToString(drImprovementMeasures["Potential_EIband"]),

                Enhanced_SAPvalue = ConvertAdapter.ToDouble(drImprovementMeasures["Enhanced_SAPvalue"]),
                Enhanced_SAPrating = ConvertAdapter.ToInt32(drImprovementMeasures["Enhanced_SAPrating"]),
                Enhanced_SAPband = ConvertAdapter.ToString(drImprovementMeasures["Enhanced_SAPband"]),
                Enhanced_EIvalue = ConvertAdapter.ToDouble(drImprovementMeasures["Enhanced_EIvalue"]),
                Enhanced_EIrating = ConvertAdapter.ToInt32(drImprovementMeasures["Enhanced_EIrating"]),
                Enhanced_EIband = ConvertAdapter.ToString(drImprovementMeasures["Enhanced_EIband"])
            };
        }

        /// <summary>
        /// Converts the RdSAP2009 Improvements to SQL Statments
        /// </summary>
        public string CreateSAP2009Improvements_SQL(RdSAP2009.SAP2009Calculations.SAP2009Improvements IM)
        {
            // A fresh RdSAP2009Calculations instance supplies both the column list and the value
            // list for the insert.
            RdSAP2009.RdSAP2009Calculations rc = new RdSAP2009.RdSAP2009Calculations();

            // Names and values come from two separate calls and are joined only by position, so
            // the two formatters must emit the same fields in the same order; adding a field to
            // one without the other gives a column/value count mismatch when the statement runs.
            // The method only builds text and executes nothing.
            string strSQL = "insert into [P_Improvements_RDSAP] (" + rc.FormatReducedImprovementFieldNames() + ") values (" + rc.FormatReducedImprovementFieldValues(IM) + ")";

            return strSQL;
        }

        /// <summary>
        /// Builds an insert for [P_Data_RdSAP] from the class's reduced energy-field formatters. As
        /// with the improvements insert, the name list and the value list are matched by position
        /// only, so they must stay in step. The text is returned, not run.
        /// </summary>
        public string CreateRdSAP2009Data_SQL(RdSAP2009Data RdSAP2009DataIn)
        {
            string strSQL = "insert into [P_Data_RdSAP] (" + FormatReducedEnergyFieldNames() + ") values (" + FormatReducedEnergyFieldValues(RdSAP2009DataIn) + ")";
            return strSQL;
        }

        /// <summary>
        /// Builds an update for the row whose [PropertyCode] matches the input. PropertyCode is
        /// concatenated as-is, without quotes, so a PropertyCode of 42 gives a tail of "where
        /// [PropertyCode] = 42;".
        /// </summary>
        public string UpdateRdSAP2009Data_SQL(RdSAP2009Data RdSAP2009DataIn)
        {
            string strSQL = "update [P_Data_RdSAP] set " + FormatReducedEnergyFields(RdSAP2009DataIn) +
                            "where [PropertyCode] = " + RdSAP2009DataIn.PropertyCode + ";";

            return strSQL;
        }

        //***********************************
        // SQL Interface
        //***********************************
        static public bool GetProductDatabaseVersion(ref string strProductDatabaseVersion, ref DateTime? dtProductDatabaseDate)
        {
            // Passes the name "Product_DatabaseVersion" with empty strings and zero to sqlOpenDR.
            // Both ref arguments are written only when that call reports success; on failure they
            // keep whatever the caller passed in, so the returned flag has to be checked before
            // they are used.
            SqlDataReader dr = null;
            SAP2005SqlInterface si = new SAP2005SqlInterface();
            bool isOK = si.sqlOpenDR(ref dr, "Product_DatabaseVersion", "", "", "", 0);
            if (isOK)
            {
                // If the column holds DBNull, the version comes back as an empty string, since
                // DBNull.ToString returns String.Empty; the date, by contrast, goes through
                // ConvertAdapter into a nullable DateTime.
                strProductDatabaseVersion = dr["ProductDatabaseVersion"].ToString();
                dtProductDatabaseDate = ConvertAdapter.ToNullableDateTime(dr["ProductDatabaseDate"]);
            }
            // sqlCloseDR runs on both paths, including when opening failed, so any early return
            // added between open and close must still reach this call.
            si.sqlCloseDR(ref dr);

            return isOK;
        }

        /// <summary>
        /// Same pattern as GetProductDatabaseVersion, but reading the "ED_DatabaseVersion" source
        /// and its EDVersion and EDDate columns. The ref values change only on success, and the
        /// reader is closed either way.
        /// </summary>
        static public bool GetEDVersion(ref string strEDVersion, ref DateTime? dtEDDate)
        {
            SqlDataReader dr = null;
            SAP2005SqlInterface si = new SAP2005SqlInterface();
            bool isOK = si.sqlOpenDR(ref dr, "ED_DatabaseVersion", "", "", "", 0);
            if (isOK)
            {
                strEDVersion = dr["EDVersion"].ToString();
                dtEDDate = ConvertAdapter.ToNullableDateTime(dr["EDDate"]);
            }
            si.sqlCloseDR(ref dr);

            return isOK;
        }

        //***********************************
        // Logic
        //***********************************
        static public bool IsFlat(string strDwellingType1)
        {
            // Exact, case-sensitive comparison: only "Flat" and "Maisonette" count, so "flat" or
            // "Flat " with a trailing space return false. Null returns false rather than throwing.
            return (strDwellingType1 == "Flat" || strDwellingType1 == "Maisonette");
        }

        //***********************************
        // Logic - Main Heating
        //***********************************
        static public bool IsPackageHWPresent(string strServiceProvision)
        {
            // Three service-provision labels count as the package supplying hot water; any other
            // text, including null, gives false.
            return (strServiceProvision == "Space and water heating all year" || strServiceProvision == "Space and water heating during heating season only" || strServiceProvision == "Water heating only");
        }

        static public bool IsHeatPumpExhaustAir(string strHeatSource)
        {
            // Only the three exhaust-air labels match; null gives false.
            return (strHeatSource == "Exhaust air MEV" || strHeatSource == "Exhaust air MVHR" || strHeatSource == "Exhaust air mixed");
        }

        static public bool IsMH_Individual(string strType)
        {
            return (strType == "Individual Heating System");
        }

        static public bool IsMH_Community(string strType)
        {
            // Five community-scheme labels count. A type that matches neither this list nor the
            // individual label returns false from both IsMH_Individual and this method.
            return (strType == "Community scheme - boilers" || strType == "Community scheme - heat pump" || strType == "Community scheme - CHP" || strType == "Community scheme - waste heat" || strType == "Community scheme - geothermal");
        }

        static public bool IsMH_CommunityBoilers(string strSource)
        {
            // Heat-pump sources count here together with boilers; CHP, waste heat and geothermal
            // fall under IsMH_CHP instead.
            return (strSource == HeatSource_Boilers || strSource == HeatSource_HeatPump);
        }

        static public bool IsMH_CHP(string strSource)
        {
            // Groups CHP, waste heat and geothermal. Together with IsMH_CommunityBoilers, this
            // splits the five heat-source constants named in these two methods.
            return (strSource == HeatSource_CHP || strSource == HeatSource_WasteHeat || strSource == HeatSource_Geothermal);
        }

        static public bool IsMH_CommunityNotHeatPump(string strSource)
        {
            // Takes every community source named here except the heat pump, that is, the IsMH_CHP
            // list plus the boiler constant.
            return (strSource == HeatSource_CHP || strSource == HeatSource_Boilers || strSource == HeatSource_WasteHeat || strSource == HeatSource_Geothermal);
        }

        static public bool IsMH_TwoHeatingSystems(string strNoOfHeatingSystems)
        {
            // Returns true for either of the two HeatingSystem constants named here and false for
            // every other value.
            return (strNoOfHeatingSystems == HeatingSystem_WholeHouse || strNoOfHeatingSystems == HeatingSystem_Separate);
        }

        static public bool IsBoilerEfficiencySourceDatabase(string strBoilerSelect)
        {
            // Five database-source constants count. The list in IsBoilerEfficiencySourcePackage is
            // a subset of this one, so any value true there is also true here.
            return (strBoilerSelect == BOILER_SOURCE_DATABASE_GAS
                    || strBoilerSelect == BOILER_SOURCE_DATABASE_SOLID_FUEL
                        || strBoilerSelect == BOILER_SOURCE_DATABASE_COOKER
                            || strBoilerSelect == BOILER_SOURCE_DATABASE_COGEN
                                || strBoilerSelect == BOILER_SOURCE_DATABASE_HEAT_PUMP);
        }

        static public bool IsBoilerEfficiencySourcePackage(string strBoilerSelect)
        {
            // Only the cogeneration and heat-pump database sources count. The gas, solid-fuel and
            // cooker database sources return true from IsBoilerEfficiencySourceDatabase but false
            // here.
            return (strBoilerSelect == BOILER_SOURCE_DATABASE_COGEN || strBoilerSelect == BOILER_SOURCE_DATABASE_HEAT_PUMP);
        }

        static public bool IsBoilerEfficiencySourceManufacturer(string strBoilerSelect)
        {
            return (strBoilerSelect == "Manufacturers Data - SEDBUK 2009" || strBoilerSelect == "Manufacturers Data - SEDBUK 2005");
        }

        static public bool IsCHPFuelInvalid(string strFuel)
        {
            // An empty string, "N/A" or "None" means no CHP fuel. Null matches none of these, so
            // IsCHPFuelValid(null) returns true.
            return (strFuel == "" || strFuel == "N/A" || strFuel == "None");
        }
        
        static public bool IsCHPFuelValid(string strFuel)
        {
            return !IsCHPFuelInvalid(strFuel);
        }

        static public bool IsBoilerFuelInvalid(string strFuel)
        {
            // Unlike the CHP test, this list has no "None". So IsBoilerFuelValid("None") returns
            // true while IsCHPFuelValid("None") returns false.
            return (strFuel == "" || strFuel == "N/A");
        }

        static public bool IsBoilerFuelValid(string strFuel)
        {
            return !IsBoilerFuelInvalid(strFuel);
        }

        static public bool IsMH_Fuel_GasOil(string strFuel)
        {
            // The union of the IsMH_Fuel_Gas and IsMH_Fuel_Oil lists; a label added to either of
            // those must also be added here or the groups will disagree.
            return (strFuel == "Gas" || strFuel == "LPG" || strFuel == "Bottled LPG" || strFuel == "LNG" || strFuel == "LPG (subject to Special Condition 18)"
                || strFuel == "Oil" || strFuel == "Biodiesel from any biomass source" || strFuel == "Biodiesel from used cooking oil" || strFuel == "Rapeseed oil"
                    || strFuel == "Mineral oil or liquid biofuel" || strFuel == "B30K" || strFuel == "Bioethanol from any biomass source");
        }

        static public bool IsMH_Fuel_Gas(string strFuel)
        {
            // Gas plus the LNG and LPG labels; the three LPG labels are exactly those of
            // IsMH_Fuel_LPG.
            return (strFuel == "Gas" || strFuel == "LPG" || strFuel == "Bottled LPG" || strFuel == "LNG" || strFuel == "LPG (subject to Special Condition 18)");
        }

        static public bool IsMH_Fuel_LPG(string strFuel)
        {
            return (strFuel == "LPG" || strFuel == "Bottled LPG" || strFuel == "LPG (subject to Special Condition 18)");
        }

        static public bool IsMH_Fuel_Oil(string strFuel)
        {
            // The union of IsMH_Fuel_OilNonBio and IsMH_Fuel_OilBio, seven labels in all.
            return (strFuel == "Oil" || strFuel == "Biodiesel from any biomass source" || strFuel == "Biodiesel from used cooking oil" || strFuel == "Rapeseed oil"
                    || strFuel == "Mineral oil or liquid biofuel" || strFuel == "B30K" || strFuel == "Bioethanol from any biomass source");
        }

        static public bool IsMH_Fuel_OilNonBio(string strFuel)
        {
            // These three mineral-oil labels and the four in IsMH_Fuel_OilBio together make up the
            // seven oil labels, with no label in both.
            return (strFuel == "Oil" || strFuel == "Mineral oil or liquid biofuel" || strFuel == "B30K");
        }

        static public bool IsMH_Fuel_OilBio(string strFuel)
        {
            // Same four labels as IsMH_Fuel_BioLiquid.
            return (strFuel == "Biodiesel from any biomass source" || strFuel == "Biodiesel from used cooking oil" || strFuel == "Rapeseed oil" || strFuel == "Bioethanol from any biomass source");
        }

        static public bool IsMH_Fuel_Solid(string strFuel)
        {
            // The four labels of IsMH_Fuel_Mineral, three wood labels and the dual-fuel label, all
            // by exact match.
            return (strFuel == "Anthracite grains" || strFuel == "Anthracite nuts" || strFuel == "Smokeless fuel" || strFuel == "House coal"
                || strFuel == "Wood logs" || strFuel == "Wood chips" || strFuel == "Wood pellets" || strFuel == "Dual fuel (mineral and wood)");
        }

        static public bool IsMH_Fuel_Mineral(string strFuel)
        {
            // Anthracite grains and nuts plus smokeless fuel and house coal; IsMH_Fuel_Anthracite
            // takes only the first two.
            return (strFuel == "Anthracite grains" || strFuel == "Anthracite nuts" || strFuel == "Smokeless fuel" || strFuel == "House coal");
        }

        static public bool IsMH_Fuel_Anthracite(string strFuel)
        {
            return (strFuel == "Anthracite grains" || strFuel == "Anthracite nuts");
        }

        static public bool IsMH_Fuel_Wood(string strFuel)
        {
            // Logs and chips must match exactly, but pellets are found by substring. So "Wood
            // pellets (main heating)" from GetPrimaryFuelType counts as wood here, while
            // IsMH_Fuel_Solid rejects it. A null argument fails the two equalities, reaches
            // Contains and throws NullReferenceException.
            return (strFuel == "Wood logs" || strFuel == "Wood chips" || strFuel.Contains("Wood pellets"));
        }

        static public bool IsMH_Fuel_Bio(string strFuel)
        {
            // The bio-liquid labels plus "Biomass" and the biogas label; wood labels are not part
            // of this group.
            return (strFuel == "Biodiesel from any biomass source" || strFuel == "Biodiesel from used cooking oil" || strFuel == "Rapeseed oil" || strFuel == "Bioethanol from any biomass source"
                || strFuel == "Biomass" || strFuel == "Biogas (landfill or sewage gas)");
        }

        static public bool IsMH_Fuel_BioLiquid(string strFuel)
        {
            return (strFuel == "Biodiesel from any biomass source" || strFuel == "Biodiesel from used cooking oil" || strFuel == "Rapeseed oil" || strFuel == "Bioethanol from any biomass source");
        }

        static public bool IsMH_Fuel_Electric(string strFuel)
        {
            // Case-sensitive substring search: any label containing "Electricity" counts, but one
            // with lower-case "electricity" does not. Null throws NullReferenceException.
            return (strFuel.Contains("Electricity"));
        }

        static public bool IsMH_Fuel_ElectricOffPeak(string strTariff, string strFuel)
        {
            // Both tests must hold, and the tariff is checked first. With a tariff that is not
            // off-peak, the fuel string is never inspected, so a null fuel does not throw in that
            // case.
            return (IsElectricityTariffOffPeak(strTariff) && (strFuel.Contains("Electricity")));
        }

        static public bool IsElectricityTariffOffPeak(string strTariff)
        {
            // Only the two tariff constants named here count as off-peak.
            return (strTariff == Tariff_7 || strTariff == Tariff_10);
        }

        static public bool IsMH_HeatPump(string strPrimaryHeatingType3)
        {
            // Substring match, so both "Heat Pump" (wet) and "Warm Air Heat Pump" (dry) satisfy
            // it.
            return (strPrimaryHeatingType3.Contains("Heat Pump"));
        }

        static public bool IsMH_HeatPumpWetSystem(string strPrimaryHeatingType3)
        {
            // Exact match only, so "Warm Air Heat Pump" is not a wet system.
            return (strPrimaryHeatingType3 == "Heat Pump");
        }

        static public bool IsMH_HeatPumpDrySystem(string strPrimaryHeatingType3)
        {
            return (strPrimaryHeatingType3 == "Warm Air Heat Pump");
        }

        static public bool IsMH_CPSU(string strPrimaryHeatingType3)
        {
            return (strPrimaryHeatingType3 == "Combined primary storage unit");
        }

        static public bool IsMH_RangeCooker(string strPrimaryHeatingType3)
        {
            return (strPrimaryHeatingType3.Contains("range cooker boilers"));
        }

        static public bool IsMH_Combi(string strPrimaryHeatingType4)
        {
            // Case-sensitive substring: only type text containing lower-case "combi" matches.
            return (strPrimaryHeatingType4.Contains("combi"));
        }

        static public bool IsMH_ElectricCPSU(string strPrimaryHeatingType4)
        {
            return (strPrimaryHeatingType4.Contains("Electric CPSU"));
        }

        static public bool IsMH_DirectActingElectricBoiler(string strPrimaryHeatingType4)
        {
            // Exact match. IsMH_Boiler also returns true for this label, because it contains
            // "boiler".
            return (strPrimaryHeatingType4 == "Direct-acting electric boiler");
        }

        static public bool IsMH_Boiler(string strPrimaryHeatingType4)
        {
            // Any type containing lower-case "boiler" counts, including "Direct-acting electric
            // boiler" and any label containing "range cooker boilers".
            return (strPrimaryHeatingType4.Contains("boiler"));
        }

        static public bool IsMH_ElectricUnderfloor(string strPrimaryHeatingType3)
        {
            return (strPrimaryHeatingType3 == "Electric underfloor htg");
        }

        static public bool IsMH_ElectricCeiling(string strPrimaryHeatingType4)
        {
            return (strPrimaryHeatingType4 == "Electric ceiling htg");
        }

        static public bool IsMH_PermanentPilotLight(string strPrimaryHeatingType4)
        {
            return (strPrimaryHeatingType4.Contains("permanent pilot light"));
        }

        static public bool IsMH_Emitter_Radiators(string strEmitterType)
        {
            // Plain "Radiators" exactly, or any mixed "Underfloor heating and radiators -" label;
            // underfloor-only labels are excluded.
            return (strEmitterType == "Radiators" || strEmitterType.Contains("Underfloor heating and radiators -"));
        }

        static public bool IsMH_Emitter_RadiatorsOnly(string strEmitterType)
        {
            // Only the plain label. Mixed underfloor labels are false here, though
            // IsMH_Emitter_Radiators returns true for them.
            return (strEmitterType == "Radiators");
        }

        static public bool IsMH_PumpPresent(string strPumpType)
        {
            // Either pump location counts as present; any other value, including an empty string,
            // means no pump.
            return (strPumpType == "Heated Space" || strPumpType == "Unheated Space");
        }


        static public bool IsMH_OilPumpPresent(string strOilPumpType)
        {
            // Same two labels as IsMH_PumpPresent.
            return (strOilPumpType == "Heated Space" || strOilPumpType == "Unheated Space");
        }


        static public bool IsMH_Emitter_UnderFloor(string strEmitterType)
        {
            // Matches both the underfloor-only labels and the "Underfloor heating and radiators -"
            // labels.
            return (strEmitterType.Contains("Underfloor heating"));
        }

        static public bool IsMH_Emitter_UnderFloorOnly(string strEmitterType)
        {
            // The dash follows "heating" directly, so the mixed "Underfloor heating and radiators
            // -" labels do not match.
            return (strEmitterType.Contains("Underfloor heating -"));
        }

        static public bool IsMH_Emitter_UnderFloorAndRadiators(string strEmitterType)
        {
            // Only the mixed labels, which are true for both IsMH_Emitter_UnderFloor and
            // IsMH_Emitter_Radiators.
            return (strEmitterType.Contains("Underfloor heating and radiators -"));
        }

        static public bool IsMH_Emitter_FanCoil(string strEmitterType)
        {
            return (strEmitterType == "Warm air via fan coil units");
        }

        static public bool IsMH_Emitter_WarmAir(string strEmitterType)
        {
            return (strEmitterType == "Warm air system");
        }

        static public bool IsMH_Emitter_RadiatorsOrUnderFloor(string strEmitterType)
        {
            // "Radiators" is searched with a capital R. The mixed labels spell "radiators" in
            // lower case, but the underfloor substring catches them instead.
            return (strEmitterType.Contains("Underfloor heating") || strEmitterType.Contains("Radiators"));
        }

        static public bool IsMH_CompensatorPresent(string strCompensatorType)
        {
            return (strCompensatorType == "Enhanced load compensator" || strCompensatorType == "Weather compensator");
        }

        static public bool IsMH_ThermalStorePresent(string strThermalStoreType)
        {
            return (strThermalStoreType == "Integrated" || strThermalStoreType == "Hot water only");
        }

        static public bool IsMH_Controls_None(string strControlType)
        {
            // Either of the two "no thermostatic control" labels counts as no controls.
            return (strControlType == "No time or thermostatic control of room temperature" || strControlType == "No thermostatic control of room temperature");
        }
        //***********************************
        // Logic - Hot Water
        //***********************************
        static public bool IsWH_FromMainHeatingSystem(string strHotWaterHeatingType)
        {
            // Substring tests, so the "(second)" variants such as "From combi boiler (second)"
            // also pass; IsWH_From1stHeatingSystem is the exact-match form that excludes them.
            // Null throws at the first Contains.
            return (strHotWaterHeatingType.Contains("From main heating system") || strHotWaterHeatingType.Contains("From combi boiler")
                || strHotWaterHeatingType.Contains("From storage combi boiler") || strHotWaterHeatingType.Contains("From CPSU")
                    || strHotWaterHeatingType.Contains("From electric CPSU") || strHotWaterHeatingType.Contains("From thermal store")
                        || strHotWaterHeatingType.Contains("From micro-cogeneration") || strHotWaterHeatingType.Contains("From heat pump"));
        }

        static public bool IsWH_From1stHeatingSystem(string strHotWaterHeatingType)
        {
            // The same eight phrases as IsWH_FromMainHeatingSystem, matched exactly, so any
            // suffixed variant is false.
            return (strHotWaterHeatingType == "From main heating system" ||  strHotWaterHeatingType == "From combi boiler"
                || strHotWaterHeatingType == "From storage combi boiler" ||  strHotWaterHeatingType == "From CPSU"
                    || strHotWaterHeatingType == "From electric CPSU" || strHotWaterHeatingType == "From thermal store"
                        || strHotWaterHeatingType == "From micro-cogeneration" || strHotWaterHeatingType == "From heat pump");
        }

        static public bool IsWH_From2ndHeatingSystem(string strHotWaterHeatingType)
        {
            // The closing bracket is part of the search text, so "From gas back boiler
            // (secondary)" does not match: "secondary" has letters after "second".
            return (strHotWaterHeatingType.Contains("(second)"));
        }

        static public bool IsWH_FromMainHeating(string strHotWaterHeatingType)
        {
            // Substring match, so "From main heating system (second)" also counts.
            return (strHotWaterHeatingType.Contains("From main heating system"));
        }

        static public bool IsWH_FromSecondaryHeating(string strHotWaterHeatingType)  
        {
            return (strHotWaterHeatingType.Contains("From secondary heating system"));
        }

        static public bool IsWH_FromGasBackBoilerSecondary(string strHotWaterHeatingType)
        {
            // Exact match for the secondary gas back boiler. The substring test in
            // IsWH_FromGasBackBoiler also covers this label.
            return (strHotWaterHeatingType == "From gas back boiler (secondary)");
        }      
       
        static public bool IsWH_FromCommunityScheme(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("From community scheme"));
        }

        static public bool IsWH_FromCombi(string strHotWaterHeatingType)
        {
            // "From combi boiler" does not occur inside "From storage combi boiler", so storage
            // combis are false here and are handled by IsWH_FromStorageCombi.
            return (strHotWaterHeatingType.Contains("From combi boiler"));
        }

        static public bool IsWH_FromStorageCombi(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("From storage combi boiler"));
        }

        static public bool IsWH_FromCombiOrStorageCombi1(string strHotWaterHeatingType)
        {
            // First-system combi labels by exact match; IsWH_FromCombiOrStorageCombi2 takes the
            // "(second)" forms.
            return (strHotWaterHeatingType == "From combi boiler" || strHotWaterHeatingType == "From storage combi boiler");
        }

        static public bool IsWH_FromCombiOrStorageCombi2(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType == "From combi boiler (second)" || strHotWaterHeatingType == "From storage combi boiler (second)");
        }

        static public bool IsWH_FromCPSU(string strHotWaterHeatingType)
        {
            // Case-sensitive: "From electric CPSU" does not contain "From CPSU", so electric CPSUs
            // are false here and are matched by IsWH_FromElectricCPSU.
            return (strHotWaterHeatingType.Contains("From CPSU"));
        }

        static public bool IsWH_FromElectricCPSU(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("From electric CPSU"));
        }

        static public bool IsWH_FromThermalStore(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("From thermal store"));
        }

        static public bool IsWH_FromCogen(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("From micro-cogeneration"));
        }

        static public bool IsWH_FromHeatPump(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("From heat pump"));
        }

        static public bool IsWH_FromCirculator(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("From circulator built into a gas warm air system"));
        }


        static public bool IsWH_FromGasBackBoiler(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("From gas back boiler"));
        }

        static public bool IsWH_ElectricImmersion(string strHotWaterHeatingType)
        {
            // Lower-case "immersion", so both "Electric single immersion" and "Electric dual
            // immersion" match.
            return (strHotWaterHeatingType.Contains("immersion"));
        }

        static public bool IsWH_ElectricImmersionSingleOrDual(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType == "Electric single immersion" || strHotWaterHeatingType == "Electric dual immersion");
        }

        static public bool IsWH_ElectricImmersionOffPeak(string strHotWaterHeatingType, bool fElectricImmersionOffPeak)
        {
            // The off-peak flag is honoured only when the type text contains "immersion"; for any
            // other type it is ignored. For example, ("Gas multi point", true) returns false.
            if (strHotWaterHeatingType.Contains("immersion"))
            {
                return fElectricImmersionOffPeak;
            }
            return false;
        }
        
        static public bool IsWH_ElectricInstantaneous(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType == "Electric instantaneous at point of use");
        }

        static public bool IsWH_GasInstantaneous(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType == "Gas single point" || strHotWaterHeatingType == "Gas multi point");
        }

        static public bool IsWH_Instantaneous(string strHotWaterHeatingType)
        {
            // Electric instantaneous by exact match, or any label containing "single point" or
            // "multi point", so "Gas single point" and "Gas multi point" pass too.
            return (strHotWaterHeatingType == "Electric instantaneous at point of use" || strHotWaterHeatingType.Contains("single point") || strHotWaterHeatingType.Contains("multi point"));
        }

        static public bool IsWH_BoilerCirculator(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("boiler/circulator"));
        }

        static public bool IsWH_RangeCooker(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("Range cooker"));
        }

        static public bool IsWH_RangeCookerGasOil(string strHotWaterHeatingType)
        {
            // Gas, LPG and oil range cookers; solid-fuel range cookers are tested separately by
            // IsWH_RangeCookerSolidFuel.
            return (strHotWaterHeatingType.Contains("Range cooker, gas") || strHotWaterHeatingType.Contains("Range cooker, LPG") || strHotWaterHeatingType.Contains("Range cooker, oil"));
        }

        static public bool IsWH_RangeCookerGas(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("Range cooker, gas") || strHotWaterHeatingType.Contains("Range cooker, LPG"));
        }

        static public bool IsWH_RangeCookerOil(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("Range cooker, oil"));
        }

        static public bool IsWH_RangeCookerSolidFuel(string strHotWaterHeatingType)
        {
            return (strHotWaterHeatingType.Contains("Range cooker, solid fuel"));
        }

        static public bool IsWH_HotWaterOnlyBoiler(string strHotWaterHeatingType)
        {
            // True if any of four tests passes: gas back boiler (including the secondary label),
            // boiler/circulator, gas/LPG/oil range cooker, or solid-fuel range cooker.
            return (IsWH_FromGasBackBoiler(strHotWaterHeatingType) || IsWH_BoilerCirculator(strHotWaterHeatingType) || IsWH_RangeCookerGasOil(strHotWaterHeatingType) || IsWH_RangeCookerSolidFuel(strHotWaterHeatingType));
        }

        static public bool IsWH_CommunityHotWaterOnly(string strHotWaterHeatingType)    
        {
            return (strHotWaterHeatingType.Contains("Community scheme - hot water only"));
        }

        static public bool IsNoHotWaterStorage(string strHotWaterHeatingType)  
        {
            // Gas single and multi point types by substring. Unlike IsWH_Instantaneous, "Electric
            // instantaneous at point of use" is not included.
            return (strHotWaterHeatingType.Contains("single point") || strHotWaterHeatingType.Contains("multi point"));
        }

        //***********************************
        // Logic - Ventilation
        //***********************************
        static public bool IsMEV(string strVentilationType)     
        {
            // All four mechanical types; any other text, including null, gives false.
            return (strVentilationType == "Balanced mechanical (heat recovery)" 
                || strVentilationType == "Balanced mechanical (no heat recovery)"
                    || strVentilationType == "Mechanical extract (centralised)"
                        || strVentilationType == "Mechanical extract (decentralised)");
        }

        static public bool IsMEVbalanced(string strVentilationType)
        {
            // The two balanced types; IsMEVunbalanced takes the two extract types, so each of the
            // four labels falls in exactly one group.
            return (strVentilationType == "Balanced mechanical (heat recovery)"
                || strVentilationType == "Balanced mechanical (no heat recovery)");
        }

        static public bool IsMVHR(string strVentilationType)
        {
            return (strVentilationType == "Balanced mechanical (heat recovery)");
        }

        static public bool IsMVnoHR(string strVentilationType)
        {
            return (strVentilationType == "Balanced mechanical (no heat recovery)");
        }

        static public bool IsMEVunbalanced(string strVentilationType)
        {
            return (strVentilationType == "Mechanical extract (centralised)" || strVentilationType == "Mechanical extract (decentralised)");
        }

        static public bool IsMEVcentralised(string strVentilationType)
        {
            // Both balanced types count as centralised, as does centralised extract. Only
            // decentralised extract falls outside, and IsMEVdecentralised covers it.
            return (strVentilationType == "Balanced mechanical (heat recovery)"
                || strVentilationType == "Balanced mechanical (no heat recovery)"
                    || strVentilationType == "Mechanical extract (centralised)");
        }

        static public bool IsMEVdecentralised(string strVentilationType)
        {
            return (strVentilationType == "Mechanical extract (decentralised)");
        }

        //***********************************
        // Logic - SAP FUEL TYPE
        //***********************************
        static public string GetPrimaryFuelType(string strPrimaryHeatingFuel)
        {
            string strPrimaryFuelType;
            // Order matters. "Wood pellets" is tested first, by exact equality, and renamed to its
            // main-heating form; labels containing "Electricity" are then mapped to
            // Fuel_Unspecified. Anything else passes through unchanged, so "Gas" returns "Gas".
            // Null fails the equality and throws at Contains.
            if (strPrimaryHeatingFuel == "Wood pellets")
            {
                strPrimaryFuelType = "Wood pellets (main heating)";
            }
            else if (strPrimaryHeatingFuel.Contains("Electricity"))
            {
                strPrimaryFuelType = Fuel_Unspecified;
            }
            else
            {
                strPrimaryFuelType = strPrimaryHeatingFuel;
            }

            return strPrimaryFuelType;
        }

        static public string GetSecondaryFuelType(string strSecondaryHeatingType)
        {
            string strSecondaryFuelType;
            // Unlike GetPrimaryFuelType, the electricity test here is exact, so only the bare
            // label "Electricity" maps to Fuel_Unspecified and a longer label containing it passes
            // through unchanged. "Wood pellets" becomes its secondary-heating form, and null is
            // returned as null.
            if (strSecondaryHeatingType == "Electricity")
            {
                strSecondaryFuelType = Fuel_Unspecified;
            }
            else if (strSecondaryHeatingType == "Wood pellets")
            {
                strSecondaryFuelType = "Wood pellets (secondary heating)";
            }
            else
            {
                strSecondaryFuelType = strSecondaryHeatingType;
            }

            return strSecondaryFuelType;
        }
    }
}
