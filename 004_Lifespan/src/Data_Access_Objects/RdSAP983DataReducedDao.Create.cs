/*
 * Inserts one survey record into the energy survey data table by building a single SQL insert
 * statement from the properties of an RdSAP983DataReduced object and running it through the
 * supplied SQLServer. The statement names every target column explicitly, then lists the values in
 * the same order. Each value goes in one of four ways: text through SqlHelpers.SafeSqlLiteral
 * inside single quotes, flags through SqlHelpers.ConvertBooleanToBit, dates through
 * SqlHelpers.ConvertDateSqlString, and numbers appended directly. Only the execution step is
 * guarded, and any failure there is rethrown as a DataAccessException that carries the full
 * statement text.
 */
using System;
using Lifespan.Transfer_Objects;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
    public partial class RdSAP983DataReducedDao
    {
        /// <summary>
        /// Writes the given record as a new row and returns nothing, so no generated key or row
        /// count reaches the caller. The record must not be null, because its properties are read
        /// while the statement text is built, before the try block. A null record, or an exception
        /// from any SqlHelpers call, therefore escapes as a plain exception rather than a
        /// DataAccessException. The server must be ready to execute the statement when it is
        /// called; this method neither opens nor closes it, and it does not check for an existing
        /// row with the same values.
        /// </summary>
        public void CreateRdSAP983DataReduced(RdSAP983DataReduced rdsap983datareducedIn, SQLServer server)
        {
            // The column list and the values list are matched only by position, so they must keep
            // the same count and order. To add, remove or move a field, change both lists at the
            // same position, or values will land in the wrong columns or the insert will fail on a
            // count mismatch. For example, AgeBandExtension is first in both lists and CloneType
            // is last in both. The table name and every column are bracketed, which lets names
            // with spaces, hyphens or a leading underscore stand as identifiers. Text fragments
            // follow the form ", '" + literal + "' ", so an integer BlockFloorLevel of 3
            // contributes ", 3 ". Date fragments get no quotes added here, so the text from
            // ConvertDateSqlString is placed in the statement unchanged. Numeric properties use
            // their default string form, and nothing is escaped or quoted for them.
            string commandText = "insert into [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] (" +
                "[AgeBandExtension]" +
                ",[AgeBandMain]" +
                ",[AgeBandRoof]" +
                ",[BasementFloorArea]" +
                ",[BasementFloorHeight]" +
                ",[BasementFloorPerimeter]" +
                ",[BasementPresent]" +
                ",[BlockCorridorType]" +
                ",[BlockFloorLevel]" +
                ",[BlockFloorType]" +
                ",[BlockNoOfStoreys]" +
                ",[BlockWallLength]" +
                ",[BoilerEfficiency]" +
                ",[BoilerManufacturer]" +
                ",[BoilerModel]" +
                ",[BoilerSelect]" +
                ",[BoilerVersion]" +
                ",[CO2emissions]" +
                ",[Competency]" +
                ",[ConservatoryArea]" +
                ",[ConservatoryDoubleGlazed]" +
                ",[ConservatoryHeight]" +
                ",[ConservatoryPerimeter]" +
                ",[ConservatoryPresent]" +
                ",[ConsultantName]" +
                ",[CylinderInsulationThickness]" +
                ",[CylinderInsulationType]" +
                ",[CylinderSize]" +
                ",[CylinderStatPresent]" +
                ",[DERrating]" +
                ",[DERvalue]" +
                ",[DimensionType]" +
                ",[DoubleGlazingInstalledMain]" +
                ",[DoubleGlazingPercentageMain]" +
                ",[DoubleGlazingInstalledExtension]" +
                ",[DoubleGlazingPercentageExtension]" +
                ",[DwellingType1]" +
                ",[DwellingType2]" +
                ",[EIband]" +
                ",[EIrating]" +
                ",[EIvalue]" +
                ",[EnergyCode]" +
                ",[EnergyCost]" +
                ",[FirstFloorArea]" +
                ",[FirstFloorAreaExtension]" +
                ",[FirstFloorHeight]" +
                ",[FirstFloorHeightExtension]" +
                ",[GroundFloorArea]" +
                ",[GroundFloorAreaExtension]" +
                ",[GroundFloorHeight]" +
                ",[GroundFloorHeightExtension]" +
                ",[GroundFloorPerimeter]" +
                ",[GroundFloorPerimeterExtension]" +
                ",[ImmersionType]" +
                ",[LELpercentage]" +
                ",[MainsGasAvailable]" +
                ",[NoOfOpenChimneys]" +
                ",[NoOfRooms]" +
                ",[NoOfStoreys]" +
                ",[NoOfStoreysExtension]" +
                ",[PrimaryEnergy]" +
                ",[PrimaryEnergyM2]" +
                ",[PrimaryHeatingControlType]" +
                ",[PrimaryHeatingEmitterType]" +
                ",[PrimaryHeatingType1]" +
                ",[PrimaryHeatingType2]" +
                ",[PrimaryHeatingType3]" +
                ",[PrimaryHeatingType4]" +
                ",[PropertyCode]" +
                ",[PVpercentage]" +
                ",[PVpresent]" +
                ",[Region]" +
                ",[RoofConstructionExtension]" +
                ",[RoofConstructionMain]" +
                ",[RoofFloorArea]" +
                ",[RoofInsulationThicknessExtension]" +
                ",[RoofInsulationThicknessMain]" +
                ",[RoofInsulationTypeExtension]" +
                ",[RoofInsulationTypeMain]" +
                ",[SAPband]" +
                ",[SAPrating]" +
                ",[SAPsystem]" +
                ",[SAPvalue]" +
                ",[SAPversion]" +
                ",[SecondaryHeatingType1]" +
                ",[SecondaryHeatingType2]" +
                ",[SecondFloorArea]" +
                ",[SecondFloorAreaExtension]" +
                ",[SecondFloorHeight]" +
                ",[SecondFloorHeightExtension]" +
                ",[SolarHeatingPresent]" +
                ",[SurveyDate]" +
                ",[SurveyorName]" +
                ",[Telephone]" +
                ",[TERrating]" +
                ",[TERvalue]" +
                ",[ThirdFloorArea]" +
                ",[ThirdFloorAreaExtension]" +
                ",[ThirdFloorHeight]" +
                ",[ThirdFloorHeightExtension]" +
                ",[VentilationType]" +
                ",[WallAreaAlt]" +
                ",[WallConstructionAlt]" +
                ",[WallConstructionExtension]" +
                ",[WallConstructionMain]" +
                ",[WallInsulationAlt]" +
                ",[WallInsulationExtension]" +
                ",[WallInsulationMain]" +
                ",[WallLocationAlt]" +
                ",[WaterHeatingType]" +
                ",[WindowAreaMain]" +
                ",[WindowAreaExtension]" +
                ",[NoOfOpenFlues]" +
                ",[NoOfGasFires]" +
                ",[SolarHeatingCylinderSize]" +
                ",[BoilerDatabaseVersion]" +
                ",[BoilerDatabaseDate]" +
                ",[BoilerCode]" +
                ",[AutoFanAssisted]" +
                ",[NoOfWarmAir]" +
                ",[Updated]" +
                ",[CHPFuel]" +
                ",[CommunityHeatingKnown]" +
                ",[MainsDistributionType]" +
                ",[CHPFraction]" +
                ",[CHPElectricalEfficiency]" +
                ",[CHPHeatEfficiency]" +
                ",[FlueType]" +
                ",[FanAssistedPresent]" +
                ",[MeterType]" +
                ",[NoOfHeatedRooms]" +
                ",[FirstFloorPerimeter]" +
                ",[SecondFloorPerimeter]" +
                ",[ThirdFloorPerimeter]" +
                ",[FirstFloorPerimeterExtension]" +
                ",[SecondFloorPerimeterExtension]" +
                ",[ThirdFloorPerimeterExtension]" +
                ",[PrimaryHeatingGroup]" +
                ",[CondensingBoiler]" +
                ",[AgeBandExtension2]" +
                ",[NoOfStoreysExtension2]" +
                ",[WallConstructionExtension2]" +
                ",[WallInsulationExtension2]" +
                ",[RoofConstructionExtension2]" +
                ",[RoofInsulationTypeExtension2]" +
                ",[RoofInsulationThicknessExtension2]" +
                ",[WindowAreaExtension2]" +
                ",[DoubleGlazingPercentageExtension2]" +
                ",[DoubleGlazingInstalledExtension2]" +
                ",[WindowLocation1]" +
                ",[WindowLocation2]" +
                ",[WindowLocation3]" +
                ",[WindowLocation4]" +
                ",[WindowLocation5]" +
                ",[WindowLocation6]" +
                ",[WindowLocation7]" +
                ",[WindowLocation8]" +
                ",[WindowLocation9]" +
                ",[WindowLocation10]" +
                ",[WindowLocation11]" +
                ",[WindowLocation12]" +
                ",[WindowType1]" +
                ",[WindowType2]" +
                ",[WindowType3]" +
                ",[WindowType4]" +
                ",[WindowType5]" +
                ",[WindowType6]" +
                ",[WindowType7]" +
                ",[WindowType8]" +
                ",[WindowType9]" +
                ",[WindowType10]" +
                ",[WindowType11]" +
                ",[WindowType12]" +
                ",[WindowArea1]" +
                ",[WindowArea2]" +
                ",[WindowArea3]" +
                ",[WindowArea4]" +
                ",[WindowArea5]" +
                ",[WindowArea6]" +
                ",[WindowArea7]" +
                ",[WindowArea8]" +
                ",[WindowArea9]" +
                ",[WindowArea10]" +
                ",[WindowArea11]" +
                ",[WindowArea12]" +
                ",[FourthFloorArea]" +
                ",[FifthFloorArea]" +
                ",[SixthFloorArea]" +
                ",[SeventhFloorArea]" +
                ",[FourthFloorHeight]" +
                ",[FifthFloorHeight]" +
                ",[SixthFloorHeight]" +
                ",[SeventhFloorHeight]" +
                ",[FourthFloorPerimeter]" +
                ",[FifthFloorPerimeter]" +
                ",[SixthFloorPerimeter]" +
                ",[SeventhFloorPerimeter]" +
                ",[FourthFloorAreaExtension]" +
                ",[FifthFloorAreaExtension]" +
                ",[SixthFloorAreaExtension]" +
                ",[SeventhFloorAreaExtension]" +
                ",[FourthFloorHeightExtension]" +
                ",[FifthFloorHeightExtension]" +
                ",[SixthFloorHeightExtension]" +
                ",[SeventhFloorHeightExtension]" +
                ",[FourthFloorPerimeterExtension]" +
                ",[FifthFloorPerimeterExtension]" +
                ",[SixthFloorPerimeterExtension]" +
                ",[SeventhFloorPerimeterExtension]" +
                ",[GroundFloorAreaExtension2]" +
                ",[FirstFloorAreaExtension2]" +
                ",[SecondFloorAreaExtension2]" +
                ",[ThirdFloorAreaExtension2]" +
                ",[FourthFloorAreaExtension2]" +
                ",[FifthFloorAreaExtension2]" +
                ",[SixthFloorAreaExtension2]" +
                ",[SeventhFloorAreaExtension2]" +
                ",[GroundFloorHeightExtension2]" +
                ",[FirstFloorHeightExtension2]" +
                ",[SecondFloorHeightExtension2]" +
                ",[ThirdFloorHeightExtension2]" +
                ",[FourthFloorHeightExtension2]" +
                ",[FifthFloorHeightExtension2]" +
                ",[SixthFloorHeightExtension2]" +
                ",[SeventhFloorHeightExtension2]" +
                ",[GroundFloorPerimeterExtension2]" +
                ",[FirstFloorPerimeterExtension2]" +
                ",[SecondFloorPerimeterExtension2]" +
                ",[ThirdFloorPerimeterExtension2]" +
                ",[FourthFloorPerimeterExtension2]" +
                ",[FifthFloorPerimeterExtension2]" +
                ",[SixthFloorPerimeterExtension2]" +
                ",[SeventhFloorPerimeterExtension2]" +
                ",[DoubleGlazingAreaMain]" +
                ",[SingleGlazingAreaMain]" +
                ",[DoubleGlazingAreaExtension]" +
                ",[SingleGlazingAreaExtension]" +
                ",[_StoreType]" +
                ",[_MainType]" +
                ",[_AutoCombi]" +
                ",[_StorageCombi]" +
                ",[_Combi]" +
                ",[_FlueType]" +
                ",[_FanAssisted]" +
                ",[_StoreVolume]" +
                ",[_StoreInsulationType]" +
                ",[_StoreInsulationThickness]" +
                ",[_LastYearOfManufacture]" +
                ",[Rooflight1]" +
                ",[Rooflight2]" +
                ",[Rooflight3]" +
                ",[Rooflight4]" +
                ",[Rooflight5]" +
                ",[Rooflight6]" +
                ",[Rooflight7]" +
                ",[Rooflight8]" +
                ",[Rooflight9]" +
                ",[Rooflight10]" +
                ",[Rooflight11]" +
                ",[Rooflight12]" +
                ",[AgeBandRoofExtension]" +
                ",[AgeBandRoofExtension2]" +
                ",[RoofFloorAreaExtension]" +
                ",[RoofFloorAreaExtension2]" +
                ",[HeatingCodePrimary]" +
                ",[FuelCodePrimary]" +
                ",[HeatingCodeControls]" +
                ",[HeatingCodeSecondary]" +
                ",[FuelCodeSecondary]" +
                ",[HeatingCodeWater]" +
                ",[FuelCodeWater]" +
                ",[WaterHeatingFuel]" +
                ",[TransactionType]" +
                ",[ConservatoryType]" +
                ",[TerrainType]" +
                ",[WTPresent]" +
                ",[BasementFloorInsulation]" +
                ",[GroundFloorConstruction]" +
                ",[GroundFloorInsulation]" +
                ",[GroundFloorConstructionExtension]" +
                ",[GroundFloorInsulationExtension]" +
                ",[GroundFloorConstructionExtension2]" +
                ",[GroundFloorInsulationExtension2]" +
                ",[RoomsInRoofInsulationTypeMain]" +
                ",[RoomsInRoofInsulationThicknessMain]" +
                ",[RoomsInRoofInsulationTypeExtension]" +
                ",[RoomsInRoofInsulationThicknessExtension]" +
                ",[RoomsInRoofInsulationTypeExtension2]" +
                ",[RoomsInRoofInsulationThicknessExtension2]" +
                ",[DoubleGlazingTypeMain]" +
                ",[DoubleGlazingMultipleMain]" +
                ",[RoofAccessMain]" +
                ",[RoofAccessExtension]" +
                ",[RoofAccessExtension2]" +
                ",[RoofInsulationExtraMain]" +
                ",[RoofInsulationExtraExtension]" +
                ",[RoofInsulationExtraExtension2]" +
                ",[FirstFloorInsulation]" +
                ",[WelshEPC]" +
                ",[ScotlandCR]" +
                ",[ScotlandER]" +
                ",[PrimaryHeatingType2RDSAP]" +
                ",[WaterHeatingTypeRDSAP]" +
                ",[WallInsulationEvidenceMain]" +
                ",[WallInsulationEvidenceExtension]" +
                ",[WallInsulationEvidenceExtension2]" +
                ",[WallInsulationEvidenceAlt]" +
                ",[BasementFloorInsulationEvidence]" +
                ",[GroundFloorInsulationEvidence]" +
                ",[FirstFloorInsulationEvidence]" +
                ",[GroundFloorInsulationEvidenceExtension]" +
                ",[GroundFloorInsulationEvidenceExtension2]" +
                ",[RoofInsulationEvidenceMain]" +
                ",[RoofInsulationEvidenceExtension]" +
                ",[RoofInsulationEvidenceExtension2]" +
                ",[RoomsInRoofInsulationEvidenceMain]" +
                ",[RoomsInRoofInsulationEvidenceExtension]" +
                ",[RoomsInRoofInsulationEvidenceExtension2]" +
                ",[SAPValueOld]" +
                ",[EIValueOld]" +
                ",[EDVersion]" +
                ",[EDDate]" +
                ",[RPD]" +
                ",[Addenda1]" +
                ",[Addenda2]" +
                ",[Addenda3]" +
                ",[Addenda4]" +
                ",[Addenda5]" +
                ",[Addenda6]" +
                ",[Addenda7]" +
                ",[Addenda8]" +
                ",[Addenda9]" +
                ",[Addenda10]" +
                ",[_BoilerECase]" +
                ",[_BoilerEWater]" +
                ",[Comments]" +
                ",[CloneType]" +
                ") values (" +
                "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandMain) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandRoof) + "' " +
                ", " + rdsap983datareducedIn.BasementFloorArea + " " +
                ", " + rdsap983datareducedIn.BasementFloorHeight + " " +
                ", " + rdsap983datareducedIn.BasementFloorPerimeter + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.BasementPresent) + "" +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BlockCorridorType) + "' " +
                ", " + rdsap983datareducedIn.BlockFloorLevel + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BlockFloorType) + "' " +
                ", " + rdsap983datareducedIn.BlockNoOfStoreys + " " +
                ", " + rdsap983datareducedIn.BlockWallLength + " " +
                ", " + rdsap983datareducedIn.BoilerEfficiency + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerManufacturer) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerModel) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerSelect) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerVersion) + "' " +
                ", " + rdsap983datareducedIn.CO2emissions + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.Competency) + "' " +
                ", " + rdsap983datareducedIn.ConservatoryArea + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.ConservatoryDoubleGlazed) + "" +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.ConservatoryHeight) + "' " +
                ", " + rdsap983datareducedIn.ConservatoryPerimeter + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.ConservatoryPresent) + "" +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.ConsultantName) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.CylinderInsulationThickness) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.CylinderInsulationType) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.CylinderSize) + "' " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.CylinderStatPresent) + "" +
                ", " + rdsap983datareducedIn.DERrating + " " +
                ", " + rdsap983datareducedIn.DERvalue + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DimensionType) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DoubleGlazingInstalledMain) + "' " +
                ", " + rdsap983datareducedIn.DoubleGlazingPercentageMain + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DoubleGlazingInstalledExtension) + "' " +
                ", " + rdsap983datareducedIn.DoubleGlazingPercentageExtension + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DwellingType1) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DwellingType2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.EIband) + "' " +
                ", " + rdsap983datareducedIn.EIrating + " " +
                ", " + rdsap983datareducedIn.EIvalue + " " +
                ", " + rdsap983datareducedIn.EnergyCode + " " +
                ", " + rdsap983datareducedIn.EnergyCost + " " +
                ", " + rdsap983datareducedIn.FirstFloorArea + " " +
                ", " + rdsap983datareducedIn.FirstFloorAreaExtension + " " +
                ", " + rdsap983datareducedIn.FirstFloorHeight + " " +
                ", " + rdsap983datareducedIn.FirstFloorHeightExtension + " " +
                ", " + rdsap983datareducedIn.GroundFloorArea + " " +
                ", " + rdsap983datareducedIn.GroundFloorAreaExtension + " " +
                ", " + rdsap983datareducedIn.GroundFloorHeight + " " +
                ", " + rdsap983datareducedIn.GroundFloorHeightExtension + " " +
                ", " + rdsap983datareducedIn.GroundFloorPerimeter + " " +
                ", " + rdsap983datareducedIn.GroundFloorPerimeterExtension + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.ImmersionType) + "' " +
                ", " + rdsap983datareducedIn.LELpercentage + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.MainsGasAvailable) + "" +
                ", " + rdsap983datareducedIn.NoOfOpenChimneys + " " +
                ", " + rdsap983datareducedIn.NoOfRooms + " " +
                ", " + rdsap983datareducedIn.NoOfStoreys + " " +
                ", " + rdsap983datareducedIn.NoOfStoreysExtension + " " +
                ", " + rdsap983datareducedIn.PrimaryEnergy + " " +
                ", " + rdsap983datareducedIn.PrimaryEnergyM2 + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingControlType) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingEmitterType) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType1) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType3) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType4) + "' " +
                ", " + rdsap983datareducedIn.PropertyCode + " " +
                ", " + rdsap983datareducedIn.PVpercentage + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.PVpresent) + "" +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.Region) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofConstructionExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofConstructionMain) + "' " +
                ", " + rdsap983datareducedIn.RoofFloorArea + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationThicknessExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationThicknessMain) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationTypeExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationTypeMain) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SAPband) + "' " +
                ", " + rdsap983datareducedIn.SAPrating + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SAPsystem) + "' " +
                ", " + rdsap983datareducedIn.SAPvalue + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SAPversion) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SecondaryHeatingType1) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SecondaryHeatingType2) + "' " +
                ", " + rdsap983datareducedIn.SecondFloorArea + " " +
                ", " + rdsap983datareducedIn.SecondFloorAreaExtension + " " +
                ", " + rdsap983datareducedIn.SecondFloorHeight + " " +
                ", " + rdsap983datareducedIn.SecondFloorHeightExtension + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.SolarHeatingPresent) + "" +
                ", " + SqlHelpers.ConvertDateSqlString(rdsap983datareducedIn.SurveyDate) + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SurveyorName) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.Telephone) + "' " +
                ", " + rdsap983datareducedIn.TERrating + " " +
                ", " + rdsap983datareducedIn.TERvalue + " " +
                ", " + rdsap983datareducedIn.ThirdFloorArea + " " +
                ", " + rdsap983datareducedIn.ThirdFloorAreaExtension + " " +
                ", " + rdsap983datareducedIn.ThirdFloorHeight + " " +
                ", " + rdsap983datareducedIn.ThirdFloorHeightExtension + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.VentilationType) + "' " +
                ", " + rdsap983datareducedIn.WallAreaAlt + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallConstructionAlt) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallConstructionExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallConstructionMain) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationAlt) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationMain) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallLocationAlt) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WaterHeatingType) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowAreaMain) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowAreaExtension) + "' " +
                ", " + rdsap983datareducedIn.NoOfOpenFlues + " " +
                ", " + rdsap983datareducedIn.NoOfGasFires + " " +
                ", " + rdsap983datareducedIn.SolarHeatingCylinderSize + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerDatabaseVersion) + "' " +
                ", " + SqlHelpers.ConvertDateSqlString(rdsap983datareducedIn.BoilerDatabaseDate) + " " +
                ", " + rdsap983datareducedIn.BoilerCode + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.AutoFanAssisted) + "" +
                ", " + rdsap983datareducedIn.NoOfWarmAir + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Updated) + "" +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.CHPFuel) + "' " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.CommunityHeatingKnown) + "" +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.MainsDistributionType) + "' " +
                ", " + rdsap983datareducedIn.CHPFraction + " " +
                ", " + rdsap983datareducedIn.CHPElectricalEfficiency + " " +
                ", " + rdsap983datareducedIn.CHPHeatEfficiency + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.FlueType) + "' " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.FanAssistedPresent) + "" +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.MeterType) + "' " +
                ", " + rdsap983datareducedIn.NoOfHeatedRooms + " " +
                ", " + rdsap983datareducedIn.FirstFloorPerimeter + " " +
                ", " + rdsap983datareducedIn.SecondFloorPerimeter + " " +
                ", " + rdsap983datareducedIn.ThirdFloorPerimeter + " " +
                ", " + rdsap983datareducedIn.FirstFloorPerimeterExtension + " " +
                ", " + rdsap983datareducedIn.SecondFloorPerimeterExtension + " " +
                ", " + rdsap983datareducedIn.ThirdFloorPerimeterExtension + " " +
                ", " + rdsap983datareducedIn.PrimaryHeatingGroup + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.CondensingBoiler) + "" +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandExtension2) + "' " +
                ", " + rdsap983datareducedIn.NoOfStoreysExtension2 + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallConstructionExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofConstructionExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationTypeExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationThicknessExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowAreaExtension2) + "' " +
                ", " + rdsap983datareducedIn.DoubleGlazingPercentageExtension2 + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DoubleGlazingInstalledExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation1) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation3) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation4) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation5) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation6) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation7) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation8) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation9) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation10) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation11) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation12) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType1) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType3) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType4) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType5) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType6) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType7) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType8) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType9) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType10) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType11) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType12) + "' " +
                ", " + rdsap983datareducedIn.WindowArea1 + " " +
                ", " + rdsap983datareducedIn.WindowArea2 + " " +
                ", " + rdsap983datareducedIn.WindowArea3 + " " +
                ", " + rdsap983datareducedIn.WindowArea4 + " " +
                ", " + rdsap983datareducedIn.WindowArea5 + " " +
                ", " + rdsap983datareducedIn.WindowArea6 + " " +
                ", " + rdsap983datareducedIn.WindowArea7 + " " +
                ", " + rdsap983datareducedIn.WindowArea8 + " " +
                ", " + rdsap983datareducedIn.WindowArea9 + " " +
                ", " + rdsap983datareducedIn.WindowArea10 + " " +
                ", " + rdsap983datareducedIn.WindowArea11 + " " +
                ", " + rdsap983datareducedIn.WindowArea12 + " " +
                ", " + rdsap983datareducedIn.FourthFloorArea + " " +
                ", " + rdsap983datareducedIn.FifthFloorArea + " " +
                ", " + rdsap983datareducedIn.SixthFloorArea + " " +
                ", " + rdsap983datareducedIn.SeventhFloorArea + " " +
                ", " + rdsap983datareducedIn.FourthFloorHeight + " " +
                ", " + rdsap983datareducedIn.FifthFloorHeight + " " +
                ", " + rdsap983datareducedIn.SixthFloorHeight + " " +
                ", " + rdsap983datareducedIn.SeventhFloorHeight + " " +
                ", " + rdsap983datareducedIn.FourthFloorPerimeter + " " +
                ", " + rdsap983datareducedIn.FifthFloorPerimeter + " " +
                ", " + rdsap983datareducedIn.SixthFloorPerimeter + " " +
                ", " + rdsap983datareducedIn.SeventhFloorPerimeter + " " +
                ", " + rdsap983datareducedIn.FourthFloorAreaExtension + " " +
                ", " + rdsap983datareducedIn.FifthFloorAreaExtension + " " +
                ", " + rdsap983datareducedIn.SixthFloorAreaExtension + " " +
                ", " + rdsap983datareducedIn.SeventhFloorAreaExtension + " " +
                ", " + rdsap983datareducedIn.FourthFloorHeightExtension + " " +
                ", " + rdsap983datareducedIn.FifthFloorHeightExtension + " " +
                ", " + rdsap983datareducedIn.SixthFloorHeightExtension + " " +
                ", " + rdsap983datareducedIn.SeventhFloorHeightExtension + " " +
                ", " + rdsap983datareducedIn.FourthFloorPerimeterExtension + " " +
                ", " + rdsap983datareducedIn.FifthFloorPerimeterExtension + " " +
                ", " + rdsap983datareducedIn.SixthFloorPerimeterExtension + " " +
                ", " + rdsap983datareducedIn.SeventhFloorPerimeterExtension + " " +
                ", " + rdsap983datareducedIn.GroundFloorAreaExtension2 + " " +
                ", " + rdsap983datareducedIn.FirstFloorAreaExtension2 + " " +
                ", " + rdsap983datareducedIn.SecondFloorAreaExtension2 + " " +
                ", " + rdsap983datareducedIn.ThirdFloorAreaExtension2 + " " +
                ", " + rdsap983datareducedIn.FourthFloorAreaExtension2 + " " +
                ", " + rdsap983datareducedIn.FifthFloorAreaExtension2 + " " +
                ", " + rdsap983datareducedIn.SixthFloorAreaExtension2 + " " +
                ", " + rdsap983datareducedIn.SeventhFloorAreaExtension2 + " " +
                ", " + rdsap983datareducedIn.GroundFloorHeightExtension2 + " " +
                ", " + rdsap983datareducedIn.FirstFloorHeightExtension2 + " " +
                ", " + rdsap983datareducedIn.SecondFloorHeightExtension2 + " " +
                ", " + rdsap983datareducedIn.ThirdFloorHeightExtension2 + " " +
                ", " + rdsap983datareducedIn.FourthFloorHeightExtension2 + " " +
                ", " + rdsap983datareducedIn.FifthFloorHeightExtension2 + " " +
                ", " + rdsap983datareducedIn.SixthFloorHeightExtension2 + " " +
                ", " + rdsap983datareducedIn.SeventhFloorHeightExtension2 + " " +
                ", " + rdsap983datareducedIn.GroundFloorPerimeterExtension2 + " " +
                ", " + rdsap983datareducedIn.FirstFloorPerimeterExtension2 + " " +
                ", " + rdsap983datareducedIn.SecondFloorPerimeterExtension2 + " " +
                ", " + rdsap983datareducedIn.ThirdFloorPerimeterExtension2 + " " +
                ", " + rdsap983datareducedIn.FourthFloorPerimeterExtension2 + " " +
                ", " + rdsap983datareducedIn.FifthFloorPerimeterExtension2 + " " +
                ", " + rdsap983datareducedIn.SixthFloorPerimeterExtension2 + " " +
                ", " + rdsap983datareducedIn.SeventhFloorPerimeterExtension2 + " " +
                ", " + rdsap983datareducedIn.DoubleGlazingAreaMain + " " +
                ", " + rdsap983datareducedIn.SingleGlazingAreaMain + " " +
                ", " + rdsap983datareducedIn.DoubleGlazingAreaExtension + " " +
                ", " + rdsap983datareducedIn.SingleGlazingAreaExtension + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._StoreType) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._MainType) + "' " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn._AutoCombi) + "" +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn._StorageCombi) + "" +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn._Combi) + "" +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._FlueType) + "' " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn._FanAssisted) + "" +
                ", " + rdsap983datareducedIn._StoreVolume + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._StoreInsulationType) + "' " +
                ", " + rdsap983datareducedIn._StoreInsulationThickness + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._LastYearOfManufacture) + "' " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight1) + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight2) + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight3) + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight4) + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight5) + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight6) + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight7) + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight8) + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight9) + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight10) + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight11) + " " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight12) + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandRoofExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandRoofExtension2) + "' " +
                ", " + rdsap983datareducedIn.RoofFloorAreaExtension + " " +
                ", " + rdsap983datareducedIn.RoofFloorAreaExtension2 + " " +
                ", " + rdsap983datareducedIn.HeatingCodePrimary + " " +
                ", " + rdsap983datareducedIn.FuelCodePrimary + " " +
                ", " + rdsap983datareducedIn.HeatingCodeControls + " " +
                ", " + rdsap983datareducedIn.HeatingCodeSecondary + " " +
                ", " + rdsap983datareducedIn.FuelCodeSecondary + " " +
                ", " + rdsap983datareducedIn.HeatingCodeWater + " " +
                ", " + rdsap983datareducedIn.FuelCodeWater + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WaterHeatingFuel) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.TransactionType) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.ConservatoryType) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.TerrainType) + "' " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.WTPresent) + "" +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BasementFloorInsulation) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorConstruction) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulation) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorConstructionExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorConstructionExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationTypeMain) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationThicknessMain) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationTypeExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationThicknessExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationTypeExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationThicknessExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DoubleGlazingTypeMain) + "' " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.DoubleGlazingMultipleMain) + "" +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofAccessMain) + "" +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofAccessExtension) + "" +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofAccessExtension2) + "" +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofInsulationExtraMain) + "" +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofInsulationExtraExtension) + "" +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofInsulationExtraExtension2) + "" +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.FirstFloorInsulation) + "' " +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.WelshEPC) + "" +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.ScotlandCR) + "" +
                ", " + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.ScotlandER) + "" +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType2RDSAP) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WaterHeatingTypeRDSAP) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationEvidenceMain) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationEvidenceExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationEvidenceExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationEvidenceAlt) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BasementFloorInsulationEvidence) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationEvidence) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.FirstFloorInsulationEvidence) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationEvidenceExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationEvidenceExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationEvidenceMain) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationEvidenceExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationEvidenceExtension2) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationEvidenceMain) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationEvidenceExtension) + "' " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationEvidenceExtension2) + "' " +
                ", " + rdsap983datareducedIn.SAPValueOld + " " +
                ", " + rdsap983datareducedIn.EIValueOld + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.EDVersion) + "' " +
                ", " + SqlHelpers.ConvertDateSqlString(rdsap983datareducedIn.EDDate) + " " +
                ", " + rdsap983datareducedIn.RPD + " " +
                ", " + rdsap983datareducedIn.Addenda1 + " " +
                ", " + rdsap983datareducedIn.Addenda2 + " " +
                ", " + rdsap983datareducedIn.Addenda3 + " " +
                ", " + rdsap983datareducedIn.Addenda4 + " " +
                ", " + rdsap983datareducedIn.Addenda5 + " " +
                ", " + rdsap983datareducedIn.Addenda6 + " " +
                ", " + rdsap983datareducedIn.Addenda7 + " " +
                ", " + rdsap983datareducedIn.Addenda8 + " " +
                ", " + rdsap983datareducedIn.Addenda9 + " " +
                ", " + rdsap983datareducedIn.Addenda10 + " " +
                ", " + rdsap983datareducedIn._BoilerECase + " " +
                ", " + rdsap983datareducedIn._BoilerEWater + " " +
                ", '" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.Comments) + "' " +
                ", " + rdsap983datareducedIn.CloneType + "" +
                ")";


            // The try block covers only the call that sends the statement to the database.
            // Building commandText happens above it, so a failure while the text is being built
            // never reaches the catch below.
            try
            {
                // Runs the completed statement in one call. Because the statement inserts one row,
                // a failure leaves no partial row from this method. Whether an enclosing
                // transaction exists depends on how the caller set up the server object, and this
                // method does not manage one.
                server.Execute(commandText);
            }
            catch (Exception e)
            {
                // Any exception from execution is replaced by a DataAccessException built from the
                // exact SQL text and the caught exception. A caller or log can then see the full
                // statement that failed, including all the formatted values. Callers that catch
                // specific database exception types will see DataAccessException here instead. The
                // method does not retry, and it does not inspect the error before rethrowing.
                throw new DataAccessException(commandText, e);
            }
        }
    }
}
