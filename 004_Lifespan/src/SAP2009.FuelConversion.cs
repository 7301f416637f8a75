/*
 * Derives fuel-type and electricity-tariff strings from heating-system descriptions, plus one
 * helper that wraps a value as a quoted SQL literal. GetWaterFuelType tests the hot water heating
 * type against a fixed sequence of exact and substring matches and returns at the first hit.
 * Depending on the branch, it passes through the primary, second primary or secondary fuel it was
 * given, picks a Fuel_ member from the tariff and off-peak flag, or returns a literal fuel name.
 * The two ChangeFuelToGasOrLPG methods collapse specific fuel names into broader Gas, LPG or Oil
 * names. RDGetElectricityTariff chooses a Tariff_ member from the meter type and heating types.
 * Every method is static and keeps no state of its own, so the methods can be called in any order.
 */
using System;



namespace Lifespan
{
    /// <summary>Summary description for SAP2009.</summary>
    public partial class SAP2009
    {
        #region Fuel Conversion Functions
        /// <summary>
        /// Branch order matters because the substring tests near the end would also match some
        /// exact strings handled earlier, and the first match returns. For example, "From combi
        /// boiler (second)" returns strPrimaryFuelType2, while "Gas boiler/circulator" returns the
        /// literal "Gas" and ignores every fuel parameter.
        /// </summary>
        public static string GetWaterFuelType(
            string strElectricityTariff,
            string strPrimaryFuelType,
            string strPrimaryFuelType2,
            string strSecondaryFuelType,
            string strHotWaterHeatingType,
            bool fOffPeak)
        {
            // Stays empty when no branch matches, so callers get the empty string for an
            // unrecognised hot water type.
            string strFuelType = "";

            #region Community scheme, no boiler

            // Community hot-water-only types deliberately yield no fuel here. The exact "From
            // community scheme" type below is different and returns the primary fuel.
            if (IsWH_CommunityHotWaterOnly(strHotWaterHeatingType))
            {
                strFuelType = "";
                return strFuelType;
            }
            #endregion

            #region Community scheme, boiler present

            // This run of exact matches covers hot water taken from the first main system in its
            // various forms, and each one returns strPrimaryFuelType unchanged, even when that
            // value is empty.
            if (strHotWaterHeatingType == "From main heating system")
            {
                strFuelType = strPrimaryFuelType;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From micro-cogeneration")
            {
                strFuelType = strPrimaryFuelType;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From heat pump")
            {
                strFuelType = strPrimaryFuelType;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From combi boiler")
            {
                strFuelType = strPrimaryFuelType;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From storage combi boiler")
            {
                strFuelType = strPrimaryFuelType;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From CPSU")
            {
                strFuelType = strPrimaryFuelType;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From electric CPSU")
            {
                strFuelType = strPrimaryFuelType;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From thermal store")
            {
                strFuelType = strPrimaryFuelType;
                return strFuelType;
            }

            // The "(second)" variants use the exact same wording plus a suffix, and return the
            // fuel of the second main system instead.
            if (strHotWaterHeatingType == "From main heating system (second)")
            {
                strFuelType = strPrimaryFuelType2;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From micro-cogeneration (second)")
            {
                strFuelType = strPrimaryFuelType2;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From heat pump (second)")
            {
                strFuelType = strPrimaryFuelType2;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From combi boiler (second)")
            {
                strFuelType = strPrimaryFuelType2;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From storage combi boiler (second)")
            {
                strFuelType = strPrimaryFuelType2;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From CPSU (second)")
            {
                strFuelType = strPrimaryFuelType2;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From electric CPSU (second)")
            {
                strFuelType = strPrimaryFuelType2;
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From thermal store (second)")
            {

                strFuelType = strPrimaryFuelType2;
                return strFuelType;
            }

            // Hot water from the secondary heater takes the secondary system's fuel.
            if (strHotWaterHeatingType == "From secondary heating system")
            {
                strFuelType = strSecondaryFuelType;
                return strFuelType;
            }

            // This exact match must stay ahead of the Contains("From gas back boiler") test
            // further down. Otherwise the secondary back boiler would be reported as literal "Gas"
            // instead of the secondary fuel passed in.
            if (strHotWaterHeatingType == "From gas back boiler (secondary)")
            {
                strFuelType = strSecondaryFuelType;
                return strFuelType;
            }

            // A single "Electric immersion" uses only the 24-hour split: Tariff_24 gives Fuel_24
            // and any other tariff gives Fuel_Standard. fOffPeak is not consulted.
            if (strHotWaterHeatingType == "Electric immersion")
            {
                if (strElectricityTariff == Tariff_24)
                {
                    strFuelType = Fuel_24;
                }
                else
                {
                    strFuelType = Fuel_Standard;
                }
                return strFuelType;
            }
            // Only Tariff_7 selects the 7-hour fuels. Every other tariff, including standard and
            // 24-hour, falls to the 10-hour pair, so Tariff_Standard with fOffPeak true yields
            // Fuel_10L.
            if (strHotWaterHeatingType == "Electric single immersion" ||
                strHotWaterHeatingType == "Electric dual immersion")
            {

                // The off-peak flag chooses between the low-rate (L) and high-rate (H) member of
                // the pair.
                if (strElectricityTariff == Tariff_7)
                {
                    if (fOffPeak)
                    {
                        strFuelType = Fuel_7L;
                    }
                    else
                    {
                        strFuelType = Fuel_7H;
                    }
                }
                else
                {
                    if (fOffPeak)
                    {
                        strFuelType = Fuel_10L;
                    }
                    else
                    {
                        strFuelType = Fuel_10H;
                    }
                }
                return strFuelType;
            }

            if (strHotWaterHeatingType == "From community scheme")
            {
                strFuelType = strPrimaryFuelType;
                return strFuelType;
            }

            // Point-of-use instantaneous heaters always take the high-rate member for 7- and
            // 10-hour tariffs regardless of fOffPeak. Any other tariff gets Fuel_Standard.
            if (strHotWaterHeatingType == "Electric instantaneous at point of use")
            {
                if (strElectricityTariff == Tariff_7)
                {
                    strFuelType = Fuel_7H;
                }
                else if (strElectricityTariff == Tariff_10)
                {
                    strFuelType = Fuel_10H;
                }
                else
                {
                    strFuelType = Fuel_Standard;
                }

                return strFuelType;
            }

            // Gas instantaneous types return mains "Gas" without looking at the primary fuel.
            if (IsWH_GasInstantaneous(strHotWaterHeatingType))
            {
                strFuelType = "Gas";
                return strFuelType;
            }

            // Substring match catches any remaining back boiler wording. The "(secondary)" form
            // never reaches here because it returned earlier.
            if (strHotWaterHeatingType.Contains("From gas back boiler"))
            {
                strFuelType = "Gas";
                return strFuelType;
            }

            #endregion
            #region Gas Circulators and Range Cookers

            // The circulator keeps the primary fuel only when it is one of the five gas-family
            // names listed. Any other primary fuel, such as oil or electricity, falls through to
            // "Gas".
            if (strHotWaterHeatingType.Contains("From circulator built into a gas warm air system"))
            {
                if (strPrimaryFuelType == "Gas")
                {
                    strFuelType = "Gas";
                    return strFuelType;
                }
                if (strPrimaryFuelType == "LPG")
                {
                    strFuelType = "LPG";
                    return strFuelType;
                }
                if (strPrimaryFuelType == "LNG")
                {
                    strFuelType = "LNG";
                    return strFuelType;
                }
                if (strPrimaryFuelType == "Bottled LPG")
                {
                    strFuelType = "Bottled LPG";
                    return strFuelType;
                }
                if (strPrimaryFuelType == "LPG (subject to Special Condition 18)")
                {
                    strFuelType = "LPG (subject to Special Condition 18)";

                    return strFuelType;
                }

                // Fallback for a circulator whose primary fuel is not in the gas family.
                strFuelType = "Gas";

                return strFuelType;
            }
            if (strHotWaterHeatingType == "Gas boiler/circulator")
            {
                strFuelType = "Gas";

                return strFuelType;
            }

            if (strHotWaterHeatingType == "LPG boiler/circulator")
            {
                strFuelType = "LPG";
                return strFuelType;
            }

            if (strHotWaterHeatingType == "Bottled LPG boiler/circulator")
            {
                strFuelType = "Bottled LPG";
                return strFuelType;
            }

            if (strHotWaterHeatingType == "Oil boiler/circulator")
            {
                strFuelType = "Oil";
                return strFuelType;
            }

            if (strHotWaterHeatingType == "Solid fuel boiler/circulator")
            {
                strFuelType = "Smokeless fuel";
                return strFuelType;
            }

            // Range cooker types are matched by substring in the order gas, LPG, oil, solid fuel.
            // The first contained phrase decides the fuel.
            if (strHotWaterHeatingType.Contains("Range cooker, gas"))
            {
                strFuelType = "Gas";
                return strFuelType;
            }
            if (strHotWaterHeatingType.Contains("Range cooker, LPG"))
            {
                strFuelType = "LPG";
                return strFuelType;
            }
            if (strHotWaterHeatingType.Contains("Range cooker, oil"))
            {
                strFuelType = "Oil";
                return strFuelType;
            }
            if (strHotWaterHeatingType.Contains("Range cooker, solid fuel"))
            {
                strFuelType = "Smokeless Fuel";
                return strFuelType;
            }
            #endregion

            // Reached only when no test matched, returning the empty string from the start of the
            // method.
            return strFuelType;
        }

        /// <summary>
        /// Collapses specific fuel names to a broader family. LNG becomes "Gas", bottled and
        /// Special Condition 18 LPG become "LPG", and the listed bio and mineral liquid fuels
        /// become "Oil". Any value not listed, such as "Gas" or "Electricity", is returned
        /// unchanged, and a null input matches no case and comes back null.
        /// </summary>
        public static string ChangeFuelToGasOrLPG(string strFuel)
        {
            // The switch reads this copy while the branches overwrite strFuel, which is what gets
            // returned.
            string strFuelType = strFuel;

            switch (strFuelType)
            {
                case "LNG":
                    strFuel = "Gas";
                    break;

                case "Bottled LPG":
                    strFuel = "LPG";
                    break;

                case "LPG (subject to Special Condition 18)":
                    strFuel = "LPG";
                    break;

                case "Biodiesel from any biomass source":
                    strFuel = "Oil";
                    break;

                case "Biodiesel from used cooking oil":
                    strFuel = "Oil";
                    break;

                case "Rapeseed oil":
                    strFuel = "Oil";
                    break;

                case "Mineral oil or liquid biofuel":
                    strFuel = "Oil";
                    break;

                case "B30K":
                    strFuel = "Oil";
                    break;

                case "Bioethanol from any biomass source":
                    strFuel = "Oil";
                    break;
            }

            return strFuel;
        }

        /// <summary>
        /// Same mapping as ChangeFuelToGasOrLPG except that "Bottled LPG" has no case here. For a
        /// secondary fuel it is returned as "Bottled LPG" rather than "LPG".
        /// </summary>
        public static string ChangeFuelToGasOrLPG_Secondary(string strFuel)
        {
            string strFuelType = strFuel;

            switch (strFuelType)
            {

                case "LNG":
                    strFuel = "Gas";
                    break;

                case "LPG (subject to Special Condition 18)":
                    strFuel = "LPG";
                    break;

                case "Biodiesel from any biomass source":
                    strFuel = "Oil";
                    break;

                case "Biodiesel from used cooking oil":
                    strFuel = "Oil";
                    break;

                case "Rapeseed oil":
                    strFuel = "Oil";
                    break;

                case "Mineral oil or liquid biofuel":
                    strFuel = "Oil";
                    break;

                case "B30K":
                    strFuel = "Oil";
                    break;

                case "Bioethanol from any biomass source":
                    strFuel = "Oil";
                    break;
            }

            return strFuel;
        }

        /// <summary>
        /// Chooses a tariff in three tiers. For a "Dual" or "Unknown" meter, electric CPSU, a
        /// direct-acting electric boiler, a heat pump or electric room heaters force the 10-hour
        /// tariff. Otherwise "Dual" gives 7-hour, and "Unknown" gives 7-hour only for certain
        /// underfloor or storage heating, else standard. Any other meter type gives standard unless
        /// it equals Tariff_24.
        /// </summary>
        public static string RDGetElectricityTariff(string strMeterType, string strBoilerSelect, string strPrimaryHeatingType3, string strPrimaryHeatingType4)
        {
            string strElectricityTariff = "";

            if (strMeterType == "Dual" || strMeterType == "Unknown")
            {
                // Type4 is tested for CPSU and direct-acting boilers and type3 for heat pumps, and
                // a heat pump chosen from the boiler database also counts. Any one of these wins
                // over the meter type.
                if (IsMH_ElectricCPSU(strPrimaryHeatingType4) ||
                    IsMH_DirectActingElectricBoiler(strPrimaryHeatingType4) ||
                    strBoilerSelect == SAP2009.BOILER_SOURCE_DATABASE_HEAT_PUMP ||
                    IsMH_HeatPump(strPrimaryHeatingType3) ||
                    strPrimaryHeatingType3 == "Electric room htrs")
                {
                    strElectricityTariff = SAP2009.Tariff_10; //10 Hour
                }
                else if (strMeterType == "Dual")
                {
                    strElectricityTariff = SAP2009.Tariff_7; //7 Hour
                }
                else
                {
                    // With an unknown meter, underfloor heating only implies off-peak supply when
                    // it is "In concrete slab" or "Integrated". Other underfloor layouts fall to
                    // the standard tariff.
                    if (strPrimaryHeatingType3 == "Electric underfloor htg" && 
                        (strPrimaryHeatingType4 == "In concrete slab" || strPrimaryHeatingType4 == "Integrated"))
                    {
                        strElectricityTariff = SAP2009.Tariff_7; //7 Hour
                    }
                    else if (strPrimaryHeatingType3 == "Storage rads off peak")
                    {
                        strElectricityTariff = SAP2009.Tariff_7; //7 Hour
                    }
                    else
                    {
                        strElectricityTariff = SAP2009.Tariff_Standard;//Standard
                    }
                }
            }
            else if (strMeterType == SAP2009.Tariff_24)
            {
                // The meter type is compared with the Tariff_24 value itself, so a 24-hour meter
                // must be recorded with exactly that string to be recognised.
                strElectricityTariff = SAP2009.Tariff_24;//24 Hour Heat
            }
            else
            {
                // Single-rate or unrecognised meter types default to the standard tariff.
                strElectricityTariff = SAP2009.Tariff_Standard;//Standard
            }

            return strElectricityTariff;
        }
        #endregion


        #region Formatting Functions

        /// <summary>
        /// Returns the result of SafeSqlLiteral wrapped in single quotes. Callers pass the bare
        /// value and must not add their own quotes.
        /// </summary>
        public static string sqlText(string strValue)
        {
            return "'" + Common.SqlHelpers.SafeSqlLiteral(strValue) + "'";
        }

        #endregion
    }
}
