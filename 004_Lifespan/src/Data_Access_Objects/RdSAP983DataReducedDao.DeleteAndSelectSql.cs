/*
 * Builds and runs the SQL statements that remove or fetch the reduced energy-survey rows for one
 * property in the table [983 RdSAP2005-Surveys - Energy Survey - Data Reduced]. The delete runs
 * right away on the caller's SQLServer object and reports failures as a DataAccessException. The
 * select only returns its SQL text, so the caller decides where and when to run it. Both methods
 * pick rows by [PropertyCode] and name the table with the same literal, so a rename of the table
 * or key column has to be made in both strings.
 */
using System;

namespace Lifespan.Data_Access_Objects
{
    public partial class RdSAP983DataReducedDao
    {
        /// <summary>
        /// Deletes every row whose [PropertyCode] equals the given code, using the connection
        /// object the caller passes in rather than one made here. If no row has that code, the
        /// statement matches nothing. A failure comes back to the caller as a DataAccessException
        /// that carries the SQL text.
        /// </summary>
        public void DeleteRdSAP983DataReduced(int PropertyCode, Lifespan.Common.SQLServer server)
        {
            // The int is turned into its decimal digits by string concatenation, with no quotes
            // around it. For example, PropertyCode 1234 gives "... where [PropertyCode] = 1234;",
            // and -5 gives "= -5;".
            string sqlDelete = "delete from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = " + PropertyCode + ";";
            try
            {
                // The statement is sent through the caller's server object, so it runs in whatever
                // connection or transaction state that object holds.
                server.Execute(sqlDelete);
            }
            catch (Exception e)
            {
                // The exact statement text and the caught exception are passed to the wrapper, so
                // the caller sees which delete failed along with the underlying cause.
                throw new Lifespan.Common.DataAccessException(sqlDelete, e);
            }
        }

