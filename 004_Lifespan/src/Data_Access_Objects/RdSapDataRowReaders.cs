/*
 * Builds one RdSAP2009Data assessment record from a single DataRow by reading several hundred
 * named columns, one property per column. Each raw cell goes through the ConvertAdapter method
 * that matches the target property's type: string, Int16, Int32, double, bool or nullable
 * DateTime. There is no shared state and no required call order, because the one static method is
 * self-contained: it takes the row, fills a fresh object from top to bottom and returns it. The
 * DataTable supplying the row must carry every column named below, since each statement looks a
 * column up by its exact name.
 */
using System;
using System.Data;
using Lifespan.Common;
using static RdSAP2009.SAP2009Calculations;
using static RdSAP2009.SAP2009;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Conversion helpers: DataRow -> RdSAP2009.SAP2009.RdSAP2009Data
    /// 
    /// Notes:
    /// - Column names must match DataTable columns.
    /// - If a column doesn't exist, this will throw an ArgumentException from DataRow indexer.
    /// </summary>
    public static partial class RdSapDataRowReaders
    {
        /// <summary>
        /// Produces a populated object in one pass over the row, with no branching after the null
        /// check. A missing column throws part-way through, after the properties above it have been
        /// assigned. That exception propagates out of the method and the partly filled item is
        /// dropped, so a non-null row yields either a complete object or an exception, never a
        /// half-filled result. A row that has been deleted from its table also throws on its first
        /// indexer access, because DataRow refuses to read current values of a deleted row.
        /// </summary>
        public static RdSAP2009Data ToRdSAP2009Data(DataRow row)
        {
            // The object is created before the null test, so even the null path hands back a real
            // instance. Every property that is not assigned keeps whatever the RdSAP2009Data
            // constructor and initialisers leave in it.
            RdSAP2009Data item = new RdSAP2009Data();
            // A null row gives an unpopulated object rather than null or an exception. A caller
            // that must tell "no row" apart from "row with default-looking values" has to test the
            // row itself before calling.
            if (row == null) return item;

            item.PropertyCode = ConvertAdapter.ToInt32(row["PropertyCode"]);
            item.EnergyCode = ConvertAdapter.ToInt32(row["EnergyCode"]);
            // DERrating is read as a double, whereas SAPrating on the next line is narrowed to a
            // 16-bit integer.
            item.DERrating = ConvertAdapter.ToDouble(row["DERrating"]);
            // Stored as Int16, so the property can only hold values from -32768 to 32767.
            item.SAPrating = ConvertAdapter.ToInt16(row["SAPrating"]);
            // The two RHI values, the CO2, cost and primary-energy totals and their
            // per-square-metre partners are all independent doubles. The reader copies each one as
            // stored and does not derive any per-area figure from a total here.
            item.RHISpaceHeating = ConvertAdapter.ToDouble(row["RHISpaceHeating"]);
            item.RHIWaterHeating = ConvertAdapter.ToDouble(row["RHIWaterHeating"]);
            item.CO2EmissionsM2 = ConvertAdapter.ToDouble(row["CO2EmissionsM2"]);
            item.CO2EmissionsKG = ConvertAdapter.ToDouble(row["CO2EmissionsKG"]);
            item.EnergyCost = ConvertAdapter.ToDouble(row["EnergyCost"]);
            item.EnergyCostM2 = ConvertAdapter.ToDouble(row["EnergyCostM2"]);
            item.PrimaryEnergy = ConvertAdapter.ToDouble(row["PrimaryEnergy"]);
            item.PrimaryEnergyM2 = ConvertAdapter.ToDouble(row["PrimaryEnergyM2"]);
            // Version and competency are kept as text, so any format the column holds comes
            // through unchanged apart from what ToString does.
            item.SAPversion = ConvertAdapter.ToString(row["SAPversion"]);
            // SurveyDate is one of only three nullable date reads in the method;
            // BoilerDatabaseDate and EDDate are the other two.
            item.SurveyDate = ConvertAdapter.ToNullableDateTime(row["SurveyDate"]);
            item.Competency = ConvertAdapter.ToString(row["Competency"]);
            // RPD and the ten Addenda values are separate Int32 columns read one by one. Adding an
            // Addenda11 needs a new property, a new table column and a new line here, because
            // nothing loops over the numbered names.
            item.RPD = ConvertAdapter.ToInt32(row["RPD"]);
            item.Addenda1 = ConvertAdapter.ToInt32(row["Addenda1"]);
            item.Addenda2 = ConvertAdapter.ToInt32(row["Addenda2"]);
            item.Addenda3 = ConvertAdapter.ToInt32(row["Addenda3"]);
            item.Addenda4 = ConvertAdapter.ToInt32(row["Addenda4"]);
            item.Addenda5 = ConvertAdapter.ToInt32(row["Addenda5"]);
            item.Addenda6 = ConvertAdapter.ToInt32(row["Addenda6"]);
            item.Addenda7 = ConvertAdapter.ToInt32(row["Addenda7"]);
            item.Addenda8 = ConvertAdapter.ToInt32(row["Addenda8"]);
            item.Addenda9 = ConvertAdapter.ToInt32(row["Addenda9"]);
            item.Addenda10 = ConvertAdapter.ToInt32(row["Addenda10"]);
            // Region, Region2, TransactionType and the three DwellingType columns are copied as
            // plain strings, with no lookup or validation at this point.
            item.Region = ConvertAdapter.ToString(row["Region"]);
            item.Region2 = ConvertAdapter.ToString(row["Region2"]);
            item.TransactionType = ConvertAdapter.ToString(row["TransactionType"]);
            item.DwellingType1 = ConvertAdapter.ToString(row["DwellingType1"]);
            item.DwellingType2 = ConvertAdapter.ToString(row["DwellingType2"]);
            item.DwellingType3 = ConvertAdapter.ToString(row["DwellingType3"]);
            // The Welsh and two Scottish flags are three independent booleans. Nothing here stops
            // more than one of them from being true at once.
            item.WelshEPC = ConvertAdapter.ToBoolean(row["WelshEPC"]);
            item.ScotlandCR = ConvertAdapter.ToBoolean(row["ScotlandCR"]);
            item.ScotlandER = ConvertAdapter.ToBoolean(row["ScotlandER"]);
            item.AgeBandMain = ConvertAdapter.ToString(row["AgeBandMain"]);
            item.AgeBandExtension = ConvertAdapter.ToString(row["AgeBandExtension"]);
            item.AgeBandExtension2 = ConvertAdapter.ToString(row["AgeBandExtension2"]);
            item.AgeBandExtension3 = ConvertAdapter.ToString(row["AgeBandExtension3"]);
            item.AgeBandExtension4 = ConvertAdapter.ToString(row["AgeBandExtension4"]);
            // Roof age bands mirror the wall age bands above slot for slot: Main, Extension,
            // Extension2, Extension3 and Extension4, all as strings.
            item.AgeBandRoof = ConvertAdapter.ToString(row["AgeBandRoof"]);
            item.AgeBandRoofExtension = ConvertAdapter.ToString(row["AgeBandRoofExtension"]);
            item.AgeBandRoofExtension2 = ConvertAdapter.ToString(row["AgeBandRoofExtension2"]);
            item.AgeBandRoofExtension3 = ConvertAdapter.ToString(row["AgeBandRoofExtension3"]);
            item.AgeBandRoofExtension4 = ConvertAdapter.ToString(row["AgeBandRoofExtension4"]);
            // Open chimneys, rooms, storeys, lights and low-energy lights are narrowed to Int16,
            // so each count is capped at 32767 by the property type.
            item.NoOfOpenChimneys = ConvertAdapter.ToInt16(row["NoOfOpenChimneys"]);
            // NoOfRooms is read as Int16 but NoOfHeatedRooms on the next line as Int32. Any
            // comparison between them elsewhere works on widened values. Nothing in this method
            // checks that heated rooms do not exceed rooms.
            item.NoOfRooms = ConvertAdapter.ToInt16(row["NoOfRooms"]);
            item.NoOfHeatedRooms = ConvertAdapter.ToInt32(row["NoOfHeatedRooms"]);
            item.ConservatoryType = ConvertAdapter.ToString(row["ConservatoryType"]);
            item.VentilationType = ConvertAdapter.ToString(row["VentilationType"]);
            item.TerrainType = ConvertAdapter.ToString(row["TerrainType"]);
            item.NoOfStoreys = ConvertAdapter.ToInt16(row["NoOfStoreys"]);
            item.NoOfStoreysExtension = ConvertAdapter.ToInt16(row["NoOfStoreysExtension"]);
            item.NoOfStoreysExtension2 = ConvertAdapter.ToInt16(row["NoOfStoreysExtension2"]);
            item.NoOfStoreysExtension3 = ConvertAdapter.ToInt16(row["NoOfStoreysExtension3"]);
            item.NoOfStoreysExtension4 = ConvertAdapter.ToInt16(row["NoOfStoreysExtension4"]);
            // NoOfLights and NoOfLEL are independent Int16 reads. The reader does not check that
            // the low-energy count is within the total.
            item.NoOfLights = ConvertAdapter.ToInt16(row["NoOfLights"]);
            item.NoOfLEL = ConvertAdapter.ToInt16(row["NoOfLEL"]);
            // One boolean per dwelling for fixed air conditioning; it has no per-part variants.
            item.FixedAirConditioningPresent = ConvertAdapter.ToBoolean(row["FixedAirConditioningPresent"]);
            item.WallConstructionMain = ConvertAdapter.ToString(row["WallConstructionMain"]);
            item.WallInsulationMain = ConvertAdapter.ToString(row["WallInsulationMain"]);
            item.WallUValueKnownMain = ConvertAdapter.ToBoolean(row["WallUValueKnownMain"]);
            // The U-value and its "known" flag are copied side by side. The reader does not zero
            // or skip the value when the flag is false, so whatever the column stores reaches the
            // property either way.
            item.WallUValueMain = ConvertAdapter.ToDouble(row["WallUValueMain"]);
            item.WallUValueEvidenceMain = ConvertAdapter.ToString(row["WallUValueEvidenceMain"]);
            // Insulation thickness is held as a string, unlike WallThicknessMain three lines
            // below, which is a double. Code that needs a number from it has to convert it itself.
            item.WallInsulationThicknessMain = ConvertAdapter.ToString(row["WallInsulationThicknessMain"]);
            item.WallInsulationEvidenceMain = ConvertAdapter.ToString(row["WallInsulationEvidenceMain"]);
            item.WallThicknessKnownMain = ConvertAdapter.ToBoolean(row["WallThicknessKnownMain"]);
            // WallThicknessMain is numeric, and its companion WallThicknessKnownMain is read just
            // above. As with the U-value pair, both are copied without being reconciled.
            item.WallThicknessMain = ConvertAdapter.ToDouble(row["WallThicknessMain"]);
            item.WallDryLiningPresentMain = ConvertAdapter.ToBoolean(row["WallDryLiningPresentMain"]);
            item.WallConstructionAlt = ConvertAdapter.ToString(row["WallConstructionAlt"]);
            item.WallInsulationAlt = ConvertAdapter.ToString(row["WallInsulationAlt"]);
            item.WallUValueKnownAlt = ConvertAdapter.ToBoolean(row["WallUValueKnownAlt"]);
            item.WallUValueAlt = ConvertAdapter.ToDouble(row["WallUValueAlt"]);
            item.WallUValueEvidenceAlt = ConvertAdapter.ToString(row["WallUValueEvidenceAlt"]);
            item.WallInsulationThicknessAlt = ConvertAdapter.ToString(row["WallInsulationThicknessAlt"]);
            item.WallInsulationEvidenceAlt = ConvertAdapter.ToString(row["WallInsulationEvidenceAlt"]);
            item.WallThicknessKnownAlt = ConvertAdapter.ToBoolean(row["WallThicknessKnownAlt"]);
            item.WallThicknessAlt = ConvertAdapter.ToDouble(row["WallThicknessAlt"]);
            // Only the "Alt" wall blocks read an area. The main wall and the four non-alt
            // extension walls carry no area column in this reader.
            item.WallAreaAlt = ConvertAdapter.ToDouble(row["WallAreaAlt"]);
            item.WallDryLiningPresentAlt = ConvertAdapter.ToBoolean(row["WallDryLiningPresentAlt"]);
            // The sheltered flag appears only on this main alternative wall. None of the four
            // extension Alt blocks read one.
            item.WallShelteredAlt = ConvertAdapter.ToBoolean(row["WallShelteredAlt"]);
            // First extension slot, named with a bare "Extension" suffix: the same 10 columns as
            // the main wall, no area and no sheltered flag.
            item.WallConstructionExtension = ConvertAdapter.ToString(row["WallConstructionExtension"]);
            item.WallInsulationExtension = ConvertAdapter.ToString(row["WallInsulationExtension"]);
            item.WallUValueKnownExtension = ConvertAdapter.ToBoolean(row["WallUValueKnownExtension"]);
            item.WallUValueExtension = ConvertAdapter.ToDouble(row["WallUValueExtension"]);
            item.WallUValueEvidenceExtension = ConvertAdapter.ToString(row["WallUValueEvidenceExtension"]);
            item.WallInsulationThicknessExtension = ConvertAdapter.ToString(row["WallInsulationThicknessExtension"]);
            item.WallInsulationEvidenceExtension = ConvertAdapter.ToString(row["WallInsulationEvidenceExtension"]);
            item.WallThicknessKnownExtension = ConvertAdapter.ToBoolean(row["WallThicknessKnownExtension"]);
            item.WallThicknessExtension = ConvertAdapter.ToDouble(row["WallThicknessExtension"]);
            item.WallDryLiningPresentExtension = ConvertAdapter.ToBoolean(row["WallDryLiningPresentExtension"]);
            // The extension's alternative wall takes 11 columns, the 10 extension fields plus
            // WallAreaExtensionAlt, with no sheltered flag.
            item.WallConstructionExtensionAlt = ConvertAdapter.ToString(row["WallConstructionExtensionAlt"]);
            item.WallInsulationExtensionAlt = ConvertAdapter.ToString(row["WallInsulationExtensionAlt"]);
            item.WallUValueKnownExtensionAlt = ConvertAdapter.ToBoolean(row["WallUValueKnownExtensionAlt"]);
            item.WallUValueExtensionAlt = ConvertAdapter.ToDouble(row["WallUValueExtensionAlt"]);
            item.WallUValueEvidenceExtensionAlt = ConvertAdapter.ToString(row["WallUValueEvidenceExtensionAlt"]);
            item.WallInsulationThicknessExtensionAlt = ConvertAdapter.ToString(row["WallInsulationThicknessExtensionAlt"]);
            item.WallInsulationEvidenceExtensionAlt = ConvertAdapter.ToString(row["WallInsulationEvidenceExtensionAlt"]);
            item.WallThicknessKnownExtensionAlt = ConvertAdapter.ToBoolean(row["WallThicknessKnownExtensionAlt"]);
            item.WallThicknessExtensionAlt = ConvertAdapter.ToDouble(row["WallThicknessExtensionAlt"]);
            item.WallAreaExtensionAlt = ConvertAdapter.ToDouble(row["WallAreaExtensionAlt"]);
            item.WallDryLiningPresentExtensionAlt = ConvertAdapter.ToBoolean(row["WallDryLiningPresentExtensionAlt"]);
            // The second extension wall repeats the 10-column shape with the suffix "Extension2".
            // Renaming a suffix here means the matching table column and property must change
            // together.
            item.WallConstructionExtension2 = ConvertAdapter.ToString(row["WallConstructionExtension2"]);
            item.WallInsulationExtension2 = ConvertAdapter.ToString(row["WallInsulationExtension2"]);
            item.WallUValueKnownExtension2 = ConvertAdapter.ToBoolean(row["WallUValueKnownExtension2"]);
            item.WallUValueExtension2 = ConvertAdapter.ToDouble(row["WallUValueExtension2"]);
            item.WallUValueEvidenceExtension2 = ConvertAdapter.ToString(row["WallUValueEvidenceExtension2"]);
            item.WallInsulationThicknessExtension2 = ConvertAdapter.ToString(row["WallInsulationThicknessExtension2"]);
            item.WallInsulationEvidenceExtension2 = ConvertAdapter.ToString(row["WallInsulationEvidenceExtension2"]);
            item.WallThicknessKnownExtension2 = ConvertAdapter.ToBoolean(row["WallThicknessKnownExtension2"]);
            item.WallThicknessExtension2 = ConvertAdapter.ToDouble(row["WallThicknessExtension2"]);
            item.WallDryLiningPresentExtension2 = ConvertAdapter.ToBoolean(row["WallDryLiningPresentExtension2"]);
            // The Extension2 alternative wall takes 11 columns, again adding only an area.
            item.WallConstructionExtension2Alt = ConvertAdapter.ToString(row["WallConstructionExtension2Alt"]);
            item.WallInsulationExtension2Alt = ConvertAdapter.ToString(row["WallInsulationExtension2Alt"]);
            item.WallUValueKnownExtension2Alt = ConvertAdapter.ToBoolean(row["WallUValueKnownExtension2Alt"]);
            item.WallUValueExtension2Alt = ConvertAdapter.ToDouble(row["WallUValueExtension2Alt"]);
            item.WallUValueEvidenceExtension2Alt = ConvertAdapter.ToString(row["WallUValueEvidenceExtension2Alt"]);
            item.WallInsulationThicknessExtension2Alt = ConvertAdapter.ToString(row["WallInsulationThicknessExtension2Alt"]);
            item.WallInsulationEvidenceExtension2Alt = ConvertAdapter.ToString(row["WallInsulationEvidenceExtension2Alt"]);
            item.WallThicknessKnownExtension2Alt = ConvertAdapter.ToBoolean(row["WallThicknessKnownExtension2Alt"]);
            item.WallThicknessExtension2Alt = ConvertAdapter.ToDouble(row["WallThicknessExtension2Alt"]);
            item.WallAreaExtension2Alt = ConvertAdapter.ToDouble(row["WallAreaExtension2Alt"]);
            item.WallDryLiningPresentExtension2Alt = ConvertAdapter.ToBoolean(row["WallDryLiningPresentExtension2Alt"]);
            // Third extension wall, 10 columns with the suffix "Extension3".
            item.WallConstructionExtension3 = ConvertAdapter.ToString(row["WallConstructionExtension3"]);
            item.WallInsulationExtension3 = ConvertAdapter.ToString(row["WallInsulationExtension3"]);
            item.WallUValueKnownExtension3 = ConvertAdapter.ToBoolean(row["WallUValueKnownExtension3"]);
            item.WallUValueExtension3 = ConvertAdapter.ToDouble(row["WallUValueExtension3"]);
            item.WallUValueEvidenceExtension3 = ConvertAdapter.ToString(row["WallUValueEvidenceExtension3"]);
            item.WallInsulationThicknessExtension3 = ConvertAdapter.ToString(row["WallInsulationThicknessExtension3"]);
            item.WallInsulationEvidenceExtension3 = ConvertAdapter.ToString(row["WallInsulationEvidenceExtension3"]);
            item.WallThicknessKnownExtension3 = ConvertAdapter.ToBoolean(row["WallThicknessKnownExtension3"]);
            item.WallThicknessExtension3 = ConvertAdapter.ToDouble(row["WallThicknessExtension3"]);
            item.WallDryLiningPresentExtension3 = ConvertAdapter.ToBoolean(row["WallDryLiningPresentExtension3"]);
            // Third extension alternative wall, 11 columns including WallAreaExtension3Alt.
            item.WallConstructionExtension3Alt = ConvertAdapter.ToString(row["WallConstructionExtension3Alt"]);
            item.WallInsulationExtension3Alt = ConvertAdapter.ToString(row["WallInsulationExtension3Alt"]);
            item.WallUValueKnownExtension3Alt = ConvertAdapter.ToBoolean(row["WallUValueKnownExtension3Alt"]);
            item.WallUValueExtension3Alt = ConvertAdapter.ToDouble(row["WallUValueExtension3Alt"]);
            item.WallUValueEvidenceExtension3Alt = ConvertAdapter.ToString(row["WallUValueEvidenceExtension3Alt"]);
            item.WallInsulationThicknessExtension3Alt = ConvertAdapter.ToString(row["WallInsulationThicknessExtension3Alt"]);
            item.WallInsulationEvidenceExtension3Alt = ConvertAdapter.ToString(row["WallInsulationEvidenceExtension3Alt"]);
            item.WallThicknessKnownExtension3Alt = ConvertAdapter.ToBoolean(row["WallThicknessKnownExtension3Alt"]);
            item.WallThicknessExtension3Alt = ConvertAdapter.ToDouble(row["WallThicknessExtension3Alt"]);
            item.WallAreaExtension3Alt = ConvertAdapter.ToDouble(row["WallAreaExtension3Alt"]);
            item.WallDryLiningPresentExtension3Alt = ConvertAdapter.ToBoolean(row["WallDryLiningPresentExtension3Alt"]);
            // Fourth and last extension wall slot, 10 columns with the suffix "Extension4".
            item.WallConstructionExtension4 = ConvertAdapter.ToString(row["WallConstructionExtension4"]);
            item.WallInsulationExtension4 = ConvertAdapter.ToString(row["WallInsulationExtension4"]);
            item.WallUValueKnownExtension4 = ConvertAdapter.ToBoolean(row["WallUValueKnownExtension4"]);
            item.WallUValueExtension4 = ConvertAdapter.ToDouble(row["WallUValueExtension4"]);
            item.WallUValueEvidenceExtension4 = ConvertAdapter.ToString(row["WallUValueEvidenceExtension4"]);
            item.WallInsulationThicknessExtension4 = ConvertAdapter.ToString(row["WallInsulationThicknessExtension4"]);
            item.WallInsulationEvidenceExtension4 = ConvertAdapter.ToString(row["WallInsulationEvidenceExtension4"]);
            item.WallThicknessKnownExtension4 = ConvertAdapter.ToBoolean(row["WallThicknessKnownExtension4"]);
            item.WallThicknessExtension4 = ConvertAdapter.ToDouble(row["WallThicknessExtension4"]);
            item.WallDryLiningPresentExtension4 = ConvertAdapter.ToBoolean(row["WallDryLiningPresentExtension4"]);
            item.WallConstructionExtension4Alt = ConvertAdapter.ToString(row["WallConstructionExtension4Alt"]);
            item.WallInsulationExtension4Alt = ConvertAdapter.ToString(row["WallInsulationExtension4Alt"]);
            item.WallUValueKnownExtension4Alt = ConvertAdapter.ToBoolean(row["WallUValueKnownExtension4Alt"]);
            item.WallUValueExtension4Alt = ConvertAdapter.ToDouble(row["WallUValueExtension4Alt"]);
            item.WallUValueEvidenceExtension4Alt = ConvertAdapter.ToString(row["WallUValueEvidenceExtension4Alt"]);
            item.WallInsulationThicknessExtension4Alt = ConvertAdapter.ToString(row["WallInsulationThicknessExtension4Alt"]);
            item.WallInsulationEvidenceExtension4Alt = ConvertAdapter.ToString(row["WallInsulationEvidenceExtension4Alt"]);
            item.WallThicknessKnownExtension4Alt = ConvertAdapter.ToBoolean(row["WallThicknessKnownExtension4Alt"]);
            item.WallThicknessExtension4Alt = ConvertAdapter.ToDouble(row["WallThicknessExtension4Alt"]);
            item.WallAreaExtension4Alt = ConvertAdapter.ToDouble(row["WallAreaExtension4Alt"]);
            item.WallDryLiningPresentExtension4Alt = ConvertAdapter.ToBoolean(row["WallDryLiningPresentExtension4Alt"]);
            item.WindowAreaMain = ConvertAdapter.ToString(row["WindowAreaMain"]);
            // The dwelling-wide glazing fields come before the per-window slots.
            // DoubleGlazingPercentageMain is narrowed to Int16, and the reader does not clamp it
            // to any range such as 0 to 100.
            item.DoubleGlazingMultipleMain = ConvertAdapter.ToBoolean(row["DoubleGlazingMultipleMain"]);
            item.DoubleGlazingPercentageMain = ConvertAdapter.ToInt16(row["DoubleGlazingPercentageMain"]);
            item.DoubleGlazingValuesKnown = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown"]);
            item.DoubleGlazingUValue = ConvertAdapter.ToDouble(row["DoubleGlazingUValue"]);
            item.DoubleGlazingGValue = ConvertAdapter.ToDouble(row["DoubleGlazingGValue"]);
            item.DoubleGlazingSource = ConvertAdapter.ToString(row["DoubleGlazingSource"]);
            item.DoubleGlazingTypeMain = ConvertAdapter.ToString(row["DoubleGlazingTypeMain"]);
            item.DoubleGlazingInstalledMain = ConvertAdapter.ToString(row["DoubleGlazingInstalledMain"]);
            item.WindowLocation1 = ConvertAdapter.ToString(row["WindowLocation1"]);
            item.WindowLocation2 = ConvertAdapter.ToString(row["WindowLocation2"]);
            item.WindowLocation3 = ConvertAdapter.ToString(row["WindowLocation3"]);
            item.WindowLocation4 = ConvertAdapter.ToString(row["WindowLocation4"]);
            item.WindowLocation5 = ConvertAdapter.ToString(row["WindowLocation5"]);
            item.WindowLocation6 = ConvertAdapter.ToString(row["WindowLocation6"]);
            item.WindowLocation7 = ConvertAdapter.ToString(row["WindowLocation7"]);
            item.WindowLocation8 = ConvertAdapter.ToString(row["WindowLocation8"]);
            item.WindowLocation9 = ConvertAdapter.ToString(row["WindowLocation9"]);
            item.WindowLocation10 = ConvertAdapter.ToString(row["WindowLocation10"]);
            item.WindowLocation11 = ConvertAdapter.ToString(row["WindowLocation11"]);
            item.WindowLocation12 = ConvertAdapter.ToString(row["WindowLocation12"]);
            // Orientations for slots 1 to 12, stored as strings. Slot n here pairs with
            // WindowLocationn above only by its number.
            item.WindowOrientation1 = ConvertAdapter.ToString(row["WindowOrientation1"]);
            item.WindowOrientation2 = ConvertAdapter.ToString(row["WindowOrientation2"]);
            item.WindowOrientation3 = ConvertAdapter.ToString(row["WindowOrientation3"]);
            item.WindowOrientation4 = ConvertAdapter.ToString(row["WindowOrientation4"]);
            item.WindowOrientation5 = ConvertAdapter.ToString(row["WindowOrientation5"]);
            item.WindowOrientation6 = ConvertAdapter.ToString(row["WindowOrientation6"]);
            item.WindowOrientation7 = ConvertAdapter.ToString(row["WindowOrientation7"]);
            item.WindowOrientation8 = ConvertAdapter.ToString(row["WindowOrientation8"]);
            item.WindowOrientation9 = ConvertAdapter.ToString(row["WindowOrientation9"]);
            item.WindowOrientation10 = ConvertAdapter.ToString(row["WindowOrientation10"]);
            item.WindowOrientation11 = ConvertAdapter.ToString(row["WindowOrientation11"]);
            item.WindowOrientation12 = ConvertAdapter.ToString(row["WindowOrientation12"]);
            // Per-window "values known" flags for slots 1 to 12. As with the walls, the U-values
            // and g-values that follow are copied whether or not their flag is set.
            item.DoubleGlazingValuesKnown1 = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown1"]);
            item.DoubleGlazingValuesKnown2 = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown2"]);
            item.DoubleGlazingValuesKnown3 = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown3"]);
            item.DoubleGlazingValuesKnown4 = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown4"]);
            item.DoubleGlazingValuesKnown5 = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown5"]);
            item.DoubleGlazingValuesKnown6 = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown6"]);
            item.DoubleGlazingValuesKnown7 = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown7"]);
            item.DoubleGlazingValuesKnown8 = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown8"]);
            item.DoubleGlazingValuesKnown9 = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown9"]);
            item.DoubleGlazingValuesKnown10 = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown10"]);
            item.DoubleGlazingValuesKnown11 = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown11"]);
            item.DoubleGlazingValuesKnown12 = ConvertAdapter.ToBoolean(row["DoubleGlazingValuesKnown12"]);
            // Per-window U-values for slots 1 to 12, read as doubles.
            item.DoubleGlazingUValue1 = ConvertAdapter.ToDouble(row["DoubleGlazingUValue1"]);
            item.DoubleGlazingUValue2 = ConvertAdapter.ToDouble(row["DoubleGlazingUValue2"]);
            item.DoubleGlazingUValue3 = ConvertAdapter.ToDouble(row["DoubleGlazingUValue3"]);
            item.DoubleGlazingUValue4 = ConvertAdapter.ToDouble(row["DoubleGlazingUValue4"]);
            item.DoubleGlazingUValue5 = ConvertAdapter.ToDouble(row["DoubleGlazingUValue5"]);
            item.DoubleGlazingUValue6 = ConvertAdapter.ToDouble(row["DoubleGlazingUValue6"]);
            item.DoubleGlazingUValue7 = ConvertAdapter.ToDouble(row["DoubleGlazingUValue7"]);
            item.DoubleGlazingUValue8 = ConvertAdapter.ToDouble(row["DoubleGlazingUValue8"]);
            item.DoubleGlazingUValue9 = ConvertAdapter.ToDouble(row["DoubleGlazingUValue9"]);
            item.DoubleGlazingUValue10 = ConvertAdapter.ToDouble(row["DoubleGlazingUValue10"]);
            item.DoubleGlazingUValue11 = ConvertAdapter.ToDouble(row["DoubleGlazingUValue11"]);
            item.DoubleGlazingUValue12 = ConvertAdapter.ToDouble(row["DoubleGlazingUValue12"]);
            // Per-window g-values for slots 1 to 12, read as doubles.
            item.DoubleGlazingGValue1 = ConvertAdapter.ToDouble(row["DoubleGlazingGValue1"]);
            item.DoubleGlazingGValue2 = ConvertAdapter.ToDouble(row["DoubleGlazingGValue2"]);
            item.DoubleGlazingGValue3 = ConvertAdapter.ToDouble(row["DoubleGlazingGValue3"]);
            item.DoubleGlazingGValue4 = ConvertAdapter.ToDouble(row["DoubleGlazingGValue4"]);
            item.DoubleGlazingGValue5 = ConvertAdapter.ToDouble(row["DoubleGlazingGValue5"]);
            item.DoubleGlazingGValue6 = ConvertAdapter.ToDouble(row["DoubleGlazingGValue6"]);
            item.DoubleGlazingGValue7 = ConvertAdapter.ToDouble(row["DoubleGlazingGValue7"]);
            item.DoubleGlazingGValue8 = ConvertAdapter.ToDouble(row["DoubleGlazingGValue8"]);
            item.DoubleGlazingGValue9 = ConvertAdapter.ToDouble(row["DoubleGlazingGValue9"]);
            item.DoubleGlazingGValue10 = ConvertAdapter.ToDouble(row["DoubleGlazingGValue10"]);
            item.DoubleGlazingGValue11 = ConvertAdapter.ToDouble(row["DoubleGlazingGValue11"]);
            item.DoubleGlazingGValue12 = ConvertAdapter.ToDouble(row["DoubleGlazingGValue12"]);
            // Per-window source text for slots 1 to 12.
            item.DoubleGlazingSource1 = ConvertAdapter.ToString(row["DoubleGlazingSource1"]);
            item.DoubleGlazingSource2 = ConvertAdapter.ToString(row["DoubleGlazingSource2"]);
            item.DoubleGlazingSource3 = ConvertAdapter.ToString(row["DoubleGlazingSource3"]);
            item.DoubleGlazingSource4 = ConvertAdapter.ToString(row["DoubleGlazingSource4"]);
            item.DoubleGlazingSource5 = ConvertAdapter.ToString(row["DoubleGlazingSource5"]);
            item.DoubleGlazingSource6 = ConvertAdapter.ToString(row["DoubleGlazingSource6"]);
            item.DoubleGlazingSource7 = ConvertAdapter.ToString(row["DoubleGlazingSource7"]);
            item.DoubleGlazingSource8 = ConvertAdapter.ToString(row["DoubleGlazingSource8"]);
            item.DoubleGlazingSource9 = ConvertAdapter.ToString(row["DoubleGlazingSource9"]);
            item.DoubleGlazingSource10 = ConvertAdapter.ToString(row["DoubleGlazingSource10"]);
            item.DoubleGlazingSource11 = ConvertAdapter.ToString(row["DoubleGlazingSource11"]);
            item.DoubleGlazingSource12 = ConvertAdapter.ToString(row["DoubleGlazingSource12"]);
            // Per-window type text for slots 1 to 12.
            item.WindowType1 = ConvertAdapter.ToString(row["WindowType1"]);
            item.WindowType2 = ConvertAdapter.ToString(row["WindowType2"]);
            item.WindowType3 = ConvertAdapter.ToString(row["WindowType3"]);
            item.WindowType4 = ConvertAdapter.ToString(row["WindowType4"]);
            item.WindowType5 = ConvertAdapter.ToString(row["WindowType5"]);
            item.WindowType6 = ConvertAdapter.ToString(row["WindowType6"]);
            item.WindowType7 = ConvertAdapter.ToString(row["WindowType7"]);
            item.WindowType8 = ConvertAdapter.ToString(row["WindowType8"]);
            item.WindowType9 = ConvertAdapter.ToString(row["WindowType9"]);
            item.WindowType10 = ConvertAdapter.ToString(row["WindowType10"]);
            item.WindowType11 = ConvertAdapter.ToString(row["WindowType11"]);
            item.WindowType12 = ConvertAdapter.ToString(row["WindowType12"]);
            // Per-window areas for slots 1 to 12 as doubles. No total is summed here, and nothing
            // ties these to WindowAreaMain.
            item.WindowArea1 = ConvertAdapter.ToDouble(row["WindowArea1"]);
            item.WindowArea2 = ConvertAdapter.ToDouble(row["WindowArea2"]);
            item.WindowArea3 = ConvertAdapter.ToDouble(row["WindowArea3"]);
            item.WindowArea4 = ConvertAdapter.ToDouble(row["WindowArea4"]);
            item.WindowArea5 = ConvertAdapter.ToDouble(row["WindowArea5"]);
            item.WindowArea6 = ConvertAdapter.ToDouble(row["WindowArea6"]);
            item.WindowArea7 = ConvertAdapter.ToDouble(row["WindowArea7"]);
            item.WindowArea8 = ConvertAdapter.ToDouble(row["WindowArea8"]);
            item.WindowArea9 = ConvertAdapter.ToDouble(row["WindowArea9"]);
            item.WindowArea10 = ConvertAdapter.ToDouble(row["WindowArea10"]);
            item.WindowArea11 = ConvertAdapter.ToDouble(row["WindowArea11"]);
            item.WindowArea12 = ConvertAdapter.ToDouble(row["WindowArea12"]);
            item.Rooflight1 = ConvertAdapter.ToBoolean(row["Rooflight1"]);
            item.Rooflight2 = ConvertAdapter.ToBoolean(row["Rooflight2"]);
            item.Rooflight3 = ConvertAdapter.ToBoolean(row["Rooflight3"]);
            item.Rooflight4 = ConvertAdapter.ToBoolean(row["Rooflight4"]);
            item.Rooflight5 = ConvertAdapter.ToBoolean(row["Rooflight5"]);
            item.Rooflight6 = ConvertAdapter.ToBoolean(row["Rooflight6"]);
            item.Rooflight7 = ConvertAdapter.ToBoolean(row["Rooflight7"]);
            item.Rooflight8 = ConvertAdapter.ToBoolean(row["Rooflight8"]);
            item.Rooflight9 = ConvertAdapter.ToBoolean(row["Rooflight9"]);
            item.Rooflight10 = ConvertAdapter.ToBoolean(row["Rooflight10"]);
            item.Rooflight11 = ConvertAdapter.ToBoolean(row["Rooflight11"]);
            item.Rooflight12 = ConvertAdapter.ToBoolean(row["Rooflight12"]);
            // PercentDraughtStripped is an Int32 with no clamping to a percentage range in this
            // reader.
            item.PercentDraughtStripped = ConvertAdapter.ToInt32(row["PercentDraughtStripped"]);
            // Door count and insulated-door count are independent Int32 reads. Nothing here checks
            // that insulated doors do not outnumber doors.
            item.NoOfDoors = ConvertAdapter.ToInt32(row["NoOfDoors"]);
            item.NoOfInsulatedDoors = ConvertAdapter.ToInt32(row["NoOfInsulatedDoors"]);
            // A single U-value and evidence string cover the doors; there are no per-door columns.
            item.DoorsUValue = ConvertAdapter.ToDouble(row["DoorsUValue"]);
            item.DoorsInsulationEvidence = ConvertAdapter.ToString(row["DoorsInsulationEvidence"]);
            item.GroundFloorType = ConvertAdapter.ToString(row["GroundFloorType"]);
            item.GroundFloorConstruction = ConvertAdapter.ToString(row["GroundFloorConstruction"]);
            item.GroundFloorInsulation = ConvertAdapter.ToString(row["GroundFloorInsulation"]);
            item.GroundFloorUValueKnown = ConvertAdapter.ToBoolean(row["GroundFloorUValueKnown"]);
            item.GroundFloorUValue = ConvertAdapter.ToDouble(row["GroundFloorUValue"]);
            item.GroundFloorUValueEvidence = ConvertAdapter.ToString(row["GroundFloorUValueEvidence"]);
            // Ground-floor insulation thickness is a string here, in line with the wall and roof
            // insulation thicknesses.
            item.GroundFloorInsulationThickness = ConvertAdapter.ToString(row["GroundFloorInsulationThickness"]);
            item.GroundFloorInsulationEvidence = ConvertAdapter.ToString(row["GroundFloorInsulationEvidence"]);
            // ExposedFloorLevel is the only integer among the floor fields. The rest are strings,
            // booleans and doubles.
            item.ExposedFloorLevel = ConvertAdapter.ToInt32(row["ExposedFloorLevel"]);
            item.ExposedFloorType = ConvertAdapter.ToString(row["ExposedFloorType"]);
            item.ExposedFloorInsulation = ConvertAdapter.ToString(row["ExposedFloorInsulation"]);
            item.ExposedFloorInsulationEvidence = ConvertAdapter.ToString(row["ExposedFloorInsulationEvidence"]);
            item.ExposedFloorUValueKnown = ConvertAdapter.ToBoolean(row["ExposedFloorUValueKnown"]);
            item.ExposedFloorUValue = ConvertAdapter.ToDouble(row["ExposedFloorUValue"]);
            item.ExposedFloorUValueEvidence = ConvertAdapter.ToString(row["ExposedFloorUValueEvidence"]);
            // First extension floor block, the same 15 columns with a bare "Extension" suffix.
            item.GroundFloorTypeExtension = ConvertAdapter.ToString(row["GroundFloorTypeExtension"]);
            item.GroundFloorConstructionExtension = ConvertAdapter.ToString(row["GroundFloorConstructionExtension"]);
            item.GroundFloorInsulationExtension = ConvertAdapter.ToString(row["GroundFloorInsulationExtension"]);
            item.GroundFloorUValueKnownExtension = ConvertAdapter.ToBoolean(row["GroundFloorUValueKnownExtension"]);
            item.GroundFloorUValueExtension = ConvertAdapter.ToDouble(row["GroundFloorUValueExtension"]);
            item.GroundFloorUValueEvidenceExtension = ConvertAdapter.ToString(row["GroundFloorUValueEvidenceExtension"]);
            item.GroundFloorInsulationThicknessExtension = ConvertAdapter.ToString(row["GroundFloorInsulationThicknessExtension"]);
            item.GroundFloorInsulationEvidenceExtension = ConvertAdapter.ToString(row["GroundFloorInsulationEvidenceExtension"]);
            item.ExposedFloorLevelExtension = ConvertAdapter.ToInt32(row["ExposedFloorLevelExtension"]);
            item.ExposedFloorTypeExtension = ConvertAdapter.ToString(row["ExposedFloorTypeExtension"]);
            item.ExposedFloorInsulationExtension = ConvertAdapter.ToString(row["ExposedFloorInsulationExtension"]);
            item.ExposedFloorInsulationEvidenceExtension = ConvertAdapter.ToString(row["ExposedFloorInsulationEvidenceExtension"]);
            item.ExposedFloorUValueKnownExtension = ConvertAdapter.ToBoolean(row["ExposedFloorUValueKnownExtension"]);
            item.ExposedFloorUValueExtension = ConvertAdapter.ToDouble(row["ExposedFloorUValueExtension"]);
            item.ExposedFloorUValueEvidenceExtension = ConvertAdapter.ToString(row["ExposedFloorUValueEvidenceExtension"]);
            // Second extension floor block, 15 columns with the suffix "Extension2".
            item.GroundFloorTypeExtension2 = ConvertAdapter.ToString(row["GroundFloorTypeExtension2"]);
            item.GroundFloorConstructionExtension2 = ConvertAdapter.ToString(row["GroundFloorConstructionExtension2"]);
            item.GroundFloorInsulationExtension2 = ConvertAdapter.ToString(row["GroundFloorInsulationExtension2"]);
            item.GroundFloorUValueKnownExtension2 = ConvertAdapter.ToBoolean(row["GroundFloorUValueKnownExtension2"]);
            item.GroundFloorUValueExtension2 = ConvertAdapter.ToDouble(row["GroundFloorUValueExtension2"]);
            item.GroundFloorUValueEvidenceExtension2 = ConvertAdapter.ToString(row["GroundFloorUValueEvidenceExtension2"]);
            item.GroundFloorInsulationThicknessExtension2 = ConvertAdapter.ToString(row["GroundFloorInsulationThicknessExtension2"]);
            item.GroundFloorInsulationEvidenceExtension2 = ConvertAdapter.ToString(row["GroundFloorInsulationEvidenceExtension2"]);
            item.ExposedFloorLevelExtension2 = ConvertAdapter.ToInt32(row["ExposedFloorLevelExtension2"]);
            item.ExposedFloorTypeExtension2 = ConvertAdapter.ToString(row["ExposedFloorTypeExtension2"]);
            item.ExposedFloorInsulationExtension2 = ConvertAdapter.ToString(row["ExposedFloorInsulationExtension2"]);
            item.ExposedFloorInsulationEvidenceExtension2 = ConvertAdapter.ToString(row["ExposedFloorInsulationEvidenceExtension2"]);
            item.ExposedFloorUValueKnownExtension2 = ConvertAdapter.ToBoolean(row["ExposedFloorUValueKnownExtension2"]);
            item.ExposedFloorUValueExtension2 = ConvertAdapter.ToDouble(row["ExposedFloorUValueExtension2"]);
            item.ExposedFloorUValueEvidenceExtension2 = ConvertAdapter.ToString(row["ExposedFloorUValueEvidenceExtension2"]);
            // Third extension floor block, 15 columns with the suffix "Extension3".
            item.GroundFloorTypeExtension3 = ConvertAdapter.ToString(row["GroundFloorTypeExtension3"]);
            item.GroundFloorConstructionExtension3 = ConvertAdapter.ToString(row["GroundFloorConstructionExtension3"]);
            item.GroundFloorInsulationExtension3 = ConvertAdapter.ToString(row["GroundFloorInsulationExtension3"]);
            item.GroundFloorUValueKnownExtension3 = ConvertAdapter.ToBoolean(row["GroundFloorUValueKnownExtension3"]);
            item.GroundFloorUValueExtension3 = ConvertAdapter.ToDouble(row["GroundFloorUValueExtension3"]);
            item.GroundFloorUValueEvidenceExtension3 = ConvertAdapter.ToString(row["GroundFloorUValueEvidenceExtension3"]);
            item.GroundFloorInsulationThicknessExtension3 = ConvertAdapter.ToString(row["GroundFloorInsulationThicknessExtension3"]);
            item.GroundFloorInsulationEvidenceExtension3 = ConvertAdapter.ToString(row["GroundFloorInsulationEvidenceExtension3"]);
            item.ExposedFloorLevelExtension3 = ConvertAdapter.ToInt32(row["ExposedFloorLevelExtension3"]);
            item.ExposedFloorTypeExtension3 = ConvertAdapter.ToString(row["ExposedFloorTypeExtension3"]);
            item.ExposedFloorInsulationExtension3 = ConvertAdapter.ToString(row["ExposedFloorInsulationExtension3"]);
            item.ExposedFloorInsulationEvidenceExtension3 = ConvertAdapter.ToString(row["ExposedFloorInsulationEvidenceExtension3"]);
            item.ExposedFloorUValueKnownExtension3 = ConvertAdapter.ToBoolean(row["ExposedFloorUValueKnownExtension3"]);
            item.ExposedFloorUValueExtension3 = ConvertAdapter.ToDouble(row["ExposedFloorUValueExtension3"]);
            item.ExposedFloorUValueEvidenceExtension3 = ConvertAdapter.ToString(row["ExposedFloorUValueEvidenceExtension3"]);
            item.GroundFloorTypeExtension4 = ConvertAdapter.ToString(row["GroundFloorTypeExtension4"]);
            item.GroundFloorConstructionExtension4 = ConvertAdapter.ToString(row["GroundFloorConstructionExtension4"]);
            item.GroundFloorInsulationExtension4 = ConvertAdapter.ToString(row["GroundFloorInsulationExtension4"]);
            item.GroundFloorUValueKnownExtension4 = ConvertAdapter.ToBoolean(row["GroundFloorUValueKnownExtension4"]);
            item.GroundFloorUValueExtension4 = ConvertAdapter.ToDouble(row["GroundFloorUValueExtension4"]);
            item.GroundFloorUValueEvidenceExtension4 = ConvertAdapter.ToString(row["GroundFloorUValueEvidenceExtension4"]);
            item.GroundFloorInsulationThicknessExtension4 = ConvertAdapter.ToString(row["GroundFloorInsulationThicknessExtension4"]);
            item.GroundFloorInsulationEvidenceExtension4 = ConvertAdapter.ToString(row["GroundFloorInsulationEvidenceExtension4"]);
            item.ExposedFloorLevelExtension4 = ConvertAdapter.ToInt32(row["ExposedFloorLevelExtension4"]);
            item.ExposedFloorTypeExtension4 = ConvertAdapter.ToString(row["ExposedFloorTypeExtension4"]);
            item.ExposedFloorInsulationExtension4 = ConvertAdapter.ToString(row["ExposedFloorInsulationExtension4"]);
            item.ExposedFloorInsulationEvidenceExtension4 = ConvertAdapter.ToString(row["ExposedFloorInsulationEvidenceExtension4"]);
            item.ExposedFloorUValueKnownExtension4 = ConvertAdapter.ToBoolean(row["ExposedFloorUValueKnownExtension4"]);
            item.ExposedFloorUValueExtension4 = ConvertAdapter.ToDouble(row["ExposedFloorUValueExtension4"]);
            item.ExposedFloorUValueEvidenceExtension4 = ConvertAdapter.ToString(row["ExposedFloorUValueEvidenceExtension4"]);
            item.RoofConstructionMain = ConvertAdapter.ToString(row["RoofConstructionMain"]);
            item.RoofAccessMain = ConvertAdapter.ToBoolean(row["RoofAccessMain"]);
            item.RoofInsulationTypeMain = ConvertAdapter.ToString(row["RoofInsulationTypeMain"]);
            item.RoofUValueKnownMain = ConvertAdapter.ToBoolean(row["RoofUValueKnownMain"]);
            item.RoofUValueMain = ConvertAdapter.ToDouble(row["RoofUValueMain"]);
            item.RoofUValueEvidenceMain = ConvertAdapter.ToString(row["RoofUValueEvidenceMain"]);
            // Roof insulation thickness is a string while the roof U-value just above is a double.
            item.RoofInsulationThicknessMain = ConvertAdapter.ToString(row["RoofInsulationThicknessMain"]);
            // RoofInsulationExtraMain is a boolean read apart from the thickness string, and the
            // reader does not combine the two.
            item.RoofInsulationExtraMain = ConvertAdapter.ToBoolean(row["RoofInsulationExtraMain"]);
            item.RoofInsulationEvidenceMain = ConvertAdapter.ToString(row["RoofInsulationEvidenceMain"]);
            // First extension roof, 9 columns with a bare "Extension" suffix.
            item.RoofConstructionExtension = ConvertAdapter.ToString(row["RoofConstructionExtension"]);
            item.RoofAccessExtension = ConvertAdapter.ToBoolean(row["RoofAccessExtension"]);
            item.RoofInsulationTypeExtension = ConvertAdapter.ToString(row["RoofInsulationTypeExtension"]);
            item.RoofUValueKnownExtension = ConvertAdapter.ToBoolean(row["RoofUValueKnownExtension"]);
            item.RoofUValueExtension = ConvertAdapter.ToDouble(row["RoofUValueExtension"]);
            item.RoofUValueEvidenceExtension = ConvertAdapter.ToString(row["RoofUValueEvidenceExtension"]);
            item.RoofInsulationThicknessExtension = ConvertAdapter.ToString(row["RoofInsulationThicknessExtension"]);
            item.RoofInsulationExtraExtension = ConvertAdapter.ToBoolean(row["RoofInsulationExtraExtension"]);
            item.RoofInsulationEvidenceExtension = ConvertAdapter.ToString(row["RoofInsulationEvidenceExtension"]);
            // Second extension roof, 9 columns with the suffix "Extension2".
            item.RoofConstructionExtension2 = ConvertAdapter.ToString(row["RoofConstructionExtension2"]);
            item.RoofAccessExtension2 = ConvertAdapter.ToBoolean(row["RoofAccessExtension2"]);
            item.RoofInsulationTypeExtension2 = ConvertAdapter.ToString(row["RoofInsulationTypeExtension2"]);
            item.RoofUValueKnownExtension2 = ConvertAdapter.ToBoolean(row["RoofUValueKnownExtension2"]);
            item.RoofUValueExtension2 = ConvertAdapter.ToDouble(row["RoofUValueExtension2"]);
            item.RoofUValueEvidenceExtension2 = ConvertAdapter.ToString(row["RoofUValueEvidenceExtension2"]);
            item.RoofInsulationThicknessExtension2 = ConvertAdapter.ToString(row["RoofInsulationThicknessExtension2"]);
            item.RoofInsulationExtraExtension2 = ConvertAdapter.ToBoolean(row["RoofInsulationExtraExtension2"]);
            item.RoofInsulationEvidenceExtension2 = ConvertAdapter.ToString(row["RoofInsulationEvidenceExtension2"]);
            // Third extension roof, 9 columns with the suffix "Extension3".
            item.RoofConstructionExtension3 = ConvertAdapter.ToString(row["RoofConstructionExtension3"]);
            item.RoofAccessExtension3 = ConvertAdapter.ToBoolean(row["RoofAccessExtension3"]);
            item.RoofInsulationTypeExtension3 = ConvertAdapter.ToString(row["RoofInsulationTypeExtension3"]);
            item.RoofUValueKnownExtension3 = ConvertAdapter.ToBoolean(row["RoofUValueKnownExtension3"]);
            item.RoofUValueExtension3 = ConvertAdapter.ToDouble(row["RoofUValueExtension3"]);
            item.RoofUValueEvidenceExtension3 = ConvertAdapter.ToString(row["RoofUValueEvidenceExtension3"]);
            item.RoofInsulationThicknessExtension3 = ConvertAdapter.ToString(row["RoofInsulationThicknessExtension3"]);
            item.RoofInsulationExtraExtension3 = ConvertAdapter.ToBoolean(row["RoofInsulationExtraExtension3"]);
            item.RoofInsulationEvidenceExtension3 = ConvertAdapter.ToString(row["RoofInsulationEvidenceExtension3"]);
            // Fourth extension roof, 9 columns with the suffix "Extension4".
            item.RoofConstructionExtension4 = ConvertAdapter.ToString(row["RoofConstructionExtension4"]);
            item.RoofAccessExtension4 = ConvertAdapter.ToBoolean(row["RoofAccessExtension4"]);
            item.RoofInsulationTypeExtension4 = ConvertAdapter.ToString(row["RoofInsulationTypeExtension4"]);
            item.RoofUValueKnownExtension4 = ConvertAdapter.ToBoolean(row["RoofUValueKnownExtension4"]);
            item.RoofUValueExtension4 = ConvertAdapter.ToDouble(row["RoofUValueExtension4"]);
            item.RoofUValueEvidenceExtension4 = ConvertAdapter.ToString(row["RoofUValueEvidenceExtension4"]);
            item.RoofInsulationThicknessExtension4 = ConvertAdapter.ToString(row["RoofInsulationThicknessExtension4"]);
            item.RoofInsulationExtraExtension4 = ConvertAdapter.ToBoolean(row["RoofInsulationExtraExtension4"]);
            item.RoofInsulationEvidenceExtension4 = ConvertAdapter.ToString(row["RoofInsulationEvidenceExtension4"]);
            item.RoomsInRoofInsulationTypeMain = ConvertAdapter.ToString(row["RoomsInRoofInsulationTypeMain"]);
            item.RoomsInRoofInsulationThicknessMain = ConvertAdapter.ToString(row["RoomsInRoofInsulationThicknessMain"]);
            item.RoomsInRoofWallInsulationThicknessMain = ConvertAdapter.ToString(row["RoomsInRoofWallInsulationThicknessMain"]);
            item.RoomsInRoofInsulationEvidenceMain = ConvertAdapter.ToString(row["RoomsInRoofInsulationEvidenceMain"]);
            // The floor area column breaks the naming pattern: it is RoofFloorArea with no
            // "RoomsInRoof" prefix, and its extension partners are RoofFloorAreaExtension to
            // RoofFloorAreaExtension4. A search for the prefix alone misses these.
            item.RoofFloorArea = ConvertAdapter.ToDouble(row["RoofFloorArea"]);
            item.RoomsInRoofConnectedMain = ConvertAdapter.ToBoolean(row["RoomsInRoofConnectedMain"]);
            // The known flag is copied without gating the areas and U-values that follow, which
            // are read whatever its value.
            item.RoomsInRoofKnownMain = ConvertAdapter.ToBoolean(row["RoomsInRoofKnownMain"]);
            item.RoomsInRoofUValueEvidenceMain = ConvertAdapter.ToString(row["RoomsInRoofUValueEvidenceMain"]);
            item.RoomsInRoofCeilingArea1Main = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingArea1Main"]);
            item.RoomsInRoofCeilingArea2Main = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingArea2Main"]);
            item.RoomsInRoofSlopeArea1Main = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeArea1Main"]);
            item.RoomsInRoofSlopeArea2Main = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeArea2Main"]);
            item.RoomsInRoofStudArea1Main = ConvertAdapter.ToDouble(row["RoomsInRoofStudArea1Main"]);
            item.RoomsInRoofStudArea2Main = ConvertAdapter.ToDouble(row["RoomsInRoofStudArea2Main"]);
            item.RoomsInRoofGableArea1Main = ConvertAdapter.ToDouble(row["RoomsInRoofGableArea1Main"]);
            item.RoomsInRoofGableArea2Main = ConvertAdapter.ToDouble(row["RoomsInRoofGableArea2Main"]);
            // U-values for the eight surfaces, in the same ceiling, slope, stud and gable order as
            // the areas above.
            item.RoomsInRoofCeilingUValue1Main = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingUValue1Main"]);
            item.RoomsInRoofCeilingUValue2Main = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingUValue2Main"]);
            item.RoomsInRoofSlopeUValue1Main = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeUValue1Main"]);
            item.RoomsInRoofSlopeUValue2Main = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeUValue2Main"]);
            item.RoomsInRoofStudUValue1Main = ConvertAdapter.ToDouble(row["RoomsInRoofStudUValue1Main"]);
            item.RoomsInRoofStudUValue2Main = ConvertAdapter.ToDouble(row["RoomsInRoofStudUValue2Main"]);
            item.RoomsInRoofGableUValue1Main = ConvertAdapter.ToDouble(row["RoomsInRoofGableUValue1Main"]);
            item.RoomsInRoofGableUValue2Main = ConvertAdapter.ToDouble(row["RoomsInRoofGableUValue2Main"]);
            // First extension rooms-in-roof block, 24 columns with a bare "Extension" suffix. The
            // surface suffix comes before the part suffix, as in RoomsInRoofCeilingArea1Extension.
            item.RoomsInRoofInsulationTypeExtension = ConvertAdapter.ToString(row["RoomsInRoofInsulationTypeExtension"]);
            item.RoomsInRoofInsulationThicknessExtension = ConvertAdapter.ToString(row["RoomsInRoofInsulationThicknessExtension"]);
            item.RoomsInRoofWallInsulationThicknessExtension = ConvertAdapter.ToString(row["RoomsInRoofWallInsulationThicknessExtension"]);
            item.RoomsInRoofInsulationEvidenceExtension = ConvertAdapter.ToString(row["RoomsInRoofInsulationEvidenceExtension"]);
            item.RoofFloorAreaExtension = ConvertAdapter.ToDouble(row["RoofFloorAreaExtension"]);
            item.RoomsInRoofConnectedExtension = ConvertAdapter.ToBoolean(row["RoomsInRoofConnectedExtension"]);
            item.RoomsInRoofKnownExtension = ConvertAdapter.ToBoolean(row["RoomsInRoofKnownExtension"]);
            item.RoomsInRoofUValueEvidenceExtension = ConvertAdapter.ToString(row["RoomsInRoofUValueEvidenceExtension"]);
            item.RoomsInRoofCeilingArea1Extension = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingArea1Extension"]);
            item.RoomsInRoofCeilingArea2Extension = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingArea2Extension"]);
            item.RoomsInRoofSlopeArea1Extension = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeArea1Extension"]);
            item.RoomsInRoofSlopeArea2Extension = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeArea2Extension"]);
            item.RoomsInRoofStudArea1Extension = ConvertAdapter.ToDouble(row["RoomsInRoofStudArea1Extension"]);
            item.RoomsInRoofStudArea2Extension = ConvertAdapter.ToDouble(row["RoomsInRoofStudArea2Extension"]);
            item.RoomsInRoofGableArea1Extension = ConvertAdapter.ToDouble(row["RoomsInRoofGableArea1Extension"]);
            item.RoomsInRoofGableArea2Extension = ConvertAdapter.ToDouble(row["RoomsInRoofGableArea2Extension"]);
            item.RoomsInRoofCeilingUValue1Extension = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingUValue1Extension"]);
            item.RoomsInRoofCeilingUValue2Extension = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingUValue2Extension"]);
            item.RoomsInRoofSlopeUValue1Extension = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeUValue1Extension"]);
            item.RoomsInRoofSlopeUValue2Extension = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeUValue2Extension"]);
            item.RoomsInRoofStudUValue1Extension = ConvertAdapter.ToDouble(row["RoomsInRoofStudUValue1Extension"]);
            item.RoomsInRoofStudUValue2Extension = ConvertAdapter.ToDouble(row["RoomsInRoofStudUValue2Extension"]);
            item.RoomsInRoofGableUValue1Extension = ConvertAdapter.ToDouble(row["RoomsInRoofGableUValue1Extension"]);
            item.RoomsInRoofGableUValue2Extension = ConvertAdapter.ToDouble(row["RoomsInRoofGableUValue2Extension"]);
            // Second extension rooms-in-roof block, 24 columns ending in "Extension2".
            item.RoomsInRoofInsulationTypeExtension2 = ConvertAdapter.ToString(row["RoomsInRoofInsulationTypeExtension2"]);
            item.RoomsInRoofInsulationThicknessExtension2 = ConvertAdapter.ToString(row["RoomsInRoofInsulationThicknessExtension2"]);
            item.RoomsInRoofWallInsulationThicknessExtension2 = ConvertAdapter.ToString(row["RoomsInRoofWallInsulationThicknessExtension2"]);
            item.RoomsInRoofInsulationEvidenceExtension2 = ConvertAdapter.ToString(row["RoomsInRoofInsulationEvidenceExtension2"]);
            item.RoofFloorAreaExtension2 = ConvertAdapter.ToDouble(row["RoofFloorAreaExtension2"]);
            item.RoomsInRoofConnectedExtension2 = ConvertAdapter.ToBoolean(row["RoomsInRoofConnectedExtension2"]);
            item.RoomsInRoofKnownExtension2 = ConvertAdapter.ToBoolean(row["RoomsInRoofKnownExtension2"]);
            item.RoomsInRoofUValueEvidenceExtension2 = ConvertAdapter.ToString(row["RoomsInRoofUValueEvidenceExtension2"]);
            item.RoomsInRoofCeilingArea1Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingArea1Extension2"]);
            item.RoomsInRoofCeilingArea2Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingArea2Extension2"]);
            item.RoomsInRoofSlopeArea1Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeArea1Extension2"]);
            item.RoomsInRoofSlopeArea2Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeArea2Extension2"]);
            item.RoomsInRoofStudArea1Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofStudArea1Extension2"]);
            item.RoomsInRoofStudArea2Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofStudArea2Extension2"]);
            item.RoomsInRoofGableArea1Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofGableArea1Extension2"]);
            item.RoomsInRoofGableArea2Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofGableArea2Extension2"]);
            item.RoomsInRoofCeilingUValue1Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingUValue1Extension2"]);
            item.RoomsInRoofCeilingUValue2Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingUValue2Extension2"]);
            item.RoomsInRoofSlopeUValue1Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeUValue1Extension2"]);
            item.RoomsInRoofSlopeUValue2Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeUValue2Extension2"]);
            item.RoomsInRoofStudUValue1Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofStudUValue1Extension2"]);
            item.RoomsInRoofStudUValue2Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofStudUValue2Extension2"]);
            item.RoomsInRoofGableUValue1Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofGableUValue1Extension2"]);
            item.RoomsInRoofGableUValue2Extension2 = ConvertAdapter.ToDouble(row["RoomsInRoofGableUValue2Extension2"]);
            // Third extension rooms-in-roof block, 24 columns ending in "Extension3".
            item.RoomsInRoofInsulationTypeExtension3 = ConvertAdapter.ToString(row["RoomsInRoofInsulationTypeExtension3"]);
            item.RoomsInRoofInsulationThicknessExtension3 = ConvertAdapter.ToString(row["RoomsInRoofInsulationThicknessExtension3"]);
            item.RoomsInRoofWallInsulationThicknessExtension3 = ConvertAdapter.ToString(row["RoomsInRoofWallInsulationThicknessExtension3"]);
            item.RoomsInRoofInsulationEvidenceExtension3 = ConvertAdapter.ToString(row["RoomsInRoofInsulationEvidenceExtension3"]);
            item.RoofFloorAreaExtension3 = ConvertAdapter.ToDouble(row["RoofFloorAreaExtension3"]);
            item.RoomsInRoofConnectedExtension3 = ConvertAdapter.ToBoolean(row["RoomsInRoofConnectedExtension3"]);
            item.RoomsInRoofKnownExtension3 = ConvertAdapter.ToBoolean(row["RoomsInRoofKnownExtension3"]);
            item.RoomsInRoofUValueEvidenceExtension3 = ConvertAdapter.ToString(row["RoomsInRoofUValueEvidenceExtension3"]);
            item.RoomsInRoofCeilingArea1Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingArea1Extension3"]);
            item.RoomsInRoofCeilingArea2Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingArea2Extension3"]);
            item.RoomsInRoofSlopeArea1Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeArea1Extension3"]);
            item.RoomsInRoofSlopeArea2Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeArea2Extension3"]);
            item.RoomsInRoofStudArea1Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofStudArea1Extension3"]);
            item.RoomsInRoofStudArea2Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofStudArea2Extension3"]);
            item.RoomsInRoofGableArea1Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofGableArea1Extension3"]);
            item.RoomsInRoofGableArea2Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofGableArea2Extension3"]);
            item.RoomsInRoofCeilingUValue1Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingUValue1Extension3"]);
            item.RoomsInRoofCeilingUValue2Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingUValue2Extension3"]);
            item.RoomsInRoofSlopeUValue1Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeUValue1Extension3"]);
            item.RoomsInRoofSlopeUValue2Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeUValue2Extension3"]);
            item.RoomsInRoofStudUValue1Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofStudUValue1Extension3"]);
            item.RoomsInRoofStudUValue2Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofStudUValue2Extension3"]);
            item.RoomsInRoofGableUValue1Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofGableUValue1Extension3"]);
            item.RoomsInRoofGableUValue2Extension3 = ConvertAdapter.ToDouble(row["RoomsInRoofGableUValue2Extension3"]);
            item.RoomsInRoofInsulationTypeExtension4 = ConvertAdapter.ToString(row["RoomsInRoofInsulationTypeExtension4"]);
            item.RoomsInRoofInsulationThicknessExtension4 = ConvertAdapter.ToString(row["RoomsInRoofInsulationThicknessExtension4"]);
            item.RoomsInRoofWallInsulationThicknessExtension4 = ConvertAdapter.ToString(row["RoomsInRoofWallInsulationThicknessExtension4"]);
            item.RoomsInRoofInsulationEvidenceExtension4 = ConvertAdapter.ToString(row["RoomsInRoofInsulationEvidenceExtension4"]);
            item.RoofFloorAreaExtension4 = ConvertAdapter.ToDouble(row["RoofFloorAreaExtension4"]);
            item.RoomsInRoofConnectedExtension4 = ConvertAdapter.ToBoolean(row["RoomsInRoofConnectedExtension4"]);
            item.RoomsInRoofKnownExtension4 = ConvertAdapter.ToBoolean(row["RoomsInRoofKnownExtension4"]);
            item.RoomsInRoofUValueEvidenceExtension4 = ConvertAdapter.ToString(row["RoomsInRoofUValueEvidenceExtension4"]);
            item.RoomsInRoofCeilingArea1Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingArea1Extension4"]);
            item.RoomsInRoofCeilingArea2Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingArea2Extension4"]);
            item.RoomsInRoofSlopeArea1Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeArea1Extension4"]);
            item.RoomsInRoofSlopeArea2Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeArea2Extension4"]);
            item.RoomsInRoofStudArea1Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofStudArea1Extension4"]);
            item.RoomsInRoofStudArea2Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofStudArea2Extension4"]);
            item.RoomsInRoofGableArea1Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofGableArea1Extension4"]);
            item.RoomsInRoofGableArea2Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofGableArea2Extension4"]);
            item.RoomsInRoofCeilingUValue1Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingUValue1Extension4"]);
            item.RoomsInRoofCeilingUValue2Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofCeilingUValue2Extension4"]);
            item.RoomsInRoofSlopeUValue1Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeUValue1Extension4"]);
            item.RoomsInRoofSlopeUValue2Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofSlopeUValue2Extension4"]);
            item.RoomsInRoofStudUValue1Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofStudUValue1Extension4"]);
            item.RoomsInRoofStudUValue2Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofStudUValue2Extension4"]);
            item.RoomsInRoofGableUValue1Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofGableUValue1Extension4"]);
            item.RoomsInRoofGableUValue2Extension4 = ConvertAdapter.ToDouble(row["RoomsInRoofGableUValue2Extension4"]);
            // DimensionType is a single string for the whole dwelling and comes before all 120
            // numeric dimension columns. The reader does not use it to choose which columns to
            // read.
            item.DimensionType = ConvertAdapter.ToString(row["DimensionType"]);
            item.GroundFloorArea = ConvertAdapter.ToDouble(row["GroundFloorArea"]);
            item.GroundFloorHeight = ConvertAdapter.ToDouble(row["GroundFloorHeight"]);
            item.GroundFloorPerimeter = ConvertAdapter.ToDouble(row["GroundFloorPerimeter"]);
            item.FirstFloorArea = ConvertAdapter.ToDouble(row["FirstFloorArea"]);
            item.FirstFloorHeight = ConvertAdapter.ToDouble(row["FirstFloorHeight"]);
            item.FirstFloorPerimeter = ConvertAdapter.ToDouble(row["FirstFloorPerimeter"]);
            item.SecondFloorArea = ConvertAdapter.ToDouble(row["SecondFloorArea"]);
            item.SecondFloorHeight = ConvertAdapter.ToDouble(row["SecondFloorHeight"]);
            item.SecondFloorPerimeter = ConvertAdapter.ToDouble(row["SecondFloorPerimeter"]);
            item.ThirdFloorArea = ConvertAdapter.ToDouble(row["ThirdFloorArea"]);
            item.ThirdFloorHeight = ConvertAdapter.ToDouble(row["ThirdFloorHeight"]);
            item.ThirdFloorPerimeter = ConvertAdapter.ToDouble(row["ThirdFloorPerimeter"]);
            item.FourthFloorArea = ConvertAdapter.ToDouble(row["FourthFloorArea"]);
            item.FourthFloorHeight = ConvertAdapter.ToDouble(row["FourthFloorHeight"]);
            item.FourthFloorPerimeter = ConvertAdapter.ToDouble(row["FourthFloorPerimeter"]);
            item.FifthFloorArea = ConvertAdapter.ToDouble(row["FifthFloorArea"]);
            item.FifthFloorHeight = ConvertAdapter.ToDouble(row["FifthFloorHeight"]);
            item.FifthFloorPerimeter = ConvertAdapter.ToDouble(row["FifthFloorPerimeter"]);
            item.SixthFloorArea = ConvertAdapter.ToDouble(row["SixthFloorArea"]);
            item.SixthFloorHeight = ConvertAdapter.ToDouble(row["SixthFloorHeight"]);
            item.SixthFloorPerimeter = ConvertAdapter.ToDouble(row["SixthFloorPerimeter"]);
            item.SeventhFloorArea = ConvertAdapter.ToDouble(row["SeventhFloorArea"]);
            item.SeventhFloorHeight = ConvertAdapter.ToDouble(row["SeventhFloorHeight"]);
            item.SeventhFloorPerimeter = ConvertAdapter.ToDouble(row["SeventhFloorPerimeter"]);
            // First extension dimensions, the same 24 columns with a bare "Extension" suffix after
            // the storey and measurement name.
            item.GroundFloorAreaExtension = ConvertAdapter.ToDouble(row["GroundFloorAreaExtension"]);
            item.GroundFloorHeightExtension = ConvertAdapter.ToDouble(row["GroundFloorHeightExtension"]);
            item.GroundFloorPerimeterExtension = ConvertAdapter.ToDouble(row["GroundFloorPerimeterExtension"]);
            item.FirstFloorAreaExtension = ConvertAdapter.ToDouble(row["FirstFloorAreaExtension"]);
            item.FirstFloorHeightExtension = ConvertAdapter.ToDouble(row["FirstFloorHeightExtension"]);
            item.FirstFloorPerimeterExtension = ConvertAdapter.ToDouble(row["FirstFloorPerimeterExtension"]);
            item.SecondFloorAreaExtension = ConvertAdapter.ToDouble(row["SecondFloorAreaExtension"]);
            item.SecondFloorHeightExtension = ConvertAdapter.ToDouble(row["SecondFloorHeightExtension"]);
            item.SecondFloorPerimeterExtension = ConvertAdapter.ToDouble(row["SecondFloorPerimeterExtension"]);
            item.ThirdFloorAreaExtension = ConvertAdapter.ToDouble(row["ThirdFloorAreaExtension"]);
            item.ThirdFloorHeightExtension = ConvertAdapter.ToDouble(row["ThirdFloorHeightExtension"]);
            item.ThirdFloorPerimeterExtension = ConvertAdapter.ToDouble(row["ThirdFloorPerimeterExtension"]);
            item.FourthFloorAreaExtension = ConvertAdapter.ToDouble(row["FourthFloorAreaExtension"]);
            item.FourthFloorHeightExtension = ConvertAdapter.ToDouble(row["FourthFloorHeightExtension"]);
            item.FourthFloorPerimeterExtension = ConvertAdapter.ToDouble(row["FourthFloorPerimeterExtension"]);
            item.FifthFloorAreaExtension = ConvertAdapter.ToDouble(row["FifthFloorAreaExtension"]);
            item.FifthFloorHeightExtension = ConvertAdapter.ToDouble(row["FifthFloorHeightExtension"]);
            item.FifthFloorPerimeterExtension = ConvertAdapter.ToDouble(row["FifthFloorPerimeterExtension"]);
            item.SixthFloorAreaExtension = ConvertAdapter.ToDouble(row["SixthFloorAreaExtension"]);
            item.SixthFloorHeightExtension = ConvertAdapter.ToDouble(row["SixthFloorHeightExtension"]);
            item.SixthFloorPerimeterExtension = ConvertAdapter.ToDouble(row["SixthFloorPerimeterExtension"]);
            item.SeventhFloorAreaExtension = ConvertAdapter.ToDouble(row["SeventhFloorAreaExtension"]);
            item.SeventhFloorHeightExtension = ConvertAdapter.ToDouble(row["SeventhFloorHeightExtension"]);
            item.SeventhFloorPerimeterExtension = ConvertAdapter.ToDouble(row["SeventhFloorPerimeterExtension"]);
            // Second extension dimensions, 24 columns ending in "Extension2".
            item.GroundFloorAreaExtension2 = ConvertAdapter.ToDouble(row["GroundFloorAreaExtension2"]);
            item.GroundFloorHeightExtension2 = ConvertAdapter.ToDouble(row["GroundFloorHeightExtension2"]);
            item.GroundFloorPerimeterExtension2 = ConvertAdapter.ToDouble(row["GroundFloorPerimeterExtension2"]);
            item.FirstFloorAreaExtension2 = ConvertAdapter.ToDouble(row["FirstFloorAreaExtension2"]);
            item.FirstFloorHeightExtension2 = ConvertAdapter.ToDouble(row["FirstFloorHeightExtension2"]);
            item.FirstFloorPerimeterExtension2 = ConvertAdapter.ToDouble(row["FirstFloorPerimeterExtension2"]);
            item.SecondFloorAreaExtension2 = ConvertAdapter.ToDouble(row["SecondFloorAreaExtension2"]);
            item.SecondFloorHeightExtension2 = ConvertAdapter.ToDouble(row["SecondFloorHeightExtension2"]);
            item.SecondFloorPerimeterExtension2 = ConvertAdapter.ToDouble(row["SecondFloorPerimeterExtension2"]);
            item.ThirdFloorAreaExtension2 = ConvertAdapter.ToDouble(row["ThirdFloorAreaExtension2"]);
            item.ThirdFloorHeightExtension2 = ConvertAdapter.ToDouble(row["ThirdFloorHeightExtension2"]);
            item.ThirdFloorPerimeterExtension2 = ConvertAdapter.ToDouble(row["ThirdFloorPerimeterExtension2"]);
            item.FourthFloorAreaExtension2 = ConvertAdapter.ToDouble(row["FourthFloorAreaExtension2"]);
            item.FourthFloorHeightExtension2 = ConvertAdapter.ToDouble(row["FourthFloorHeightExtension2"]);
            item.FourthFloorPerimeterExtension2 = ConvertAdapter.ToDouble(row["FourthFloorPerimeterExtension2"]);
            item.FifthFloorAreaExtension2 = ConvertAdapter.ToDouble(row["FifthFloorAreaExtension2"]);
            item.FifthFloorHeightExtension2 = ConvertAdapter.ToDouble(row["FifthFloorHeightExtension2"]);
            item.FifthFloorPerimeterExtension2 = ConvertAdapter.ToDouble(row["FifthFloorPerimeterExtension2"]);
            item.SixthFloorAreaExtension2 = ConvertAdapter.ToDouble(row["SixthFloorAreaExtension2"]);
            item.SixthFloorHeightExtension2 = ConvertAdapter.ToDouble(row["SixthFloorHeightExtension2"]);
            item.SixthFloorPerimeterExtension2 = ConvertAdapter.ToDouble(row["SixthFloorPerimeterExtension2"]);
            item.SeventhFloorAreaExtension2 = ConvertAdapter.ToDouble(row["SeventhFloorAreaExtension2"]);
            item.SeventhFloorHeightExtension2 = ConvertAdapter.ToDouble(row["SeventhFloorHeightExtension2"]);
            item.SeventhFloorPerimeterExtension2 = ConvertAdapter.ToDouble(row["SeventhFloorPerimeterExtension2"]);
            // Third extension dimensions, 24 columns ending in "Extension3".
            item.GroundFloorAreaExtension3 = ConvertAdapter.ToDouble(row["GroundFloorAreaExtension3"]);
            item.GroundFloorHeightExtension3 = ConvertAdapter.ToDouble(row["GroundFloorHeightExtension3"]);
            item.GroundFloorPerimeterExtension3 = ConvertAdapter.ToDouble(row["GroundFloorPerimeterExtension3"]);
            item.FirstFloorAreaExtension3 = ConvertAdapter.ToDouble(row["FirstFloorAreaExtension3"]);
            item.FirstFloorHeightExtension3 = ConvertAdapter.ToDouble(row["FirstFloorHeightExtension3"]);
            item.FirstFloorPerimeterExtension3 = ConvertAdapter.ToDouble(row["FirstFloorPerimeterExtension3"]);
            item.SecondFloorAreaExtension3 = ConvertAdapter.ToDouble(row["SecondFloorAreaExtension3"]);
            item.SecondFloorHeightExtension3 = ConvertAdapter.ToDouble(row["SecondFloorHeightExtension3"]);
            item.SecondFloorPerimeterExtension3 = ConvertAdapter.ToDouble(row["SecondFloorPerimeterExtension3"]);
            item.ThirdFloorAreaExtension3 = ConvertAdapter.ToDouble(row["ThirdFloorAreaExtension3"]);
            item.ThirdFloorHeightExtension3 = ConvertAdapter.ToDouble(row["ThirdFloorHeightExtension3"]);
            item.ThirdFloorPerimeterExtension3 = ConvertAdapter.ToDouble(row["ThirdFloorPerimeterExtension3"]);
            item.FourthFloorAreaExtension3 = ConvertAdapter.ToDouble(row["FourthFloorAreaExtension3"]);
            item.FourthFloorHeightExtension3 = ConvertAdapter.ToDouble(row["FourthFloorHeightExtension3"]);
            item.FourthFloorPerimeterExtension3 = ConvertAdapter.ToDouble(row["FourthFloorPerimeterExtension3"]);
            item.FifthFloorAreaExtension3 = ConvertAdapter.ToDouble(row["FifthFloorAreaExtension3"]);
            item.FifthFloorHeightExtension3 = ConvertAdapter.ToDouble(row["FifthFloorHeightExtension3"]);
            item.FifthFloorPerimeterExtension3 = ConvertAdapter.ToDouble(row["FifthFloorPerimeterExtension3"]);
            item.SixthFloorAreaExtension3 = ConvertAdapter.ToDouble(row["SixthFloorAreaExtension3"]);
            item.SixthFloorHeightExtension3 = ConvertAdapter.ToDouble(row["SixthFloorHeightExtension3"]);
            item.SixthFloorPerimeterExtension3 = ConvertAdapter.ToDouble(row["SixthFloorPerimeterExtension3"]);
            item.SeventhFloorAreaExtension3 = ConvertAdapter.ToDouble(row["SeventhFloorAreaExtension3"]);
            item.SeventhFloorHeightExtension3 = ConvertAdapter.ToDouble(row["SeventhFloorHeightExtension3"]);
            item.SeventhFloorPerimeterExtension3 = ConvertAdapter.ToDouble(row["SeventhFloorPerimeterExtension3"]);
            item.GroundFloorAreaExtension4 = ConvertAdapter.ToDouble(row["GroundFloorAreaExtension4"]);
            item.GroundFloorHeightExtension4 = ConvertAdapter.ToDouble(row["GroundFloorHeightExtension4"]);
            item.GroundFloorPerimeterExtension4 = ConvertAdapter.ToDouble(row["GroundFloorPerimeterExtension4"]);
            item.FirstFloorAreaExtension4 = ConvertAdapter.ToDouble(row["FirstFloorAreaExtension4"]);
            item.FirstFloorHeightExtension4 = ConvertAdapter.ToDouble(row["FirstFloorHeightExtension4"]);
            item.FirstFloorPerimeterExtension4 = ConvertAdapter.ToDouble(row["FirstFloorPerimeterExtension4"]);
            item.SecondFloorAreaExtension4 = ConvertAdapter.ToDouble(row["SecondFloorAreaExtension4"]);
            item.SecondFloorHeightExtension4 = ConvertAdapter.ToDouble(row["SecondFloorHeightExtension4"]);
            item.SecondFloorPerimeterExtension4 = ConvertAdapter.ToDouble(row["SecondFloorPerimeterExtension4"]);
            item.ThirdFloorAreaExtension4 = ConvertAdapter.ToDouble(row["ThirdFloorAreaExtension4"]);
            item.ThirdFloorHeightExtension4 = ConvertAdapter.ToDouble(row["ThirdFloorHeightExtension4"]);
            item.ThirdFloorPerimeterExtension4 = ConvertAdapter.ToDouble(row["ThirdFloorPerimeterExtension4"]);
            item.FourthFloorAreaExtension4 = ConvertAdapter.ToDouble(row["FourthFloorAreaExtension4"]);
            item.FourthFloorHeightExtension4 = ConvertAdapter.ToDouble(row["FourthFloorHeightExtension4"]);
            item.FourthFloorPerimeterExtension4 = ConvertAdapter.ToDouble(row["FourthFloorPerimeterExtension4"]);
            item.FifthFloorAreaExtension4 = ConvertAdapter.ToDouble(row["FifthFloorAreaExtension4"]);
            item.FifthFloorHeightExtension4 = ConvertAdapter.ToDouble(row["FifthFloorHeightExtension4"]);
            item.FifthFloorPerimeterExtension4 = ConvertAdapter.ToDouble(row["FifthFloorPerimeterExtension4"]);
            item.SixthFloorAreaExtension4 = ConvertAdapter.ToDouble(row["SixthFloorAreaExtension4"]);
            item.SixthFloorHeightExtension4 = ConvertAdapter.ToDouble(row["SixthFloorHeightExtension4"]);
            item.SixthFloorPerimeterExtension4 = ConvertAdapter.ToDouble(row["SixthFloorPerimeterExtension4"]);
            item.SeventhFloorAreaExtension4 = ConvertAdapter.ToDouble(row["SeventhFloorAreaExtension4"]);
            item.SeventhFloorHeightExtension4 = ConvertAdapter.ToDouble(row["SeventhFloorHeightExtension4"]);
            item.SeventhFloorPerimeterExtension4 = ConvertAdapter.ToDouble(row["SeventhFloorPerimeterExtension4"]);
            // Conservatory area and perimeter are doubles, but the height between them is a
            // string, so it cannot be used in arithmetic without converting it first.
            item.ConservatoryArea = ConvertAdapter.ToDouble(row["ConservatoryArea"]);
            item.ConservatoryHeight = ConvertAdapter.ToString(row["ConservatoryHeight"]);
            item.ConservatoryPerimeter = ConvertAdapter.ToDouble(row["ConservatoryPerimeter"]);
            item.ConservatoryDoubleGlazed = ConvertAdapter.ToBoolean(row["ConservatoryDoubleGlazed"]);
            // Block (flat) data mixes types: corridor and floor type as strings, wall length as a
            // double, and floor level and storey count narrowed to Int16.
            item.BlockCorridorType = ConvertAdapter.ToString(row["BlockCorridorType"]);
            item.BlockWallLength = ConvertAdapter.ToDouble(row["BlockWallLength"]);
            item.BlockFloorLevel = ConvertAdapter.ToInt16(row["BlockFloorLevel"]);
            item.BlockNoOfStoreys = ConvertAdapter.ToInt16(row["BlockNoOfStoreys"]);
            item.BlockFloorType = ConvertAdapter.ToString(row["BlockFloorType"]);
            item.PrimaryHeatingType1 = ConvertAdapter.ToString(row["PrimaryHeatingType1"]);
            item.PrimaryHeatingType2 = ConvertAdapter.ToString(row["PrimaryHeatingType2"]);
            item.BoilerSelect = ConvertAdapter.ToString(row["BoilerSelect"]);
            item.BoilerManufacturer = ConvertAdapter.ToString(row["BoilerManufacturer"]);
            item.BoilerModel = ConvertAdapter.ToString(row["BoilerModel"]);
            item.BoilerVersion = ConvertAdapter.ToString(row["BoilerVersion"]);
            item.PrimaryHeatingType3 = ConvertAdapter.ToString(row["PrimaryHeatingType3"]);
            item.PrimaryHeatingType4 = ConvertAdapter.ToString(row["PrimaryHeatingType4"]);
            item.PrimaryHeatingControlType = ConvertAdapter.ToString(row["PrimaryHeatingControlType"]);
            item.PrimaryHeatingEmitterType = ConvertAdapter.ToString(row["PrimaryHeatingEmitterType"]);
            item.MeterType = ConvertAdapter.ToString(row["MeterType"]);
            item.FlueType = ConvertAdapter.ToString(row["FlueType"]);
            item.FanAssistedPresent = ConvertAdapter.ToBoolean(row["FanAssistedPresent"]);
            item.MainsGasAvailable = ConvertAdapter.ToBoolean(row["MainsGasAvailable"]);
            // The first flue-gas heat recovery unit takes 11 columns: present flag, Int32 code,
            // manufacturer, model and version text, close-coupled store flag, and PV present flag,
            // power, angle, orientation and shading. PV power is a double while angle, orientation
            // and shading are strings.
            item.FGHRSPresent1 = ConvertAdapter.ToBoolean(row["FGHRSPresent1"]);
            item.FGHRSCode1 = ConvertAdapter.ToInt32(row["FGHRSCode1"]);
            item.FGHRSManufacturer1 = ConvertAdapter.ToString(row["FGHRSManufacturer1"]);
            item.FGHRSModel1 = ConvertAdapter.ToString(row["FGHRSModel1"]);
            item.FGHRSVersion1 = ConvertAdapter.ToString(row["FGHRSVersion1"]);
            item.FGHRSCloseCoupledStore1 = ConvertAdapter.ToBoolean(row["FGHRSCloseCoupledStore1"]);
            item.FGHRSPVPresent1 = ConvertAdapter.ToBoolean(row["FGHRSPVPresent1"]);
            item.FGHRSPVPower1 = ConvertAdapter.ToDouble(row["FGHRSPVPower1"]);
            item.FGHRSPVAngle1 = ConvertAdapter.ToString(row["FGHRSPVAngle1"]);
            item.FGHRSPVOrientation1 = ConvertAdapter.ToString(row["FGHRSPVOrientation1"]);
            item.FGHRSPVShading1 = ConvertAdapter.ToString(row["FGHRSPVShading1"]);
            item.PrimaryHeatingType1_2 = ConvertAdapter.ToString(row["PrimaryHeatingType1_2"]);
            item.PrimaryHeatingType2_2 = ConvertAdapter.ToString(row["PrimaryHeatingType2_2"]);
            item.BoilerSelect_2 = ConvertAdapter.ToString(row["BoilerSelect_2"]);
            item.BoilerManufacturer_2 = ConvertAdapter.ToString(row["BoilerManufacturer_2"]);
            item.BoilerModel_2 = ConvertAdapter.ToString(row["BoilerModel_2"]);
            item.BoilerVersion_2 = ConvertAdapter.ToString(row["BoilerVersion_2"]);
            item.PrimaryHeatingType3_2 = ConvertAdapter.ToString(row["PrimaryHeatingType3_2"]);
            item.PrimaryHeatingType4_2 = ConvertAdapter.ToString(row["PrimaryHeatingType4_2"]);
            item.PrimaryHeatingControlType_2 = ConvertAdapter.ToString(row["PrimaryHeatingControlType_2"]);
            item.PrimaryHeatingEmitterType_2 = ConvertAdapter.ToString(row["PrimaryHeatingEmitterType_2"]);
            item.FlueType_2 = ConvertAdapter.ToString(row["FlueType_2"]);
            item.FanAssistedPresent_2 = ConvertAdapter.ToBoolean(row["FanAssistedPresent_2"]);
            // BoilerDHWOnly_2, BoilerFraction_2 and HeatingSeparate belong to the second system
            // only and have no first-system counterparts here. The fraction is a double that the
            // reader does not range-check.
            item.BoilerDHWOnly_2 = ConvertAdapter.ToBoolean(row["BoilerDHWOnly_2"]);
            item.BoilerFraction_2 = ConvertAdapter.ToDouble(row["BoilerFraction_2"]);
            item.HeatingSeparate = ConvertAdapter.ToBoolean(row["HeatingSeparate"]);
            // The second flue-gas heat recovery unit repeats the 11-column shape of the first with
            // the suffix "2".
            item.FGHRSPresent2 = ConvertAdapter.ToBoolean(row["FGHRSPresent2"]);
            item.FGHRSCode2 = ConvertAdapter.ToInt32(row["FGHRSCode2"]);
            item.FGHRSManufacturer2 = ConvertAdapter.ToString(row["FGHRSManufacturer2"]);
            item.FGHRSModel2 = ConvertAdapter.ToString(row["FGHRSModel2"]);
            item.FGHRSVersion2 = ConvertAdapter.ToString(row["FGHRSVersion2"]);
            item.FGHRSCloseCoupledStore2 = ConvertAdapter.ToBoolean(row["FGHRSCloseCoupledStore2"]);
            item.FGHRSPVPresent2 = ConvertAdapter.ToBoolean(row["FGHRSPVPresent2"]);
            item.FGHRSPVPower2 = ConvertAdapter.ToDouble(row["FGHRSPVPower2"]);
            item.FGHRSPVAngle2 = ConvertAdapter.ToString(row["FGHRSPVAngle2"]);
            item.FGHRSPVOrientation2 = ConvertAdapter.ToString(row["FGHRSPVOrientation2"]);
            item.FGHRSPVShading2 = ConvertAdapter.ToString(row["FGHRSPVShading2"]);
            // CHP fuel is text and its electrical and heat efficiencies are doubles, copied
            // without any check that they sum to a sensible figure.
            item.CHPFuel = ConvertAdapter.ToString(row["CHPFuel"]);
            item.CHPElectricalEfficiency = ConvertAdapter.ToDouble(row["CHPElectricalEfficiency"]);
            item.CHPHeatEfficiency = ConvertAdapter.ToDouble(row["CHPHeatEfficiency"]);
            item.MainsDistributionType = ConvertAdapter.ToString(row["MainsDistributionType"]);
            item.SecondaryHeatingType1 = ConvertAdapter.ToString(row["SecondaryHeatingType1"]);
            item.SecondaryHeatingType2 = ConvertAdapter.ToString(row["SecondaryHeatingType2"]);
            // Water heating takes the type, immersion flags and cylinder details. CylinderSize is
            // a string, and OtherCylinderSize, an Int32, is read alongside it whatever
            // CylinderSize holds.
            item.WaterHeatingType = ConvertAdapter.ToString(row["WaterHeatingType"]);
            item.ElectricImmersionSeparateCylinder = ConvertAdapter.ToBoolean(row["ElectricImmersionSeparateCylinder"]);
            item.ElectricImmersionOffPeak = ConvertAdapter.ToBoolean(row["ElectricImmersionOffPeak"]);
            item.CylinderSize = ConvertAdapter.ToString(row["CylinderSize"]);
            item.OtherCylinderSize = ConvertAdapter.ToInt32(row["OtherCylinderSize"]);
            item.CylinderInsulationType = ConvertAdapter.ToString(row["CylinderInsulationType"]);
            item.CylinderInsulationThickness = ConvertAdapter.ToString(row["CylinderInsulationThickness"]);
            item.CylinderStatPresent = ConvertAdapter.ToBoolean(row["CylinderStatPresent"]);
            // The hot-water-only source takes nine columns. The efficiencies and fraction are
            // doubles, the heating and fuel codes Int32, and the charging and distribution fields
            // strings.
            item.DHWOnlySource = ConvertAdapter.ToString(row["DHWOnlySource"]);
            item.DHWOnlyFuel = ConvertAdapter.ToString(row["DHWOnlyFuel"]);
            item.DHWOnlyHeatEfficiency = ConvertAdapter.ToDouble(row["DHWOnlyHeatEfficiency"]);
            item.DHWOnlyFraction = ConvertAdapter.ToDouble(row["DHWOnlyFraction"]);
            item.DHWOnlyElectricalEfficiency = ConvertAdapter.ToDouble(row["DHWOnlyElectricalEfficiency"]);
            item.DHWOnlyHeatingCode = ConvertAdapter.ToInt32(row["DHWOnlyHeatingCode"]);
            item.DHWOnlyFuelCode = ConvertAdapter.ToInt32(row["DHWOnlyFuelCode"]);
            item.DHWOnlyCharging = ConvertAdapter.ToString(row["DHWOnlyCharging"]);
            item.DHWOnlyMainsDistributionType = ConvertAdapter.ToString(row["DHWOnlyMainsDistributionType"]);
            // Three WWHRSRooms counts come first. Two recovery units of 7 columns each follow:
            // present flag, Int32 code, three text identifiers, and Int32 counts of showers with
            // and without a bath.
            item.WWHRSRooms = ConvertAdapter.ToInt32(row["WWHRSRooms"]);
            item.WWHRSRooms2 = ConvertAdapter.ToInt32(row["WWHRSRooms2"]);
            item.WWHRSRooms3 = ConvertAdapter.ToInt32(row["WWHRSRooms3"]);
            item.WWHRSPresent1 = ConvertAdapter.ToBoolean(row["WWHRSPresent1"]);
            item.WWHRSCode1 = ConvertAdapter.ToInt32(row["WWHRSCode1"]);
            item.WWHRSManufacturer1 = ConvertAdapter.ToString(row["WWHRSManufacturer1"]);
            item.WWHRSModel1 = ConvertAdapter.ToString(row["WWHRSModel1"]);
            item.WWHRSVersion1 = ConvertAdapter.ToString(row["WWHRSVersion1"]);
            item.WWHRSShowersBath1 = ConvertAdapter.ToInt32(row["WWHRSShowersBath1"]);
            item.WWHRSShowersNoBath1 = ConvertAdapter.ToInt32(row["WWHRSShowersNoBath1"]);
            item.WWHRSPresent2 = ConvertAdapter.ToBoolean(row["WWHRSPresent2"]);
            item.WWHRSCode2 = ConvertAdapter.ToInt32(row["WWHRSCode2"]);
            item.WWHRSManufacturer2 = ConvertAdapter.ToString(row["WWHRSManufacturer2"]);
            item.WWHRSModel2 = ConvertAdapter.ToString(row["WWHRSModel2"]);
            item.WWHRSVersion2 = ConvertAdapter.ToString(row["WWHRSVersion2"]);
            item.WWHRSShowersBath2 = ConvertAdapter.ToInt32(row["WWHRSShowersBath2"]);
            item.WWHRSShowersNoBath2 = ConvertAdapter.ToInt32(row["WWHRSShowersNoBath2"]);
            item.SolarHeatingPresent = ConvertAdapter.ToBoolean(row["SolarHeatingPresent"]);
            item.SolarHeatingKnown = ConvertAdapter.ToBoolean(row["SolarHeatingKnown"]);
            item.SolarHeatingEvidence1 = ConvertAdapter.ToString(row["SolarHeatingEvidence1"]);
            item.SolarHeatingEvidence2 = ConvertAdapter.ToString(row["SolarHeatingEvidence2"]);
            item.SolarHeatingCollectorSource = ConvertAdapter.ToString(row["SolarHeatingCollectorSource"]);
            item.SolarHeatingCollectorType = ConvertAdapter.ToString(row["SolarHeatingCollectorType"]);
            item.SolarHeatingCollectorAngle = ConvertAdapter.ToString(row["SolarHeatingCollectorAngle"]);
            item.SolarHeatingCollectorOrientation = ConvertAdapter.ToString(row["SolarHeatingCollectorOrientation"]);
            item.SolarHeatingShading = ConvertAdapter.ToString(row["SolarHeatingShading"]);
            item.SolarHeatingArea = ConvertAdapter.ToDouble(row["SolarHeatingArea"]);
            item.SolarHeatingZLCEfficiency = ConvertAdapter.ToDouble(row["SolarHeatingZLCEfficiency"]);
            item.SolarHeatingAreaCollectorHeatLoss = ConvertAdapter.ToDouble(row["SolarHeatingAreaCollectorHeatLoss"]);
            // Storage known and combined flags are copied independently of
            // SolarHeatingStorageVolume, which is read whatever they say.
            item.SolarHeatingStorageKnown = ConvertAdapter.ToBoolean(row["SolarHeatingStorageKnown"]);
            item.SolarHeatingStorageCombined = ConvertAdapter.ToBoolean(row["SolarHeatingStorageCombined"]);
            item.SolarHeatingStorageVolume = ConvertAdapter.ToDouble(row["SolarHeatingStorageVolume"]);
            item.SolarHeatingPumpType = ConvertAdapter.ToString(row["SolarHeatingPumpType"]);
            // PV data has dwelling-wide fields, known, evidence, present and percentage, plus
            // three arrays. The unsuffixed PVPower, PVAngle, PVOrientation and PVShading form
            // array 1, and the arrays with suffix 2 and 3 follow. Power is a double in each array,
            // while angle, orientation and shading are strings.
            item.PVKnown = ConvertAdapter.ToBoolean(row["PVKnown"]);
            item.PVEvidence = ConvertAdapter.ToString(row["PVEvidence"]);
            item.PVPower = ConvertAdapter.ToDouble(row["PVPower"]);
            item.PVAngle = ConvertAdapter.ToString(row["PVAngle"]);
            item.PVPresent = ConvertAdapter.ToBoolean(row["PVPresent"]);
            // PVPercentage is an Int32 that sits among the first array's fields but belongs to the
            // dwelling as a whole, not to array 1.
            item.PVPercentage = ConvertAdapter.ToInt32(row["PVPercentage"]);
            item.PVOrientation = ConvertAdapter.ToString(row["PVOrientation"]);
            item.PVShading = ConvertAdapter.ToString(row["PVShading"]);
            item.PVPower2 = ConvertAdapter.ToDouble(row["PVPower2"]);
            item.PVAngle2 = ConvertAdapter.ToString(row["PVAngle2"]);
            item.PVOrientation2 = ConvertAdapter.ToString(row["PVOrientation2"]);
            item.PVShading2 = ConvertAdapter.ToString(row["PVShading2"]);
            item.PVPower3 = ConvertAdapter.ToDouble(row["PVPower3"]);
            item.PVAngle3 = ConvertAdapter.ToString(row["PVAngle3"]);
            item.PVOrientation3 = ConvertAdapter.ToString(row["PVOrientation3"]);
            item.PVShading3 = ConvertAdapter.ToString(row["PVShading3"]);
            // Wind turbine data: present and known flags, evidence text, an Int32 turbine count,
            // and doubles for rotor diameter and height.
            item.WTPresent = ConvertAdapter.ToBoolean(row["WTPresent"]);
            item.WTKnown = ConvertAdapter.ToBoolean(row["WTKnown"]);
            item.WTEvidence = ConvertAdapter.ToString(row["WTEvidence"]);
            item.WTNoOfTurbines = ConvertAdapter.ToInt32(row["WTNoOfTurbines"]);
            item.WTRotorDiameter = ConvertAdapter.ToDouble(row["WTRotorDiameter"]);
            item.WTTurbineHeight = ConvertAdapter.ToDouble(row["WTTurbineHeight"]);
            // Three independent booleans for cavity-wall conditions, with no per-part variants.
            item.CWAccessIssues = ConvertAdapter.ToBoolean(row["CWAccessIssues"]);
            item.CWNarrowCavity = ConvertAdapter.ToBoolean(row["CWNarrowCavity"]);
            item.CWHighExposure = ConvertAdapter.ToBoolean(row["CWHighExposure"]);
            item.HeatingCodePrimary = ConvertAdapter.ToInt32(row["HeatingCodePrimary"]);
            item.FuelCodePrimary = ConvertAdapter.ToInt32(row["FuelCodePrimary"]);
            item.HeatingCodeControls = ConvertAdapter.ToInt32(row["HeatingCodeControls"]);
            item.HeatingCodeSecondary = ConvertAdapter.ToInt32(row["HeatingCodeSecondary"]);
            item.FuelCodeSecondary = ConvertAdapter.ToInt32(row["FuelCodeSecondary"]);
            item.HeatingCodeWater = ConvertAdapter.ToInt32(row["HeatingCodeWater"]);
            item.FuelCodeWater = ConvertAdapter.ToInt32(row["FuelCodeWater"]);
            // WaterHeatingFuel is a string, unlike the Int32 FuelCodeWater read just before it.
            item.WaterHeatingFuel = ConvertAdapter.ToString(row["WaterHeatingFuel"]);
            // The second system has only primary and control codes. Unlike the first system, it
            // reads no secondary or water codes.
            item.HeatingCodePrimary_2 = ConvertAdapter.ToInt32(row["HeatingCodePrimary_2"]);
            item.FuelCodePrimary_2 = ConvertAdapter.ToInt32(row["FuelCodePrimary_2"]);
            item.HeatingCodeControls_2 = ConvertAdapter.ToInt32(row["HeatingCodeControls_2"]);
            // Boiler database details: the version string, a nullable date (the second of the
            // three nullable reads), and the boiler code and efficiency.
            item.BoilerDatabaseVersion = ConvertAdapter.ToString(row["BoilerDatabaseVersion"]);
            item.BoilerDatabaseDate = ConvertAdapter.ToNullableDateTime(row["BoilerDatabaseDate"]);
            item.BoilerCode = ConvertAdapter.ToInt32(row["BoilerCode"]);
            item.BoilerEfficiency = ConvertAdapter.ToDouble(row["BoilerEfficiency"]);
            item.PrimaryHeatingGroup = ConvertAdapter.ToInt32(row["PrimaryHeatingGroup"]);
            item.AutoFanAssisted = ConvertAdapter.ToBoolean(row["AutoFanAssisted"]);
            item.NoOfWarmAir = ConvertAdapter.ToInt16(row["NoOfWarmAir"]);
            item.CondensingBoiler = ConvertAdapter.ToBoolean(row["CondensingBoiler"]);
            item.BoilerCode_2 = ConvertAdapter.ToInt32(row["BoilerCode_2"]);
            item.BoilerEfficiency_2 = ConvertAdapter.ToDouble(row["BoilerEfficiency_2"]);
            item.PrimaryHeatingGroup_2 = ConvertAdapter.ToInt32(row["PrimaryHeatingGroup_2"]);
            item.AutoFanAssisted_2 = ConvertAdapter.ToBoolean(row["AutoFanAssisted_2"]);
            item.NoOfWarmAir_2 = ConvertAdapter.ToInt16(row["NoOfWarmAir_2"]);
            item.CondensingBoiler_2 = ConvertAdapter.ToBoolean(row["CondensingBoiler_2"]);
            item._StoreType = ConvertAdapter.ToString(row["_StoreType"]);
            item._StoreVolume = ConvertAdapter.ToDouble(row["_StoreVolume"]);
            item._StoreInsulationType = ConvertAdapter.ToString(row["_StoreInsulationType"]);
            item._StoreInsulationThickness = ConvertAdapter.ToInt16(row["_StoreInsulationThickness"]);
            // _LastYearOfManufacture is read as a string, so no date or numeric parsing happens
            // here.
            item._LastYearOfManufacture = ConvertAdapter.ToString(row["_LastYearOfManufacture"]);
            item._MainType = ConvertAdapter.ToString(row["_MainType"]);
            // The three combi flags are independent booleans. Nothing here stops more than one
            // from being set.
            item._AutoCombi = ConvertAdapter.ToBoolean(row["_AutoCombi"]);
            item._StorageCombi = ConvertAdapter.ToBoolean(row["_StorageCombi"]);
            item._Combi = ConvertAdapter.ToBoolean(row["_Combi"]);
            item._FlueType = ConvertAdapter.ToString(row["_FlueType"]);
            item._FanAssisted = ConvertAdapter.ToBoolean(row["_FanAssisted"]);
            item._BoilerECase = ConvertAdapter.ToDouble(row["_BoilerECase"]);
            item._BoilerEWater = ConvertAdapter.ToDouble(row["_BoilerEWater"]);
            item._ServiceProvision = ConvertAdapter.ToString(row["_ServiceProvision"]);
            item._HWVessel = ConvertAdapter.ToString(row["_HWVessel"]);
            // Second mirrored underscore group: the same 15 fields with a trailing "_2", in the
            // same order.
            item._StoreType_2 = ConvertAdapter.ToString(row["_StoreType_2"]);
            item._StoreVolume_2 = ConvertAdapter.ToDouble(row["_StoreVolume_2"]);
            item._StoreInsulationType_2 = ConvertAdapter.ToString(row["_StoreInsulationType_2"]);
            item._StoreInsulationThickness_2 = ConvertAdapter.ToInt16(row["_StoreInsulationThickness_2"]);
            item._LastYearOfManufacture_2 = ConvertAdapter.ToString(row["_LastYearOfManufacture_2"]);
            item._MainType_2 = ConvertAdapter.ToString(row["_MainType_2"]);
            item._AutoCombi_2 = ConvertAdapter.ToBoolean(row["_AutoCombi_2"]);
            item._StorageCombi_2 = ConvertAdapter.ToBoolean(row["_StorageCombi_2"]);
            item._Combi_2 = ConvertAdapter.ToBoolean(row["_Combi_2"]);
            item._FlueType_2 = ConvertAdapter.ToString(row["_FlueType_2"]);
            item._FanAssisted_2 = ConvertAdapter.ToBoolean(row["_FanAssisted_2"]);
            item._BoilerECase_2 = ConvertAdapter.ToDouble(row["_BoilerECase_2"]);
            item._BoilerEWater_2 = ConvertAdapter.ToDouble(row["_BoilerEWater_2"]);
            item._ServiceProvision_2 = ConvertAdapter.ToString(row["_ServiceProvision_2"]);
            item._HWVessel_2 = ConvertAdapter.ToString(row["_HWVessel_2"]);
            // EDVersion is text and EDDate is the third nullable date read.
            item.EDVersion = ConvertAdapter.ToString(row["EDVersion"]);
            item.EDDate = ConvertAdapter.ToNullableDateTime(row["EDDate"]);
            // PrimaryHeatingType2RDSAP and WaterHeatingTypeRDSAP are extra string columns read
            // separately from PrimaryHeatingType2 and WaterHeatingType, with no copying between
            // them.
            item.PrimaryHeatingType2RDSAP = ConvertAdapter.ToString(row["PrimaryHeatingType2RDSAP"]);
            item.WaterHeatingTypeRDSAP = ConvertAdapter.ToString(row["WaterHeatingTypeRDSAP"]);

            // Reached only once every column read above has succeeded.
            return item;
        }
    }
}
