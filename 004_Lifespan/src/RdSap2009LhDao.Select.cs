/*
 * Reads one stored record for a property from the P_Data_RdSAP table and copies it, column by
 * column, into a new RdSap2009Lh object. SelectRdSap2009Lh builds one select statement that names
 * every column it later reads, passes that text to the supplied server's GetDataRow, and returns
 * null when no row comes back. Each column is then read by name from the returned DataRow and
 * passed through the Common.ConvertAdapter helper chosen for it before being assigned to the
 * property of the same name. Any exception raised while fetching or converting is rethrown as a
 * Common.DataAccessException that carries the SQL text, so callers see one failure type for the
 * whole read.
 */
using System;

namespace Lifespan
{
    public partial class RdSap2009LhDao
    {
        /// <summary>
        /// Returns the record whose PropertyCode column equals the argument, or null when
        /// GetDataRow yields no row. The server object is used only for the single GetDataRow call
        /// and is not stored, so the method keeps no state between calls and repeated calls with
        /// the same code each query afresh. A null server makes that call throw inside the try
        /// block, so even that case reaches the caller as a DataAccessException rather than a bare
        /// NullReferenceException.
        /// </summary>
        public RdSap2009Lh SelectRdSap2009Lh(int PropertyCode, Lifespan.Common.SQLServer server)
        {
            // The statement is one long concatenation. Every bracketed column name ends with a
            // comma except the last, [Comments], which ends with a space so the from clause joins
            // onto it. Adding a column after [Comments] means giving [Comments] a comma as well,
            // or the select list stops being valid SQL. The order of names here does not have to
            // match the order of the assignments below, because every value is later looked up by
            // column name rather than by position. PropertyCode is an int, so only its digits go
            // into the text: for 42 the statement ends with "[Comments] from [P_Data_RdSAP]  where
            // [PropertyCode] = 42;".
            string sql = "select " +
                       "[PropertyCode]," +
      "[EnergyCode]," +
      "[AgeBandExtension]," +
      "[AgeBandMain]," +
      "[AgeBandRoof]," +
      "[BasementFloorArea]," +
      "[BasementFloorHeight]," +
      "[BasementFloorPerimeter]," +
      "[BasementPresent]," +
      "[BlockCorridorType]," +
      "[BlockFloorLevel]," +
      "[BlockFloorType]," +
      "[BlockNoOfStoreys]," +
      "[BlockWallLength]," +
      "[BoilerEfficiency]," +
      "[BoilerManufacturer]," +
      "[BoilerModel]," +
      "[BoilerSelect]," +
      "[BoilerVersion]," +
      "[CO2emissions]," +
      "[Competency]," +
      "[ConservatoryArea]," +
      "[ConservatoryDoubleGlazed]," +
      "[ConservatoryHeight]," +
      "[ConservatoryPerimeter]," +
      "[ConservatoryPresent]," +
      "[ConsultantName]," +
      "[CylinderInsulationThickness]," +
      "[CylinderInsulationType]," +
      "[CylinderSize]," +
      "[CylinderStatPresent]," +
      "[DERrating]," +
      "[DERvalue]," +
      "[DimensionType]," +
      "[DoubleGlazingInstalledMain]," +
      "[DoubleGlazingPercentageMain]," +
      "[DoubleGlazingInstalledExtension]," +
      "[DoubleGlazingPercentageExtension]," +
      "[DwellingType1]," +
      "[DwellingType2]," +
      "[EIband]," +
      "[EIrating]," +
      "[EIvalue]," +
      "[EnergyCost]," +
      "[FirstFloorArea]," +
      "[FirstFloorAreaExtension]," +
      "[FirstFloorHeight]," +
      "[FirstFloorHeightExtension]," +
      "[GroundFloorArea]," +
      "[GroundFloorAreaExtension]," +
      "[GroundFloorHeight]," +
      "[GroundFloorHeightExtension]," +
      "[GroundFloorPerimeter]," +
      "[GroundFloorPerimeterExtension]," +
      "[ImmersionType]," +
      "[LELpercentage]," +
      "[MainsGasAvailable]," +
      "[NoOfOpenChimneys]," +
      "[NoOfRooms]," +
      "[NoOfStoreys]," +
      "[NoOfStoreysExtension]," +
      "[PrimaryEnergy]," +
      "[PrimaryEnergyM2]," +
      "[PrimaryHeatingControlType]," +
      "[PrimaryHeatingEmitterType]," +
      "[PrimaryHeatingType1]," +
      "[PrimaryHeatingType2]," +
      "[PrimaryHeatingType3]," +
      "[PrimaryHeatingType4]," +
      "[PVpercentage]," +
      "[PVpresent]," +
      "[Region]," +
      "[RoofConstructionExtension]," +
      "[RoofConstructionMain]," +
      "[RoofFloorArea]," +
      "[RoofInsulationThicknessExtension]," +
      "[RoofInsulationThicknessMain]," +
      "[RoofInsulationTypeExtension]," +
      "[RoofInsulationTypeMain]," +
      "[SAPband]," +
      "[SAPrating]," +
      "[SAPsystem]," +
      "[SAPvalue]," +
      "[SAPversion]," +
      "[SecondaryHeatingType1]," +
      "[SecondaryHeatingType2]," +
      "[SecondFloorArea]," +
      "[SecondFloorAreaExtension]," +
      "[SecondFloorHeight]," +
      "[SecondFloorHeightExtension]," +
      "[SolarHeatingPresent]," +
      "[SurveyDate]," +
      "[SurveyorName]," +
      "[Telephone]," +
      "[TERrating]," +
      "[TERvalue]," +
      "[ThirdFloorArea]," +
      "[ThirdFloorAreaExtension]," +
      "[ThirdFloorHeight]," +
      "[ThirdFloorHeightExtension]," +
      "[VentilationType]," +
      "[WallAreaAlt]," +
      "[WallConstructionAlt]," +
      "[WallConstructionExtension]," +
      "[WallConstructionMain]," +
      "[WallInsulationAlt]," +
      "[WallInsulationExtension]," +
      "[WallInsulationMain]," +
      "[WallLocationAlt]," +
      "[WaterHeatingType]," +
      "[WindowAreaMain]," +
      "[WindowAreaExtension]," +
      "[NoOfOpenFlues]," +
      "[NoOfGasFires]," +
      "[SolarHeatingCylinderSize]," +
      "[BoilerDatabaseVersion]," +
      "[BoilerDatabaseDate]," +
      "[BoilerCode]," +
      "[AutoFanAssisted]," +
      "[NoOfWarmAir]," +
      "[Updated]," +
      "[CHPFuel]," +
      "[CommunityHeatingKnown]," +
      "[MainsDistributionType]," +
      "[CHPFraction]," +
      "[CHPElectricalEfficiency]," +
      "[CHPHeatEfficiency]," +
      "[FlueType]," +
      "[FanAssistedPresent]," +
      "[MeterType]," +
      "[NoOfHeatedRooms]," +
      "[FirstFloorPerimeter]," +
      "[SecondFloorPerimeter]," +
      "[ThirdFloorPerimeter]," +
      "[FirstFloorPerimeterExtension]," +
      "[SecondFloorPerimeterExtension]," +
      "[ThirdFloorPerimeterExtension]," +
      "[PrimaryHeatingGroup]," +
      "[CondensingBoiler]," +
      "[AgeBandExtension2]," +
      "[NoOfStoreysExtension2]," +
      "[WallConstructionExtension2]," +
      "[WallInsulationExtension2]," +
      "[RoofConstructionExtension2]," +
      "[RoofInsulationTypeExtension2]," +
      "[RoofInsulationThicknessExtension2]," +
      "[WindowAreaExtension2]," +
      "[DoubleGlazingPercentageExtension2]," +
      "[DoubleGlazingInstalledExtension2]," +
      "[WindowLocation1]," +
      "[WindowLocation2]," +
      "[WindowLocation3]," +
      "[WindowLocation4]," +
      "[WindowLocation5]," +
      "[WindowLocation6]," +
      "[WindowLocation7]," +
      "[WindowLocation8]," +
      "[WindowLocation9]," +
      "[WindowLocation10]," +
      "[WindowLocation11]," +
      "[WindowLocation12]," +
      "[WindowType1]," +
      "[WindowType2]," +
      "[WindowType3]," +
      "[WindowType4]," +
      "[WindowType5]," +
      "[WindowType6]," +
      "[WindowType7]," +
      "[WindowType8]," +
      "[WindowType9]," +
      "[WindowType10]," +
      "[WindowType11]," +
      "[WindowType12]," +
      "[WindowArea1]," +
      "[WindowArea2]," +
      "[WindowArea3]," +
      "[WindowArea4]," +
      "[WindowArea5]," +
      "[WindowArea6]," +
      "[WindowArea7]," +
      "[WindowArea8]," +
      "[WindowArea9]," +
      "[WindowArea10]," +
      "[WindowArea11]," +
      "[WindowArea12]," +
      "[FourthFloorArea]," +
      "[FifthFloorArea]," +
      "[SixthFloorArea]," +
      "[SeventhFloorArea]," +
      "[FourthFloorHeight]," +
      "[FifthFloorHeight]," +
      "[SixthFloorHeight]," +
      "[SeventhFloorHeight]," +
      "[FourthFloorPerimeter]," +
      "[FifthFloorPerimeter]," +
      "[SixthFloorPerimeter]," +
      "[SeventhFloorPerimeter]," +
      "[FourthFloorAreaExtension]," +
      "[FifthFloorAreaExtension]," +
      "[SixthFloorAreaExtension]," +
      "[SeventhFloorAreaExtension]," +
      "[FourthFloorHeightExtension]," +
      "[FifthFloorHeightExtension]," +
      "[SixthFloorHeightExtension]," +
      "[SeventhFloorHeightExtension]," +
      "[FourthFloorPerimeterExtension]," +
      "[FifthFloorPerimeterExtension]," +
      "[SixthFloorPerimeterExtension]," +
      "[SeventhFloorPerimeterExtension]," +
      "[GroundFloorAreaExtension2]," +
      "[FirstFloorAreaExtension2]," +
      "[SecondFloorAreaExtension2]," +
      "[ThirdFloorAreaExtension2]," +
      "[FourthFloorAreaExtension2]," +
      "[FifthFloorAreaExtension2]," +
      "[SixthFloorAreaExtension2]," +
      "[SeventhFloorAreaExtension2]," +
      "[GroundFloorHeightExtension2]," +
      "[FirstFloorHeightExtension2]," +
      "[SecondFloorHeightExtension2]," +
      "[ThirdFloorHeightExtension2]," +
      "[FourthFloorHeightExtension2]," +
      "[FifthFloorHeightExtension2]," +
      "[SixthFloorHeightExtension2]," +
      "[SeventhFloorHeightExtension2]," +
      "[GroundFloorPerimeterExtension2]," +
      "[FirstFloorPerimeterExtension2]," +
      "[SecondFloorPerimeterExtension2]," +
      "[ThirdFloorPerimeterExtension2]," +
      "[FourthFloorPerimeterExtension2]," +
      "[FifthFloorPerimeterExtension2]," +
      "[SixthFloorPerimeterExtension2]," +
      "[SeventhFloorPerimeterExtension2]," +
      "[DoubleGlazingAreaMain]," +
      "[SingleGlazingAreaMain]," +
      "[DoubleGlazingAreaExtension]," +
      "[SingleGlazingAreaExtension]," +
       /*these are _Variable */
       "[_StoreType]," +
      "[_MainType]," +
      "[_AutoCombi]," +
      "[_StorageCombi]," +
      "[_Combi]," +
      "[_FlueType]," +
      "[_FanAssisted]," +
      "[_StoreVolume]," +
      "[_StoreInsulationType]," +
      "[_StoreInsulationThickness]," +
      "[_LastYearOfManufacture]," +
       "[Rooflight1]," +
      "[Rooflight2]," +
      "[Rooflight3]," +
      "[Rooflight4]," +
      "[Rooflight5]," +
      "[Rooflight6]," +
      "[Rooflight7]," +
      "[Rooflight8]," +
      "[Rooflight9]," +
      "[Rooflight10]," +
      "[Rooflight11]," +
      "[Rooflight12]," +
      "[AgeBandRoofExtension]," +
      "[AgeBandRoofExtension2]," +
      "[RoofFloorAreaExtension]," +
      "[RoofFloorAreaExtension2]," +
      "[HeatingCodePrimary]," +
      "[FuelCodePrimary]," +
      "[HeatingCodeControls]," +
      "[HeatingCodeSecondary]," +
      "[FuelCodeSecondary]," +
      "[HeatingCodeWater]," +
      "[FuelCodeWater]," +
      "[WaterHeatingFuel]," +
      "[TransactionType]," +
      "[ConservatoryType]," +
      "[TerrainType]," +
      "[WTPresent]," +
      "[BasementFloorInsulation]," +
      "[GroundFloorConstruction]," +
      "[GroundFloorInsulation]," +
      "[GroundFloorConstructionExtension]," +
      "[GroundFloorInsulationExtension]," +
      "[GroundFloorConstructionExtension2]," +
      "[GroundFloorInsulationExtension2]," +
      "[RoomsInRoofInsulationTypeMain]," +
      "[RoomsInRoofInsulationThicknessMain]," +
      "[RoomsInRoofInsulationTypeExtension]," +
      "[RoomsInRoofInsulationThicknessExtension]," +
      "[RoomsInRoofInsulationTypeExtension2]," +
      "[RoomsInRoofInsulationThicknessExtension2]," +
      "[DoubleGlazingTypeMain]," +
      "[DoubleGlazingMultipleMain]," +
      "[RoofAccessMain]," +
      "[RoofAccessExtension]," +
      "[RoofAccessExtension2]," +
      "[RoofInsulationExtraMain]," +
      "[RoofInsulationExtraExtension]," +
      "[RoofInsulationExtraExtension2]," +
      "[FirstFloorInsulation]," +
      "[WelshEPC]," +
      "[ScotlandCR]," +
      "[ScotlandER]," +
      "[PrimaryHeatingType2RDSAP]," +
      "[WaterHeatingTypeRDSAP]," +
      "[WallInsulationEvidenceMain]," +
      "[WallInsulationEvidenceExtension]," +
      "[WallInsulationEvidenceExtension2]," +
      "[WallInsulationEvidenceAlt]," +
      "[BasementFloorInsulationEvidence]," +
      "[GroundFloorInsulationEvidence]," +
      "[FirstFloorInsulationEvidence]," +
      "[GroundFloorInsulationEvidenceExtension]," +
      "[GroundFloorInsulationEvidenceExtension2]," +
      "[RoofInsulationEvidenceMain]," +
      "[RoofInsulationEvidenceExtension]," +
      "[RoofInsulationEvidenceExtension2]," +
      "[RoomsInRoofInsulationEvidenceMain]," +
      "[RoomsInRoofInsulationEvidenceExtension]," +
      "[RoomsInRoofInsulationEvidenceExtension2]," +
      "[SAPValueOld]," +
      "[EIValueOld]," +
      "[EDVersion]," +
      "[EDDate]," +
      "[RPD]," +
      "[Addenda1]," +
      "[Addenda2]," +
      "[Addenda3]," +
      "[Addenda4]," +
      "[Addenda5]," +
      "[Addenda6]," +
      "[Addenda7]," +
      "[Addenda8]," +
      "[Addenda9]," +
      "[Addenda10]," +
      "[_BoilerECase]," +
      "[_BoilerEWater]," +
      "[RHISpaceHeating]," +
      "[RHIWaterHeating]," +
      "[ElectricImmersionOffPeak]," +
      "[Region2]," +
      "[AgeBandExtension3]," +
      "[AgeBandExtension4]," +
      "[AgeBandRoofExtension3]," +
      "[AgeBandRoofExtension4]," +
      "[NoOfStoreysExtension3]," +
      "[NoOfStoreysExtension4]," +
      "[FixedAirConditioningPresent]," +
      "[NoOfLights]," +
      "[NoOfLEL]," +
      "[PVKnown]," +
      "[PVPower]," +
      "[PVOrientation]," +
      "[PVAngle]," +
      "[PVShading]," +
      "[WallConstructionExtension3]," +
      "[WallInsulationExtension3]," +
      "[WallInsulationEvidenceExtension3]," +
      "[WallConstructionExtension4]," +
      "[WallInsulationExtension4]," +
      "[WallInsulationEvidenceExtension4]," +
      "[GroundFloorConstructionExtension3]," +
      "[GroundFloorInsulationExtension3]," +
      "[GroundFloorInsulationEvidenceExtension3]," +
      "[GroundFloorConstructionExtension4]," +
      "[GroundFloorInsulationExtension4]," +
      "[GroundFloorInsulationEvidenceExtension4]," +
      "[RoofConstructionExtension3]," +
      "[RoofAccessExtension3]," +
      "[RoofInsulationTypeExtension3]," +
      "[RoofInsulationThicknessExtension3]," +
      "[RoofInsulationExtraExtension3]," +
      "[RoofInsulationEvidenceExtension3]," +
      "[RoofConstructionExtension4]," +
      "[RoofAccessExtension4]," +
      "[RoofInsulationTypeExtension4]," +
      "[RoofInsulationThicknessExtension4]," +
      "[RoofInsulationExtraExtension4]," +
      "[RoofInsulationEvidenceExtension4]," +
      "[RoomsInRoofInsulationTypeExtension3]," +
      "[RoomsInRoofInsulationThicknessExtension3]," +
      "[RoomsInRoofInsulationEvidenceExtension3]," +
      "[RoomsInRoofInsulationTypeExtension4]," +
      "[RoomsInRoofInsulationThicknessExtension4]," +
      "[RoomsInRoofInsulationEvidenceExtension4]," +
      "[GroundFloorAreaExtension3]," +
      "[FirstFloorAreaExtension3]," +
      "[SecondFloorAreaExtension3]," +
      "[ThirdFloorAreaExtension3]," +
      "[FourthFloorAreaExtension3]," +
      "[FifthFloorAreaExtension3]," +
      "[SixthFloorAreaExtension3]," +
      "[SeventhFloorAreaExtension3]," +
      "[GroundFloorHeightExtension3]," +
      "[FirstFloorHeightExtension3]," +
      "[SecondFloorHeightExtension3]," +
      "[ThirdFloorHeightExtension3]," +
      "[FourthFloorHeightExtension3]," +
      "[FifthFloorHeightExtension3]," +
      "[SixthFloorHeightExtension3]," +
      "[SeventhFloorHeightExtension3]," +
      "[GroundFloorPerimeterExtension3]," +
      "[FirstFloorPerimeterExtension3]," +
      "[SecondFloorPerimeterExtension3]," +
      "[ThirdFloorPerimeterExtension3]," +
      "[FourthFloorPerimeterExtension3]," +
      "[FifthFloorPerimeterExtension3]," +
      "[SixthFloorPerimeterExtension3]," +
      "[SeventhFloorPerimeterExtension3]," +
      "[RoofFloorAreaExtension3]," +
      "[GroundFloorAreaExtension4]," +
      "[FirstFloorAreaExtension4]," +
      "[SecondFloorAreaExtension4]," +
      "[ThirdFloorAreaExtension4]," +
      "[FourthFloorAreaExtension4]," +
      "[FifthFloorAreaExtension4]," +
      "[SixthFloorAreaExtension4]," +
      "[SeventhFloorAreaExtension4]," +
      "[GroundFloorHeightExtension4]," +
      "[FirstFloorHeightExtension4]," +
      "[SecondFloorHeightExtension4]," +
      "[ThirdFloorHeightExtension4]," +
      "[FourthFloorHeightExtension4]," +
      "[FifthFloorHeightExtension4]," +
      "[SixthFloorHeightExtension4]," +
      "[SeventhFloorHeightExtension4]," +
      "[GroundFloorPerimeterExtension4]," +
      "[FirstFloorPerimeterExtension4]," +
      "[SecondFloorPerimeterExtension4]," +
      "[ThirdFloorPerimeterExtension4]," +
      "[FourthFloorPerimeterExtension4]," +
      "[FifthFloorPerimeterExtension4]," +
      "[SixthFloorPerimeterExtension4]," +
      "[SeventhFloorPerimeterExtension4]," +
      "[RoofFloorAreaExtension4]," +
       /*second heating system*/
       "[PrimaryHeatingType1_2]," +
      "[PrimaryHeatingType2_2]," +
      "[BoilerSelect_2]," +
      "[BoilerManufacturer_2]," +
      "[BoilerModel_2]," +
      "[BoilerVersion_2]," +
      "[PrimaryHeatingType3_2]," +
      "[PrimaryHeatingType4_2]," +
      "[PrimaryHeatingControlType_2]," +
      "[PrimaryHeatingEmitterType_2]," +
      "[FanAssistedPresent_2]," +
      "[FlueType_2]," +
      "[HeatingCodePrimary_2]," +
      "[FuelCodePrimary_2]," +
      "[HeatingCodeControls_2]," +
      "[BoilerCode_2]," +
      "[BoilerEfficiency_2]," +
      "[PrimaryHeatingGroup_2]," +
      "[AutoFanAssisted_2]," +
      "[NoOfWarmAir_2]," +
      "[CondensingBoiler_2]," +
      /*these are _Variable */
       "[_StoreType_2]," +
      "[_StoreVolume_2]," +
      "[_StoreInsulationType_2]," +
      "[_StoreInsulationThickness_2]," +
      "[_LastYearOfManufacture_2]," +
      "[_MainType_2]," +
      "[_AutoCombi_2]," +
      "[_StorageCombi_2]," +
      "[_Combi_2]," +
      "[_FlueType_2]," +
      "[_FanAssisted_2]," +
      "[_BoilerECase_2]," +
      "[_BoilerEWater_2]," +
       "[BoilerFraction_2]," +
      "[BoilerDHWOnly_2]," +
      "[HeatingSeparate]," +
       /*flat heating and DHW*/
       "[GroundFloorType]," +
      "[GroundFloorTypeExtension]," +
      "[GroundFloorTypeExtension2]," +
      "[GroundFloorTypeExtension3]," +
      "[GroundFloorTypeExtension4]," +
      "[DHWOnlySource]," +
      "[DHWOnlyFuel]," +
      "[DHWOnlyHeatEfficiency]," +
      "[DHWOnlyFraction]," +
      "[DHWOnlyElectricalEfficiency]," +
      "[DHWOnlyHeatingCode]," +
      "[DHWOnlyFuelCode]," +
      "[DHWOnlyCharging]," +
      "[DHWOnlyMainsDistributionType]," +
      "[RoomsInRoofWallInsulationThicknessMain]," +
      "[RoomsInRoofWallInsulationThicknessExtension]," +
      "[RoomsInRoofWallInsulationThicknessExtension2]," +
      "[RoomsInRoofWallInsulationThicknessExtension3]," +
      "[RoomsInRoofWallInsulationThicknessExtension4]," +
      "[_ServiceProvision]," +
      "[_HWVessel]," +
      "[_ServiceProvision_2]," +
      "[_HWVessel_2]," +
      "[CO2EmissionsM2]," +
      "[ElectricImmersionSeparateCylinder]," +
      "[DwellingType3]," +
      "[FirstFloorType]," +
      "[CloneType]," +
      "[Comments] " +
                         "from [P_Data_RdSAP] " +
                         " where [PropertyCode] = " + PropertyCode + ";";
            // Everything that touches the database or the returned row sits inside this try, so a
            // failure in the query, in a column lookup or in any single conversion is caught by
            // the one handler at the end. The statement text is built before the try so that the
            // handler can still attach it to the wrapped exception.
            try
            {
                // GetDataRow receives the finished statement and hands back a single
                // System.Data.DataRow. Every read below indexes this row by column name, so each
                // name used must also appear in the select list above. A name that is read here
                // but was left out of the query makes the DataRow indexer throw ArgumentException,
                // which the catch below turns into a DataAccessException carrying the statement;
                // that is the usual symptom when the two lists drift apart.
                System.Data.DataRow DataRow = server.GetDataRow(sql);
                // A null row is the only not-found signal this method gives. It returns null
                // instead of an empty or defaulted RdSap2009Lh, so every caller has to test the
                // result before reading any property from it.
                if (DataRow == null)
                {
                    // Returning here skips object creation entirely; no exception is raised for a
                    // missing property, so a caller cannot tell "no such property" apart from
                    // success except by the null.
                    return null;
                }
                else
                {
                    // The object is created only once a row exists and is then filled one property
                    // at a time. It is returned only after every assignment below has finished, so
                    // a conversion failure part way through never hands a half-filled object to
                    // the caller; the partly set instance is simply dropped when the exception is
                    // wrapped.
                    RdSap2009Lh myRdSap2009Lh = new RdSap2009Lh();

                    // PropertyCode is read back from the row rather than copied from the argument,
                    // so the returned object reflects what the table holds. For a request with 42,
                    // the where clause means the stored value compared equal to 42, and the
                    // converted value is what the object carries. EnergyCode on the next line uses
                    // the same 32-bit helper.
                    myRdSap2009Lh.PropertyCode = Common.ConvertAdapter.ToInt32(DataRow["PropertyCode"]);
                    myRdSap2009Lh.EnergyCode = Common.ConvertAdapter.ToInt32(DataRow["EnergyCode"]);
                    // The three age band columns are kept as text through ToString, so any code
                    // that compares or sorts them works on strings, not numbers; for example "10"
                    // sorts before "9" as text.
                    myRdSap2009Lh.AgeBandExtension = Common.ConvertAdapter.ToString(DataRow["AgeBandExtension"]);
                    myRdSap2009Lh.AgeBandMain = Common.ConvertAdapter.ToString(DataRow["AgeBandMain"]);
                    myRdSap2009Lh.AgeBandRoof = Common.ConvertAdapter.ToString(DataRow["AgeBandRoof"]);
                    myRdSap2009Lh.BasementFloorArea = Common.ConvertAdapter.ToDouble(DataRow["BasementFloorArea"]);
                    myRdSap2009Lh.BasementFloorHeight = Common.ConvertAdapter.ToDouble(DataRow["BasementFloorHeight"]);
                    myRdSap2009Lh.BasementFloorPerimeter = Common.ConvertAdapter.ToDouble(DataRow["BasementFloorPerimeter"]);
                    // BasementPresent is the first of many flag columns converted with ToBoolean.
                    // Each target property must accept whatever ToBoolean returns, otherwise the
                    // assignment does not compile; a column changed from a flag to a text code
                    // needs both its helper and its property changed together.
                    myRdSap2009Lh.BasementPresent = Common.ConvertAdapter.ToBoolean(DataRow["BasementPresent"]);
                    myRdSap2009Lh.BlockCorridorType = Common.ConvertAdapter.ToString(DataRow["BlockCorridorType"]);
                    // Floor levels and storey counts use ToInt16, while codes such as EnergyCode
                    // and BoilerCode use ToInt32. The helper chosen for a column fixes the type
                    // that reaches the property, so swapping one helper for another changes what
                    // is assigned and has to be matched by the property's type.
                    myRdSap2009Lh.BlockFloorLevel = Common.ConvertAdapter.ToInt16(DataRow["BlockFloorLevel"]);
                    myRdSap2009Lh.BlockFloorType = Common.ConvertAdapter.ToString(DataRow["BlockFloorType"]);
                    myRdSap2009Lh.BlockNoOfStoreys = Common.ConvertAdapter.ToInt16(DataRow["BlockNoOfStoreys"]);
                    myRdSap2009Lh.BlockWallLength = Common.ConvertAdapter.ToDouble(DataRow["BlockWallLength"]);
                    // Boiler efficiency is numeric, but the boiler manufacturer, model, selection
                    // and version that follow are all kept as text, so boiler identity fields are
                    // compared as strings while the efficiency can be used in arithmetic.
                    myRdSap2009Lh.BoilerEfficiency = Common.ConvertAdapter.ToDouble(DataRow["BoilerEfficiency"]);
                    myRdSap2009Lh.BoilerManufacturer = Common.ConvertAdapter.ToString(DataRow["BoilerManufacturer"]);
                    myRdSap2009Lh.BoilerModel = Common.ConvertAdapter.ToString(DataRow["BoilerModel"]);
                    myRdSap2009Lh.BoilerSelect = Common.ConvertAdapter.ToString(DataRow["BoilerSelect"]);
                    myRdSap2009Lh.BoilerVersion = Common.ConvertAdapter.ToString(DataRow["BoilerVersion"]);
                    myRdSap2009Lh.CO2emissions = Common.ConvertAdapter.ToDouble(DataRow["CO2emissions"]);
                    myRdSap2009Lh.Competency = Common.ConvertAdapter.ToString(DataRow["Competency"]);
                    myRdSap2009Lh.ConservatoryArea = Common.ConvertAdapter.ToDouble(DataRow["ConservatoryArea"]);
                    myRdSap2009Lh.ConservatoryDoubleGlazed = Common.ConvertAdapter.ToBoolean(DataRow["ConservatoryDoubleGlazed"]);
                    // ConservatoryHeight is read as text, unlike the conservatory area and
                    // perimeter beside it, which are numbers. Any calculation that uses the height
                    // has to parse the string first rather than treating it like its neighbours.
                    myRdSap2009Lh.ConservatoryHeight = Common.ConvertAdapter.ToString(DataRow["ConservatoryHeight"]);
                    myRdSap2009Lh.ConservatoryPerimeter = Common.ConvertAdapter.ToDouble(DataRow["ConservatoryPerimeter"]);
                    myRdSap2009Lh.ConservatoryPresent = Common.ConvertAdapter.ToBoolean(DataRow["ConservatoryPresent"]);
                    myRdSap2009Lh.ConsultantName = Common.ConvertAdapter.ToString(DataRow["ConsultantName"]);
                    // Cylinder insulation thickness and cylinder size both come through ToString,
                    // so they hold whatever text the table stores; later,
                    // _StoreInsulationThickness is read with ToInt16, so the two thickness values
                    // do not share a type and cannot be compared directly.
                    myRdSap2009Lh.CylinderInsulationThickness = Common.ConvertAdapter.ToString(DataRow["CylinderInsulationThickness"]);
                    myRdSap2009Lh.CylinderInsulationType = Common.ConvertAdapter.ToString(DataRow["CylinderInsulationType"]);
                    myRdSap2009Lh.CylinderSize = Common.ConvertAdapter.ToString(DataRow["CylinderSize"]);
                    myRdSap2009Lh.CylinderStatPresent = Common.ConvertAdapter.ToBoolean(DataRow["CylinderStatPresent"]);
                    myRdSap2009Lh.DERrating = Common.ConvertAdapter.ToDouble(DataRow["DERrating"]);
                    myRdSap2009Lh.DERvalue = Common.ConvertAdapter.ToDouble(DataRow["DERvalue"]);
                    myRdSap2009Lh.DimensionType = Common.ConvertAdapter.ToString(DataRow["DimensionType"]);
                    myRdSap2009Lh.DoubleGlazingInstalledMain = Common.ConvertAdapter.ToString(DataRow["DoubleGlazingInstalledMain"]);
                    // The glazing percentage is numeric through ToInt16, whereas the matching
                    // "installed" column just before it is text, so a percentage of 80 for the
                    // main building arrives as a number and its installed value as a string.
                    myRdSap2009Lh.DoubleGlazingPercentageMain = Common.ConvertAdapter.ToInt16(DataRow["DoubleGlazingPercentageMain"]);
                    myRdSap2009Lh.DoubleGlazingInstalledExtension = Common.ConvertAdapter.ToString(DataRow["DoubleGlazingInstalledExtension"]);
                    myRdSap2009Lh.DoubleGlazingPercentageExtension = Common.ConvertAdapter.ToInt16(DataRow["DoubleGlazingPercentageExtension"]);
                    // DwellingType1 and DwellingType2 are kept as text; a third dwelling type
                    // column, DwellingType3, is read near the end of the method with the same
                    // helper.
                    myRdSap2009Lh.DwellingType1 = Common.ConvertAdapter.ToString(DataRow["DwellingType1"]);
                    myRdSap2009Lh.DwellingType2 = Common.ConvertAdapter.ToString(DataRow["DwellingType2"]);
                    myRdSap2009Lh.EIband = Common.ConvertAdapter.ToString(DataRow["EIband"]);
                    myRdSap2009Lh.EIrating = Common.ConvertAdapter.ToInt16(DataRow["EIrating"]);
                    myRdSap2009Lh.EIvalue = Common.ConvertAdapter.ToDouble(DataRow["EIvalue"]);
                    myRdSap2009Lh.EnergyCost = Common.ConvertAdapter.ToDouble(DataRow["EnergyCost"]);
                    myRdSap2009Lh.FirstFloorArea = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorArea"]);
                    myRdSap2009Lh.FirstFloorAreaExtension = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorAreaExtension"]);
                    myRdSap2009Lh.FirstFloorHeight = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorHeight"]);
                    myRdSap2009Lh.FirstFloorHeightExtension = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorHeightExtension"]);
                    myRdSap2009Lh.GroundFloorArea = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorArea"]);
                    myRdSap2009Lh.GroundFloorAreaExtension = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorAreaExtension"]);
                    myRdSap2009Lh.GroundFloorHeight = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorHeight"]);
                    myRdSap2009Lh.GroundFloorHeightExtension = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorHeightExtension"]);
                    myRdSap2009Lh.GroundFloorPerimeter = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorPerimeter"]);
                    myRdSap2009Lh.GroundFloorPerimeterExtension = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorPerimeterExtension"]);
                    myRdSap2009Lh.ImmersionType = Common.ConvertAdapter.ToString(DataRow["ImmersionType"]);
                    // LELpercentage uses ToInt16, the same helper later used for the NoOfLights
                    // and NoOfLEL counts, so all three arrive in the same integer type.
                    myRdSap2009Lh.LELpercentage = Common.ConvertAdapter.ToInt16(DataRow["LELpercentage"]);
                    myRdSap2009Lh.MainsGasAvailable = Common.ConvertAdapter.ToBoolean(DataRow["MainsGasAvailable"]);
                    myRdSap2009Lh.NoOfOpenChimneys = Common.ConvertAdapter.ToInt16(DataRow["NoOfOpenChimneys"]);
                    myRdSap2009Lh.NoOfRooms = Common.ConvertAdapter.ToInt16(DataRow["NoOfRooms"]);
                    // NoOfStoreys covers the main building and NoOfStoreysExtension the first
                    // extension; storey counts for extensions 2 to 4 are read further down under
                    // the same Int16 helper.
                    myRdSap2009Lh.NoOfStoreys = Common.ConvertAdapter.ToInt16(DataRow["NoOfStoreys"]);
                    myRdSap2009Lh.NoOfStoreysExtension = Common.ConvertAdapter.ToInt16(DataRow["NoOfStoreysExtension"]);
                    myRdSap2009Lh.PrimaryEnergy = Common.ConvertAdapter.ToDouble(DataRow["PrimaryEnergy"]);
                    myRdSap2009Lh.PrimaryEnergyM2 = Common.ConvertAdapter.ToDouble(DataRow["PrimaryEnergyM2"]);
                    myRdSap2009Lh.PrimaryHeatingControlType = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingControlType"]);
                    myRdSap2009Lh.PrimaryHeatingEmitterType = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingEmitterType"]);
                    // The four primary heating type columns are all text; their counterparts for
                    // the second heating system carry a _2 suffix and are read in the second
                    // heating block.
                    myRdSap2009Lh.PrimaryHeatingType1 = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingType1"]);
                    myRdSap2009Lh.PrimaryHeatingType2 = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingType2"]);
                    myRdSap2009Lh.PrimaryHeatingType3 = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingType3"]);
                    myRdSap2009Lh.PrimaryHeatingType4 = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingType4"]);
                    // PVpercentage and PVpresent are the first solar panel fields; the PVKnown,
                    // PVPower, PVOrientation, PVAngle and PVShading columns read later complete
                    // the set and mix a flag, a number and text.
                    myRdSap2009Lh.PVpercentage = Common.ConvertAdapter.ToInt16(DataRow["PVpercentage"]);
                    myRdSap2009Lh.PVpresent = Common.ConvertAdapter.ToBoolean(DataRow["PVpresent"]);
                    myRdSap2009Lh.Region = Common.ConvertAdapter.ToString(DataRow["Region"]);
                    myRdSap2009Lh.RoofConstructionExtension = Common.ConvertAdapter.ToString(DataRow["RoofConstructionExtension"]);
                    myRdSap2009Lh.RoofConstructionMain = Common.ConvertAdapter.ToString(DataRow["RoofConstructionMain"]);
                    myRdSap2009Lh.RoofFloorArea = Common.ConvertAdapter.ToDouble(DataRow["RoofFloorArea"]);
                    myRdSap2009Lh.RoofInsulationThicknessExtension = Common.ConvertAdapter.ToString(DataRow["RoofInsulationThicknessExtension"]);
                    myRdSap2009Lh.RoofInsulationThicknessMain = Common.ConvertAdapter.ToString(DataRow["RoofInsulationThicknessMain"]);
                    myRdSap2009Lh.RoofInsulationTypeExtension = Common.ConvertAdapter.ToString(DataRow["RoofInsulationTypeExtension"]);
                    myRdSap2009Lh.RoofInsulationTypeMain = Common.ConvertAdapter.ToString(DataRow["RoofInsulationTypeMain"]);
                    myRdSap2009Lh.SAPband = Common.ConvertAdapter.ToString(DataRow["SAPband"]);
                    myRdSap2009Lh.SAPrating = Common.ConvertAdapter.ToInt16(DataRow["SAPrating"]);
                    myRdSap2009Lh.SAPsystem = Common.ConvertAdapter.ToString(DataRow["SAPsystem"]);
                    myRdSap2009Lh.SAPvalue = Common.ConvertAdapter.ToDouble(DataRow["SAPvalue"]);
                    myRdSap2009Lh.SAPversion = Common.ConvertAdapter.ToString(DataRow["SAPversion"]);
                    myRdSap2009Lh.SecondaryHeatingType1 = Common.ConvertAdapter.ToString(DataRow["SecondaryHeatingType1"]);
                    myRdSap2009Lh.SecondaryHeatingType2 = Common.ConvertAdapter.ToString(DataRow["SecondaryHeatingType2"]);
                    myRdSap2009Lh.SecondFloorArea = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorArea"]);
                    myRdSap2009Lh.SecondFloorAreaExtension = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorAreaExtension"]);
                    myRdSap2009Lh.SecondFloorHeight = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorHeight"]);
                    myRdSap2009Lh.SecondFloorHeightExtension = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorHeightExtension"]);
                    myRdSap2009Lh.SolarHeatingPresent = Common.ConvertAdapter.ToBoolean(DataRow["SolarHeatingPresent"]);
                    // SurveyDate is read with ToNullableDateTime. The only other date columns
                    // read, BoilerDatabaseDate and EDDate, use the same helper, so a new date
                    // column should follow the same pattern to keep all three alike.
                    myRdSap2009Lh.SurveyDate = Common.ConvertAdapter.ToNullableDateTime(DataRow["SurveyDate"]);
                    // SurveyorName, Telephone and ConsultantName are plain text copied as stored;
                    // nothing here checks or reformats them.
                    myRdSap2009Lh.SurveyorName = Common.ConvertAdapter.ToString(DataRow["SurveyorName"]);
                    myRdSap2009Lh.Telephone = Common.ConvertAdapter.ToString(DataRow["Telephone"]);
                    myRdSap2009Lh.TERrating = Common.ConvertAdapter.ToDouble(DataRow["TERrating"]);
                    myRdSap2009Lh.TERvalue = Common.ConvertAdapter.ToDouble(DataRow["TERvalue"]);
                    myRdSap2009Lh.ThirdFloorArea = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorArea"]);
                    myRdSap2009Lh.ThirdFloorAreaExtension = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorAreaExtension"]);
                    myRdSap2009Lh.ThirdFloorHeight = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorHeight"]);
                    myRdSap2009Lh.ThirdFloorHeightExtension = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorHeightExtension"]);
                    myRdSap2009Lh.VentilationType = Common.ConvertAdapter.ToString(DataRow["VentilationType"]);
                    // The Alt wall group (area, construction, insulation, location, and later
                    // evidence) sits beside the Main and Extension wall fields; only its area is
                    // numeric, the rest are text.
                    myRdSap2009Lh.WallAreaAlt = Common.ConvertAdapter.ToDouble(DataRow["WallAreaAlt"]);
                    myRdSap2009Lh.WallConstructionAlt = Common.ConvertAdapter.ToString(DataRow["WallConstructionAlt"]);
                    myRdSap2009Lh.WallConstructionExtension = Common.ConvertAdapter.ToString(DataRow["WallConstructionExtension"]);
                    myRdSap2009Lh.WallConstructionMain = Common.ConvertAdapter.ToString(DataRow["WallConstructionMain"]);
                    myRdSap2009Lh.WallInsulationAlt = Common.ConvertAdapter.ToString(DataRow["WallInsulationAlt"]);
                    myRdSap2009Lh.WallInsulationExtension = Common.ConvertAdapter.ToString(DataRow["WallInsulationExtension"]);
                    myRdSap2009Lh.WallInsulationMain = Common.ConvertAdapter.ToString(DataRow["WallInsulationMain"]);
                    myRdSap2009Lh.WallLocationAlt = Common.ConvertAdapter.ToString(DataRow["WallLocationAlt"]);
                    myRdSap2009Lh.WaterHeatingType = Common.ConvertAdapter.ToString(DataRow["WaterHeatingType"]);
                    // WindowAreaMain and WindowAreaExtension are read as text, while the numbered
                    // WindowArea1 to WindowArea12 columns further down are read as doubles; code
                    // that totals window areas has to treat these two groups differently.
                    myRdSap2009Lh.WindowAreaMain = Common.ConvertAdapter.ToString(DataRow["WindowAreaMain"]);
                    myRdSap2009Lh.WindowAreaExtension = Common.ConvertAdapter.ToString(DataRow["WindowAreaExtension"]);
                    // NoOfOpenFlues and NoOfGasFires join NoOfOpenChimneys as Int16 counts;
                    // NoOfWarmAir, read just after the boiler fields, uses the same helper.
                    myRdSap2009Lh.NoOfOpenFlues = Common.ConvertAdapter.ToInt16(DataRow["NoOfOpenFlues"]);
                    myRdSap2009Lh.NoOfGasFires = Common.ConvertAdapter.ToInt16(DataRow["NoOfGasFires"]);
                    myRdSap2009Lh.SolarHeatingCylinderSize = Common.ConvertAdapter.ToDouble(DataRow["SolarHeatingCylinderSize"]);
                    myRdSap2009Lh.BoilerDatabaseVersion = Common.ConvertAdapter.ToString(DataRow["BoilerDatabaseVersion"]);
                    myRdSap2009Lh.BoilerDatabaseDate = Common.ConvertAdapter.ToNullableDateTime(DataRow["BoilerDatabaseDate"]);
                    // BoilerCode is a 32-bit integer and is distinct from the boiler database
                    // version text and date read just before it; the second system has its own
                    // BoilerCode_2.
                    myRdSap2009Lh.BoilerCode = Common.ConvertAdapter.ToInt32(DataRow["BoilerCode"]);
                    myRdSap2009Lh.AutoFanAssisted = Common.ConvertAdapter.ToBoolean(DataRow["AutoFanAssisted"]);
                    myRdSap2009Lh.NoOfWarmAir = Common.ConvertAdapter.ToInt16(DataRow["NoOfWarmAir"]);
                    // Updated is a flag converted with ToBoolean; it is read like every other
                    // column and nothing in this method sets or changes it.
                    myRdSap2009Lh.Updated = Common.ConvertAdapter.ToBoolean(DataRow["Updated"]);
                    myRdSap2009Lh.CHPFuel = Common.ConvertAdapter.ToString(DataRow["CHPFuel"]);
                    // CommunityHeatingKnown is a flag, while the CHP fuel and mains distribution
                    // type beside it are text and the fraction and two efficiencies are doubles;
                    // these are the community heating inputs read as stored.
                    myRdSap2009Lh.CommunityHeatingKnown = Common.ConvertAdapter.ToBoolean(DataRow["CommunityHeatingKnown"]);
                    myRdSap2009Lh.MainsDistributionType = Common.ConvertAdapter.ToString(DataRow["MainsDistributionType"]);
                    myRdSap2009Lh.CHPFraction = Common.ConvertAdapter.ToDouble(DataRow["CHPFraction"]);
                    myRdSap2009Lh.CHPElectricalEfficiency = Common.ConvertAdapter.ToDouble(DataRow["CHPElectricalEfficiency"]);
                    myRdSap2009Lh.CHPHeatEfficiency = Common.ConvertAdapter.ToDouble(DataRow["CHPHeatEfficiency"]);
                    myRdSap2009Lh.FlueType = Common.ConvertAdapter.ToString(DataRow["FlueType"]);
                    myRdSap2009Lh.FanAssistedPresent = Common.ConvertAdapter.ToBoolean(DataRow["FanAssistedPresent"]);
                    myRdSap2009Lh.MeterType = Common.ConvertAdapter.ToString(DataRow["MeterType"]);
                    // NoOfHeatedRooms is converted with ToInt32 whereas NoOfRooms uses ToInt16, so
                    // the two room counts arrive in different integer types and a comparison
                    // between them relies on widening.
                    myRdSap2009Lh.NoOfHeatedRooms = Common.ConvertAdapter.ToInt32(DataRow["NoOfHeatedRooms"]);
                    myRdSap2009Lh.FirstFloorPerimeter = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorPerimeter"]);
                    myRdSap2009Lh.SecondFloorPerimeter = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorPerimeter"]);
                    myRdSap2009Lh.ThirdFloorPerimeter = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorPerimeter"]);
                    myRdSap2009Lh.FirstFloorPerimeterExtension = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorPerimeterExtension"]);
                    myRdSap2009Lh.SecondFloorPerimeterExtension = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorPerimeterExtension"]);
                    myRdSap2009Lh.ThirdFloorPerimeterExtension = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorPerimeterExtension"]);
                    // PrimaryHeatingGroup is a 32-bit integer and CondensingBoiler a flag; both
                    // have _2 counterparts read in the second heating block.
                    myRdSap2009Lh.PrimaryHeatingGroup = Common.ConvertAdapter.ToInt32(DataRow["PrimaryHeatingGroup"]);
                    myRdSap2009Lh.CondensingBoiler = Common.ConvertAdapter.ToBoolean(DataRow["CondensingBoiler"]);
                    // The Extension2 group begins here with its age band, storey count, wall, roof
                    // and glazing fields. Its floor measurements and ground-floor fields are read
                    // in later groups, so one extension's data is spread across several places in
                    // the method.
                    myRdSap2009Lh.AgeBandExtension2 = Common.ConvertAdapter.ToString(DataRow["AgeBandExtension2"]);
                    myRdSap2009Lh.NoOfStoreysExtension2 = Common.ConvertAdapter.ToInt16(DataRow["NoOfStoreysExtension2"]);
                    myRdSap2009Lh.WallConstructionExtension2 = Common.ConvertAdapter.ToString(DataRow["WallConstructionExtension2"]);
                    myRdSap2009Lh.WallInsulationExtension2 = Common.ConvertAdapter.ToString(DataRow["WallInsulationExtension2"]);
                    myRdSap2009Lh.RoofConstructionExtension2 = Common.ConvertAdapter.ToString(DataRow["RoofConstructionExtension2"]);
                    myRdSap2009Lh.RoofInsulationTypeExtension2 = Common.ConvertAdapter.ToString(DataRow["RoofInsulationTypeExtension2"]);
                    myRdSap2009Lh.RoofInsulationThicknessExtension2 = Common.ConvertAdapter.ToString(DataRow["RoofInsulationThicknessExtension2"]);
                    myRdSap2009Lh.WindowAreaExtension2 = Common.ConvertAdapter.ToString(DataRow["WindowAreaExtension2"]);
                    myRdSap2009Lh.DoubleGlazingPercentageExtension2 = Common.ConvertAdapter.ToInt16(DataRow["DoubleGlazingPercentageExtension2"]);
                    myRdSap2009Lh.DoubleGlazingInstalledExtension2 = Common.ConvertAdapter.ToString(DataRow["DoubleGlazingInstalledExtension2"]);
                    // Window slots are held as numbered columns from 1 to 12 in four parallel
                    // groups: WindowLocation and WindowType as text, WindowArea as doubles, and
                    // Rooflight as flags. Adding a thirteenth slot means a column in the select
                    // list and an assignment in each of the four groups.
                    myRdSap2009Lh.WindowLocation1 = Common.ConvertAdapter.ToString(DataRow["WindowLocation1"]);
                    myRdSap2009Lh.WindowLocation2 = Common.ConvertAdapter.ToString(DataRow["WindowLocation2"]);
                    myRdSap2009Lh.WindowLocation3 = Common.ConvertAdapter.ToString(DataRow["WindowLocation3"]);
                    myRdSap2009Lh.WindowLocation4 = Common.ConvertAdapter.ToString(DataRow["WindowLocation4"]);
                    myRdSap2009Lh.WindowLocation5 = Common.ConvertAdapter.ToString(DataRow["WindowLocation5"]);
                    myRdSap2009Lh.WindowLocation6 = Common.ConvertAdapter.ToString(DataRow["WindowLocation6"]);
                    myRdSap2009Lh.WindowLocation7 = Common.ConvertAdapter.ToString(DataRow["WindowLocation7"]);
                    myRdSap2009Lh.WindowLocation8 = Common.ConvertAdapter.ToString(DataRow["WindowLocation8"]);
                    myRdSap2009Lh.WindowLocation9 = Common.ConvertAdapter.ToString(DataRow["WindowLocation9"]);
                    myRdSap2009Lh.WindowLocation10 = Common.ConvertAdapter.ToString(DataRow["WindowLocation10"]);
                    myRdSap2009Lh.WindowLocation11 = Common.ConvertAdapter.ToString(DataRow["WindowLocation11"]);
                    myRdSap2009Lh.WindowLocation12 = Common.ConvertAdapter.ToString(DataRow["WindowLocation12"]);
                    myRdSap2009Lh.WindowType1 = Common.ConvertAdapter.ToString(DataRow["WindowType1"]);
                    myRdSap2009Lh.WindowType2 = Common.ConvertAdapter.ToString(DataRow["WindowType2"]);
                    myRdSap2009Lh.WindowType3 = Common.ConvertAdapter.ToString(DataRow["WindowType3"]);
                    myRdSap2009Lh.WindowType4 = Common.ConvertAdapter.ToString(DataRow["WindowType4"]);
                    myRdSap2009Lh.WindowType5 = Common.ConvertAdapter.ToString(DataRow["WindowType5"]);
                    myRdSap2009Lh.WindowType6 = Common.ConvertAdapter.ToString(DataRow["WindowType6"]);
                    myRdSap2009Lh.WindowType7 = Common.ConvertAdapter.ToString(DataRow["WindowType7"]);
                    myRdSap2009Lh.WindowType8 = Common.ConvertAdapter.ToString(DataRow["WindowType8"]);
                    myRdSap2009Lh.WindowType9 = Common.ConvertAdapter.ToString(DataRow["WindowType9"]);
                    myRdSap2009Lh.WindowType10 = Common.ConvertAdapter.ToString(DataRow["WindowType10"]);
                    myRdSap2009Lh.WindowType11 = Common.ConvertAdapter.ToString(DataRow["WindowType11"]);
                    myRdSap2009Lh.WindowType12 = Common.ConvertAdapter.ToString(DataRow["WindowType12"]);
                    // Unlike WindowAreaMain, the numbered window areas are numbers, so WindowArea1
                    // to WindowArea12 can be summed directly.
                    myRdSap2009Lh.WindowArea1 = Common.ConvertAdapter.ToDouble(DataRow["WindowArea1"]);
                    myRdSap2009Lh.WindowArea2 = Common.ConvertAdapter.ToDouble(DataRow["WindowArea2"]);
                    myRdSap2009Lh.WindowArea3 = Common.ConvertAdapter.ToDouble(DataRow["WindowArea3"]);
                    myRdSap2009Lh.WindowArea4 = Common.ConvertAdapter.ToDouble(DataRow["WindowArea4"]);
                    myRdSap2009Lh.WindowArea5 = Common.ConvertAdapter.ToDouble(DataRow["WindowArea5"]);
                    myRdSap2009Lh.WindowArea6 = Common.ConvertAdapter.ToDouble(DataRow["WindowArea6"]);
                    myRdSap2009Lh.WindowArea7 = Common.ConvertAdapter.ToDouble(DataRow["WindowArea7"]);
                    myRdSap2009Lh.WindowArea8 = Common.ConvertAdapter.ToDouble(DataRow["WindowArea8"]);
                    myRdSap2009Lh.WindowArea9 = Common.ConvertAdapter.ToDouble(DataRow["WindowArea9"]);
                    myRdSap2009Lh.WindowArea10 = Common.ConvertAdapter.ToDouble(DataRow["WindowArea10"]);
                    myRdSap2009Lh.WindowArea11 = Common.ConvertAdapter.ToDouble(DataRow["WindowArea11"]);
                    myRdSap2009Lh.WindowArea12 = Common.ConvertAdapter.ToDouble(DataRow["WindowArea12"]);
                    // The fourth to seventh floors of the main building and the first extension
                    // complete the eight-storey layout begun with the ground to third floors
                    // earlier.
                    myRdSap2009Lh.FourthFloorArea = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorArea"]);
                    myRdSap2009Lh.FifthFloorArea = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorArea"]);
                    myRdSap2009Lh.SixthFloorArea = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorArea"]);
                    myRdSap2009Lh.SeventhFloorArea = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorArea"]);
                    myRdSap2009Lh.FourthFloorHeight = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorHeight"]);
                    myRdSap2009Lh.FifthFloorHeight = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorHeight"]);
                    myRdSap2009Lh.SixthFloorHeight = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorHeight"]);
                    myRdSap2009Lh.SeventhFloorHeight = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorHeight"]);
                    myRdSap2009Lh.FourthFloorPerimeter = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorPerimeter"]);
                    myRdSap2009Lh.FifthFloorPerimeter = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorPerimeter"]);
                    myRdSap2009Lh.SixthFloorPerimeter = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorPerimeter"]);
                    myRdSap2009Lh.SeventhFloorPerimeter = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorPerimeter"]);
                    myRdSap2009Lh.FourthFloorAreaExtension = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorAreaExtension"]);
                    myRdSap2009Lh.FifthFloorAreaExtension = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorAreaExtension"]);
                    myRdSap2009Lh.SixthFloorAreaExtension = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorAreaExtension"]);
                    myRdSap2009Lh.SeventhFloorAreaExtension = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorAreaExtension"]);
                    myRdSap2009Lh.FourthFloorHeightExtension = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorHeightExtension"]);
                    myRdSap2009Lh.FifthFloorHeightExtension = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorHeightExtension"]);
                    myRdSap2009Lh.SixthFloorHeightExtension = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorHeightExtension"]);
                    myRdSap2009Lh.SeventhFloorHeightExtension = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorHeightExtension"]);
                    myRdSap2009Lh.FourthFloorPerimeterExtension = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorPerimeterExtension"]);
                    myRdSap2009Lh.FifthFloorPerimeterExtension = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorPerimeterExtension"]);
                    myRdSap2009Lh.SixthFloorPerimeterExtension = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorPerimeterExtension"]);
                    myRdSap2009Lh.SeventhFloorPerimeterExtension = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorPerimeterExtension"]);
                    // Extension2 gets a full set of eight storeys, ground to seventh, each with
                    // area, height and perimeter: twenty-four doubles in all, read in area,
                    // height, perimeter blocks rather than floor by floor.
                    myRdSap2009Lh.GroundFloorAreaExtension2 = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorAreaExtension2"]);
                    myRdSap2009Lh.FirstFloorAreaExtension2 = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorAreaExtension2"]);
                    myRdSap2009Lh.SecondFloorAreaExtension2 = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorAreaExtension2"]);
                    myRdSap2009Lh.ThirdFloorAreaExtension2 = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorAreaExtension2"]);
                    myRdSap2009Lh.FourthFloorAreaExtension2 = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorAreaExtension2"]);
                    myRdSap2009Lh.FifthFloorAreaExtension2 = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorAreaExtension2"]);
                    myRdSap2009Lh.SixthFloorAreaExtension2 = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorAreaExtension2"]);
                    myRdSap2009Lh.SeventhFloorAreaExtension2 = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorAreaExtension2"]);
                    myRdSap2009Lh.GroundFloorHeightExtension2 = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorHeightExtension2"]);
                    myRdSap2009Lh.FirstFloorHeightExtension2 = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorHeightExtension2"]);
                    myRdSap2009Lh.SecondFloorHeightExtension2 = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorHeightExtension2"]);
                    myRdSap2009Lh.ThirdFloorHeightExtension2 = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorHeightExtension2"]);
                    myRdSap2009Lh.FourthFloorHeightExtension2 = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorHeightExtension2"]);
                    myRdSap2009Lh.FifthFloorHeightExtension2 = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorHeightExtension2"]);
                    myRdSap2009Lh.SixthFloorHeightExtension2 = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorHeightExtension2"]);
                    myRdSap2009Lh.SeventhFloorHeightExtension2 = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorHeightExtension2"]);
                    myRdSap2009Lh.GroundFloorPerimeterExtension2 = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorPerimeterExtension2"]);
                    myRdSap2009Lh.FirstFloorPerimeterExtension2 = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorPerimeterExtension2"]);
                    myRdSap2009Lh.SecondFloorPerimeterExtension2 = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorPerimeterExtension2"]);
                    myRdSap2009Lh.ThirdFloorPerimeterExtension2 = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorPerimeterExtension2"]);
                    myRdSap2009Lh.FourthFloorPerimeterExtension2 = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorPerimeterExtension2"]);
                    myRdSap2009Lh.FifthFloorPerimeterExtension2 = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorPerimeterExtension2"]);
                    myRdSap2009Lh.SixthFloorPerimeterExtension2 = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorPerimeterExtension2"]);
                    myRdSap2009Lh.SeventhFloorPerimeterExtension2 = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorPerimeterExtension2"]);
                    // Double and single glazing areas are held as numbers for the main building
                    // and the first extension only; no Extension2 to Extension4 versions of these
                    // columns are read.
                    myRdSap2009Lh.DoubleGlazingAreaMain = Common.ConvertAdapter.ToDouble(DataRow["DoubleGlazingAreaMain"]);
                    myRdSap2009Lh.SingleGlazingAreaMain = Common.ConvertAdapter.ToDouble(DataRow["SingleGlazingAreaMain"]);
                    myRdSap2009Lh.DoubleGlazingAreaExtension = Common.ConvertAdapter.ToDouble(DataRow["DoubleGlazingAreaExtension"]);
                    myRdSap2009Lh.SingleGlazingAreaExtension = Common.ConvertAdapter.ToDouble(DataRow["SingleGlazingAreaExtension"]);
                    /* these _ Variables*/
                    myRdSap2009Lh._StoreType = Common.ConvertAdapter.ToString(DataRow["_StoreType"]);
                    // The underscore-prefixed store and boiler fields are separate columns from
                    // the similarly named plain ones: _FlueType and _FanAssisted sit alongside
                    // FlueType and FanAssistedPresent read earlier, and both sets are copied, so
                    // changing one never updates the other. _StoreInsulationThickness is an Int16
                    // here while _StoreVolume is a double and _LastYearOfManufacture stays text.
                    myRdSap2009Lh._MainType = Common.ConvertAdapter.ToString(DataRow["_MainType"]);
                    myRdSap2009Lh._AutoCombi = Common.ConvertAdapter.ToBoolean(DataRow["_AutoCombi"]);
                    myRdSap2009Lh._StorageCombi = Common.ConvertAdapter.ToBoolean(DataRow["_StorageCombi"]);
                    myRdSap2009Lh._Combi = Common.ConvertAdapter.ToBoolean(DataRow["_Combi"]);
                    myRdSap2009Lh._FlueType = Common.ConvertAdapter.ToString(DataRow["_FlueType"]);
                    myRdSap2009Lh._FanAssisted = Common.ConvertAdapter.ToBoolean(DataRow["_FanAssisted"]);
                    myRdSap2009Lh._StoreVolume = Common.ConvertAdapter.ToDouble(DataRow["_StoreVolume"]);
                    myRdSap2009Lh._StoreInsulationType = Common.ConvertAdapter.ToString(DataRow["_StoreInsulationType"]);
                    myRdSap2009Lh._StoreInsulationThickness = Common.ConvertAdapter.ToInt16(DataRow["_StoreInsulationThickness"]);
                    myRdSap2009Lh._LastYearOfManufacture = Common.ConvertAdapter.ToString(DataRow["_LastYearOfManufacture"]);

                    // The twelve Rooflight flags share the numbering of the window location, type
                    // and area columns and are converted with ToBoolean.
                    myRdSap2009Lh.Rooflight1 = Common.ConvertAdapter.ToBoolean(DataRow["Rooflight1"]);
                    myRdSap2009Lh.Rooflight2 = Common.ConvertAdapter.ToBoolean(DataRow["Rooflight2"]);
                    myRdSap2009Lh.Rooflight3 = Common.ConvertAdapter.ToBoolean(DataRow["Rooflight3"]);
                    myRdSap2009Lh.Rooflight4 = Common.ConvertAdapter.ToBoolean(DataRow["Rooflight4"]);
                    myRdSap2009Lh.Rooflight5 = Common.ConvertAdapter.ToBoolean(DataRow["Rooflight5"]);
                    myRdSap2009Lh.Rooflight6 = Common.ConvertAdapter.ToBoolean(DataRow["Rooflight6"]);
                    myRdSap2009Lh.Rooflight7 = Common.ConvertAdapter.ToBoolean(DataRow["Rooflight7"]);
                    myRdSap2009Lh.Rooflight8 = Common.ConvertAdapter.ToBoolean(DataRow["Rooflight8"]);
                    myRdSap2009Lh.Rooflight9 = Common.ConvertAdapter.ToBoolean(DataRow["Rooflight9"]);
                    myRdSap2009Lh.Rooflight10 = Common.ConvertAdapter.ToBoolean(DataRow["Rooflight10"]);
                    myRdSap2009Lh.Rooflight11 = Common.ConvertAdapter.ToBoolean(DataRow["Rooflight11"]);
                    myRdSap2009Lh.Rooflight12 = Common.ConvertAdapter.ToBoolean(DataRow["Rooflight12"]);
                    // Roof age bands and roof floor areas for the first two extensions are read
                    // here; the matching Extension3 and Extension4 values are read later with the
                    // same helpers.
                    myRdSap2009Lh.AgeBandRoofExtension = Common.ConvertAdapter.ToString(DataRow["AgeBandRoofExtension"]);
                    myRdSap2009Lh.AgeBandRoofExtension2 = Common.ConvertAdapter.ToString(DataRow["AgeBandRoofExtension2"]);
                    myRdSap2009Lh.RoofFloorAreaExtension = Common.ConvertAdapter.ToDouble(DataRow["RoofFloorAreaExtension"]);
                    myRdSap2009Lh.RoofFloorAreaExtension2 = Common.ConvertAdapter.ToDouble(DataRow["RoofFloorAreaExtension2"]);
                    // The seven heating and fuel code columns are all 32-bit integers, covering
                    // primary heating, controls, secondary heating and water heating; the second
                    // system adds its own HeatingCodePrimary_2, FuelCodePrimary_2 and
                    // HeatingCodeControls_2.
                    myRdSap2009Lh.HeatingCodePrimary = Common.ConvertAdapter.ToInt32(DataRow["HeatingCodePrimary"]);
                    myRdSap2009Lh.FuelCodePrimary = Common.ConvertAdapter.ToInt32(DataRow["FuelCodePrimary"]);
                    myRdSap2009Lh.HeatingCodeControls = Common.ConvertAdapter.ToInt32(DataRow["HeatingCodeControls"]);
                    myRdSap2009Lh.HeatingCodeSecondary = Common.ConvertAdapter.ToInt32(DataRow["HeatingCodeSecondary"]);
                    myRdSap2009Lh.FuelCodeSecondary = Common.ConvertAdapter.ToInt32(DataRow["FuelCodeSecondary"]);
                    myRdSap2009Lh.HeatingCodeWater = Common.ConvertAdapter.ToInt32(DataRow["HeatingCodeWater"]);
                    myRdSap2009Lh.FuelCodeWater = Common.ConvertAdapter.ToInt32(DataRow["FuelCodeWater"]);
                    // WaterHeatingFuel is text while FuelCodeWater just above is an integer code,
                    // so both forms of the water heating fuel are carried on the object.
                    myRdSap2009Lh.WaterHeatingFuel = Common.ConvertAdapter.ToString(DataRow["WaterHeatingFuel"]);
                    myRdSap2009Lh.TransactionType = Common.ConvertAdapter.ToString(DataRow["TransactionType"]);
                    myRdSap2009Lh.ConservatoryType = Common.ConvertAdapter.ToString(DataRow["ConservatoryType"]);
                    myRdSap2009Lh.TerrainType = Common.ConvertAdapter.ToString(DataRow["TerrainType"]);
                    // WTPresent is a flag; TransactionType, ConservatoryType and TerrainType just
                    // before it are text.
                    myRdSap2009Lh.WTPresent = Common.ConvertAdapter.ToBoolean(DataRow["WTPresent"]);
                    // Floor construction and insulation are text for the basement, ground floor
                    // and the first two extensions; Extension3 and Extension4 versions, each with
                    // an evidence column, are read later.
                    myRdSap2009Lh.BasementFloorInsulation = Common.ConvertAdapter.ToString(DataRow["BasementFloorInsulation"]);
                    myRdSap2009Lh.GroundFloorConstruction = Common.ConvertAdapter.ToString(DataRow["GroundFloorConstruction"]);
                    myRdSap2009Lh.GroundFloorInsulation = Common.ConvertAdapter.ToString(DataRow["GroundFloorInsulation"]);
                    myRdSap2009Lh.GroundFloorConstructionExtension = Common.ConvertAdapter.ToString(DataRow["GroundFloorConstructionExtension"]);
                    myRdSap2009Lh.GroundFloorInsulationExtension = Common.ConvertAdapter.ToString(DataRow["GroundFloorInsulationExtension"]);
                    myRdSap2009Lh.GroundFloorConstructionExtension2 = Common.ConvertAdapter.ToString(DataRow["GroundFloorConstructionExtension2"]);
                    myRdSap2009Lh.GroundFloorInsulationExtension2 = Common.ConvertAdapter.ToString(DataRow["GroundFloorInsulationExtension2"]);
                    // Rooms-in-roof insulation type and thickness are both text for the main
                    // building and the first two extensions, so a thickness arrives as a string
                    // here, as the roof insulation thickness does.
                    myRdSap2009Lh.RoomsInRoofInsulationTypeMain = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationTypeMain"]);
                    myRdSap2009Lh.RoomsInRoofInsulationThicknessMain = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationThicknessMain"]);
                    myRdSap2009Lh.RoomsInRoofInsulationTypeExtension = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationTypeExtension"]);
                    myRdSap2009Lh.RoomsInRoofInsulationThicknessExtension = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationThicknessExtension"]);
                    myRdSap2009Lh.RoomsInRoofInsulationTypeExtension2 = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationTypeExtension2"]);
                    myRdSap2009Lh.RoomsInRoofInsulationThicknessExtension2 = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationThicknessExtension2"]);
                    myRdSap2009Lh.DoubleGlazingTypeMain = Common.ConvertAdapter.ToString(DataRow["DoubleGlazingTypeMain"]);
                    // DoubleGlazingMultipleMain is a flag while DoubleGlazingTypeMain before it is
                    // text.
                    myRdSap2009Lh.DoubleGlazingMultipleMain = Common.ConvertAdapter.ToBoolean(DataRow["DoubleGlazingMultipleMain"]);
                    // The RoofAccess and RoofInsulationExtra columns are flags for the main
                    // building and each extension; the Extension3 and Extension4 versions, read
                    // later, use ToBoolean as well.
                    myRdSap2009Lh.RoofAccessMain = Common.ConvertAdapter.ToBoolean(DataRow["RoofAccessMain"]);
                    myRdSap2009Lh.RoofAccessExtension = Common.ConvertAdapter.ToBoolean(DataRow["RoofAccessExtension"]);
                    myRdSap2009Lh.RoofAccessExtension2 = Common.ConvertAdapter.ToBoolean(DataRow["RoofAccessExtension2"]);
                    myRdSap2009Lh.RoofInsulationExtraMain = Common.ConvertAdapter.ToBoolean(DataRow["RoofInsulationExtraMain"]);
                    myRdSap2009Lh.RoofInsulationExtraExtension = Common.ConvertAdapter.ToBoolean(DataRow["RoofInsulationExtraExtension"]);
                    myRdSap2009Lh.RoofInsulationExtraExtension2 = Common.ConvertAdapter.ToBoolean(DataRow["RoofInsulationExtraExtension2"]);
                    myRdSap2009Lh.FirstFloorInsulation = Common.ConvertAdapter.ToString(DataRow["FirstFloorInsulation"]);
                    // WelshEPC, ScotlandCR and ScotlandER are independent flags, each read from
                    // its own column; nothing here ties them together or checks that only one is
                    // set.
                    myRdSap2009Lh.WelshEPC = Common.ConvertAdapter.ToBoolean(DataRow["WelshEPC"]);
                    myRdSap2009Lh.ScotlandCR = Common.ConvertAdapter.ToBoolean(DataRow["ScotlandCR"]);
                    myRdSap2009Lh.ScotlandER = Common.ConvertAdapter.ToBoolean(DataRow["ScotlandER"]);
                    // These two RDSAP-suffixed text columns are stored alongside
                    // PrimaryHeatingType2 and WaterHeatingType rather than replacing them, so both
                    // forms are carried on the object.
                    myRdSap2009Lh.PrimaryHeatingType2RDSAP = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingType2RDSAP"]);
                    myRdSap2009Lh.WaterHeatingTypeRDSAP = Common.ConvertAdapter.ToString(DataRow["WaterHeatingTypeRDSAP"]);
                    // Evidence columns are text and cover walls, floors, roofs and rooms in roof
                    // for the main building, the Alt wall and the first two extensions; the
                    // Extension3 and Extension4 evidence columns are read later with their own
                    // groups.
                    myRdSap2009Lh.WallInsulationEvidenceMain = Common.ConvertAdapter.ToString(DataRow["WallInsulationEvidenceMain"]);
                    myRdSap2009Lh.WallInsulationEvidenceExtension = Common.ConvertAdapter.ToString(DataRow["WallInsulationEvidenceExtension"]);
                    myRdSap2009Lh.WallInsulationEvidenceExtension2 = Common.ConvertAdapter.ToString(DataRow["WallInsulationEvidenceExtension2"]);
                    myRdSap2009Lh.WallInsulationEvidenceAlt = Common.ConvertAdapter.ToString(DataRow["WallInsulationEvidenceAlt"]);
                    myRdSap2009Lh.BasementFloorInsulationEvidence = Common.ConvertAdapter.ToString(DataRow["BasementFloorInsulationEvidence"]);
                    myRdSap2009Lh.GroundFloorInsulationEvidence = Common.ConvertAdapter.ToString(DataRow["GroundFloorInsulationEvidence"]);
                    myRdSap2009Lh.FirstFloorInsulationEvidence = Common.ConvertAdapter.ToString(DataRow["FirstFloorInsulationEvidence"]);
                    myRdSap2009Lh.GroundFloorInsulationEvidenceExtension = Common.ConvertAdapter.ToString(DataRow["GroundFloorInsulationEvidenceExtension"]);
                    myRdSap2009Lh.GroundFloorInsulationEvidenceExtension2 = Common.ConvertAdapter.ToString(DataRow["GroundFloorInsulationEvidenceExtension2"]);
                    myRdSap2009Lh.RoofInsulationEvidenceMain = Common.ConvertAdapter.ToString(DataRow["RoofInsulationEvidenceMain"]);
                    myRdSap2009Lh.RoofInsulationEvidenceExtension = Common.ConvertAdapter.ToString(DataRow["RoofInsulationEvidenceExtension"]);
                    myRdSap2009Lh.RoofInsulationEvidenceExtension2 = Common.ConvertAdapter.ToString(DataRow["RoofInsulationEvidenceExtension2"]);
                    myRdSap2009Lh.RoomsInRoofInsulationEvidenceMain = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationEvidenceMain"]);
                    myRdSap2009Lh.RoomsInRoofInsulationEvidenceExtension = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationEvidenceExtension"]);
                    myRdSap2009Lh.RoomsInRoofInsulationEvidenceExtension2 = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationEvidenceExtension2"]);
                    // SAPValueOld and EIValueOld are their own double columns, read as stored;
                    // they are not derived from SAPvalue or EIvalue in this method.
                    myRdSap2009Lh.SAPValueOld = Common.ConvertAdapter.ToDouble(DataRow["SAPValueOld"]);
                    myRdSap2009Lh.EIValueOld = Common.ConvertAdapter.ToDouble(DataRow["EIValueOld"]);
                    // EDVersion is text and EDDate uses the nullable date helper, matching
                    // BoilerDatabaseVersion and BoilerDatabaseDate earlier.
                    myRdSap2009Lh.EDVersion = Common.ConvertAdapter.ToString(DataRow["EDVersion"]);
                    myRdSap2009Lh.EDDate = Common.ConvertAdapter.ToNullableDateTime(DataRow["EDDate"]);
                    // RPD and the ten Addenda columns are all converted with ToInt32; Addenda1 to
                    // Addenda10 are numbered columns, so an eleventh would need both a select-list
                    // entry and an assignment.
                    myRdSap2009Lh.RPD = Common.ConvertAdapter.ToInt32(DataRow["RPD"]);
                    myRdSap2009Lh.Addenda1 = Common.ConvertAdapter.ToInt32(DataRow["Addenda1"]);
                    myRdSap2009Lh.Addenda2 = Common.ConvertAdapter.ToInt32(DataRow["Addenda2"]);
                    myRdSap2009Lh.Addenda3 = Common.ConvertAdapter.ToInt32(DataRow["Addenda3"]);
                    myRdSap2009Lh.Addenda4 = Common.ConvertAdapter.ToInt32(DataRow["Addenda4"]);
                    myRdSap2009Lh.Addenda5 = Common.ConvertAdapter.ToInt32(DataRow["Addenda5"]);
                    myRdSap2009Lh.Addenda6 = Common.ConvertAdapter.ToInt32(DataRow["Addenda6"]);
                    myRdSap2009Lh.Addenda7 = Common.ConvertAdapter.ToInt32(DataRow["Addenda7"]);
                    myRdSap2009Lh.Addenda8 = Common.ConvertAdapter.ToInt32(DataRow["Addenda8"]);
                    myRdSap2009Lh.Addenda9 = Common.ConvertAdapter.ToInt32(DataRow["Addenda9"]);
                    myRdSap2009Lh.Addenda10 = Common.ConvertAdapter.ToInt32(DataRow["Addenda10"]);
                    // _BoilerECase and _BoilerEWater are doubles; their second-system counterparts
                    // with the _2 suffix are read in the second heating block.
                    myRdSap2009Lh._BoilerECase = Common.ConvertAdapter.ToDouble(DataRow["_BoilerECase"]);
                    myRdSap2009Lh._BoilerEWater = Common.ConvertAdapter.ToDouble(DataRow["_BoilerEWater"]);
                    // The two RHI figures are doubles and ElectricImmersionOffPeak is a flag.
                    myRdSap2009Lh.RHISpaceHeating = Common.ConvertAdapter.ToDouble(DataRow["RHISpaceHeating"]);
                    myRdSap2009Lh.RHIWaterHeating = Common.ConvertAdapter.ToDouble(DataRow["RHIWaterHeating"]);
                    myRdSap2009Lh.ElectricImmersionOffPeak = Common.ConvertAdapter.ToBoolean(DataRow["ElectricImmersionOffPeak"]);
                    // Region2 is a separate text column from Region and is read without reference
                    // to it.
                    myRdSap2009Lh.Region2 = Common.ConvertAdapter.ToString(DataRow["Region2"]);
                    // Age bands, roof age bands and storey counts for extensions 3 and 4 use the
                    // same helpers as those for the earlier extensions: text for bands and Int16
                    // for storeys.
                    myRdSap2009Lh.AgeBandExtension3 = Common.ConvertAdapter.ToString(DataRow["AgeBandExtension3"]);
                    myRdSap2009Lh.AgeBandExtension4 = Common.ConvertAdapter.ToString(DataRow["AgeBandExtension4"]);
                    myRdSap2009Lh.AgeBandRoofExtension3 = Common.ConvertAdapter.ToString(DataRow["AgeBandRoofExtension3"]);
                    myRdSap2009Lh.AgeBandRoofExtension4 = Common.ConvertAdapter.ToString(DataRow["AgeBandRoofExtension4"]);
                    myRdSap2009Lh.NoOfStoreysExtension3 = Common.ConvertAdapter.ToInt16(DataRow["NoOfStoreysExtension3"]);
                    myRdSap2009Lh.NoOfStoreysExtension4 = Common.ConvertAdapter.ToInt16(DataRow["NoOfStoreysExtension4"]);
                    // FixedAirConditioningPresent is a flag; NoOfLights and NoOfLEL are Int16
                    // counts that sit beside LELpercentage read earlier.
                    myRdSap2009Lh.FixedAirConditioningPresent = Common.ConvertAdapter.ToBoolean(DataRow["FixedAirConditioningPresent"]);
                    myRdSap2009Lh.NoOfLights = Common.ConvertAdapter.ToInt16(DataRow["NoOfLights"]);
                    myRdSap2009Lh.NoOfLEL = Common.ConvertAdapter.ToInt16(DataRow["NoOfLEL"]);
                    // The solar panel details mix types: PVKnown is a flag, PVPower a double, and
                    // orientation, angle and shading are text, so an angle of 30 arrives as the
                    // string "30" rather than a number.
                    myRdSap2009Lh.PVKnown = Common.ConvertAdapter.ToBoolean(DataRow["PVKnown"]);
                    myRdSap2009Lh.PVPower = Common.ConvertAdapter.ToDouble(DataRow["PVPower"]);
                    myRdSap2009Lh.PVOrientation = Common.ConvertAdapter.ToString(DataRow["PVOrientation"]);
                    myRdSap2009Lh.PVAngle = Common.ConvertAdapter.ToString(DataRow["PVAngle"]);
                    myRdSap2009Lh.PVShading = Common.ConvertAdapter.ToString(DataRow["PVShading"]);
                    // Extensions 3 and 4 each get three wall fields, namely construction,
                    // insulation and evidence, all kept as text.
                    myRdSap2009Lh.WallConstructionExtension3 = Common.ConvertAdapter.ToString(DataRow["WallConstructionExtension3"]);
                    myRdSap2009Lh.WallInsulationExtension3 = Common.ConvertAdapter.ToString(DataRow["WallInsulationExtension3"]);
                    myRdSap2009Lh.WallInsulationEvidenceExtension3 = Common.ConvertAdapter.ToString(DataRow["WallInsulationEvidenceExtension3"]);
                    myRdSap2009Lh.WallConstructionExtension4 = Common.ConvertAdapter.ToString(DataRow["WallConstructionExtension4"]);
                    myRdSap2009Lh.WallInsulationExtension4 = Common.ConvertAdapter.ToString(DataRow["WallInsulationExtension4"]);
                    myRdSap2009Lh.WallInsulationEvidenceExtension4 = Common.ConvertAdapter.ToString(DataRow["WallInsulationEvidenceExtension4"]);
                    // Ground floor construction, insulation and evidence for extensions 3 and 4
                    // are text, matching the earlier extensions.
                    myRdSap2009Lh.GroundFloorConstructionExtension3 = Common.ConvertAdapter.ToString(DataRow["GroundFloorConstructionExtension3"]);
                    myRdSap2009Lh.GroundFloorInsulationExtension3 = Common.ConvertAdapter.ToString(DataRow["GroundFloorInsulationExtension3"]);
                    myRdSap2009Lh.GroundFloorInsulationEvidenceExtension3 = Common.ConvertAdapter.ToString(DataRow["GroundFloorInsulationEvidenceExtension3"]);
                    myRdSap2009Lh.GroundFloorConstructionExtension4 = Common.ConvertAdapter.ToString(DataRow["GroundFloorConstructionExtension4"]);
                    myRdSap2009Lh.GroundFloorInsulationExtension4 = Common.ConvertAdapter.ToString(DataRow["GroundFloorInsulationExtension4"]);
                    myRdSap2009Lh.GroundFloorInsulationEvidenceExtension4 = Common.ConvertAdapter.ToString(DataRow["GroundFloorInsulationEvidenceExtension4"]);
                    // Each of extensions 3 and 4 has six roof fields; access and extra insulation
                    // are flags, while construction, type, thickness and evidence are text, the
                    // same split used for the main roof.
                    myRdSap2009Lh.RoofConstructionExtension3 = Common.ConvertAdapter.ToString(DataRow["RoofConstructionExtension3"]);
                    myRdSap2009Lh.RoofAccessExtension3 = Common.ConvertAdapter.ToBoolean(DataRow["RoofAccessExtension3"]);
                    myRdSap2009Lh.RoofInsulationTypeExtension3 = Common.ConvertAdapter.ToString(DataRow["RoofInsulationTypeExtension3"]);
                    myRdSap2009Lh.RoofInsulationThicknessExtension3 = Common.ConvertAdapter.ToString(DataRow["RoofInsulationThicknessExtension3"]);
                    myRdSap2009Lh.RoofInsulationExtraExtension3 = Common.ConvertAdapter.ToBoolean(DataRow["RoofInsulationExtraExtension3"]);
                    myRdSap2009Lh.RoofInsulationEvidenceExtension3 = Common.ConvertAdapter.ToString(DataRow["RoofInsulationEvidenceExtension3"]);
                    myRdSap2009Lh.RoofConstructionExtension4 = Common.ConvertAdapter.ToString(DataRow["RoofConstructionExtension4"]);
                    myRdSap2009Lh.RoofAccessExtension4 = Common.ConvertAdapter.ToBoolean(DataRow["RoofAccessExtension4"]);
                    myRdSap2009Lh.RoofInsulationTypeExtension4 = Common.ConvertAdapter.ToString(DataRow["RoofInsulationTypeExtension4"]);
                    myRdSap2009Lh.RoofInsulationThicknessExtension4 = Common.ConvertAdapter.ToString(DataRow["RoofInsulationThicknessExtension4"]);
                    myRdSap2009Lh.RoofInsulationExtraExtension4 = Common.ConvertAdapter.ToBoolean(DataRow["RoofInsulationExtraExtension4"]);
                    myRdSap2009Lh.RoofInsulationEvidenceExtension4 = Common.ConvertAdapter.ToString(DataRow["RoofInsulationEvidenceExtension4"]);
                    // Rooms-in-roof type, thickness and evidence for extensions 3 and 4 are text.
                    myRdSap2009Lh.RoomsInRoofInsulationTypeExtension3 = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationTypeExtension3"]);
                    myRdSap2009Lh.RoomsInRoofInsulationThicknessExtension3 = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationThicknessExtension3"]);
                    myRdSap2009Lh.RoomsInRoofInsulationEvidenceExtension3 = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationEvidenceExtension3"]);
                    myRdSap2009Lh.RoomsInRoofInsulationTypeExtension4 = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationTypeExtension4"]);
                    myRdSap2009Lh.RoomsInRoofInsulationThicknessExtension4 = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationThicknessExtension4"]);
                    myRdSap2009Lh.RoomsInRoofInsulationEvidenceExtension4 = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofInsulationEvidenceExtension4"]);
                    // Extension3 gets the same twenty-four floor measurements as Extension2,
                    // ground to seventh floor, each with area, height and perimeter as doubles.
                    myRdSap2009Lh.GroundFloorAreaExtension3 = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorAreaExtension3"]);
                    myRdSap2009Lh.FirstFloorAreaExtension3 = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorAreaExtension3"]);
                    myRdSap2009Lh.SecondFloorAreaExtension3 = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorAreaExtension3"]);
                    myRdSap2009Lh.ThirdFloorAreaExtension3 = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorAreaExtension3"]);
                    myRdSap2009Lh.FourthFloorAreaExtension3 = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorAreaExtension3"]);
                    myRdSap2009Lh.FifthFloorAreaExtension3 = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorAreaExtension3"]);
                    myRdSap2009Lh.SixthFloorAreaExtension3 = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorAreaExtension3"]);
                    myRdSap2009Lh.SeventhFloorAreaExtension3 = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorAreaExtension3"]);
                    myRdSap2009Lh.GroundFloorHeightExtension3 = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorHeightExtension3"]);
                    myRdSap2009Lh.FirstFloorHeightExtension3 = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorHeightExtension3"]);
                    myRdSap2009Lh.SecondFloorHeightExtension3 = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorHeightExtension3"]);
                    myRdSap2009Lh.ThirdFloorHeightExtension3 = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorHeightExtension3"]);
                    myRdSap2009Lh.FourthFloorHeightExtension3 = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorHeightExtension3"]);
                    myRdSap2009Lh.FifthFloorHeightExtension3 = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorHeightExtension3"]);
                    myRdSap2009Lh.SixthFloorHeightExtension3 = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorHeightExtension3"]);
                    myRdSap2009Lh.SeventhFloorHeightExtension3 = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorHeightExtension3"]);
                    myRdSap2009Lh.GroundFloorPerimeterExtension3 = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorPerimeterExtension3"]);
                    myRdSap2009Lh.FirstFloorPerimeterExtension3 = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorPerimeterExtension3"]);
                    myRdSap2009Lh.SecondFloorPerimeterExtension3 = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorPerimeterExtension3"]);
                    myRdSap2009Lh.ThirdFloorPerimeterExtension3 = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorPerimeterExtension3"]);
                    myRdSap2009Lh.FourthFloorPerimeterExtension3 = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorPerimeterExtension3"]);
                    myRdSap2009Lh.FifthFloorPerimeterExtension3 = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorPerimeterExtension3"]);
                    myRdSap2009Lh.SixthFloorPerimeterExtension3 = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorPerimeterExtension3"]);
                    myRdSap2009Lh.SeventhFloorPerimeterExtension3 = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorPerimeterExtension3"]);
                    // RoofFloorAreaExtension3 closes the Extension3 geometry.
                    myRdSap2009Lh.RoofFloorAreaExtension3 = Common.ConvertAdapter.ToDouble(DataRow["RoofFloorAreaExtension3"]);
                    // Extension4 repeats the same eight-storey layout, with twenty-four doubles in
                    // area, height, perimeter order.
                    myRdSap2009Lh.GroundFloorAreaExtension4 = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorAreaExtension4"]);
                    myRdSap2009Lh.FirstFloorAreaExtension4 = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorAreaExtension4"]);
                    myRdSap2009Lh.SecondFloorAreaExtension4 = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorAreaExtension4"]);
                    myRdSap2009Lh.ThirdFloorAreaExtension4 = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorAreaExtension4"]);
                    myRdSap2009Lh.FourthFloorAreaExtension4 = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorAreaExtension4"]);
                    myRdSap2009Lh.FifthFloorAreaExtension4 = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorAreaExtension4"]);
                    myRdSap2009Lh.SixthFloorAreaExtension4 = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorAreaExtension4"]);
                    myRdSap2009Lh.SeventhFloorAreaExtension4 = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorAreaExtension4"]);
                    myRdSap2009Lh.GroundFloorHeightExtension4 = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorHeightExtension4"]);
                    myRdSap2009Lh.FirstFloorHeightExtension4 = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorHeightExtension4"]);
                    myRdSap2009Lh.SecondFloorHeightExtension4 = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorHeightExtension4"]);
                    myRdSap2009Lh.ThirdFloorHeightExtension4 = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorHeightExtension4"]);
                    myRdSap2009Lh.FourthFloorHeightExtension4 = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorHeightExtension4"]);
                    myRdSap2009Lh.FifthFloorHeightExtension4 = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorHeightExtension4"]);
                    myRdSap2009Lh.SixthFloorHeightExtension4 = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorHeightExtension4"]);
                    myRdSap2009Lh.SeventhFloorHeightExtension4 = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorHeightExtension4"]);
                    myRdSap2009Lh.GroundFloorPerimeterExtension4 = Common.ConvertAdapter.ToDouble(DataRow["GroundFloorPerimeterExtension4"]);
                    myRdSap2009Lh.FirstFloorPerimeterExtension4 = Common.ConvertAdapter.ToDouble(DataRow["FirstFloorPerimeterExtension4"]);
                    myRdSap2009Lh.SecondFloorPerimeterExtension4 = Common.ConvertAdapter.ToDouble(DataRow["SecondFloorPerimeterExtension4"]);
                    myRdSap2009Lh.ThirdFloorPerimeterExtension4 = Common.ConvertAdapter.ToDouble(DataRow["ThirdFloorPerimeterExtension4"]);
                    myRdSap2009Lh.FourthFloorPerimeterExtension4 = Common.ConvertAdapter.ToDouble(DataRow["FourthFloorPerimeterExtension4"]);
                    myRdSap2009Lh.FifthFloorPerimeterExtension4 = Common.ConvertAdapter.ToDouble(DataRow["FifthFloorPerimeterExtension4"]);
                    myRdSap2009Lh.SixthFloorPerimeterExtension4 = Common.ConvertAdapter.ToDouble(DataRow["SixthFloorPerimeterExtension4"]);
                    myRdSap2009Lh.SeventhFloorPerimeterExtension4 = Common.ConvertAdapter.ToDouble(DataRow["SeventhFloorPerimeterExtension4"]);
                    // RoofFloorAreaExtension4 closes the Extension4 geometry and the
                    // building-fabric columns; the second heating system follows.
                    myRdSap2009Lh.RoofFloorAreaExtension4 = Common.ConvertAdapter.ToDouble(DataRow["RoofFloorAreaExtension4"]);
                    /* second heating */
                    myRdSap2009Lh.PrimaryHeatingType1_2 = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingType1_2"]);
                    // The _2 columns mirror the first heating system's names and types: heating
                    // types and boiler identity as text, efficiency and fraction as doubles, codes
                    // as Int32, flags as Booleans. Each _2 name read here must also appear in the
                    // second heating part of the select list, or the lookup fails and is wrapped
                    // like any other error.
                    myRdSap2009Lh.PrimaryHeatingType2_2 = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingType2_2"]);
                    myRdSap2009Lh.BoilerSelect_2 = Common.ConvertAdapter.ToString(DataRow["BoilerSelect_2"]);
                    myRdSap2009Lh.BoilerManufacturer_2 = Common.ConvertAdapter.ToString(DataRow["BoilerManufacturer_2"]);
                    myRdSap2009Lh.BoilerModel_2 = Common.ConvertAdapter.ToString(DataRow["BoilerModel_2"]);
                    myRdSap2009Lh.BoilerVersion_2 = Common.ConvertAdapter.ToString(DataRow["BoilerVersion_2"]);
                    myRdSap2009Lh.PrimaryHeatingType3_2 = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingType3_2"]);
                    myRdSap2009Lh.PrimaryHeatingType4_2 = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingType4_2"]);
                    myRdSap2009Lh.PrimaryHeatingControlType_2 = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingControlType_2"]);
                    myRdSap2009Lh.PrimaryHeatingEmitterType_2 = Common.ConvertAdapter.ToString(DataRow["PrimaryHeatingEmitterType_2"]);
                    myRdSap2009Lh.FanAssistedPresent_2 = Common.ConvertAdapter.ToBoolean(DataRow["FanAssistedPresent_2"]);
                    myRdSap2009Lh.FlueType_2 = Common.ConvertAdapter.ToString(DataRow["FlueType_2"]);
                    // HeatingCodePrimary_2, FuelCodePrimary_2, HeatingCodeControls_2 and
                    // BoilerCode_2 use ToInt32, as their first-system counterparts do.
                    myRdSap2009Lh.HeatingCodePrimary_2 = Common.ConvertAdapter.ToInt32(DataRow["HeatingCodePrimary_2"]);
                    myRdSap2009Lh.FuelCodePrimary_2 = Common.ConvertAdapter.ToInt32(DataRow["FuelCodePrimary_2"]);
                    myRdSap2009Lh.HeatingCodeControls_2 = Common.ConvertAdapter.ToInt32(DataRow["HeatingCodeControls_2"]);
                    myRdSap2009Lh.BoilerCode_2 = Common.ConvertAdapter.ToInt32(DataRow["BoilerCode_2"]);
                    myRdSap2009Lh.BoilerEfficiency_2 = Common.ConvertAdapter.ToDouble(DataRow["BoilerEfficiency_2"]);
                    myRdSap2009Lh.PrimaryHeatingGroup_2 = Common.ConvertAdapter.ToInt32(DataRow["PrimaryHeatingGroup_2"]);
                    myRdSap2009Lh.AutoFanAssisted_2 = Common.ConvertAdapter.ToBoolean(DataRow["AutoFanAssisted_2"]);
                    // NoOfWarmAir_2 uses ToInt16 like NoOfWarmAir, and CondensingBoiler_2 is a
                    // flag like CondensingBoiler.
                    myRdSap2009Lh.NoOfWarmAir_2 = Common.ConvertAdapter.ToInt16(DataRow["NoOfWarmAir_2"]);
                    myRdSap2009Lh.CondensingBoiler_2 = Common.ConvertAdapter.ToBoolean(DataRow["CondensingBoiler_2"]);
                    /* these _ Variables*/
                    myRdSap2009Lh._StoreType_2 = Common.ConvertAdapter.ToString(DataRow["_StoreType_2"]);
                    // The second system's underscore store and boiler fields keep the first
                    // system's types: _StoreVolume_2 as a double, _StoreInsulationThickness_2 as
                    // Int16, and _LastYearOfManufacture_2 as text.
                    myRdSap2009Lh._StoreVolume_2 = Common.ConvertAdapter.ToDouble(DataRow["_StoreVolume_2"]);
                    myRdSap2009Lh._StoreInsulationType_2 = Common.ConvertAdapter.ToString(DataRow["_StoreInsulationType_2"]);
                    myRdSap2009Lh._StoreInsulationThickness_2 = Common.ConvertAdapter.ToInt16(DataRow["_StoreInsulationThickness_2"]);
                    myRdSap2009Lh._LastYearOfManufacture_2 = Common.ConvertAdapter.ToString(DataRow["_LastYearOfManufacture_2"]);
                    myRdSap2009Lh._MainType_2 = Common.ConvertAdapter.ToString(DataRow["_MainType_2"]);
                    myRdSap2009Lh._AutoCombi_2 = Common.ConvertAdapter.ToBoolean(DataRow["_AutoCombi_2"]);
                    myRdSap2009Lh._StorageCombi_2 = Common.ConvertAdapter.ToBoolean(DataRow["_StorageCombi_2"]);
                    myRdSap2009Lh._Combi_2 = Common.ConvertAdapter.ToBoolean(DataRow["_Combi_2"]);
                    myRdSap2009Lh._FlueType_2 = Common.ConvertAdapter.ToString(DataRow["_FlueType_2"]);
                    myRdSap2009Lh._FanAssisted_2 = Common.ConvertAdapter.ToBoolean(DataRow["_FanAssisted_2"]);
                    myRdSap2009Lh._BoilerECase_2 = Common.ConvertAdapter.ToDouble(DataRow["_BoilerECase_2"]);
                    myRdSap2009Lh._BoilerEWater_2 = Common.ConvertAdapter.ToDouble(DataRow["_BoilerEWater_2"]);
                    // BoilerFraction_2 is a double and BoilerDHWOnly_2 a flag; neither has a
                    // first-system counterpart among the columns read.
                    myRdSap2009Lh.BoilerFraction_2 = Common.ConvertAdapter.ToDouble(DataRow["BoilerFraction_2"]);
                    myRdSap2009Lh.BoilerDHWOnly_2 = Common.ConvertAdapter.ToBoolean(DataRow["BoilerDHWOnly_2"]);
                    // HeatingSeparate is a single flag with no _2 form.
                    myRdSap2009Lh.HeatingSeparate = Common.ConvertAdapter.ToBoolean(DataRow["HeatingSeparate"]);
                    /* flat heating and DHW */
                    myRdSap2009Lh.GroundFloorType = Common.ConvertAdapter.ToString(DataRow["GroundFloorType"]);
                    // Ground floor types for the main building and the four extensions are text,
                    // giving five columns in all.
                    myRdSap2009Lh.GroundFloorTypeExtension = Common.ConvertAdapter.ToString(DataRow["GroundFloorTypeExtension"]);
                    myRdSap2009Lh.GroundFloorTypeExtension2 = Common.ConvertAdapter.ToString(DataRow["GroundFloorTypeExtension2"]);
                    myRdSap2009Lh.GroundFloorTypeExtension3 = Common.ConvertAdapter.ToString(DataRow["GroundFloorTypeExtension3"]);
                    myRdSap2009Lh.GroundFloorTypeExtension4 = Common.ConvertAdapter.ToString(DataRow["GroundFloorTypeExtension4"]);
                    // The DHWOnly group mixes text for source, fuel, charging and distribution
                    // type, doubles for the efficiencies and fraction, and Int32 for the heating
                    // and fuel codes, following the same split as the community heating and
                    // heating code columns earlier.
                    myRdSap2009Lh.DHWOnlySource = Common.ConvertAdapter.ToString(DataRow["DHWOnlySource"]);
                    myRdSap2009Lh.DHWOnlyFuel = Common.ConvertAdapter.ToString(DataRow["DHWOnlyFuel"]);
                    myRdSap2009Lh.DHWOnlyHeatEfficiency = Common.ConvertAdapter.ToDouble(DataRow["DHWOnlyHeatEfficiency"]);
                    myRdSap2009Lh.DHWOnlyFraction = Common.ConvertAdapter.ToDouble(DataRow["DHWOnlyFraction"]);
                    myRdSap2009Lh.DHWOnlyElectricalEfficiency = Common.ConvertAdapter.ToDouble(DataRow["DHWOnlyElectricalEfficiency"]);
                    myRdSap2009Lh.DHWOnlyHeatingCode = Common.ConvertAdapter.ToInt32(DataRow["DHWOnlyHeatingCode"]);
                    myRdSap2009Lh.DHWOnlyFuelCode = Common.ConvertAdapter.ToInt32(DataRow["DHWOnlyFuelCode"]);
                    myRdSap2009Lh.DHWOnlyCharging = Common.ConvertAdapter.ToString(DataRow["DHWOnlyCharging"]);
                    myRdSap2009Lh.DHWOnlyMainsDistributionType = Common.ConvertAdapter.ToString(DataRow["DHWOnlyMainsDistributionType"]);
                    // Rooms-in-roof wall insulation thickness is text for the main building and
                    // all four extensions, in line with the other rooms-in-roof thickness fields.
                    myRdSap2009Lh.RoomsInRoofWallInsulationThicknessMain = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofWallInsulationThicknessMain"]);
                    myRdSap2009Lh.RoomsInRoofWallInsulationThicknessExtension = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofWallInsulationThicknessExtension"]);
                    myRdSap2009Lh.RoomsInRoofWallInsulationThicknessExtension2 = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofWallInsulationThicknessExtension2"]);
                    myRdSap2009Lh.RoomsInRoofWallInsulationThicknessExtension3 = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofWallInsulationThicknessExtension3"]);
                    myRdSap2009Lh.RoomsInRoofWallInsulationThicknessExtension4 = Common.ConvertAdapter.ToString(DataRow["RoomsInRoofWallInsulationThicknessExtension4"]);
                    // _ServiceProvision and _HWVessel, and their _2 forms, are text and are read
                    // for both heating systems.
                    myRdSap2009Lh._ServiceProvision = Common.ConvertAdapter.ToString(DataRow["_ServiceProvision"]);
                    myRdSap2009Lh._HWVessel = Common.ConvertAdapter.ToString(DataRow["_HWVessel"]);
                    myRdSap2009Lh._ServiceProvision_2 = Common.ConvertAdapter.ToString(DataRow["_ServiceProvision_2"]);
                    myRdSap2009Lh._HWVessel_2 = Common.ConvertAdapter.ToString(DataRow["_HWVessel_2"]);

                    // CO2EmissionsM2 is a separate double column from CO2emissions read near the
                    // top; both are copied as stored.
                    myRdSap2009Lh.CO2EmissionsM2 = Common.ConvertAdapter.ToDouble(DataRow["CO2EmissionsM2"]);
                    myRdSap2009Lh.ElectricImmersionSeparateCylinder = Common.ConvertAdapter.ToBoolean(DataRow["ElectricImmersionSeparateCylinder"]);
                    // DwellingType3 completes the three dwelling type columns, and FirstFloorType
                    // joins the ground floor type columns as text.
                    myRdSap2009Lh.DwellingType3 = Common.ConvertAdapter.ToString(DataRow["DwellingType3"]);
                    myRdSap2009Lh.FirstFloorType = Common.ConvertAdapter.ToString(DataRow["FirstFloorType"]);
                    // CloneType is a 32-bit integer read as stored.
                    myRdSap2009Lh.CloneType = Common.ConvertAdapter.ToInt32(DataRow["CloneType"]);
                    // Comments is the last column in the select list and is read last here, though
                    // neither order matters for reading since lookups are by name.
                    myRdSap2009Lh.Comments = Common.ConvertAdapter.ToString(DataRow["Comments"]);

                    // Reaching this return means every column was found and converted; the filled
                    // object is handed over and the method keeps no reference to it.
                    return myRdSap2009Lh;
                }
            }
            catch (Exception e)
            {
                // Any exception from GetDataRow, a column lookup or a conversion is wrapped with
                // the exact statement text and the original exception, so the caller receives one
                // exception type and can see which query failed. The original exception is passed
                // in alongside the text, so its details travel with the new exception.
                throw new Common.DataAccessException(sql, e);
            }
        }

    }
}