        /// <summary>
        /// Returns, and does not run, a query for one property's reduced survey row. It takes a
        /// long, where the delete takes an int, and the number is written into the text the same
        /// way as in the delete.
        /// </summary>
        public string GetSqlSelectRdSAP983DataReduced(long PropertyCode)
        {
			// This is called before the query text is built, and nothing it returns is used in the
			// string that follows.
			Lifespan.Core.Utilities.CreateSqlServer();

            // Each column is named explicitly instead of using "*", so a column added to the table
            // is not returned until it is added to this list. Code that reads the results by
            // column name or position depends on these names and this order. Note that
            // [PropertyCode] is among the returned columns, and the filter uses the same code, for
            // example "where [PropertyCode] = 987654321;".
            string Query = "select [AgeBandExtension],[AgeBandMain],[AgeBandRoof],[BasementFloorArea],[BasementFloorHeight],[BasementFloorPerimeter],[BasementPresent],[BlockCorridorType],[BlockFloorLevel],[BlockFloorType],[BlockNoOfStoreys],[BlockWallLength],[BoilerEfficiency],[BoilerManufacturer],[BoilerModel],[BoilerSelect],[BoilerVersion],[CO2emissions],[Competency],[ConservatoryArea],[ConservatoryDoubleGlazed],[ConservatoryHeight],[ConservatoryPerimeter],[ConservatoryPresent],[ConsultantName],[CylinderInsulationThickness],[CylinderInsulationType],[CylinderSize],[CylinderStatPresent],[DERrating],[DERvalue],[DimensionType],[DoubleGlazingInstalledMain],[DoubleGlazingPercentageMain],[DoubleGlazingInstalledExtension],[DoubleGlazingPercentageExtension],[DwellingType1],[DwellingType2],[EIband],[EIrating],[EIvalue],[EnergyCode],[EnergyCost],[FirstFloorArea],[FirstFloorAreaExtension],[FirstFloorHeight],[FirstFloorHeightExtension],[GroundFloorArea],[GroundFloorAreaExtension],[GroundFloorHeight],[GroundFloorHeightExtension],[GroundFloorPerimeter],[GroundFloorPerimeterExtension],[ImmersionType],[LELpercentage],[MainsGasAvailable],[NoOfOpenChimneys],[NoOfRooms],[NoOfStoreys],[NoOfStoreysExtension],[PrimaryEnergy],[PrimaryEnergyM2],[PrimaryHeatingControlType],[PrimaryHeatingEmitterType],[PrimaryHeatingType1],[PrimaryHeatingType2],[PrimaryHeatingType3],[PrimaryHeatingType4],[PropertyCode],[PVpercentage],[PVpresent],[Region],[RoofConstructionExtension],[RoofConstructionMain],[RoofFloorArea],[RoofInsulationThicknessExtension],[RoofInsulationThicknessMain],[RoofInsulationTypeExtension],[RoofInsulationTypeMain],[SAPband],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingType1],[SecondaryHeatingType2],[SecondFloorArea],[SecondFloorAreaExtension],[SecondFloorHeight],[SecondFloorHeightExtension],[SolarHeatingPresent],[SurveyDate],[SurveyorName],[Telephone],[TERrating],[TERvalue],[ThirdFloorArea],[ThirdFloorAreaExtension],[ThirdFloorHeight],[ThirdFloorHeightExtension],[VentilationType],[WallAreaAlt],[WallConstructionAlt],[WallConstructionExtension],[WallConstructionMain],[WallInsulationAlt],[WallInsulationExtension],[WallInsulationMain],[WallLocationAlt],[WaterHeatingType],[WindowAreaMain],[WindowAreaExtension],[NoOfOpenFlues],[NoOfGasFires],[SolarHeatingCylinderSize],[BoilerDatabaseVersion],[BoilerDatabaseDate],[BoilerCode],[AutoFanAssisted],[NoOfWarmAir],[Updated],[CHPFuel],[CommunityHeatingKnown],[MainsDistributionType],[CHPFraction],[CHPElectricalEfficiency],[CHPHeatEfficiency],[FlueType],[FanAssistedPresent],[MeterType],[NoOfHeatedRooms],[FirstFloorPerimeter],[SecondFloorPerimeter],[ThirdFloorPerimeter],[FirstFloorPerimeterExtension],[SecondFloorPerimeterExtension],[ThirdFloorPerimeterExtension],[PrimaryHeatingGroup],[CondensingBoiler],[AgeBandExtension2],[NoOfStoreysExtension2],[WallConstructionExtension2],[WallInsulationExtension2],[RoofConstructionExtension2],[RoofInsulationTypeExtension2],[RoofInsulationThicknessExtension2],[WindowAreaExtension2],[DoubleGlazingPercentageExtension2],[DoubleGlazingInstalledExtension2],[WindowLocation1],[WindowLocation2],[WindowLocation3],[WindowLocation4],[WindowLocation5],[WindowLocation6],[WindowLocation7],[WindowLocation8],[WindowLocation9],[WindowLocation10],[WindowLocation11],[WindowLocation12],[WindowType1],[WindowType2],[WindowType3],[WindowType4],[WindowType5],[WindowType6],[WindowType7],[WindowType8],[WindowType9],[WindowType10],[WindowType11],[WindowType12],[WindowArea1],[WindowArea2],[WindowArea3],[WindowArea4],[WindowArea5],[WindowArea6],[WindowArea7],[WindowArea8],[WindowArea9],[WindowArea10],[WindowArea11],[WindowArea12],[FourthFloorArea],[FifthFloorArea],[SixthFloorArea],[SeventhFloorArea],[FourthFloorHeight],[FifthFloorHeight],[SixthFloorHeight],[SeventhFloorHeight],[FourthFloorPerimeter],[FifthFloorPerimeter],[SixthFloorPerimeter],[SeventhFloorPerimeter],[FourthFloorAreaExtension],[FifthFloorAreaExtension],[SixthFloorAreaExtension],[SeventhFloorAreaExtension],[FourthFloorHeightExtension],[FifthFloorHeightExtension],[SixthFloorHeightExtension],[SeventhFloorHeightExtension],[FourthFloorPerimeterExtension],[FifthFloorPerimeterExtension],[SixthFloorPerimeterExtension],[SeventhFloorPerimeterExtension],[GroundFloorAreaExtension2],[FirstFloorAreaExtension2],[SecondFloorAreaExtension2],[ThirdFloorAreaExtension2],[FourthFloorAreaExtension2],[FifthFloorAreaExtension2],[SixthFloorAreaExtension2],[SeventhFloorAreaExtension2],[GroundFloorHeightExtension2],[FirstFloorHeightExtension2],[SecondFloorHeightExtension2],[ThirdFloorHeightExtension2],[FourthFloorHeightExtension2],[FifthFloorHeightExtension2],[SixthFloorHeightExtension2],[SeventhFloorHeightExtension2],[GroundFloorPerimeterExtension2],[FirstFloorPerimeterExtension2],[SecondFloorPerimeterExtension2],[ThirdFloorPerimeterExtension2],[FourthFloorPerimeterExtension2],[FifthFloorPerimeterExtension2],[SixthFloorPerimeterExtension2],[SeventhFloorPerimeterExtension2],[DoubleGlazingAreaMain],[SingleGlazingAreaMain],[DoubleGlazingAreaExtension],[SingleGlazingAreaExtension],[_StoreType],[_MainType],[_AutoCombi],[_StorageCombi],[_Combi],[_FlueType],[_FanAssisted],[_StoreVolume],[_StoreInsulationType],[_StoreInsulationThickness],[_LastYearOfManufacture],[Rooflight1],[Rooflight2],[Rooflight3],[Rooflight4],[Rooflight5],[Rooflight6],[Rooflight7],[Rooflight8],[Rooflight9],[Rooflight10],[Rooflight11],[Rooflight12],[AgeBandRoofExtension],[AgeBandRoofExtension2],[RoofFloorAreaExtension],[RoofFloorAreaExtension2],[HeatingCodePrimary],[FuelCodePrimary],[HeatingCodeControls],[HeatingCodeSecondary],[FuelCodeSecondary],[HeatingCodeWater],[FuelCodeWater],[WaterHeatingFuel],[TransactionType],[ConservatoryType],[TerrainType],[WTPresent],[BasementFloorInsulation],[GroundFloorConstruction],[GroundFloorInsulation],[GroundFloorConstructionExtension],[GroundFloorInsulationExtension],[GroundFloorConstructionExtension2],[GroundFloorInsulationExtension2],[RoomsInRoofInsulationTypeMain],[RoomsInRoofInsulationThicknessMain],[RoomsInRoofInsulationTypeExtension],[RoomsInRoofInsulationThicknessExtension],[RoomsInRoofInsulationTypeExtension2],[RoomsInRoofInsulationThicknessExtension2],[DoubleGlazingTypeMain],[DoubleGlazingMultipleMain],[RoofAccessMain],[RoofAccessExtension],[RoofAccessExtension2],[RoofInsulationExtraMain],[RoofInsulationExtraExtension],[RoofInsulationExtraExtension2],[FirstFloorInsulation],[WelshEPC],[ScotlandCR],[ScotlandER],[PrimaryHeatingType2RDSAP],[WaterHeatingTypeRDSAP],[WallInsulationEvidenceMain],[WallInsulationEvidenceExtension],[WallInsulationEvidenceExtension2],[WallInsulationEvidenceAlt],[BasementFloorInsulationEvidence],[GroundFloorInsulationEvidence],[FirstFloorInsulationEvidence],[GroundFloorInsulationEvidenceExtension],[GroundFloorInsulationEvidenceExtension2],[RoofInsulationEvidenceMain],[RoofInsulationEvidenceExtension],[RoofInsulationEvidenceExtension2],[RoomsInRoofInsulationEvidenceMain],[RoomsInRoofInsulationEvidenceExtension],[RoomsInRoofInsulationEvidenceExtension2],[SAPValueOld],[EIValueOld],[EDVersion],[EDDate],[RPD],[Addenda1],[Addenda2],[Addenda3],[Addenda4],[Addenda5],[Addenda6],[Addenda7],[Addenda8],[Addenda9],[Addenda10],[_BoilerECase],[_BoilerEWater],[Comments],[CloneType] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = " + PropertyCode + ";";
            // The caller gets a complete statement that ends in a semicolon and is ready to be
            // executed.
            return Query;
        }
    }
}
