/*
 * Writes the state of one RdSAP983DataReduced object back to its row in the bracketed survey
 * table. It builds a single UPDATE statement as text and hands it to the supplied SQLServer. Each
 * property joins a growing SET list in one of four ways: text goes through
 * SqlHelpers.SafeSqlLiteral inside single quotes, flags go through SqlHelpers.ConvertBooleanToBit,
 * dates go through SqlHelpers.ConvertDateSqlString, and everything else is concatenated bare. The
 * row is chosen by the object's PropertyCode, and every listed column is overwritten on each call,
 * so there is no partial update. A failure while executing is rethrown as a DataAccessException
 * that carries the full statement text.
 */
using Lifespan.Common;
using System;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Summary description for RdSAP983DataReducedDao.
    /// </summary>
    public partial class RdSAP983DataReducedDao
    {
        /// <summary>
        /// Does exactly what it says on the tin. 
        /// </summary>
        /// <param name="rdsap983datareducedIn"></param>
        /// <param name="server"></param>
        public void UpdateRdSAP983DataReduced(RdSAP983DataReduced rdsap983datareducedIn, SQLServer server)
        {

            // Build up our SQL command.
            string sql = "update [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] set ";
            // This line shows the text-column pattern used throughout. The value passes through
            // SafeSqlLiteral, and this code, not the helper, adds the surrounding single quotes.
            // For example, an AgeBandExtension of B yields [AgeBandExtension] = 'B' , and the
            // trailing comma leaves room for the next assignment.
            sql += "[AgeBandExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandExtension) + "' , ";
            // The main, extension and roof age bands are separate text columns. Each is written
            // unconditionally, so whatever string the property holds replaces the stored value.
            sql += "[AgeBandMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandMain) + "' , ";
            sql += "[AgeBandRoof] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandRoof) + "' , ";
            // This line shows the numeric pattern. The value is concatenated bare, with no quotes
            // and no helper, so the statement gets the property's default string form. A
            // BasementFloorArea of 42.5 produces [BasementFloorArea] = 42.5, in the statement. The
            // basement area, height and perimeter are written even when BasementPresent is false,
            // because nothing here checks that flag.
            sql += "[BasementFloorArea] = " + rdsap983datareducedIn.BasementFloorArea + ", ";
            sql += "[BasementFloorHeight] = " + rdsap983datareducedIn.BasementFloorHeight + ", ";
            sql += "[BasementFloorPerimeter] = " + rdsap983datareducedIn.BasementFloorPerimeter + ", ";
            // This line shows the flag pattern. The value goes through ConvertBooleanToBit and is
            // appended without quotes, so whatever that helper returns is placed verbatim into the
            // SQL. The surrounding code supplies only the column name and the comma.
            sql += "[BasementPresent] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.BasementPresent) + ", ";
            sql += "[BlockCorridorType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BlockCorridorType) + "' , ";
            // The Block group mixes patterns. Corridor type and floor type are quoted text, while
            // floor level, storey count and wall length are bare values. Changing a property's
            // type means switching its line between the two patterns.
            sql += "[BlockFloorLevel] = " + rdsap983datareducedIn.BlockFloorLevel + ", ";
            sql += "[BlockFloorType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BlockFloorType) + "' , ";
            sql += "[BlockNoOfStoreys] = " + rdsap983datareducedIn.BlockNoOfStoreys + ", ";
            sql += "[BlockWallLength] = " + rdsap983datareducedIn.BlockWallLength + ", ";
            // BoilerEfficiency is emitted bare, while manufacturer, model, select and version are
            // quoted text. A mismatch between the pattern chosen here and the column's type only
            // shows up when the server parses the statement and Execute throws.
            sql += "[BoilerEfficiency] = " + rdsap983datareducedIn.BoilerEfficiency + ", ";
            sql += "[BoilerManufacturer] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerManufacturer) + "' , ";
            sql += "[BoilerModel] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerModel) + "' , ";
            sql += "[BoilerSelect] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerSelect) + "' , ";
            sql += "[BoilerVersion] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerVersion) + "' , ";
            // CO2emissions is written as a bare value, like the rating and value columns nearby.
            // Nothing here rounds or range-checks it, so the stored value is exactly the
            // property's string form.
            sql += "[CO2emissions] = " + rdsap983datareducedIn.CO2emissions + ", ";
            sql += "[Competency] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.Competency) + "' , ";
            sql += "[ConservatoryArea] = " + rdsap983datareducedIn.ConservatoryArea + ", ";
            sql += "[ConservatoryDoubleGlazed] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.ConservatoryDoubleGlazed) + ", ";
            // ConservatoryHeight is quoted as text, even though the conservatory area and
            // perimeter around it are bare. The pattern on each line, not the column name, decides
            // how a value is written.
            sql += "[ConservatoryHeight] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.ConservatoryHeight) + "' , ";
            sql += "[ConservatoryPerimeter] = " + rdsap983datareducedIn.ConservatoryPerimeter + ", ";
            // ConservatoryPresent and ConservatoryDoubleGlazed are independent flags. Both are
            // written together with the area, height and perimeter, and no value depends on
            // another.
            sql += "[ConservatoryPresent] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.ConservatoryPresent) + ", ";
            // ConsultantName is free text. Whatever SafeSqlLiteral returns is placed between the
            // two quote characters and becomes part of the statement.
            sql += "[ConsultantName] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.ConsultantName) + "' , ";
            // Cylinder insulation thickness, insulation type and size are all quoted text columns,
            // not numbers. CylinderStatPresent, two lines below, is the only flag in this group.
            sql += "[CylinderInsulationThickness] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.CylinderInsulationThickness) + "' , ";
            sql += "[CylinderInsulationType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.CylinderInsulationType) + "' , ";
            sql += "[CylinderSize] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.CylinderSize) + "' , ";
            sql += "[CylinderStatPresent] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.CylinderStatPresent) + ", ";
            // The DER rating and value are both written as bare numbers. The TER, EI and SAP
            // groups further down use the same pairing, but only EI and SAP also have a quoted
            // band column.
            sql += "[DERrating] = " + rdsap983datareducedIn.DERrating + ", ";
            sql += "[DERvalue] = " + rdsap983datareducedIn.DERvalue + ", ";
            sql += "[DimensionType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DimensionType) + "' , ";
            // Installed is quoted text while percentage is bare. The same pairing repeats for
            // Extension just below and for Extension2 near the window slots, so an edit to one
            // part should be mirrored in the other two.
            sql += "[DoubleGlazingInstalledMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DoubleGlazingInstalledMain) + "' , ";
            sql += "[DoubleGlazingPercentageMain] = " + rdsap983datareducedIn.DoubleGlazingPercentageMain + ", ";
            sql += "[DoubleGlazingInstalledExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DoubleGlazingInstalledExtension) + "' , ";
            sql += "[DoubleGlazingPercentageExtension] = " + rdsap983datareducedIn.DoubleGlazingPercentageExtension + ", ";
            // Both dwelling type slots are quoted text and are written even when the second one is
            // not meaningful for a dwelling.
            sql += "[DwellingType1] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DwellingType1) + "' , ";
            sql += "[DwellingType2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DwellingType2) + "' , ";
            // EIband is the only quoted column in the EI group. The rating and value that follow
            // are bare, as in the SAP group.
            sql += "[EIband] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.EIband) + "' , ";
            sql += "[EIrating] = " + rdsap983datareducedIn.EIrating + ", ";
            sql += "[EIvalue] = " + rdsap983datareducedIn.EIvalue + ", ";
            // EnergyCode and EnergyCost are bare values written straight from the object.
            sql += "[EnergyCode] = " + rdsap983datareducedIn.EnergyCode + ", ";
            sql += "[EnergyCost] = " + rdsap983datareducedIn.EnergyCost + ", ";
            // From here the floor dimensions follow a grid of area, height and perimeter per
            // storey, for the main part and for Extension. Ground to third storey come first,
            // fourth to seventh come later, and the Extension2 set follows after that. Every
            // storey is written on each call, whether or not the dwelling has it.
            sql += "[FirstFloorArea] = " + rdsap983datareducedIn.FirstFloorArea + ", ";
            sql += "[FirstFloorAreaExtension] = " + rdsap983datareducedIn.FirstFloorAreaExtension + ", ";
            sql += "[FirstFloorHeight] = " + rdsap983datareducedIn.FirstFloorHeight + ", ";
            sql += "[FirstFloorHeightExtension] = " + rdsap983datareducedIn.FirstFloorHeightExtension + ", ";
            sql += "[GroundFloorArea] = " + rdsap983datareducedIn.GroundFloorArea + ", ";
            sql += "[GroundFloorAreaExtension] = " + rdsap983datareducedIn.GroundFloorAreaExtension + ", ";
            sql += "[GroundFloorHeight] = " + rdsap983datareducedIn.GroundFloorHeight + ", ";
            sql += "[GroundFloorHeightExtension] = " + rdsap983datareducedIn.GroundFloorHeightExtension + ", ";
            // Only the ground floor perimeters sit here; the first to third floor perimeters
            // appear further down. Order within the SET list does not change the result, but SQL
            // Server rejects a SET list that names the same column twice, so check before adding
            // any of these again.
            sql += "[GroundFloorPerimeter] = " + rdsap983datareducedIn.GroundFloorPerimeter + ", ";
            sql += "[GroundFloorPerimeterExtension] = " + rdsap983datareducedIn.GroundFloorPerimeterExtension + ", ";
            // ImmersionType is quoted text, while LELpercentage on the next line is bare.
            sql += "[ImmersionType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.ImmersionType) + "' , ";
            sql += "[LELpercentage] = " + rdsap983datareducedIn.LELpercentage + ", ";
            // MainsGasAvailable is a flag and is written independently of the heating type columns
            // below.
            sql += "[MainsGasAvailable] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.MainsGasAvailable) + ", ";
            // The NoOf counts are bare values. NoOfRooms here is a separate column from
            // NoOfHeatedRooms further down.
            sql += "[NoOfOpenChimneys] = " + rdsap983datareducedIn.NoOfOpenChimneys + ", ";
            sql += "[NoOfRooms] = " + rdsap983datareducedIn.NoOfRooms + ", ";
            sql += "[NoOfStoreys] = " + rdsap983datareducedIn.NoOfStoreys + ", ";
            sql += "[NoOfStoreysExtension] = " + rdsap983datareducedIn.NoOfStoreysExtension + ", ";
            // PrimaryEnergy and PrimaryEnergyM2 are written as two separate bare values. This code
            // does not derive one from the other, so the caller must keep them consistent.
            sql += "[PrimaryEnergy] = " + rdsap983datareducedIn.PrimaryEnergy + ", ";
            sql += "[PrimaryEnergyM2] = " + rdsap983datareducedIn.PrimaryEnergyM2 + ", ";
            // The primary heating control, emitter and four numbered type slots are all quoted
            // text. Each slot is written on every call.
            sql += "[PrimaryHeatingControlType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingControlType) + "' , ";
            sql += "[PrimaryHeatingEmitterType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingEmitterType) + "' , ";
            sql += "[PrimaryHeatingType1] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType1) + "' , ";
            sql += "[PrimaryHeatingType2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType2) + "' , ";
            sql += "[PrimaryHeatingType3] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType3) + "' , ";
            sql += "[PrimaryHeatingType4] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType4) + "' , ";
            // PropertyCode is assigned here and is also the key in the where clause. Both use the
            // object's current value, so the column keeps the same value, and the row that gets
            // updated is whichever one already has that code. This method cannot change a row's
            // PropertyCode.
            sql += "[PropertyCode] = " + rdsap983datareducedIn.PropertyCode + ", ";
            // PVpercentage is bare and PVpresent is a flag. Both are written independently, so a
            // non-zero percentage can be stored beside a false flag.
            sql += "[PVpercentage] = " + rdsap983datareducedIn.PVpercentage + ", ";
            sql += "[PVpresent] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.PVpresent) + ", ";
            // Region and the roof construction columns that follow are quoted text.
            sql += "[Region] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.Region) + "' , ";
            sql += "[RoofConstructionExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofConstructionExtension) + "' , ";
            sql += "[RoofConstructionMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofConstructionMain) + "' , ";
            // RoofFloorArea is bare. Its Extension and Extension2 counterparts appear later, next
            // to the roof age bands.
            sql += "[RoofFloorArea] = " + rdsap983datareducedIn.RoofFloorArea + ", ";
            // Roof insulation thickness is quoted text, unlike _StoreInsulationThickness further
            // down, which is bare.
            sql += "[RoofInsulationThicknessExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationThicknessExtension) + "' , ";
            sql += "[RoofInsulationThicknessMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationThicknessMain) + "' , ";
            sql += "[RoofInsulationTypeExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationTypeExtension) + "' , ";
            sql += "[RoofInsulationTypeMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationTypeMain) + "' , ";
            // In the SAP group, band, system and version are quoted text, while rating and value
            // are bare. For example, a SAPrating of 65 becomes [SAPrating] = 65, in the statement.
            sql += "[SAPband] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SAPband) + "' , ";
            sql += "[SAPrating] = " + rdsap983datareducedIn.SAPrating + ", ";
            sql += "[SAPsystem] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SAPsystem) + "' , ";
            sql += "[SAPvalue] = " + rdsap983datareducedIn.SAPvalue + ", ";
            sql += "[SAPversion] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SAPversion) + "' , ";
            // The two secondary heating type slots are quoted text, matching the primary slots.
            sql += "[SecondaryHeatingType1] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SecondaryHeatingType1) + "' , ";
            sql += "[SecondaryHeatingType2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SecondaryHeatingType2) + "' , ";
            // The second-floor area and height for main and Extension continue the storey grid
            // started at the ground floor.
            sql += "[SecondFloorArea] = " + rdsap983datareducedIn.SecondFloorArea + ", ";
            sql += "[SecondFloorAreaExtension] = " + rdsap983datareducedIn.SecondFloorAreaExtension + ", ";
            sql += "[SecondFloorHeight] = " + rdsap983datareducedIn.SecondFloorHeight + ", ";
            sql += "[SecondFloorHeightExtension] = " + rdsap983datareducedIn.SecondFloorHeightExtension + ", ";
            // SolarHeatingPresent is a flag. SolarHeatingCylinderSize is written further down
            // regardless of it.
            sql += "[SolarHeatingPresent] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.SolarHeatingPresent) + ", ";
            // Dates follow a fourth pattern. ConvertDateSqlString's result is inserted with no
            // quotes added here, so the helper's output must already be a complete SQL value.
            // BoilerDatabaseDate and EDDate use the same call.
            sql += "[SurveyDate] = " + SqlHelpers.ConvertDateSqlString(rdsap983datareducedIn.SurveyDate) + ", ";
            // SurveyorName and Telephone are quoted text. A telephone number is therefore stored
            // as a string, so leading zeros or spaces in it stay as given.
            sql += "[SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SurveyorName) + "' , ";
            sql += "[Telephone] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.Telephone) + "' , ";
            // The TER rating and value are bare numbers, written the same way as the DER pair
            // above.
            sql += "[TERrating] = " + rdsap983datareducedIn.TERrating + ", ";
            sql += "[TERvalue] = " + rdsap983datareducedIn.TERvalue + ", ";
            // The third floor is the last storey listed in this first block. The fourth to seventh
            // floors are added later in the same area, height and perimeter form.
            sql += "[ThirdFloorArea] = " + rdsap983datareducedIn.ThirdFloorArea + ", ";
            sql += "[ThirdFloorAreaExtension] = " + rdsap983datareducedIn.ThirdFloorAreaExtension + ", ";
            sql += "[ThirdFloorHeight] = " + rdsap983datareducedIn.ThirdFloorHeight + ", ";
            sql += "[ThirdFloorHeightExtension] = " + rdsap983datareducedIn.ThirdFloorHeightExtension + ", ";
            // VentilationType is quoted text.
            sql += "[VentilationType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.VentilationType) + "' , ";
            // In the Alt wall group, WallAreaAlt is the only bare value. Construction, insulation
            // and location for Alt are all quoted text.
            sql += "[WallAreaAlt] = " + rdsap983datareducedIn.WallAreaAlt + ", ";
            sql += "[WallConstructionAlt] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallConstructionAlt) + "' , ";
            sql += "[WallConstructionExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallConstructionExtension) + "' , ";
            sql += "[WallConstructionMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallConstructionMain) + "' , ";
            sql += "[WallInsulationAlt] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationAlt) + "' , ";
            sql += "[WallInsulationExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationExtension) + "' , ";
            sql += "[WallInsulationMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationMain) + "' , ";
            sql += "[WallLocationAlt] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallLocationAlt) + "' , ";
            sql += "[WaterHeatingType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WaterHeatingType) + "' , ";
            // WindowAreaMain and WindowAreaExtension are quoted text. The numbered WindowArea1 to
            // WindowArea12 columns further down are bare numbers.
            sql += "[WindowAreaMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowAreaMain) + "' , ";
            sql += "[WindowAreaExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowAreaExtension) + "' , ";
            // NoOfOpenFlues and NoOfGasFires are bare counts, kept apart from the NoOfOpenChimneys
            // count written earlier.
            sql += "[NoOfOpenFlues] = " + rdsap983datareducedIn.NoOfOpenFlues + ", ";
            sql += "[NoOfGasFires] = " + rdsap983datareducedIn.NoOfGasFires + ", ";
            sql += "[SolarHeatingCylinderSize] = " + rdsap983datareducedIn.SolarHeatingCylinderSize + ", ";
            // The boiler database details use three patterns: quoted version, helper-converted
            // date and bare code.
            sql += "[BoilerDatabaseVersion] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerDatabaseVersion) + "' , ";
            sql += "[BoilerDatabaseDate] = " + SqlHelpers.ConvertDateSqlString(rdsap983datareducedIn.BoilerDatabaseDate) + ", ";
            sql += "[BoilerCode] = " + rdsap983datareducedIn.BoilerCode + ", ";
            // AutoFanAssisted, FanAssistedPresent and _FanAssisted are three separate flag
            // columns, each filled from its own property. Setting one does not set the others.
            sql += "[AutoFanAssisted] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.AutoFanAssisted) + ", ";
            sql += "[NoOfWarmAir] = " + rdsap983datareducedIn.NoOfWarmAir + ", ";
            // The Updated flag is written exactly as the object holds it. This method never sets
            // or clears it, so the caller decides its value before the call.
            sql += "[Updated] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Updated) + ", ";
            // In the CHP group, the fuel is quoted text while the fraction and both efficiencies
            // are bare. CommunityHeatingKnown and MainsDistributionType sit between them as a flag
            // and text.
            sql += "[CHPFuel] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.CHPFuel) + "' , ";
            sql += "[CommunityHeatingKnown] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.CommunityHeatingKnown) + ", ";
            sql += "[MainsDistributionType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.MainsDistributionType) + "' , ";
            sql += "[CHPFraction] = " + rdsap983datareducedIn.CHPFraction + ", ";
            sql += "[CHPElectricalEfficiency] = " + rdsap983datareducedIn.CHPElectricalEfficiency + ", ";
            sql += "[CHPHeatEfficiency] = " + rdsap983datareducedIn.CHPHeatEfficiency + ", ";
            // FlueType is quoted text and is a separate column from _FlueType, which is written
            // from its own property further down.
            sql += "[FlueType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.FlueType) + "' , ";
            sql += "[FanAssistedPresent] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.FanAssistedPresent) + ", ";
            // MeterType is quoted text, and NoOfHeatedRooms on the next line is a bare count.
            sql += "[MeterType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.MeterType) + "' , ";
            sql += "[NoOfHeatedRooms] = " + rdsap983datareducedIn.NoOfHeatedRooms + ", ";
            // These are the perimeters for the first to third floors, main and Extension, which
            // were not written with their areas and heights above.
            sql += "[FirstFloorPerimeter] = " + rdsap983datareducedIn.FirstFloorPerimeter + ", ";
            sql += "[SecondFloorPerimeter] = " + rdsap983datareducedIn.SecondFloorPerimeter + ", ";
            sql += "[ThirdFloorPerimeter] = " + rdsap983datareducedIn.ThirdFloorPerimeter + ", ";
            sql += "[FirstFloorPerimeterExtension] = " + rdsap983datareducedIn.FirstFloorPerimeterExtension + ", ";
            sql += "[SecondFloorPerimeterExtension] = " + rdsap983datareducedIn.SecondFloorPerimeterExtension + ", ";
            sql += "[ThirdFloorPerimeterExtension] = " + rdsap983datareducedIn.ThirdFloorPerimeterExtension + ", ";
            // PrimaryHeatingGroup is a bare value, while the heating type slots above are quoted
            // text.
            sql += "[PrimaryHeatingGroup] = " + rdsap983datareducedIn.PrimaryHeatingGroup + ", ";
            // CondensingBoiler is a flag and is written independently of the boiler text columns
            // above.
            sql += "[CondensingBoiler] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.CondensingBoiler) + ", ";
            // The Extension2 set begins here and mirrors the Extension columns: age band as text,
            // storey count bare, and wall, roof and window details as text.
            sql += "[AgeBandExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandExtension2) + "' , ";
            sql += "[NoOfStoreysExtension2] = " + rdsap983datareducedIn.NoOfStoreysExtension2 + ", ";
            sql += "[WallConstructionExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallConstructionExtension2) + "' , ";
            sql += "[WallInsulationExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationExtension2) + "' , ";
            sql += "[RoofConstructionExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofConstructionExtension2) + "' , ";
            sql += "[RoofInsulationTypeExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationTypeExtension2) + "' , ";
            sql += "[RoofInsulationThicknessExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationThicknessExtension2) + "' , ";
            sql += "[WindowAreaExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowAreaExtension2) + "' , ";
            sql += "[DoubleGlazingPercentageExtension2] = " + rdsap983datareducedIn.DoubleGlazingPercentageExtension2 + ", ";
            sql += "[DoubleGlazingInstalledExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DoubleGlazingInstalledExtension2) + "' , ";
            // The twelve numbered window slots are spread over four lists: location and type here
            // as text, area as bare numbers, and rooflight as flags. A given slot number refers to
            // the same window in each list, so adding a slot means adding a line to all four
            // lists.
            sql += "[WindowLocation1] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation1) + "' , ";
            sql += "[WindowLocation2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation2) + "' , ";
            sql += "[WindowLocation3] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation3) + "' , ";
            sql += "[WindowLocation4] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation4) + "' , ";
            sql += "[WindowLocation5] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation5) + "' , ";
            sql += "[WindowLocation6] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation6) + "' , ";
            sql += "[WindowLocation7] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation7) + "' , ";
            sql += "[WindowLocation8] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation8) + "' , ";
            sql += "[WindowLocation9] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation9) + "' , ";
            sql += "[WindowLocation10] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation10) + "' , ";
            sql += "[WindowLocation11] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation11) + "' , ";
            sql += "[WindowLocation12] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation12) + "' , ";
            // The window type slots 1 to 12 are quoted text, matching the location slots above.
            sql += "[WindowType1] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType1) + "' , ";
            sql += "[WindowType2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType2) + "' , ";
            sql += "[WindowType3] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType3) + "' , ";
            sql += "[WindowType4] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType4) + "' , ";
            sql += "[WindowType5] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType5) + "' , ";
            sql += "[WindowType6] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType6) + "' , ";
            sql += "[WindowType7] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType7) + "' , ";
            sql += "[WindowType8] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType8) + "' , ";
            sql += "[WindowType9] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType9) + "' , ";
            sql += "[WindowType10] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType10) + "' , ";
            sql += "[WindowType11] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType11) + "' , ";
            sql += "[WindowType12] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType12) + "' , ";
            // The window area slots 1 to 12 are bare numbers. For example, a WindowArea1 of 1.2
            // becomes [WindowArea1] = 1.2, in the statement.
            sql += "[WindowArea1] = " + rdsap983datareducedIn.WindowArea1 + ", ";
            sql += "[WindowArea2] = " + rdsap983datareducedIn.WindowArea2 + ", ";
            sql += "[WindowArea3] = " + rdsap983datareducedIn.WindowArea3 + ", ";
            sql += "[WindowArea4] = " + rdsap983datareducedIn.WindowArea4 + ", ";
            sql += "[WindowArea5] = " + rdsap983datareducedIn.WindowArea5 + ", ";
            sql += "[WindowArea6] = " + rdsap983datareducedIn.WindowArea6 + ", ";
            sql += "[WindowArea7] = " + rdsap983datareducedIn.WindowArea7 + ", ";
            sql += "[WindowArea8] = " + rdsap983datareducedIn.WindowArea8 + ", ";
            sql += "[WindowArea9] = " + rdsap983datareducedIn.WindowArea9 + ", ";
            sql += "[WindowArea10] = " + rdsap983datareducedIn.WindowArea10 + ", ";
            sql += "[WindowArea11] = " + rdsap983datareducedIn.WindowArea11 + ", ";
            sql += "[WindowArea12] = " + rdsap983datareducedIn.WindowArea12 + ", ";
            // The fourth to seventh floors are written for main and Extension in the same area,
            // height and perimeter form as the lower storeys.
            sql += "[FourthFloorArea] = " + rdsap983datareducedIn.FourthFloorArea + ", ";
            sql += "[FifthFloorArea] = " + rdsap983datareducedIn.FifthFloorArea + ", ";
            sql += "[SixthFloorArea] = " + rdsap983datareducedIn.SixthFloorArea + ", ";
            sql += "[SeventhFloorArea] = " + rdsap983datareducedIn.SeventhFloorArea + ", ";
            sql += "[FourthFloorHeight] = " + rdsap983datareducedIn.FourthFloorHeight + ", ";
            sql += "[FifthFloorHeight] = " + rdsap983datareducedIn.FifthFloorHeight + ", ";
            sql += "[SixthFloorHeight] = " + rdsap983datareducedIn.SixthFloorHeight + ", ";
            sql += "[SeventhFloorHeight] = " + rdsap983datareducedIn.SeventhFloorHeight + ", ";
            sql += "[FourthFloorPerimeter] = " + rdsap983datareducedIn.FourthFloorPerimeter + ", ";
            sql += "[FifthFloorPerimeter] = " + rdsap983datareducedIn.FifthFloorPerimeter + ", ";
            sql += "[SixthFloorPerimeter] = " + rdsap983datareducedIn.SixthFloorPerimeter + ", ";
            sql += "[SeventhFloorPerimeter] = " + rdsap983datareducedIn.SeventhFloorPerimeter + ", ";
            sql += "[FourthFloorAreaExtension] = " + rdsap983datareducedIn.FourthFloorAreaExtension + ", ";
            sql += "[FifthFloorAreaExtension] = " + rdsap983datareducedIn.FifthFloorAreaExtension + ", ";
            sql += "[SixthFloorAreaExtension] = " + rdsap983datareducedIn.SixthFloorAreaExtension + ", ";
            sql += "[SeventhFloorAreaExtension] = " + rdsap983datareducedIn.SeventhFloorAreaExtension + ", ";
            sql += "[FourthFloorHeightExtension] = " + rdsap983datareducedIn.FourthFloorHeightExtension + ", ";
            sql += "[FifthFloorHeightExtension] = " + rdsap983datareducedIn.FifthFloorHeightExtension + ", ";
            sql += "[SixthFloorHeightExtension] = " + rdsap983datareducedIn.SixthFloorHeightExtension + ", ";
            sql += "[SeventhFloorHeightExtension] = " + rdsap983datareducedIn.SeventhFloorHeightExtension + ", ";
            sql += "[FourthFloorPerimeterExtension] = " + rdsap983datareducedIn.FourthFloorPerimeterExtension + ", ";
            sql += "[FifthFloorPerimeterExtension] = " + rdsap983datareducedIn.FifthFloorPerimeterExtension + ", ";
            sql += "[SixthFloorPerimeterExtension] = " + rdsap983datareducedIn.SixthFloorPerimeterExtension + ", ";
            sql += "[SeventhFloorPerimeterExtension] = " + rdsap983datareducedIn.SeventhFloorPerimeterExtension + ", ";
            // The Extension2 dimensions cover ground to seventh floor for area, height and
            // perimeter, all as bare values.
            sql += "[GroundFloorAreaExtension2] = " + rdsap983datareducedIn.GroundFloorAreaExtension2 + ", ";
            sql += "[FirstFloorAreaExtension2] = " + rdsap983datareducedIn.FirstFloorAreaExtension2 + ", ";
            sql += "[SecondFloorAreaExtension2] = " + rdsap983datareducedIn.SecondFloorAreaExtension2 + ", ";
            sql += "[ThirdFloorAreaExtension2] = " + rdsap983datareducedIn.ThirdFloorAreaExtension2 + ", ";
            sql += "[FourthFloorAreaExtension2] = " + rdsap983datareducedIn.FourthFloorAreaExtension2 + ", ";
            sql += "[FifthFloorAreaExtension2] = " + rdsap983datareducedIn.FifthFloorAreaExtension2 + ", ";
            sql += "[SixthFloorAreaExtension2] = " + rdsap983datareducedIn.SixthFloorAreaExtension2 + ", ";
            sql += "[SeventhFloorAreaExtension2] = " + rdsap983datareducedIn.SeventhFloorAreaExtension2 + ", ";
            sql += "[GroundFloorHeightExtension2] = " + rdsap983datareducedIn.GroundFloorHeightExtension2 + ", ";
            sql += "[FirstFloorHeightExtension2] = " + rdsap983datareducedIn.FirstFloorHeightExtension2 + ", ";
            sql += "[SecondFloorHeightExtension2] = " + rdsap983datareducedIn.SecondFloorHeightExtension2 + ", ";
            sql += "[ThirdFloorHeightExtension2] = " + rdsap983datareducedIn.ThirdFloorHeightExtension2 + ", ";
            sql += "[FourthFloorHeightExtension2] = " + rdsap983datareducedIn.FourthFloorHeightExtension2 + ", ";
            sql += "[FifthFloorHeightExtension2] = " + rdsap983datareducedIn.FifthFloorHeightExtension2 + ", ";
            sql += "[SixthFloorHeightExtension2] = " + rdsap983datareducedIn.SixthFloorHeightExtension2 + ", ";
            sql += "[SeventhFloorHeightExtension2] = " + rdsap983datareducedIn.SeventhFloorHeightExtension2 + ", ";
            sql += "[GroundFloorPerimeterExtension2] = " + rdsap983datareducedIn.GroundFloorPerimeterExtension2 + ", ";
            sql += "[FirstFloorPerimeterExtension2] = " + rdsap983datareducedIn.FirstFloorPerimeterExtension2 + ", ";
            sql += "[SecondFloorPerimeterExtension2] = " + rdsap983datareducedIn.SecondFloorPerimeterExtension2 + ", ";
            sql += "[ThirdFloorPerimeterExtension2] = " + rdsap983datareducedIn.ThirdFloorPerimeterExtension2 + ", ";
            sql += "[FourthFloorPerimeterExtension2] = " + rdsap983datareducedIn.FourthFloorPerimeterExtension2 + ", ";
            sql += "[FifthFloorPerimeterExtension2] = " + rdsap983datareducedIn.FifthFloorPerimeterExtension2 + ", ";
            sql += "[SixthFloorPerimeterExtension2] = " + rdsap983datareducedIn.SixthFloorPerimeterExtension2 + ", ";
            sql += "[SeventhFloorPerimeterExtension2] = " + rdsap983datareducedIn.SeventhFloorPerimeterExtension2 + ", ";
            // The double and single glazing areas for main and Extension are bare values. They are
            // stored independently of the glazing percentage columns.
            sql += "[DoubleGlazingAreaMain] = " + rdsap983datareducedIn.DoubleGlazingAreaMain + ", ";
            sql += "[SingleGlazingAreaMain] = " + rdsap983datareducedIn.SingleGlazingAreaMain + ", ";
            sql += "[DoubleGlazingAreaExtension] = " + rdsap983datareducedIn.DoubleGlazingAreaExtension + ", ";
            sql += "[SingleGlazingAreaExtension] = " + rdsap983datareducedIn.SingleGlazingAreaExtension + ", ";
            // The underscore-prefixed columns are written with the same patterns as the rest. The
            // brackets around each name are kept for every column.
            sql += "[_StoreType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._StoreType) + "' , ";
            sql += "[_MainType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._MainType) + "' , ";
            sql += "[_AutoCombi] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn._AutoCombi) + ", ";
            sql += "[_StorageCombi] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn._StorageCombi) + ", ";
            sql += "[_Combi] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn._Combi) + ", ";
            sql += "[_FlueType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._FlueType) + "' , ";
            sql += "[_FanAssisted] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn._FanAssisted) + ", ";
            // _StoreVolume and _StoreInsulationThickness are bare, while _StoreInsulationType
            // between them is quoted text.
            sql += "[_StoreVolume] = " + rdsap983datareducedIn._StoreVolume + ", ";
            sql += "[_StoreInsulationType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._StoreInsulationType) + "' , ";
            sql += "[_StoreInsulationThickness] = " + rdsap983datareducedIn._StoreInsulationThickness + ", ";
            // _LastYearOfManufacture is quoted text even though its name suggests a year, so the
            // column receives a string literal.
            sql += "[_LastYearOfManufacture] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._LastYearOfManufacture) + "' , ";
            // Rooflight1 to Rooflight12 are flags matching the twelve window slots by number.
            sql += "[Rooflight1] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight1) + ", ";
            sql += "[Rooflight2] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight2) + ", ";
            sql += "[Rooflight3] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight3) + ", ";
            sql += "[Rooflight4] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight4) + ", ";
            sql += "[Rooflight5] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight5) + ", ";
            sql += "[Rooflight6] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight6) + ", ";
            sql += "[Rooflight7] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight7) + ", ";
            sql += "[Rooflight8] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight8) + ", ";
            sql += "[Rooflight9] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight9) + ", ";
            sql += "[Rooflight10] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight10) + ", ";
            sql += "[Rooflight11] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight11) + ", ";
            sql += "[Rooflight12] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight12) + ", ";
            // The roof age bands and roof floor areas for Extension and Extension2 complete the
            // per-part roof data begun by AgeBandRoof and RoofFloorArea.
            sql += "[AgeBandRoofExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandRoofExtension) + "' , ";
            sql += "[AgeBandRoofExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandRoofExtension2) + "' , ";
            sql += "[RoofFloorAreaExtension] = " + rdsap983datareducedIn.RoofFloorAreaExtension + ", ";
            sql += "[RoofFloorAreaExtension2] = " + rdsap983datareducedIn.RoofFloorAreaExtension2 + ", ";
            // The heating and fuel code columns for primary, controls, secondary and water are all
            // bare values. WaterHeatingFuel after them is quoted text.
            sql += "[HeatingCodePrimary] = " + rdsap983datareducedIn.HeatingCodePrimary + ", ";
            sql += "[FuelCodePrimary] = " + rdsap983datareducedIn.FuelCodePrimary + ", ";
            sql += "[HeatingCodeControls] = " + rdsap983datareducedIn.HeatingCodeControls + ", ";
            sql += "[HeatingCodeSecondary] = " + rdsap983datareducedIn.HeatingCodeSecondary + ", ";
            sql += "[FuelCodeSecondary] = " + rdsap983datareducedIn.FuelCodeSecondary + ", ";
            sql += "[HeatingCodeWater] = " + rdsap983datareducedIn.HeatingCodeWater + ", ";
            sql += "[FuelCodeWater] = " + rdsap983datareducedIn.FuelCodeWater + ", ";
            sql += "[WaterHeatingFuel] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WaterHeatingFuel) + "' , ";
            // TransactionType, ConservatoryType and TerrainType are quoted text, and WTPresent
            // after them is a flag.
            sql += "[TransactionType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.TransactionType) + "' , ";
            sql += "[ConservatoryType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.ConservatoryType) + "' , ";
            sql += "[TerrainType] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.TerrainType) + "' , ";
            sql += "[WTPresent] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.WTPresent) + ", ";
            // Floor construction and insulation for the basement, ground floor and each extension
            // are quoted text.
            sql += "[BasementFloorInsulation] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BasementFloorInsulation) + "' , ";
            sql += "[GroundFloorConstruction] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorConstruction) + "' , ";
            sql += "[GroundFloorInsulation] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulation) + "' , ";
            sql += "[GroundFloorConstructionExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorConstructionExtension) + "' , ";
            sql += "[GroundFloorInsulationExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationExtension) + "' , ";
            sql += "[GroundFloorConstructionExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorConstructionExtension2) + "' , ";
            sql += "[GroundFloorInsulationExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationExtension2) + "' , ";
            // The rooms-in-roof insulation type and thickness are quoted text for main, Extension
            // and Extension2.
            sql += "[RoomsInRoofInsulationTypeMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationTypeMain) + "' , ";
            sql += "[RoomsInRoofInsulationThicknessMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationThicknessMain) + "' , ";
            sql += "[RoomsInRoofInsulationTypeExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationTypeExtension) + "' , ";
            sql += "[RoomsInRoofInsulationThicknessExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationThicknessExtension) + "' , ";
            sql += "[RoomsInRoofInsulationTypeExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationTypeExtension2) + "' , ";
            sql += "[RoomsInRoofInsulationThicknessExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationThicknessExtension2) + "' , ";
            // DoubleGlazingTypeMain is quoted text, while DoubleGlazingMultipleMain and the roof
            // access and extra insulation columns that follow are flags.
            sql += "[DoubleGlazingTypeMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DoubleGlazingTypeMain) + "' , ";
            sql += "[DoubleGlazingMultipleMain] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.DoubleGlazingMultipleMain) + ", ";
            sql += "[RoofAccessMain] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofAccessMain) + ", ";
            sql += "[RoofAccessExtension] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofAccessExtension) + ", ";
            sql += "[RoofAccessExtension2] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofAccessExtension2) + ", ";
            sql += "[RoofInsulationExtraMain] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofInsulationExtraMain) + ", ";
            sql += "[RoofInsulationExtraExtension] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofInsulationExtraExtension) + ", ";
            sql += "[RoofInsulationExtraExtension2] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofInsulationExtraExtension2) + ", ";
            // FirstFloorInsulation is quoted text, written separately from the first-floor
            // dimension columns.
            sql += "[FirstFloorInsulation] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.FirstFloorInsulation) + "' , ";
            // WelshEPC, ScotlandCR and ScotlandER are independent flags. Nothing here stops more
            // than one of them from being true.
            sql += "[WelshEPC] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.WelshEPC) + ", ";
            sql += "[ScotlandCR] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.ScotlandCR) + ", ";
            sql += "[ScotlandER] = " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.ScotlandER) + ", ";
            // The RDSAP variants of the second primary heating type and the water heating type are
            // stored in their own text columns, next to the plain versions written earlier.
            sql += "[PrimaryHeatingType2RDSAP] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType2RDSAP) + "' , ";
            sql += "[WaterHeatingTypeRDSAP] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WaterHeatingTypeRDSAP) + "' , ";
            // The insulation evidence columns for walls, floors, roofs and rooms in roof are all
            // quoted text, one per part.
            sql += "[WallInsulationEvidenceMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationEvidenceMain) + "' , ";
            sql += "[WallInsulationEvidenceExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationEvidenceExtension) + "' , ";
            sql += "[WallInsulationEvidenceExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationEvidenceExtension2) + "' , ";
            sql += "[WallInsulationEvidenceAlt] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationEvidenceAlt) + "' , ";
            sql += "[BasementFloorInsulationEvidence] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BasementFloorInsulationEvidence) + "' , ";
            sql += "[GroundFloorInsulationEvidence] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationEvidence) + "' , ";
            sql += "[FirstFloorInsulationEvidence] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.FirstFloorInsulationEvidence) + "' , ";
            sql += "[GroundFloorInsulationEvidenceExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationEvidenceExtension) + "' , ";
            sql += "[GroundFloorInsulationEvidenceExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationEvidenceExtension2) + "' , ";
            sql += "[RoofInsulationEvidenceMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationEvidenceMain) + "' , ";
            sql += "[RoofInsulationEvidenceExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationEvidenceExtension) + "' , ";
            sql += "[RoofInsulationEvidenceExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationEvidenceExtension2) + "' , ";
            sql += "[RoomsInRoofInsulationEvidenceMain] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationEvidenceMain) + "' , ";
            sql += "[RoomsInRoofInsulationEvidenceExtension] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationEvidenceExtension) + "' , ";
            sql += "[RoomsInRoofInsulationEvidenceExtension2] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationEvidenceExtension2) + "' , ";
            // SAPValueOld and EIValueOld are bare values taken straight from the object. They are
            // not copied from SAPvalue or EIvalue here, so the caller must set them before the
            // call.
            sql += "[SAPValueOld] = " + rdsap983datareducedIn.SAPValueOld + ", ";
            sql += "[EIValueOld] = " + rdsap983datareducedIn.EIValueOld + ", ";
            // EDVersion is quoted text and EDDate uses the date helper.
            sql += "[EDVersion] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.EDVersion) + "' , ";
            sql += "[EDDate] = " + SqlHelpers.ConvertDateSqlString(rdsap983datareducedIn.EDDate) + ", ";
            // RPD and Addenda1 to Addenda10 are bare values, one column per addendum.
            sql += "[RPD] = " + rdsap983datareducedIn.RPD + ", ";
            sql += "[Addenda1] = " + rdsap983datareducedIn.Addenda1 + ", ";
            sql += "[Addenda2] = " + rdsap983datareducedIn.Addenda2 + ", ";
            sql += "[Addenda3] = " + rdsap983datareducedIn.Addenda3 + ", ";
            sql += "[Addenda4] = " + rdsap983datareducedIn.Addenda4 + ", ";
            sql += "[Addenda5] = " + rdsap983datareducedIn.Addenda5 + ", ";
            sql += "[Addenda6] = " + rdsap983datareducedIn.Addenda6 + ", ";
            sql += "[Addenda7] = " + rdsap983datareducedIn.Addenda7 + ", ";
            sql += "[Addenda8] = " + rdsap983datareducedIn.Addenda8 + ", ";
            sql += "[Addenda9] = " + rdsap983datareducedIn.Addenda9 + ", ";
            sql += "[Addenda10] = " + rdsap983datareducedIn.Addenda10 + ", ";
            // _BoilerECase and _BoilerEWater are bare values.
            sql += "[_BoilerECase] = " + rdsap983datareducedIn._BoilerECase + ", ";
            sql += "[_BoilerEWater] = " + rdsap983datareducedIn._BoilerEWater + ", ";
            // Comments is free text in quotes, so it can hold any string that SafeSqlLiteral
            // returns.
            sql += "[Comments] = '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.Comments) + "' , ";
            // CloneType is the last assignment and has no trailing comma, because the where clause
            // follows directly. A new column added after it must bring a comma with it, or this
            // line needs one.
            sql += "[CloneType] = " + rdsap983datareducedIn.CloneType;
            // This line finishes the statement and ends it with a semicolon. For example, a
            // PropertyCode of 1234 adds where [PropertyCode] = 1234; to it. The method returns
            // nothing, so the caller does not learn how many rows matched. Any exception from
            // Execute is wrapped in a DataAccessException that keeps both this text and the
            // original error.
            sql += " where [PropertyCode] = " + rdsap983datareducedIn.PropertyCode + ";";

            // Execute it.
            try { server.Execute( sql ); }
            catch ( Exception ee ) { throw new DataAccessException( sql, ee ); }
        }

    }
}
