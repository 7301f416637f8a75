/*
 * Holds named constants for the partial class SAP2009: display strings for tariffs, fuels,
 * heating-system layouts, heat sources and data-source labels, plus integer control-type
 * identifiers, year strings, default codes and default efficiencies. Because each member is a
 * const, its value is compiled into any code that uses it, so changing a value takes effect only
 * after that code is recompiled.
 */
namespace Lifespan
{
    public partial class SAP2009
    {

        #region Constants
        // Fuels and Tariffs
        public const string Tariff_Standard = "Standard";       // Standard tariff
        /// <summary>
        /// The 7-hour and 10-hour tariffs each match a Low and High pair of fuel strings below,
        /// while the standard and 24-hour tariffs match a single fuel string.
        /// </summary>
        public const string Tariff_7 = "7-hour";                // 7 hour off peak electric tariff
        public const string Tariff_10 = "10-hour";              // 10 hour off peak electric tariff
        public const string Tariff_24 = "24-hour";              // 24 hour heating electric tariff

        // Fuels
        public const string Fuel_Standard = "Electricity (Standard Tariff)";        // Electricity - standard tariff
        /// <summary>
        /// The L and H constants differ only by "Off-Peak" versus "On-Peak", so any comparison
        /// against these strings has to match the full text.
        /// </summary>
        public const string Fuel_7L = "Electricity (7-Hour Off-Peak)";              // Electricity - 7 hour off peak low
        public const string Fuel_7H = "Electricity (7-Hour On-Peak)";               // Electricity - 7 hour off peak high
        public const string Fuel_10L = "Electricity (10-Hour Off-Peak)";            // Electricity - 10 hour off peak low
        public const string Fuel_10H = "Electricity (10-Hour On-Peak)";             // Electricity - 10 hour off peak high
        public const string Fuel_24 = "Electricity (24 Hour Heating Tariff)";       // Electricity - 24 hour heating tariff
        public const string Fuel_Unspecified = "Electricity (unspecified tariff)";  // Electricity - unspecified tariff

        // Heating Systems
        public const string HeatingSystem_Single = "One heating system";            //  single heating system
        /// <summary>
        /// The two-system strings share the same start and differ only in their bracketed text, so
        /// a prefix match cannot tell them apart.
        /// </summary>
        public const string HeatingSystem_WholeHouse = "Two heating systems (both systems heat the whole dwelling)"; // split heating system (whole house)
        public const string HeatingSystem_Separate = "Two heating systems (each system heats different parts of the dwelling)";   // split heating system (separate parts)

        /// <summary>
        /// HeatSource_None has the same text as GASFIRE_SOURCE_NONE, so a string value alone does
        /// not show which of the two groups it came from.
        /// </summary>
        public const string HeatSource_None = "None";
        public const string HeatSource_CHP = "CHP";
        public const string HeatSource_Boilers = "Boilers";
        public const string HeatSource_WasteHeat = "Waste heat";
        public const string HeatSource_HeatPump = "Heat pump";
        public const string HeatSource_Geothermal = "Geothermal";

        // Data Sources
        public const string BOILER_SOURCE_LIST = "SAP 2009 Table 4b";
        public const string BOILER_SOURCE_DATABASE_GAS = "Product Database (Gas-LPG-Oil)";
        public const string BOILER_SOURCE_DATABASE_SOLID_FUEL = "Product Database (Solid Fuel)";
        public const string BOILER_SOURCE_DATABASE_COOKER = "Product Database (Cooker Boilers)";
        public const string BOILER_SOURCE_DATABASE_COGEN = "Product Database (Micro-Cogeneration)";
        public const string BOILER_SOURCE_DATABASE_HEAT_PUMP = "Product Database (Heat Pumps)";
        /// <summary>
        /// BOILER_SOURCE_MANUFACTURER and BOILER_SOURCE_MANUFACTURER_2005 have exactly the same
        /// text as the matching GASFIRE_SOURCE constants.
        /// </summary>
        public const string BOILER_SOURCE_MANUFACTURER = "Manufacturers Data - SEDBUK 2009";
        public const string BOILER_SOURCE_MANUFACTURER_2005 = "Manufacturers Data - SEDBUK 2005";

        public const string GASFIRE_SOURCE_NONE = "None";
        public const string GASFIRE_SOURCE_LIST = "SAP 2009 Table 4a";
        public const string GASFIRE_SOURCE_MANUFACTURER = "Manufacturers Data - SEDBUK 2009";
        public const string GASFIRE_SOURCE_MANUFACTURER_2005 = "Manufacturers Data - SEDBUK 2005";

        public const string WINDOW_SOURCE_LIST = "SAP 2009 Tables 6b/6c/6e";
        public const string WINDOW_SOURCE_BFRC = "BFRC Declared Values";
        public const string WINDOW_SOURCE_MANUFACTURER = "Manufacturers Declared Values";

        // Controls
        public const int ControlTypeBoiler = 1;
        public const int ControlTypeHeatPump = 2;
        public const int ControlTypeCommunity = 3;
        public const int ControlTypeElectricStorage = 4;
        public const int ControlTypeWarmAir = 5;
        public const int ControlTypeRoomHeater = 6;
        public const int ControlTypeOther = 7;


        // Definition Generators
        public const string YearEW = "2002";
        public const string YearScotland = "2003";
        public const string YearNI = "2006";

        // Default values
        public const int HeatingCodeNone = 699;
        public const int HeatingCodeCommunityBoilers = 301;
        public const int HeatingCodeCommunityCHP = 302;
        public const int HeatingCodeCommunityHeatPump = 304;
        public const int FuelCodeNone = 699;
        public const int HeatingCodeControlsNone = 2699;
        public const int HeatingCodeWaterFromMainSystem = 901;
        /// <summary>
        /// The default efficiencies are doubles, unlike the integer codes above, and the heat-pump
        /// value of 300 is well above 100.
        /// </summary>
        public const double dblEfficiencyCommunityBoilers = 80;
        public const double dblEfficiencyCommunityHeatPump = 300;

        #endregion
    }
}
