/*
 * Builds the text of one SQL INSERT statement that copies the properties of an RdSAP983DataReduced
 * object into a row of the bracketed Data Reduced survey table. The method first calls
 * Utilities.CreateSqlServer, whose result plays no part in the text built here. It then writes the
 * fixed column list and appends one literal per property, in column order, each followed by " , "
 * except the last, which closes the list with ")". Text values go through
 * SqlHelpers.SafeSqlLiteral inside single quotes, flags go through ConvertBooleanToBit, dates go
 * through ConvertDateSqlString, and numbers are concatenated as plain text. The finished string is
 * returned unexecuted.
 */
using System.Data.SqlClient;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Represents the Rdsap983 Data Reduced table in the system.
    /// </summary>
    public partial class RdSAP983DataReducedDao
    {
        #region Methods

        /// <summary>
        /// Creates the sql string for creating a row in the RdSAP 983 Data Reduced table
        /// </summary>
        /// <param name="rdsap983datareducedIn"></param>
        /// <returns></returns>
        public string GetSqlCreateRdSAP983DataReduced(RdSAP983DataReduced rdsap983datareducedIn)
        {
            //Work out which database we are using
            Utilities.CreateSqlServer();

            //AgeBandExtension,AgeBandMain,AgeBandRoof,BasementFloorArea,BasementFloorHeight,BasementFloorPerimeter,BasementPresent,BlockCorridorType,
            //BlockFloorLevel,BlockFloorType,BlockNoOfStoreys,BlockWallLength,BoilerEfficiency,BoilerManufacturer,BoilerModel,BoilerSelect,BoilerVersion,CO2emissions,Competency,
            //ConservatoryArea,ConservatoryDoubleGlazed,ConservatoryHeight,ConservatoryPerimeter,ConservatoryPresent,ConsultantName,CylinderInsulationThickness,CylinderInsulationType,CylinderSize,
            //CylinderStatPresent,DERrating,DERvalue,DimensionType,DoubleGlazingInstalledMain,DoubleGlazingPercentageMain,DoubleGlazingInstalledExtension,DoubleGlazingPercentageExtension,DwellingType1,DwellingType2,EIband,
            //EIrating,EIvalue,EnergyCode,EnergyCost,FirstFloorArea,FirstFloorAreaExtension,FirstFloorHeight,FirstFloorHeightExtension,GroundFloorArea,GroundFloorAreaExtension,GroundFloorHeight,GroundFloorHeightExtension,
            //GroundFloorPerimeter,GroundFloorPerimeterExtension,ImmersionType,LELpercentage,MainsGasAvailable,NoOfOpenChimneys,NoOfRooms,NoOfStoreys,NoOfStoreysExtension,PrimaryEnergy,
            //PrimaryEnergyM2,PrimaryHeatingControlType,PrimaryHeatingEmitterType,PrimaryHeatingType1,PrimaryHeatingType2,PrimaryHeatingType3,PrimaryHeatingType4,PropertyCode,PVpercentage,PVpresent,Region,RoofConstructionExtension,RoofConstructionMain,RoofFloorArea,RoofInsulationThicknessExtension,RoofInsulationThicknessMain,RoofInsulationTypeExtension,RoofInsulationTypeMain,SAPband,SAPrating,SAPsystem,SAPvalue,SAPversion,SecondaryHeatingType1,SecondaryHeatingType2,SecondFloorArea,SecondFloorAreaExtension,SecondFloorHeight,SecondFloorHeightExtension,SolarHeatingPresent,SurveyDate,SurveyorName,Telephone,TERrating,TERvalue,ThirdFloorArea,ThirdFloorAreaExtension,ThirdFloorHeight,ThirdFloorHeightExtension,VentilationType,WallAreaAlt,WallConstructionAlt,WallConstructionExtension,WallConstructionMain,
            //WallInsulationAlt,WallInsulationExtension,WallInsulationMain,WallLocationAlt,WaterHeatingType,WindowAreaMain,WindowAreaExtension,NoOfOpenFlues,NoOfGasFires,SolarHeatingCylinderSize,BoilerDatabaseVersion,BoilerDatabaseDate,BoilerCode,AutoFanAssisted,NoOfWarmAir,
            //Updated,CHPFuel,CommunityHeatingKnown,MainsDistributionType,CHPFraction,CHPElectricalEfficiency,CHPHeatEfficiency,FlueType,FanAssistedPresent,MeterType,NoOfHeatedRooms,FirstFloorPerimeter,SecondFloorPerimeter,ThirdFloorPerimeter,FirstFloorPerimeterExtension,SecondFloorPerimeterExtension,ThirdFloorPerimeterExtension,PrimaryHeatingGroup,CondensingBoiler,AgeBandExtension2,NoOfStoreysExtension2,WallConstructionExtension2,WallInsulationExtension2,RoofConstructionExtension2,RoofInsulationTypeExtension2,RoofInsulationThicknessExtension2,WindowAreaExtension2,DoubleGlazingPercentageExtension2,DoubleGlazingInstalledExtension2,WindowLocation1,WindowLocation2,WindowLocation3,WindowLocation4,WindowLocation5,WindowLocation6,WindowLocation7,WindowLocation8,WindowLocation9,WindowLocation10,WindowLocation11,WindowLocation12,WindowType1,WindowType2,WindowType3,WindowType4,WindowType5,WindowType6,WindowType7,WindowType8,WindowType9,WindowType10,WindowType11,WindowType12,WindowArea1,WindowArea2,WindowArea3,WindowArea4,WindowArea5,WindowArea6,WindowArea7,WindowArea8,WindowArea9,WindowArea10,WindowArea11,WindowArea12,FourthFloorArea,FifthFloorArea,SixthFloorArea,SeventhFloorArea,FourthFloorHeight,FifthFloorHeight,SixthFloorHeight,SeventhFloorHeight,FourthFloorPerimeter,FifthFloorPerimeter,SixthFloorPerimeter,SeventhFloorPerimeter,FourthFloorAreaExtension,FifthFloorAreaExtension,SixthFloorAreaExtension,SeventhFloorAreaExtension,FourthFloorHeightExtension,FifthFloorHeightExtension,SixthFloorHeightExtension,SeventhFloorHeightExtension,FourthFloorPerimeterExtension,FifthFloorPerimeterExtension,SixthFloorPerimeterExtension,SeventhFloorPerimeterExtension,GroundFloorAreaExtension2,FirstFloorAreaExtension2,SecondFloorAreaExtension2,ThirdFloorAreaExtension2,FourthFloorAreaExtension2,FifthFloorAreaExtension2,SixthFloorAreaExtension2,SeventhFloorAreaExtension2,GroundFloorHeightExtension2,FirstFloorHeightExtension2,SecondFloorHeightExtension2,ThirdFloorHeightExtension2,FourthFloorHeightExtension2,FifthFloorHeightExtension2,SixthFloorHeightExtension2,SeventhFloorHeightExtension2,GroundFloorPerimeterExtension2,FirstFloorPerimeterExtension2,SecondFloorPerimeterExtension2,ThirdFloorPerimeterExtension2,FourthFloorPerimeterExtension2,FifthFloorPerimeterExtension2,SixthFloorPerimeterExtension2,SeventhFloorPerimeterExtension2,DoubleGlazingAreaMain,SingleGlazingAreaMain,DoubleGlazingAreaExtension,SingleGlazingAreaExtension,_StoreType,_MainType,_AutoCombi,_StorageCombi,_Combi,_FlueType,_FanAssisted,_StoreVolume,_StoreInsulationType,_StoreInsulationThickness,_LastYearOfManufacture,Rooflight1,Rooflight2,Rooflight3,Rooflight4,Rooflight5,Rooflight6,Rooflight7,Rooflight8,Rooflight9,Rooflight10,Rooflight11,Rooflight12,AgeBandRoofExtension,AgeBandRoofExtension2,RoofFloorAreaExtension,RoofFloorAreaExtension2,HeatingCodePrimary,FuelCodePrimary,HeatingCodeControls,HeatingCodeSecondary,FuelCodeSecondary,HeatingCodeWater,FuelCodeWater,WaterHeatingFuel,TransactionType,ConservatoryType,TerrainType,WTPresent,BasementFloorInsulation,GroundFloorConstruction,GroundFloorInsulation,GroundFloorConstructionExtension,GroundFloorInsulationExtension,GroundFloorConstructionExtension2,GroundFloorInsulationExtension2,RoomsInRoofInsulationTypeMain,RoomsInRoofInsulationThicknessMain,RoomsInRoofInsulationTypeExtension,RoomsInRoofInsulationThicknessExtension,RoomsInRoofInsulationTypeExtension2,RoomsInRoofInsulationThicknessExtension2,DoubleGlazingTypeMain,DoubleGlazingMultipleMain,RoofAccessMain,RoofAccessExtension,RoofAccessExtension2,RoofInsulationExtraMain,RoofInsulationExtraExtension,RoofInsulationExtraExtension2,FirstFloorInsulation,WelshEPC,ScotlandCR,ScotlandER,PrimaryHeatingType2RDSAP,WaterHeatingTypeRDSAP,WallInsulationEvidenceMain,WallInsulationEvidenceExtension,WallInsulationEvidenceExtension2,WallInsulationEvidenceAlt,BasementFloorInsulationEvidence,GroundFloorInsulationEvidence,FirstFloorInsulationEvidence,GroundFloorInsulationEvidenceExtension,GroundFloorInsulationEvidenceExtension2,RoofInsulationEvidenceMain,RoofInsulationEvidenceExtension,RoofInsulationEvidenceExtension2,RoomsInRoofInsulationEvidenceMain,RoomsInRoofInsulationEvidenceExtension,RoomsInRoofInsulationEvidenceExtension2,SAPValueOld,EIValueOld,EDVersion,EDDate,RPD,Addenda1,Addenda2,Addenda3,Addenda4,Addenda5,Addenda6,Addenda7,Addenda8,Addenda9,Addenda10,_BoilerECase,_BoilerEWater,Comments,CloneType

            string strSqlString = "";
            // Opens the statement with the target table and its full column list, ending in
            // "values (" so that each later append supplies exactly one value. The table name
            // contains spaces and hyphens, so it needs the square brackets, and the columns use
            // the same bracket quoting. SQL pairs columns and values by position only. A value
            // appended out of place therefore lands in a neighbouring column, and fails only if
            // the types clash. Adding a column means editing this list and inserting its append at
            // the matching position below.
            strSqlString = strSqlString + "insert into [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] ([AgeBandExtension],[AgeBandMain],[AgeBandRoof],[BasementFloorArea],[BasementFloorHeight],[BasementFloorPerimeter],[BasementPresent],[BlockCorridorType],[BlockFloorLevel],[BlockFloorType],[BlockNoOfStoreys],[BlockWallLength],[BoilerEfficiency],[BoilerManufacturer],[BoilerModel],[BoilerSelect],[BoilerVersion],[CO2emissions],[Competency],[ConservatoryArea],[ConservatoryDoubleGlazed],[ConservatoryHeight],[ConservatoryPerimeter],[ConservatoryPresent],[ConsultantName],[CylinderInsulationThickness],[CylinderInsulationType],[CylinderSize],[CylinderStatPresent],[DERrating],[DERvalue],[DimensionType],[DoubleGlazingInstalledMain],[DoubleGlazingPercentageMain],[DoubleGlazingInstalledExtension],[DoubleGlazingPercentageExtension],[DwellingType1],[DwellingType2],[EIband],[EIrating],[EIvalue],[EnergyCode],[EnergyCost],[FirstFloorArea],[FirstFloorAreaExtension],[FirstFloorHeight],[FirstFloorHeightExtension],[GroundFloorArea],[GroundFloorAreaExtension],[GroundFloorHeight],[GroundFloorHeightExtension],[GroundFloorPerimeter],[GroundFloorPerimeterExtension],[ImmersionType],[LELpercentage],[MainsGasAvailable],[NoOfOpenChimneys],[NoOfRooms],[NoOfStoreys],[NoOfStoreysExtension],[PrimaryEnergy],[PrimaryEnergyM2],[PrimaryHeatingControlType],[PrimaryHeatingEmitterType],[PrimaryHeatingType1],[PrimaryHeatingType2],[PrimaryHeatingType3],[PrimaryHeatingType4],[PropertyCode],[PVpercentage],[PVpresent],[Region],[RoofConstructionExtension],[RoofConstructionMain],[RoofFloorArea],[RoofInsulationThicknessExtension],[RoofInsulationThicknessMain],[RoofInsulationTypeExtension],[RoofInsulationTypeMain],[SAPband],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingType1],[SecondaryHeatingType2],[SecondFloorArea],[SecondFloorAreaExtension],[SecondFloorHeight],[SecondFloorHeightExtension],[SolarHeatingPresent],[SurveyDate],[SurveyorName],[Telephone],[TERrating],[TERvalue],[ThirdFloorArea],[ThirdFloorAreaExtension],[ThirdFloorHeight],[ThirdFloorHeightExtension],[VentilationType],[WallAreaAlt],[WallConstructionAlt],[WallConstructionExtension],[WallConstructionMain],[WallInsulationAlt],[WallInsulationExtension],[WallInsulationMain],[WallLocationAlt],[WaterHeatingType],[WindowAreaMain],[WindowAreaExtension],[NoOfOpenFlues],[NoOfGasFires],[SolarHeatingCylinderSize],[BoilerDatabaseVersion],[BoilerDatabaseDate],[BoilerCode],[AutoFanAssisted],[NoOfWarmAir],[Updated],[CHPFuel],[CommunityHeatingKnown],[MainsDistributionType],[CHPFraction],[CHPElectricalEfficiency],[CHPHeatEfficiency],[FlueType],[FanAssistedPresent],[MeterType],[NoOfHeatedRooms],[FirstFloorPerimeter],[SecondFloorPerimeter],[ThirdFloorPerimeter],[FirstFloorPerimeterExtension],[SecondFloorPerimeterExtension],[ThirdFloorPerimeterExtension],[PrimaryHeatingGroup],[CondensingBoiler],[AgeBandExtension2],[NoOfStoreysExtension2],[WallConstructionExtension2],[WallInsulationExtension2],[RoofConstructionExtension2],[RoofInsulationTypeExtension2],[RoofInsulationThicknessExtension2],[WindowAreaExtension2],[DoubleGlazingPercentageExtension2],[DoubleGlazingInstalledExtension2],[WindowLocation1],[WindowLocation2],[WindowLocation3],[WindowLocation4],[WindowLocation5],[WindowLocation6],[WindowLocation7],[WindowLocation8],[WindowLocation9],[WindowLocation10],[WindowLocation11],[WindowLocation12],[WindowType1],[WindowType2],[WindowType3],[WindowType4],[WindowType5],[WindowType6],[WindowType7],[WindowType8],[WindowType9],[WindowType10],[WindowType11],[WindowType12],[WindowArea1],[WindowArea2],[WindowArea3],[WindowArea4],[WindowArea5],[WindowArea6],[WindowArea7],[WindowArea8],[WindowArea9],[WindowArea10],[WindowArea11],[WindowArea12],[FourthFloorArea],[FifthFloorArea],[SixthFloorArea],[SeventhFloorArea],[FourthFloorHeight],[FifthFloorHeight],[SixthFloorHeight],[SeventhFloorHeight],[FourthFloorPerimeter],[FifthFloorPerimeter],[SixthFloorPerimeter],[SeventhFloorPerimeter],[FourthFloorAreaExtension],[FifthFloorAreaExtension],[SixthFloorAreaExtension],[SeventhFloorAreaExtension],[FourthFloorHeightExtension],[FifthFloorHeightExtension],[SixthFloorHeightExtension],[SeventhFloorHeightExtension],[FourthFloorPerimeterExtension],[FifthFloorPerimeterExtension],[SixthFloorPerimeterExtension],[SeventhFloorPerimeterExtension],[GroundFloorAreaExtension2],[FirstFloorAreaExtension2],[SecondFloorAreaExtension2],[ThirdFloorAreaExtension2],[FourthFloorAreaExtension2],[FifthFloorAreaExtension2],[SixthFloorAreaExtension2],[SeventhFloorAreaExtension2],[GroundFloorHeightExtension2],[FirstFloorHeightExtension2],[SecondFloorHeightExtension2],[ThirdFloorHeightExtension2],[FourthFloorHeightExtension2],[FifthFloorHeightExtension2],[SixthFloorHeightExtension2],[SeventhFloorHeightExtension2],[GroundFloorPerimeterExtension2],[FirstFloorPerimeterExtension2],[SecondFloorPerimeterExtension2],[ThirdFloorPerimeterExtension2],[FourthFloorPerimeterExtension2],[FifthFloorPerimeterExtension2],[SixthFloorPerimeterExtension2],[SeventhFloorPerimeterExtension2],[DoubleGlazingAreaMain],[SingleGlazingAreaMain],[DoubleGlazingAreaExtension],[SingleGlazingAreaExtension],[_StoreType],[_MainType],[_AutoCombi],[_StorageCombi],[_Combi],[_FlueType],[_FanAssisted],[_StoreVolume],[_StoreInsulationType],[_StoreInsulationThickness],[_LastYearOfManufacture],[Rooflight1],[Rooflight2],[Rooflight3],[Rooflight4],[Rooflight5],[Rooflight6],[Rooflight7],[Rooflight8],[Rooflight9],[Rooflight10],[Rooflight11],[Rooflight12],[AgeBandRoofExtension],[AgeBandRoofExtension2],[RoofFloorAreaExtension],[RoofFloorAreaExtension2],[HeatingCodePrimary],[FuelCodePrimary],[HeatingCodeControls],[HeatingCodeSecondary],[FuelCodeSecondary],[HeatingCodeWater],[FuelCodeWater],[WaterHeatingFuel],[TransactionType],[ConservatoryType],[TerrainType],[WTPresent],[BasementFloorInsulation],[GroundFloorConstruction],[GroundFloorInsulation],[GroundFloorConstructionExtension],[GroundFloorInsulationExtension],[GroundFloorConstructionExtension2],[GroundFloorInsulationExtension2],[RoomsInRoofInsulationTypeMain],[RoomsInRoofInsulationThicknessMain],[RoomsInRoofInsulationTypeExtension],[RoomsInRoofInsulationThicknessExtension],[RoomsInRoofInsulationTypeExtension2],[RoomsInRoofInsulationThicknessExtension2],[DoubleGlazingTypeMain],[DoubleGlazingMultipleMain],[RoofAccessMain],[RoofAccessExtension],[RoofAccessExtension2],[RoofInsulationExtraMain],[RoofInsulationExtraExtension],[RoofInsulationExtraExtension2],[FirstFloorInsulation],[WelshEPC],[ScotlandCR],[ScotlandER],[PrimaryHeatingType2RDSAP],[WaterHeatingTypeRDSAP],[WallInsulationEvidenceMain],[WallInsulationEvidenceExtension],[WallInsulationEvidenceExtension2],[WallInsulationEvidenceAlt],[BasementFloorInsulationEvidence],[GroundFloorInsulationEvidence],[FirstFloorInsulationEvidence],[GroundFloorInsulationEvidenceExtension],[GroundFloorInsulationEvidenceExtension2],[RoofInsulationEvidenceMain],[RoofInsulationEvidenceExtension],[RoofInsulationEvidenceExtension2],[RoomsInRoofInsulationEvidenceMain],[RoomsInRoofInsulationEvidenceExtension],[RoomsInRoofInsulationEvidenceExtension2],[SAPValueOld],[EIValueOld],[EDVersion],[EDDate],[RPD],[Addenda1],[Addenda2],[Addenda3],[Addenda4],[Addenda5],[Addenda6],[Addenda7],[Addenda8],[Addenda9],[Addenda10],[_BoilerECase],[_BoilerEWater],[Comments],[CloneType]) values (";
            // First value, paired with [AgeBandExtension]. Text properties all follow this
            // pattern. The raw value passes through SqlHelpers.SafeSqlLiteral, and the result is
            // placed between single quotes, followed by the " , " separator that every value
            // except the last carries. If the helper returns X, the statement grows by 'X' , and
            // the next append starts straight after that separator.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandExtension) + "' , ";
            // Second value, for [AgeBandMain], written the same quoted way. The blank lines
            // between groups of appends have no effect on the generated SQL. Only the order of the
            // appends matters.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandMain) + "' , ";

            // Third of the three age-band values. All three are stored as quoted text rather than
            // numbers, so changing any of these properties to a numeric type would also mean
            // removing the quotes and the helper call on its line.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandRoof) + "' , ";
            // Numeric properties take a second pattern: no quotes and no helper, so the value
            // becomes text through C# string concatenation. A BasementFloorArea of 45 therefore
            // adds 45 , to the statement. The leading empty string literal does not change the
            // result. It only keeps the line shaped like its quoted neighbours.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.BasementFloorArea + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.BasementFloorHeight + " , ";
            // Basement perimeter completes the three basement dimensions: area, height and
            // perimeter. All three are written unquoted in the same way.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.BasementFloorPerimeter + " , ";
            // Flags take a third pattern. The property goes through
            // SqlHelpers.ConvertBooleanToBit, and whatever text that returns is inserted without
            // added quotes, so that helper alone decides the literal written for true and for
            // false.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.BasementPresent) + " , ";
            // Corridor type is quoted text, while the floor level that follows is an unquoted
            // number. When lines are moved or added, the quoting pattern must travel with its
            // property, not with its position.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BlockCorridorType) + "' , ";
            // Block floor level sits between two quoted text values but is written bare. Its
            // property is emitted as a number, so the column receives a numeric literal.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.BlockFloorLevel + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BlockFloorType) + "' , ";
            // Block storey count and wall length are both unquoted numbers. A block of 4 storeys
            // adds 4 , to the statement.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.BlockNoOfStoreys + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.BlockWallLength + " , ";
            // Boiler efficiency is numeric. The four boiler descriptors that follow it,
            // manufacturer, model, selection and version, are all written as quoted text.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.BoilerEfficiency + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerManufacturer) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerModel) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerSelect) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerVersion) + "' , ";
            // CO2 emissions goes in unquoted, so the column receives the value's plain string
            // form. Competency on the next line returns to the quoted text pattern.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.CO2emissions + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.Competency) + "' , ";
            // Conservatory area and perimeter are unquoted numbers. The two conservatory flags
            // around them go through ConvertBooleanToBit.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.ConservatoryArea + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.ConservatoryDoubleGlazed) + " , ";
            // Unlike the conservatory area and perimeter beside it, conservatory height is written
            // as quoted text through SafeSqlLiteral. Its property is therefore handled as a string
            // here. Making it numeric would also require dropping the quotes and the helper call
            // on this line.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.ConservatoryHeight) + "' , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.ConservatoryPerimeter + " , ";
            // Presence flag for the conservatory, converted by the bit helper and inserted bare.
            // The consultant name after it is quoted text again.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.ConservatoryPresent) + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.ConsultantName) + "' , ";
            // Cylinder insulation thickness and type, and the cylinder size two lines down, are
            // all quoted text. The stat flag that follows them is a converted bit.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.CylinderInsulationThickness) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.CylinderInsulationType) + "' , ";

            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.CylinderSize) + "' , ";
            // Cylinder thermostat flag, converted like every other flag in this method.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.CylinderStatPresent) + " , ";
            // DER rating and DER value are both unquoted numbers. The dimension type after them is
            // quoted text.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.DERrating + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.DERvalue + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DimensionType) + "' , ";
            // Main double glazing pairs a quoted "installed" value with an unquoted percentage.
            // The extension pair on the next two lines repeats that shape, and the
            // second-extension pair further down does too. A percentage of 80 adds 80 , to the
            // statement.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DoubleGlazingInstalledMain) + "' , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.DoubleGlazingPercentageMain + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DoubleGlazingInstalledExtension) + "' , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.DoubleGlazingPercentageExtension + " , ";

            // Both dwelling type values and the EI band are quoted text. The EI rating and value
            // that follow are unquoted numbers.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DwellingType1) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DwellingType2) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.EIband) + "' , ";
            // The EI group mixes patterns: the band above is quoted, while rating and value here
            // are bare numbers. Both forms must stay as they are for the column types to line up.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.EIrating + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.EIvalue + " , ";
            // Energy code goes in unquoted even though it is a code, because its property is
            // emitted as a number. Energy cost on the next line follows the same way.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.EnergyCode + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.EnergyCost + " , ";
            // The main and extension floor measurements start here. Their order comes from the
            // column list, not from the floors, so the first floor's area, extension area, height
            // and extension height come before any ground floor value.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FirstFloorArea + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FirstFloorAreaExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FirstFloorHeight + " , ";

            strSqlString = strSqlString + "" + rdsap983datareducedIn.FirstFloorHeightExtension + " , ";
            // Ground floor area, height and perimeter, each followed by its extension counterpart,
            // all unquoted. A ground floor area of 52.3 adds 52.3 , to the statement.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.GroundFloorArea + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.GroundFloorAreaExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.GroundFloorHeight + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.GroundFloorHeightExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.GroundFloorPerimeter + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.GroundFloorPerimeterExtension + " , ";
            // Immersion type is quoted text. It is followed by the unquoted LEL percentage and the
            // mains gas flag.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.ImmersionType) + "' , ";
            // LEL percentage is written as a bare number. A value of 50 adds 50 , to the
            // statement.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.LELpercentage + " , ";
            // Mains gas availability flag, written through the bit helper without quotes.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.MainsGasAvailable) + " , ";

            // Chimney, room and storey counts are unquoted numbers. A dwelling with 5 rooms adds 5
            // , to the statement.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.NoOfOpenChimneys + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.NoOfRooms + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.NoOfStoreys + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.NoOfStoreysExtension + " , ";
            // Primary energy and primary energy per square metre are both bare numbers. The
            // heating control, emitter and four heating-type values that follow are quoted text.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.PrimaryEnergy + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.PrimaryEnergyM2 + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingControlType) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingEmitterType) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType1) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType2) + "' , ";

            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType3) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType4) + "' , ";
            // Property code is written unquoted, like the energy code earlier. The PV percentage
            // after it is numeric, and the PV presence value is a converted flag.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.PropertyCode + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.PVpercentage + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.PVpresent) + " , ";
            // Region is quoted text. So are the roof constructions for extension and main that
            // follow it.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.Region) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofConstructionExtension) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofConstructionMain) + "' , ";
            // Roof floor area is an unquoted number placed among quoted roof descriptors. It is
            // the only bare value in this roof group.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.RoofFloorArea + " , ";
            // Roof insulation thickness is quoted text for both extension and main, as are both
            // insulation types. Only the roof floor area in this group is numeric.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationThicknessExtension) + "' , ";

            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationThicknessMain) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationTypeExtension) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationTypeMain) + "' , ";
            // The SAP group alternates patterns. Band, system and version are quoted text, while
            // rating and value are bare numbers. A SAP rating of 65 adds 65 , to the statement.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SAPband) + "' , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SAPrating + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SAPsystem) + "' , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SAPvalue + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SAPversion) + "' , ";
            // Both secondary heating types are quoted text. They are followed by the second
            // floor's area, height and extension values, all unquoted.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SecondaryHeatingType1) + "' , ";

            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SecondaryHeatingType2) + "' , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SecondFloorArea + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SecondFloorAreaExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SecondFloorHeight + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SecondFloorHeightExtension + " , ";
            // Solar heating presence flag, converted by the bit helper.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.SolarHeatingPresent) + " , ";
            // Dates take a fourth pattern. ConvertDateSqlString's result is inserted with no
            // quotes added on this line, so whatever delimiters the date literal needs come from
            // that helper's own return value. The same applies to the two other date slots further
            // down.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertDateSqlString(rdsap983datareducedIn.SurveyDate) + " , ";
            // Surveyor name and telephone are quoted text, each passing through SafeSqlLiteral
            // before being wrapped.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.SurveyorName) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.Telephone) + "' , ";
            // TER rating and TER value are unquoted numbers, mirroring the DER pair earlier.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.TERrating + " , ";

            strSqlString = strSqlString + "" + rdsap983datareducedIn.TERvalue + " , ";
            // Third floor area, height and their extension counterparts, all bare numbers in the
            // column-list order.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.ThirdFloorArea + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.ThirdFloorAreaExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.ThirdFloorHeight + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.ThirdFloorHeightExtension + " , ";
            // Ventilation type is quoted text. Of the alternative-wall values that follow, only
            // the wall area is numeric.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.VentilationType) + "' , ";
            // Alternative wall area is an unquoted number. The construction, insulation and
            // location values around it are quoted text.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WallAreaAlt + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallConstructionAlt) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallConstructionExtension) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallConstructionMain) + "' , ";

            // Wall insulation for the alternative wall, extension and main, all quoted text like
            // the constructions before them.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationAlt) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationExtension) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationMain) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallLocationAlt) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WaterHeatingType) + "' , ";
            // Window area for the main building and the extension is written as quoted text. The
            // per-window WindowArea1 to WindowArea12 slots later are unquoted numbers, so each
            // slot follows its own property's handling, not its name.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowAreaMain) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowAreaExtension) + "' , ";
            // Open flue and gas fire counts and the solar cylinder size are bare numbers.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.NoOfOpenFlues + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.NoOfGasFires + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SolarHeatingCylinderSize + " , ";

            // Boiler database version is quoted text. The database date on the next line uses the
            // date helper instead.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BoilerDatabaseVersion) + "' , ";
            // Second date slot, built the same way as the survey date: the helper's return value
            // is inserted as it stands.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertDateSqlString(rdsap983datareducedIn.BoilerDatabaseDate) + " , ";
            // Boiler code is an unquoted number. The fan-assisted flag after it goes through the
            // bit helper.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.BoilerCode + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.AutoFanAssisted) + " , ";
            // Warm air count is a bare number, placed between two converted flags.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.NoOfWarmAir + " , ";
            // The Updated flag is written like the other flags. Its value comes straight from the
            // object and is not set by this method.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Updated) + " , ";
            // CHP fuel is quoted text. The community heating flag and mains distribution type
            // follow, as a converted bit and quoted text respectively.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.CHPFuel) + "' , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.CommunityHeatingKnown) + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.MainsDistributionType) + "' , ";

            // CHP fraction and both CHP efficiencies are unquoted numbers. A fraction of 0.35 adds
            // 0.35 , to the statement.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.CHPFraction + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.CHPElectricalEfficiency + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.CHPHeatEfficiency + " , ";
            // Flue type is quoted text. It is a separate column from the underscore-prefixed
            // [_FlueType] written later.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.FlueType) + "' , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.FanAssistedPresent) + " , ";
            // Meter type is quoted text. The heated room count after it is a bare number.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.MeterType) + "' , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.NoOfHeatedRooms + " , ";
            // Perimeters for the first to third floors of the main building come long after their
            // floors' areas and heights. That matches where the column list places them.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FirstFloorPerimeter + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SecondFloorPerimeter + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.ThirdFloorPerimeter + " , ";

            // Extension perimeters for the first to third floors, again unquoted and in the same
            // floor order as the main ones above.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FirstFloorPerimeterExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SecondFloorPerimeterExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.ThirdFloorPerimeterExtension + " , ";
            // Primary heating group is written as a bare number. The condensing boiler value after
            // it is a converted flag.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.PrimaryHeatingGroup + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.CondensingBoiler) + " , ";
            // The second extension's descriptors start here. Age band, wall construction and
            // insulation, and roof construction are quoted text, while its storey count is a bare
            // number.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandExtension2) + "' , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.NoOfStoreysExtension2 + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallConstructionExtension2) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationExtension2) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofConstructionExtension2) + "' , ";

            // Roof insulation type and thickness and the window area for the second extension are
            // all quoted text, matching how the first extension's equivalents are written.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationTypeExtension2) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationThicknessExtension2) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowAreaExtension2) + "' , ";
            // Second-extension glazing percentage is unquoted, and the installed value after it is
            // quoted, the same pair shape as for main and extension.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.DoubleGlazingPercentageExtension2 + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DoubleGlazingInstalledExtension2) + "' , ";
            // There are twelve window location slots, numbered 1 to 12, each written as quoted
            // text. The window types and areas that follow use the same numbering. Window n's
            // location, type and area therefore sit twelve and twenty-four slots apart in the
            // value list.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation1) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation2) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation3) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation4) + "' , ";

            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation5) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation6) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation7) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation8) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation9) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation10) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation11) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowLocation12) + "' , ";
            // Window types 1 to 12 are quoted text. They start right after WindowLocation12, so
            // inserting a slot in either run would shift every later window value.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType1) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType2) + "' , ";

            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType3) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType4) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType5) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType6) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType7) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType8) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType9) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType10) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType11) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WindowType12) + "' , ";

            // Window areas 1 to 12 are unquoted numbers, unlike the quoted whole-building window
            // areas earlier. A WindowArea3 of 1.2 adds 1.2 , to the statement.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WindowArea1 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WindowArea2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WindowArea3 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WindowArea4 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WindowArea5 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WindowArea6 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WindowArea7 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WindowArea8 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WindowArea9 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WindowArea10 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WindowArea11 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.WindowArea12 + " , ";
            // Floors four to seven are grouped by measure rather than by floor: four areas, then
            // four heights, then four perimeters. The extension values that follow repeat this
            // grouping.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FourthFloorArea + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FifthFloorArea + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SixthFloorArea + " , ";

            strSqlString = strSqlString + "" + rdsap983datareducedIn.SeventhFloorArea + " , ";
            // Heights for the fourth to seventh floors of the main building, all bare numbers.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FourthFloorHeight + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FifthFloorHeight + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SixthFloorHeight + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SeventhFloorHeight + " , ";
            // Perimeters for the fourth to seventh floors of the main building complete the
            // upper-floor group.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FourthFloorPerimeter + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FifthFloorPerimeter + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SixthFloorPerimeter + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SeventhFloorPerimeter + " , ";
            // Upper-floor extension values follow the same area, height, perimeter grouping as the
            // main building's fourth to seventh floors.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FourthFloorAreaExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FifthFloorAreaExtension + " , ";

            strSqlString = strSqlString + "" + rdsap983datareducedIn.SixthFloorAreaExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SeventhFloorAreaExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FourthFloorHeightExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FifthFloorHeightExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SixthFloorHeightExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SeventhFloorHeightExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FourthFloorPerimeterExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FifthFloorPerimeterExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SixthFloorPerimeterExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SeventhFloorPerimeterExtension + " , ";
            // For the second extension, all eight floors, ground to seventh, are written per
            // measure. That is eight areas, then eight heights, then eight perimeters, all
            // unquoted.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.GroundFloorAreaExtension2 + " , ";

            strSqlString = strSqlString + "" + rdsap983datareducedIn.FirstFloorAreaExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SecondFloorAreaExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.ThirdFloorAreaExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FourthFloorAreaExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FifthFloorAreaExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SixthFloorAreaExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SeventhFloorAreaExtension2 + " , ";
            // Second-extension heights, ground to seventh, in the same floor order as the areas
            // before them.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.GroundFloorHeightExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FirstFloorHeightExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SecondFloorHeightExtension2 + " , ";

            strSqlString = strSqlString + "" + rdsap983datareducedIn.ThirdFloorHeightExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FourthFloorHeightExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FifthFloorHeightExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SixthFloorHeightExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SeventhFloorHeightExtension2 + " , ";
            // Second-extension perimeters, ground to seventh. The last of these is followed by the
            // four glazing areas.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.GroundFloorPerimeterExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FirstFloorPerimeterExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SecondFloorPerimeterExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.ThirdFloorPerimeterExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FourthFloorPerimeterExtension2 + " , ";

            strSqlString = strSqlString + "" + rdsap983datareducedIn.FifthFloorPerimeterExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SixthFloorPerimeterExtension2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SeventhFloorPerimeterExtension2 + " , ";
            // Double and single glazing areas for the main building and the extension are bare
            // numbers.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.DoubleGlazingAreaMain + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SingleGlazingAreaMain + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.DoubleGlazingAreaExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SingleGlazingAreaExtension + " , ";
            // The underscore-prefixed boiler and store group starts here. Store and main types are
            // quoted text, the combi values are flags, and volume and insulation thickness are
            // numbers.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._StoreType) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._MainType) + "' , ";
            // The three combi values are each converted by the bit helper and inserted without
            // quotes.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn._AutoCombi) + " , ";

            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn._StorageCombi) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn._Combi) + " , ";
            // Underscore flue type is quoted text, written separately from the plain [FlueType]
            // column earlier. The fan-assisted value after it is a flag.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._FlueType) + "' , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn._FanAssisted) + " , ";
            // Store volume is a bare number. The store insulation type after it is quoted.
            strSqlString = strSqlString + "" + rdsap983datareducedIn._StoreVolume + " , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._StoreInsulationType) + "' , ";
            // Store insulation thickness is written unquoted, while the cylinder insulation
            // thickness earlier is quoted text. Each line follows its own property's handling.
            strSqlString = strSqlString + "" + rdsap983datareducedIn._StoreInsulationThickness + " , ";
            // Last year of manufacture is quoted text even though it names a year. A numeric
            // property here would need the quotes removed.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn._LastYearOfManufacture) + "' , ";
            // Rooflights 1 to 12 are flags, each converted by the bit helper. They follow the same
            // numbering as the twelve window slots.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight1) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight2) + " , ";

            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight3) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight4) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight5) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight6) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight7) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight8) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight9) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight10) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight11) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.Rooflight12) + " , ";

            // Roof age bands for both extensions are quoted text. The roof floor areas for both
            // extensions after them are bare numbers.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandRoofExtension) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.AgeBandRoofExtension2) + "' , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.RoofFloorAreaExtension + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.RoofFloorAreaExtension2 + " , ";
            // These seven heating and fuel codes are unquoted numbers: primary, controls,
            // secondary and water heating codes, plus the primary, secondary and water fuel codes.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.HeatingCodePrimary + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FuelCodePrimary + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.HeatingCodeControls + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.HeatingCodeSecondary + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FuelCodeSecondary + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.HeatingCodeWater + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.FuelCodeWater + " , ";

            // Water heating fuel is quoted text, unlike the numeric water fuel code just above it.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WaterHeatingFuel) + "' , ";
            // Transaction, conservatory and terrain types are quoted text. The WT presence value
            // after them is a flag.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.TransactionType) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.ConservatoryType) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.TerrainType) + "' , ";
            // WT presence flag, converted by the bit helper.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.WTPresent) + " , ";
            // Floor construction and insulation for basement, ground floor and both extensions are
            // all quoted text.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BasementFloorInsulation) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorConstruction) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulation) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorConstructionExtension) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationExtension) + "' , ";

            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorConstructionExtension2) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationExtension2) + "' , ";
            // Rooms-in-roof insulation type and thickness, for main and both extensions, are
            // quoted text in main, extension, second extension order.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationTypeMain) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationThicknessMain) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationTypeExtension) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationThicknessExtension) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationTypeExtension2) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationThicknessExtension2) + "' , ";
            // Main double glazing type is quoted text. The multiple-glazing, roof access and extra
            // roof insulation values after it are all flags.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.DoubleGlazingTypeMain) + "' , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.DoubleGlazingMultipleMain) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofAccessMain) + " , ";

            // Roof access for both extensions and extra roof insulation for all three parts are
            // flags, written through the bit helper.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofAccessExtension) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofAccessExtension2) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofInsulationExtraMain) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofInsulationExtraExtension) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.RoofInsulationExtraExtension2) + " , ";
            // First floor insulation is quoted text. It is followed by three region flags.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.FirstFloorInsulation) + "' , ";
            // The Welsh and the two Scotland values are flags, each converted and inserted bare.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.WelshEPC) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.ScotlandCR) + " , ";
            strSqlString = strSqlString + "" + SqlHelpers.ConvertBooleanToBit(rdsap983datareducedIn.ScotlandER) + " , ";
            // The RDSAP-suffixed heating and water heating types are quoted text, stored apart
            // from the plain PrimaryHeatingType2 and WaterHeatingType columns.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.PrimaryHeatingType2RDSAP) + "' , ";

            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WaterHeatingTypeRDSAP) + "' , ";
            // The insulation evidence values for walls, floors, roofs and rooms in roof, across
            // main, extensions and the alternative wall, are all quoted text.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationEvidenceMain) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationEvidenceExtension) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationEvidenceExtension2) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.WallInsulationEvidenceAlt) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.BasementFloorInsulationEvidence) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationEvidence) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.FirstFloorInsulationEvidence) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationEvidenceExtension) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.GroundFloorInsulationEvidenceExtension2) + "' , ";

            // Roof and rooms-in-roof evidence, main then both extensions, are the last of the
            // evidence values.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationEvidenceMain) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationEvidenceExtension) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoofInsulationEvidenceExtension2) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationEvidenceMain) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationEvidenceExtension) + "' , ";
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.RoomsInRoofInsulationEvidenceExtension2) + "' , ";
            // The old SAP and EI values are unquoted numbers, kept in columns separate from the
            // current SAPvalue and EIvalue.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.SAPValueOld + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.EIValueOld + " , ";
            // ED version is quoted text. The ED date after it uses the date helper.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.EDVersion) + "' , ";
            // Third date slot, built the same way as the survey and boiler database dates.
            strSqlString = strSqlString + "" + SqlHelpers.ConvertDateSqlString(rdsap983datareducedIn.EDDate) + " , ";

            // RPD is written as a bare number.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.RPD + " , ";
            // Addenda 1 to 10 are written unquoted. Each is a separate column, and their order
            // follows the numbering in the column list.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.Addenda1 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.Addenda2 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.Addenda3 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.Addenda4 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.Addenda5 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.Addenda6 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.Addenda7 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.Addenda8 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.Addenda9 + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn.Addenda10 + " , ";

            // The two underscore boiler values are unquoted numbers.
            strSqlString = strSqlString + "" + rdsap983datareducedIn._BoilerECase + " , ";
            strSqlString = strSqlString + "" + rdsap983datareducedIn._BoilerEWater + " , ";
            // Comments is written the same quoted way as every other text slot, passing through
            // SafeSqlLiteral before being wrapped in single quotes.
            strSqlString = strSqlString + "'" + SqlHelpers.SafeSqlLiteral(rdsap983datareducedIn.Comments) + "' , ";
            // The final value ends with ")" instead of " , ", closing the value list opened on the
            // insert line. Adding a column after this one means changing this line to end with the
            // separator and giving the new last line the closing bracket. No statement terminator
            // is appended.
            strSqlString = strSqlString + "" + rdsap983datareducedIn.CloneType + ")";

            // Returns the assembled text without running it. Executing it, along with any
            // connection handling, is left to the caller.
            return strSqlString;
        }

        #endregion
    }
}
