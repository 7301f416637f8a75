using RdSAP983Calculation;

namespace Lifespan
{
    /// <summary>
    /// The SAP 2005 heating and fuel rules as statics: each hands on to the RdSAP 9.83 library (002),
    /// whose rules compare text without regard to case.
    /// </summary>
    public partial class SAP2005
    {
        // The rules below read no table, so the library object needs no connection string.
        private static readonly SAP2005Calculations sap = new SAP2005Calculations("");

        public static bool IsCommunity(string strType) { return sap.IsCommunity(strType); }
        public static bool IsGasOil(string strFuel) { return sap.IsGasOil(strFuel); }
        public static bool IsSolidFuel(string strFuel) { return sap.IsSolidFuel(strFuel); }
        public static bool IsElectric(string strFuel) { return sap.IsElectric(strFuel); }
        public static bool IsElectricImmersion(string strType) { return sap.IsElectricImmersion(strType); }
        public static bool IsElectricInstantaneous(string strType) { return sap.IsElectricInstantaneous(strType); }
        public static bool IsInstantaneous(string strType) { return sap.IsInstantaneous(strType); }
        public static bool IsHeatExchanger(string strType) { return sap.IsHeatExchanger(strType); }
        public static bool IsBoilerEfficiencySourceDatabase(string strBoilerSelect) { return sap.IsBoilerEfficiencySourceDatabase(strBoilerSelect); }
        public static string GetPrimaryFuelType(string strPrimaryHeatingFuel) { return sap.GetPrimaryFuelType(strPrimaryHeatingFuel); }
        public static string GetSecondaryFuelType(string strPrimaryFuelType, string strSecondaryHeatingType) { return sap.GetSecondaryFuelType(strPrimaryFuelType, strSecondaryHeatingType); }
        public static string GetWaterFuelType(string strPrimaryFuelType, string strDHWonlyFuel, string strSecondaryFuelType, string strHotWaterHeatingType)
        {
            return sap.GetWaterFuelType(strPrimaryFuelType, strDHWonlyFuel, strSecondaryFuelType, strHotWaterHeatingType);
        }

        /// <summary>A maisonette counts as a flat.</summary>
        public static bool IsFlat(string strDwellingType1)
        {
            return (strDwellingType1 == "Flat" || strDwellingType1 == "Maisonette");
        }

    }
}
