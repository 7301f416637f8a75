/*
 * Inserts one RdSap2009Lh record as a new row of P_Data_RdSAP and returns the identity value the
 * database gives that row. CreateRdSap2009Lh switches the current thread to the invariant culture
 * and builds a single text batch: an INSERT with an explicit column list, then SELECT @@IDENTITY.
 * It restores the caller's culture before anything is executed. The batch then goes to the
 * SQLServer passed in, and its scalar result is converted to int. Failures while executing or
 * converting are rethrown as DataAccessException, which carries the statement text. The class
 * keeps no state between calls, so each call stands alone.
 */
using System.Data.SqlClient;
using System.Globalization;
using System.Threading;
using Lifespan.Common;

namespace Lifespan {
	public partial class RdSap2009LhDao {
		/// <summary>
		/// Builds and runs one insert for the given record and returns the new row's identity as an
		/// int. Both arguments must be non-null. A null record throws a NullReferenceException
		/// while the statement is being built. That happens before the second try block, so it
		/// surfaces as the raw exception and not as DataAccessException, although the finally block
		/// still restores the culture first. A null server fails inside the second try and is
		/// wrapped. Values are written into the SQL text as literals, so the statement's
		/// correctness depends on how each property value turns into text.
		/// </summary>
		public int CreateRdSap2009Lh(RdSap2009Lh rdsap2009lhIn, SQLServer server) {
			// Numbers are written under the invariant culture, so 42.5 stays 42.5 on any host.
			CultureInfo previousCulture = Thread.CurrentThread.CurrentCulture;
			// This changes only the calling thread, and only until the finally block below. It
			// matters because numbers are appended with the + operator, which formats them with
			// the current culture. Under a culture whose decimal separator is a comma, an area of
			// 42.5 would be written as 42,5. The values list would then gain an extra item, and
			// every later value would shift one column to the right. Only CurrentCulture is
			// switched; CurrentUICulture is left alone.
			Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
			// Declared outside the try block so the finished text is still in scope after the
			// culture is restored. That lets it be executed below and passed to
			// DataAccessException if execution fails.
			string sql;
			// The try/finally covers only the text building. The culture is put back whether
			// building succeeds or throws, for example when the record is null or a property
			// getter throws.
			try {
			// The column list and the values list are matched purely by position, so the Nth value
			// lands in the Nth column. A column added, removed or moved in one list needs the same
			// change at the same place in the other, or values go into the wrong columns or the
			// counts stop matching. Values use four forms. Text properties go through
			// SqlHelpers.SafeSqlLiteral and are wrapped in single quotes. Booleans go through
			// ConvertBooleanToBit. Dates are added exactly as ConvertDateSqlString returns them,
			// with no quotes added here. Numbers are appended bare, PropertyCode first.
			sql = "insert into [P_Data_RdSAP] (" +
				"[PropertyCode]" +
				",[AgeBandExtension]" +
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
				",[RHISpaceHeating]" +
				",[RHIWaterHeating]" +
				",[ElectricImmersionOffPeak]" +
				",[Region2]" +
				",[AgeBandExtension3]" +
				",[AgeBandExtension4]" +
				",[AgeBandRoofExtension3]" +
				",[AgeBandRoofExtension4]" +
				",[NoOfStoreysExtension3]" +
				",[NoOfStoreysExtension4]" +
				",[FixedAirConditioningPresent]" +
				",[NoOfLights]" +
				",[NoOfLEL]" +
				",[PVKnown]" +
				",[PVPower]" +
				",[PVOrientation]" +
				",[PVAngle]" +
				",[PVShading]" +
				",[WallConstructionExtension3]" +
				",[WallInsulationExtension3]" +
				",[WallInsulationEvidenceExtension3]" +
				",[WallConstructionExtension4]" +
				",[WallInsulationExtension4]" +
				",[WallInsulationEvidenceExtension4]" +
				",[GroundFloorConstructionExtension3]" +
				",[GroundFloorInsulationExtension3]" +
				",[GroundFloorInsulationEvidenceExtension3]" +
				",[GroundFloorConstructionExtension4]" +
				",[GroundFloorInsulationExtension4]" +
				",[GroundFloorInsulationEvidenceExtension4]" +
				",[RoofConstructionExtension3]" +
				",[RoofAccessExtension3]" +
				",[RoofInsulationTypeExtension3]" +
				",[RoofInsulationThicknessExtension3]" +
				",[RoofInsulationExtraExtension3]" +
				",[RoofInsulationEvidenceExtension3]" +
				",[RoofConstructionExtension4]" +
				",[RoofAccessExtension4]" +
				",[RoofInsulationTypeExtension4]" +
				",[RoofInsulationThicknessExtension4]" +
				",[RoofInsulationExtraExtension4]" +
				",[RoofInsulationEvidenceExtension4]" +
				",[RoomsInRoofInsulationTypeExtension3]" +
				",[RoomsInRoofInsulationThicknessExtension3]" +
				",[RoomsInRoofInsulationEvidenceExtension3]" +
				",[RoomsInRoofInsulationTypeExtension4]" +
				",[RoomsInRoofInsulationThicknessExtension4]" +
				",[RoomsInRoofInsulationEvidenceExtension4]" +
				",[GroundFloorAreaExtension3]" +
				",[FirstFloorAreaExtension3]" +
				",[SecondFloorAreaExtension3]" +
				",[ThirdFloorAreaExtension3]" +
				",[FourthFloorAreaExtension3]" +
				",[FifthFloorAreaExtension3]" +
				",[SixthFloorAreaExtension3]" +
				",[SeventhFloorAreaExtension3]" +
				",[GroundFloorHeightExtension3]" +
				",[FirstFloorHeightExtension3]" +
				",[SecondFloorHeightExtension3]" +
				",[ThirdFloorHeightExtension3]" +
				",[FourthFloorHeightExtension3]" +
				",[FifthFloorHeightExtension3]" +
				",[SixthFloorHeightExtension3]" +
				",[SeventhFloorHeightExtension3]" +
				",[GroundFloorPerimeterExtension3]" +
				",[FirstFloorPerimeterExtension3]" +
				",[SecondFloorPerimeterExtension3]" +
				",[ThirdFloorPerimeterExtension3]" +
				",[FourthFloorPerimeterExtension3]" +
				",[FifthFloorPerimeterExtension3]" +
				",[SixthFloorPerimeterExtension3]" +
				",[SeventhFloorPerimeterExtension3]" +
				",[RoofFloorAreaExtension3]" +
				",[GroundFloorAreaExtension4]" +
				",[FirstFloorAreaExtension4]" +
				",[SecondFloorAreaExtension4]" +
				",[ThirdFloorAreaExtension4]" +
				",[FourthFloorAreaExtension4]" +
				",[FifthFloorAreaExtension4]" +
				",[SixthFloorAreaExtension4]" +
				",[SeventhFloorAreaExtension4]" +
				",[GroundFloorHeightExtension4]" +
				",[FirstFloorHeightExtension4]" +
				",[SecondFloorHeightExtension4]" +
				",[ThirdFloorHeightExtension4]" +
				",[FourthFloorHeightExtension4]" +
				",[FifthFloorHeightExtension4]" +
				",[SixthFloorHeightExtension4]" +
				",[SeventhFloorHeightExtension4]" +
				",[GroundFloorPerimeterExtension4]" +
				",[FirstFloorPerimeterExtension4]" +
				",[SecondFloorPerimeterExtension4]" +
				",[ThirdFloorPerimeterExtension4]" +
				",[FourthFloorPerimeterExtension4]" +
				",[FifthFloorPerimeterExtension4]" +
				",[SixthFloorPerimeterExtension4]" +
				",[SeventhFloorPerimeterExtension4]" +
				",[RoofFloorAreaExtension4]" +
				",[PrimaryHeatingType1_2]" +
				",[PrimaryHeatingType2_2]" +
				",[BoilerSelect_2]" +
				",[BoilerManufacturer_2]" +
				",[BoilerModel_2]" +
				",[BoilerVersion_2]" +
				",[PrimaryHeatingType3_2]" +
				",[PrimaryHeatingType4_2]" +
				",[PrimaryHeatingControlType_2]" +
				",[PrimaryHeatingEmitterType_2]" +
				",[FanAssistedPresent_2]" +
				",[FlueType_2]" +
				",[HeatingCodePrimary_2]" +
				",[FuelCodePrimary_2]" +
				",[HeatingCodeControls_2]" +
				",[BoilerCode_2]" +
				",[BoilerEfficiency_2]" +
				",[PrimaryHeatingGroup_2]" +
				",[AutoFanAssisted_2]" +
				",[NoOfWarmAir_2]" +
				",[CondensingBoiler_2]" +
				",[_StoreType_2]" +
				",[_StoreVolume_2]" +
				",[_StoreInsulationType_2]" +
				",[_StoreInsulationThickness_2]" +
				",[_LastYearOfManufacture_2]" +
				",[_MainType_2]" +
				",[_AutoCombi_2]" +
				",[_StorageCombi_2]" +
				",[_Combi_2]" +
				",[_FlueType_2]" +
				",[_FanAssisted_2]" +
				",[_BoilerECase_2]" +
				",[_BoilerEWater_2]" +
				",[BoilerFraction_2]" +
				",[BoilerDHWOnly_2]" +
				",[HeatingSeparate]" +
				",[GroundFloorType]" +
				",[GroundFloorTypeExtension]" +
				",[GroundFloorTypeExtension2]" +
				",[GroundFloorTypeExtension3]" +
				",[GroundFloorTypeExtension4]" +
				",[DHWOnlySource]" +
				",[DHWOnlyFuel]" +
				",[DHWOnlyHeatEfficiency]" +
				",[DHWOnlyFraction]" +
				",[DHWOnlyElectricalEfficiency]" +
				",[DHWOnlyHeatingCode]" +
				",[DHWOnlyFuelCode]" +
				",[DHWOnlyCharging]" +
				",[DHWOnlyMainsDistributionType]" +
				",[RoomsInRoofWallInsulationThicknessMain]" +
				",[RoomsInRoofWallInsulationThicknessExtension]" +
				",[RoomsInRoofWallInsulationThicknessExtension2]" +
				",[RoomsInRoofWallInsulationThicknessExtension3]" +
				",[RoomsInRoofWallInsulationThicknessExtension4]" +
				",[_ServiceProvision]" +
				",[_HWVessel]" +
				",[_ServiceProvision_2]" +
				",[_HWVessel_2]" +
				",[CO2EmissionsM2]" +
				",[ElectricImmersionSeparateCylinder]" +
				",[DwellingType3]" +
				",[FirstFloorType]" +
				",[CloneType]" +
				",[Comments]" +
				") values (" +
				rdsap2009lhIn.PropertyCode + ", " + "'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.AgeBandExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.AgeBandMain) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.AgeBandRoof) + "' , " +
				rdsap2009lhIn.BasementFloorArea + ", " +
				rdsap2009lhIn.BasementFloorHeight + ", " +
				rdsap2009lhIn.BasementFloorPerimeter + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.BasementPresent) + ", " + "'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BlockCorridorType) + "' , " +
				rdsap2009lhIn.BlockFloorLevel + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BlockFloorType) + "' , " +
				rdsap2009lhIn.BlockNoOfStoreys + ", " +
				rdsap2009lhIn.BlockWallLength + ", " +
				rdsap2009lhIn.BoilerEfficiency + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BoilerManufacturer) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BoilerModel) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BoilerSelect) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BoilerVersion) + "' , " +
				rdsap2009lhIn.CO2emissions + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.Competency) + "' , " +
				rdsap2009lhIn.ConservatoryArea + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.ConservatoryDoubleGlazed) + ", " + "'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.ConservatoryHeight) + "' , " +
				rdsap2009lhIn.ConservatoryPerimeter + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.ConservatoryPresent) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.ConsultantName) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.CylinderInsulationThickness) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.CylinderInsulationType) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.CylinderSize) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.CylinderStatPresent) + ", " +
				rdsap2009lhIn.DERrating + ", " +
				rdsap2009lhIn.DERvalue + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.DimensionType) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.DoubleGlazingInstalledMain) + "' , " +
				rdsap2009lhIn.DoubleGlazingPercentageMain + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.DoubleGlazingInstalledExtension) + "' , " +
				rdsap2009lhIn.DoubleGlazingPercentageExtension + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.DwellingType1) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.DwellingType2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.EIband) + "' , " +
				rdsap2009lhIn.EIrating + ", " +
				rdsap2009lhIn.EIvalue + ", " +
				rdsap2009lhIn.EnergyCost + ", " +
				rdsap2009lhIn.FirstFloorArea + ", " +
				rdsap2009lhIn.FirstFloorAreaExtension + ", " +
				rdsap2009lhIn.FirstFloorHeight + ", " +
				rdsap2009lhIn.FirstFloorHeightExtension + ", " +
				rdsap2009lhIn.GroundFloorArea + ", " +
				rdsap2009lhIn.GroundFloorAreaExtension + ", " +
				rdsap2009lhIn.GroundFloorHeight + ", " +
				rdsap2009lhIn.GroundFloorHeightExtension + ", " +
				rdsap2009lhIn.GroundFloorPerimeter + ", " +
				rdsap2009lhIn.GroundFloorPerimeterExtension + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.ImmersionType) + "' , " +
				rdsap2009lhIn.LELpercentage + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.MainsGasAvailable) + ", " +
				rdsap2009lhIn.NoOfOpenChimneys + ", " +
				rdsap2009lhIn.NoOfRooms + ", " +
				rdsap2009lhIn.NoOfStoreys + ", " +
				rdsap2009lhIn.NoOfStoreysExtension + ", " +
				rdsap2009lhIn.PrimaryEnergy + ", " +
				rdsap2009lhIn.PrimaryEnergyM2 + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingControlType) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingEmitterType) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingType1) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingType2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingType3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingType4) + "' , " +
				rdsap2009lhIn.PVpercentage + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.PVpresent) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.Region) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofConstructionExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofConstructionMain) + "' , " +
				rdsap2009lhIn.RoofFloorArea + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationThicknessExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationThicknessMain) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationTypeExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationTypeMain) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.SAPband) + "' , " +
				rdsap2009lhIn.SAPrating + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.SAPsystem) + "' , " +
				rdsap2009lhIn.SAPvalue + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.SAPversion) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.SecondaryHeatingType1) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.SecondaryHeatingType2) + "' , " +
				rdsap2009lhIn.SecondFloorArea + ", " +
				rdsap2009lhIn.SecondFloorAreaExtension + ", " +
				rdsap2009lhIn.SecondFloorHeight + ", " +
				rdsap2009lhIn.SecondFloorHeightExtension + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.SolarHeatingPresent) + ", " +
				SqlHelpers.ConvertDateSqlString(rdsap2009lhIn.SurveyDate) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.SurveyorName) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.Telephone) + "' , " +
				rdsap2009lhIn.TERrating + ", " +
				rdsap2009lhIn.TERvalue + ", " +
				rdsap2009lhIn.ThirdFloorArea + ", " +
				rdsap2009lhIn.ThirdFloorAreaExtension + ", " +
				rdsap2009lhIn.ThirdFloorHeight + ", " +
				rdsap2009lhIn.ThirdFloorHeightExtension + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.VentilationType) + "' , " +
				rdsap2009lhIn.WallAreaAlt + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallConstructionAlt) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallConstructionExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallConstructionMain) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallInsulationAlt) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallInsulationExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallInsulationMain) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallLocationAlt) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WaterHeatingType) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowAreaMain) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowAreaExtension) + "' , " +
				rdsap2009lhIn.NoOfOpenFlues + ", " +
				rdsap2009lhIn.NoOfGasFires + ", " +
				rdsap2009lhIn.SolarHeatingCylinderSize + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BoilerDatabaseVersion) + "' , " +
				SqlHelpers.ConvertDateSqlString(rdsap2009lhIn.BoilerDatabaseDate) + ", " +
				rdsap2009lhIn.BoilerCode + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.AutoFanAssisted) + ", " +
				rdsap2009lhIn.NoOfWarmAir + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Updated) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.CHPFuel) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.CommunityHeatingKnown) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.MainsDistributionType) + "' , " +
				rdsap2009lhIn.CHPFraction + ", " +
				rdsap2009lhIn.CHPElectricalEfficiency + ", " +
				rdsap2009lhIn.CHPHeatEfficiency + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.FlueType) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.FanAssistedPresent) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.MeterType) + "' , " +
				rdsap2009lhIn.NoOfHeatedRooms + ", " +
				rdsap2009lhIn.FirstFloorPerimeter + ", " +
				rdsap2009lhIn.SecondFloorPerimeter + ", " +
				rdsap2009lhIn.ThirdFloorPerimeter + ", " +
				rdsap2009lhIn.FirstFloorPerimeterExtension + ", " +
				rdsap2009lhIn.SecondFloorPerimeterExtension + ", " +
				rdsap2009lhIn.ThirdFloorPerimeterExtension + ", " +
				rdsap2009lhIn.PrimaryHeatingGroup + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.CondensingBoiler) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.AgeBandExtension2) + "' , " +
				rdsap2009lhIn.NoOfStoreysExtension2 + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallConstructionExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallInsulationExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofConstructionExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationTypeExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationThicknessExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowAreaExtension2) + "' , " +
				rdsap2009lhIn.DoubleGlazingPercentageExtension2 + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.DoubleGlazingInstalledExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowLocation1) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowLocation2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowLocation3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowLocation4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowLocation5) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowLocation6) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowLocation7) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowLocation8) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowLocation9) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowLocation10) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowLocation11) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowLocation12) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowType1) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowType2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowType3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowType4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowType5) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowType6) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowType7) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowType8) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowType9) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowType10) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowType11) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WindowType12) + "' , " +
				rdsap2009lhIn.WindowArea1 + ", " +
				rdsap2009lhIn.WindowArea2 + ", " +
				rdsap2009lhIn.WindowArea3 + ", " +
				rdsap2009lhIn.WindowArea4 + ", " +
				rdsap2009lhIn.WindowArea5 + ", " +
				rdsap2009lhIn.WindowArea6 + ", " +
				rdsap2009lhIn.WindowArea7 + ", " +
				rdsap2009lhIn.WindowArea8 + ", " +
				rdsap2009lhIn.WindowArea9 + ", " +
				rdsap2009lhIn.WindowArea10 + ", " +
				rdsap2009lhIn.WindowArea11 + ", " +
				rdsap2009lhIn.WindowArea12 + ", " +
				rdsap2009lhIn.FourthFloorArea + ", " +
				rdsap2009lhIn.FifthFloorArea + ", " +
				rdsap2009lhIn.SixthFloorArea + ", " +
				rdsap2009lhIn.SeventhFloorArea + ", " +
				rdsap2009lhIn.FourthFloorHeight + ", " +
				rdsap2009lhIn.FifthFloorHeight + ", " +
				rdsap2009lhIn.SixthFloorHeight + ", " +
				rdsap2009lhIn.SeventhFloorHeight + ", " +
				rdsap2009lhIn.FourthFloorPerimeter + ", " +
				rdsap2009lhIn.FifthFloorPerimeter + ", " +
				rdsap2009lhIn.SixthFloorPerimeter + ", " +
				rdsap2009lhIn.SeventhFloorPerimeter + ", " +
				rdsap2009lhIn.FourthFloorAreaExtension + ", " +
				rdsap2009lhIn.FifthFloorAreaExtension + ", " +
				rdsap2009lhIn.SixthFloorAreaExtension + ", " +
				rdsap2009lhIn.SeventhFloorAreaExtension + ", " +
				rdsap2009lhIn.FourthFloorHeightExtension + ", " +
				rdsap2009lhIn.FifthFloorHeightExtension + ", " +
				rdsap2009lhIn.SixthFloorHeightExtension + ", " +
				rdsap2009lhIn.SeventhFloorHeightExtension + ", " +
				rdsap2009lhIn.FourthFloorPerimeterExtension + ", " +
				rdsap2009lhIn.FifthFloorPerimeterExtension + ", " +
				rdsap2009lhIn.SixthFloorPerimeterExtension + ", " +
				rdsap2009lhIn.SeventhFloorPerimeterExtension + ", " +
				rdsap2009lhIn.GroundFloorAreaExtension2 + ", " +
				rdsap2009lhIn.FirstFloorAreaExtension2 + ", " +
				rdsap2009lhIn.SecondFloorAreaExtension2 + ", " +
				rdsap2009lhIn.ThirdFloorAreaExtension2 + ", " +
				rdsap2009lhIn.FourthFloorAreaExtension2 + ", " +
				rdsap2009lhIn.FifthFloorAreaExtension2 + ", " +
				rdsap2009lhIn.SixthFloorAreaExtension2 + ", " +
				rdsap2009lhIn.SeventhFloorAreaExtension2 + ", " +
				rdsap2009lhIn.GroundFloorHeightExtension2 + ", " +
				rdsap2009lhIn.FirstFloorHeightExtension2 + ", " +
				rdsap2009lhIn.SecondFloorHeightExtension2 + ", " +
				rdsap2009lhIn.ThirdFloorHeightExtension2 + ", " +
				rdsap2009lhIn.FourthFloorHeightExtension2 + ", " +
				rdsap2009lhIn.FifthFloorHeightExtension2 + ", " +
				rdsap2009lhIn.SixthFloorHeightExtension2 + ", " +
				rdsap2009lhIn.SeventhFloorHeightExtension2 + ", " +
				rdsap2009lhIn.GroundFloorPerimeterExtension2 + ", " +
				rdsap2009lhIn.FirstFloorPerimeterExtension2 + ", " +
				rdsap2009lhIn.SecondFloorPerimeterExtension2 + ", " +
				rdsap2009lhIn.ThirdFloorPerimeterExtension2 + ", " +
				rdsap2009lhIn.FourthFloorPerimeterExtension2 + ", " +
				rdsap2009lhIn.FifthFloorPerimeterExtension2 + ", " +
				rdsap2009lhIn.SixthFloorPerimeterExtension2 + ", " +
				rdsap2009lhIn.SeventhFloorPerimeterExtension2 + ", " +
				rdsap2009lhIn.DoubleGlazingAreaMain + ", " +
				rdsap2009lhIn.SingleGlazingAreaMain + ", " +
				rdsap2009lhIn.DoubleGlazingAreaExtension + ", " +
				rdsap2009lhIn.SingleGlazingAreaExtension + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._StoreType) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._MainType) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn._AutoCombi) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn._StorageCombi) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn._Combi) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._FlueType) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn._FanAssisted) + ", " +
				rdsap2009lhIn._StoreVolume + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._StoreInsulationType) + "' , " +
				rdsap2009lhIn._StoreInsulationThickness + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._LastYearOfManufacture) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Rooflight1) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Rooflight2) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Rooflight3) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Rooflight4) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Rooflight5) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Rooflight6) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Rooflight7) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Rooflight8) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Rooflight9) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Rooflight10) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Rooflight11) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.Rooflight12) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.AgeBandRoofExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.AgeBandRoofExtension2) + "' , " +
				rdsap2009lhIn.RoofFloorAreaExtension + ", " +
				rdsap2009lhIn.RoofFloorAreaExtension2 + ", " +
				rdsap2009lhIn.HeatingCodePrimary + ", " +
				rdsap2009lhIn.FuelCodePrimary + ", " +
				rdsap2009lhIn.HeatingCodeControls + ", " +
				rdsap2009lhIn.HeatingCodeSecondary + ", " +
				rdsap2009lhIn.FuelCodeSecondary + ", " +
				rdsap2009lhIn.HeatingCodeWater + ", " +
				rdsap2009lhIn.FuelCodeWater + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WaterHeatingFuel) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.TransactionType) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.ConservatoryType) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.TerrainType) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.WTPresent) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BasementFloorInsulation) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorConstruction) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorInsulation) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorConstructionExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorInsulationExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorConstructionExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorInsulationExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationTypeMain) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationThicknessMain) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationTypeExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationThicknessExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationTypeExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationThicknessExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.DoubleGlazingTypeMain) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.DoubleGlazingMultipleMain) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.RoofAccessMain) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.RoofAccessExtension) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.RoofAccessExtension2) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.RoofInsulationExtraMain) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.RoofInsulationExtraExtension) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.RoofInsulationExtraExtension2) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.FirstFloorInsulation) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.WelshEPC) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.ScotlandCR) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.ScotlandER) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingType2RDSAP) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WaterHeatingTypeRDSAP) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallInsulationEvidenceMain) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallInsulationEvidenceExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallInsulationEvidenceExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallInsulationEvidenceAlt) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BasementFloorInsulationEvidence) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorInsulationEvidence) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.FirstFloorInsulationEvidence) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorInsulationEvidenceExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorInsulationEvidenceExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationEvidenceMain) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationEvidenceExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationEvidenceExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationEvidenceMain) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationEvidenceExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationEvidenceExtension2) + "' , " +
				rdsap2009lhIn.SAPValueOld + ", " +
				rdsap2009lhIn.EIValueOld + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.EDVersion) + "' , " +
				SqlHelpers.ConvertDateSqlString(rdsap2009lhIn.EDDate) + ", " +
				rdsap2009lhIn.RPD + ", " +
				rdsap2009lhIn.Addenda1 + ", " +
				rdsap2009lhIn.Addenda2 + ", " +
				rdsap2009lhIn.Addenda3 + ", " +
				rdsap2009lhIn.Addenda4 + ", " +
				rdsap2009lhIn.Addenda5 + ", " +
				rdsap2009lhIn.Addenda6 + ", " +
				rdsap2009lhIn.Addenda7 + ", " +
				rdsap2009lhIn.Addenda8 + ", " +
				rdsap2009lhIn.Addenda9 + ", " +
				rdsap2009lhIn.Addenda10 + ", " +
				rdsap2009lhIn._BoilerECase + ", " +
				rdsap2009lhIn._BoilerEWater + ", " +
				rdsap2009lhIn.RHISpaceHeating + ", " +
				rdsap2009lhIn.RHIWaterHeating + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.ElectricImmersionOffPeak) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.Region2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.AgeBandExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.AgeBandExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.AgeBandRoofExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.AgeBandRoofExtension4) + "' , " +
				rdsap2009lhIn.NoOfStoreysExtension3 + ", " +
				rdsap2009lhIn.NoOfStoreysExtension4 + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.FixedAirConditioningPresent) + ", " +
				rdsap2009lhIn.NoOfLights + ", " +
				rdsap2009lhIn.NoOfLEL + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.PVKnown) + ", " +
				rdsap2009lhIn.PVPower + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PVOrientation) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PVAngle) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PVShading) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallConstructionExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallInsulationExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallInsulationEvidenceExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallConstructionExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallInsulationExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.WallInsulationEvidenceExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorConstructionExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorInsulationExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorInsulationEvidenceExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorConstructionExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorInsulationExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorInsulationEvidenceExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofConstructionExtension3) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.RoofAccessExtension3) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationTypeExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationThicknessExtension3) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.RoofInsulationExtraExtension3) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationEvidenceExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofConstructionExtension4) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.RoofAccessExtension4) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationTypeExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationThicknessExtension4) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.RoofInsulationExtraExtension4) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoofInsulationEvidenceExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationTypeExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationThicknessExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationEvidenceExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationTypeExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationThicknessExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofInsulationEvidenceExtension4) + "' , " +
				rdsap2009lhIn.GroundFloorAreaExtension3 + ", " +
				rdsap2009lhIn.FirstFloorAreaExtension3 + ", " +
				rdsap2009lhIn.SecondFloorAreaExtension3 + ", " +
				rdsap2009lhIn.ThirdFloorAreaExtension3 + ", " +
				rdsap2009lhIn.FourthFloorAreaExtension3 + ", " +
				rdsap2009lhIn.FifthFloorAreaExtension3 + ", " +
				rdsap2009lhIn.SixthFloorAreaExtension3 + ", " +
				rdsap2009lhIn.SeventhFloorAreaExtension3 + ", " +
				rdsap2009lhIn.GroundFloorHeightExtension3 + ", " +
				rdsap2009lhIn.FirstFloorHeightExtension3 + ", " +
				rdsap2009lhIn.SecondFloorHeightExtension3 + ", " +
				rdsap2009lhIn.ThirdFloorHeightExtension3 + ", " +
				rdsap2009lhIn.FourthFloorHeightExtension3 + ", " +
				rdsap2009lhIn.FifthFloorHeightExtension3 + ", " +
				rdsap2009lhIn.SixthFloorHeightExtension3 + ", " +
				rdsap2009lhIn.SeventhFloorHeightExtension3 + ", " +
				rdsap2009lhIn.GroundFloorPerimeterExtension3 + ", " +
				rdsap2009lhIn.FirstFloorPerimeterExtension3 + ", " +
				rdsap2009lhIn.SecondFloorPerimeterExtension3 + ", " +
				rdsap2009lhIn.ThirdFloorPerimeterExtension3 + ", " +
				rdsap2009lhIn.FourthFloorPerimeterExtension3 + ", " +
				rdsap2009lhIn.FifthFloorPerimeterExtension3 + ", " +
				rdsap2009lhIn.SixthFloorPerimeterExtension3 + ", " +
				rdsap2009lhIn.SeventhFloorPerimeterExtension3 + ", " +
				rdsap2009lhIn.RoofFloorAreaExtension3 + ", " +
				rdsap2009lhIn.GroundFloorAreaExtension4 + ", " +
				rdsap2009lhIn.FirstFloorAreaExtension4 + ", " +
				rdsap2009lhIn.SecondFloorAreaExtension4 + ", " +
				rdsap2009lhIn.ThirdFloorAreaExtension4 + ", " +
				rdsap2009lhIn.FourthFloorAreaExtension4 + ", " +
				rdsap2009lhIn.FifthFloorAreaExtension4 + ", " +
				rdsap2009lhIn.SixthFloorAreaExtension4 + ", " +
				rdsap2009lhIn.SeventhFloorAreaExtension4 + ", " +
				rdsap2009lhIn.GroundFloorHeightExtension4 + ", " +
				rdsap2009lhIn.FirstFloorHeightExtension4 + ", " +
				rdsap2009lhIn.SecondFloorHeightExtension4 + ", " +
				rdsap2009lhIn.ThirdFloorHeightExtension4 + ", " +
				rdsap2009lhIn.FourthFloorHeightExtension4 + ", " +
				rdsap2009lhIn.FifthFloorHeightExtension4 + ", " +
				rdsap2009lhIn.SixthFloorHeightExtension4 + ", " +
				rdsap2009lhIn.SeventhFloorHeightExtension4 + ", " +
				rdsap2009lhIn.GroundFloorPerimeterExtension4 + ", " +
				rdsap2009lhIn.FirstFloorPerimeterExtension4 + ", " +
				rdsap2009lhIn.SecondFloorPerimeterExtension4 + ", " +
				rdsap2009lhIn.ThirdFloorPerimeterExtension4 + ", " +
				rdsap2009lhIn.FourthFloorPerimeterExtension4 + ", " +
				rdsap2009lhIn.FifthFloorPerimeterExtension4 + ", " +
				rdsap2009lhIn.SixthFloorPerimeterExtension4 + ", " +
				rdsap2009lhIn.SeventhFloorPerimeterExtension4 + ", " +
				rdsap2009lhIn.RoofFloorAreaExtension4 + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingType1_2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingType2_2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BoilerSelect_2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BoilerManufacturer_2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BoilerModel_2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.BoilerVersion_2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingType3_2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingType4_2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingControlType_2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.PrimaryHeatingEmitterType_2) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.FanAssistedPresent_2) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.FlueType_2) + "' , " +
				rdsap2009lhIn.HeatingCodePrimary_2 + ", " +
				rdsap2009lhIn.FuelCodePrimary_2 + ", " +
				rdsap2009lhIn.HeatingCodeControls_2 + ", " +
				rdsap2009lhIn.BoilerCode_2 + ", " +
				rdsap2009lhIn.BoilerEfficiency_2 + ", " +
				rdsap2009lhIn.PrimaryHeatingGroup_2 + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.AutoFanAssisted_2) + ", " +
				rdsap2009lhIn.NoOfWarmAir_2 + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.CondensingBoiler_2) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._StoreType_2) + "' , " +
				rdsap2009lhIn._StoreVolume_2 + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._StoreInsulationType_2) + "' , " +
				rdsap2009lhIn._StoreInsulationThickness_2 + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._LastYearOfManufacture_2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._MainType_2) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn._AutoCombi_2) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn._StorageCombi_2) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn._Combi_2) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._FlueType_2) + "' , " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn._FanAssisted_2) + ", " +
				rdsap2009lhIn._BoilerECase_2 + ", " +
				rdsap2009lhIn._BoilerEWater_2 + ", " +
				rdsap2009lhIn.BoilerFraction_2 + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.BoilerDHWOnly_2) + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.HeatingSeparate) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorType) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorTypeExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorTypeExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorTypeExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.GroundFloorTypeExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.DHWOnlySource) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.DHWOnlyFuel) + "' , " +
				rdsap2009lhIn.DHWOnlyHeatEfficiency + ", " +
				rdsap2009lhIn.DHWOnlyFraction + ", " +
				rdsap2009lhIn.DHWOnlyElectricalEfficiency + ", " +
				rdsap2009lhIn.DHWOnlyHeatingCode + ", " +
				rdsap2009lhIn.DHWOnlyFuelCode + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.DHWOnlyCharging) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.DHWOnlyMainsDistributionType) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofWallInsulationThicknessMain) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofWallInsulationThicknessExtension) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofWallInsulationThicknessExtension2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofWallInsulationThicknessExtension3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.RoomsInRoofWallInsulationThicknessExtension4) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._ServiceProvision) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._HWVessel) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._ServiceProvision_2) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn._HWVessel_2) + "' , " +
				rdsap2009lhIn.CO2EmissionsM2 + ", " +
				SqlHelpers.ConvertBooleanToBit(rdsap2009lhIn.ElectricImmersionSeparateCylinder) + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.DwellingType3) + "' , " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.FirstFloorType) + "' , " +
				rdsap2009lhIn.CloneType + ", " +
				"'" + SqlHelpers.SafeSqlLiteral(rdsap2009lhIn.Comments) + "' ); SELECT @@IDENTITY;";
			} finally {
				// The restore runs before execution, so ExecuteScalar, the int conversion and any
				// exception handling all run under the caller's own culture again. Only the
				// building of the text sees the invariant culture.
				Thread.CurrentThread.CurrentCulture = previousCulture;
			}

			// Errors from running the batch or converting its result are wrapped here. Errors from
			// building the text, above, are not.
			try {
				// The batch ends with SELECT @@IDENTITY, so the scalar that comes back is the last
				// identity value produced on that connection. It is the new row's key as long as
				// nothing else on the connection inserts into an identity table in between.
				// ConvertAdapter.ToInt32 turns that scalar into the int this method returns.
				return ConvertAdapter.ToInt32(server.ExecuteScalar(sql));
			} catch (System.Exception e) {
				// Catches every exception type and rethrows it with the complete statement text
				// and the original exception as arguments. The caller can then see exactly which
				// literal values were sent when an insert or the identity conversion fails.
				throw new DataAccessException(sql, e);
			}
		}
	}
}
