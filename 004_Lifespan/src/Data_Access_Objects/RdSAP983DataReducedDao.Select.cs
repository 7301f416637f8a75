/*
 * Loads one property's row from the reduced energy survey table into an RdSAP983DataReduced. It
 * builds a select of named columns filtered by the property code and fetches a single DataRow. It
 * returns null when the row is absent and otherwise copies each column through a ConvertAdapter
 * method. Errors from the query or from any conversion reach the caller only as a
 * DataAccessException.
 */
using System;
using System.Data;
using System.Linq;
using Lifespan.Transfer_Objects;
using Lifespan.Common;


namespace Lifespan.Data_Access_Objects
{
	/// <summary>
	/// Data access of the 983 RdSAP2005-Surveys - Energy Survey - Data Reduced table
	/// </summary>
	public partial class RdSAP983DataReducedDao
	{
		#region Methods
		/// <summary>
		/// Select for the 983 RdSAP2005-Surveys - Energy Survey - Data Reduced table
		/// </summary>
		/// <returns>RdSAP983DataReduced</returns>
		public RdSAP983DataReduced SelectRdSAP983DataReduced(int PropertyCode,SQLServer server)
		{
			// The select list names each column explicitly instead of using "select *". The set
			// and spelling of the columns are therefore fixed by this code, not by whatever the
			// table happens to hold. Columns added to the table later are ignored until they are
			// listed here and mapped below. The table name contains spaces and a hyphen, and
			// several column names start with an underscore, so every identifier is wrapped in
			// square brackets to be read as a single name. The grouped blocks further down mark
			// columns added to the same table over time. They are still read from this single
			// record; there is no separate table or join for them.
			string sql = "select "
			+ "[AgeBandExtension]"
			+ ",[AgeBandMain]"
			+ ",[AgeBandRoof]"
			+ ",[BasementFloorArea]"
			+ ",[BasementFloorHeight]"
			+ ",[BasementFloorPerimeter]"
			+ ",[BasementPresent]"
			+ ",[BlockCorridorType]"
			+ ",[BlockFloorLevel]"
			+ ",[BlockFloorType]"
			+ ",[BlockNoOfStoreys]"
			+ ",[BlockWallLength]"
			+ ",[BoilerEfficiency]"
			+ ",[BoilerManufacturer]"
			+ ",[BoilerModel]"
			+ ",[BoilerSelect]"
			+ ",[BoilerVersion]"
			+ ",[CO2emissions]"
			+ ",[Competency]"
			+ ",[ConservatoryArea]"
			+ ",[ConservatoryDoubleGlazed]"
			+ ",[ConservatoryHeight]"
			+ ",[ConservatoryPerimeter]"
			+ ",[ConservatoryPresent]"
			+ ",[ConsultantName]"
			+ ",[CylinderInsulationThickness]"
			+ ",[CylinderInsulationType]"
			+ ",[CylinderSize]"
			+ ",[CylinderStatPresent]"
			+ ",[DERrating]"
			+ ",[DERvalue]"
			+ ",[DimensionType]"
			+ ",[DoubleGlazingInstalledMain]"
			+ ",[DoubleGlazingPercentageMain]"
			+ ",[DoubleGlazingInstalledExtension]"
			+ ",[DoubleGlazingPercentageExtension]"
			+ ",[DwellingType1]"
			+ ",[DwellingType2]"
			+ ",[EIband]"
			+ ",[EIrating]"
			+ ",[EIvalue]"
			+ ",[EnergyCode]"
			+ ",[EnergyCost]"
			+ ",[FirstFloorArea]"
			+ ",[FirstFloorAreaExtension]"
			+ ",[FirstFloorHeight]"
			+ ",[FirstFloorHeightExtension]"
			+ ",[GroundFloorArea]"
			+ ",[GroundFloorAreaExtension]"
			+ ",[GroundFloorHeight]"
			+ ",[GroundFloorHeightExtension]"
			+ ",[GroundFloorPerimeter]"
			+ ",[GroundFloorPerimeterExtension]"
			+ ",[ImmersionType]"
			+ ",[LELpercentage]"
			+ ",[MainsGasAvailable]"
			+ ",[NoOfOpenChimneys]"
			+ ",[NoOfRooms]"
			+ ",[NoOfStoreys]"
			+ ",[NoOfStoreysExtension]"
			+ ",[PrimaryEnergy]"
			+ ",[PrimaryEnergyM2]"
			+ ",[PrimaryHeatingControlType]"
			+ ",[PrimaryHeatingEmitterType]"
			+ ",[PrimaryHeatingType1]"
			+ ",[PrimaryHeatingType2]"
			+ ",[PrimaryHeatingType3]"
			+ ",[PrimaryHeatingType4]"
			+ ",[PropertyCode]"
			+ ",[PVpercentage]"
			+ ",[PVpresent]"
			+ ",[Region]"
			+ ",[RoofConstructionExtension]"
			+ ",[RoofConstructionMain]"
			+ ",[RoofFloorArea]"
			+ ",[RoofInsulationThicknessExtension]"
			+ ",[RoofInsulationThicknessMain]"
			+ ",[RoofInsulationTypeExtension]"
			+ ",[RoofInsulationTypeMain]"
			+ ",[SAPband]"
			+ ",[SAPrating]"
			+ ",[SAPsystem]"
			+ ",[SAPvalue]"
			+ ",[SAPversion]"
			+ ",[SecondaryHeatingType1]"
			+ ",[SecondaryHeatingType2]"
			+ ",[SecondFloorArea]"
			+ ",[SecondFloorAreaExtension]"
			+ ",[SecondFloorHeight]"
			+ ",[SecondFloorHeightExtension]"
			+ ",[SolarHeatingPresent]"
			+ ",[SurveyDate]"
			+ ",[SurveyorName]"
			+ ",[Telephone]"
			+ ",[TERrating]"
			+ ",[TERvalue]"
			+ ",[ThirdFloorArea]"
			+ ",[ThirdFloorAreaExtension]"
			+ ",[ThirdFloorHeight]"
			+ ",[ThirdFloorHeightExtension]"
			+ ",[VentilationType]"
			+ ",[WallAreaAlt]"
			+ ",[WallConstructionAlt]"
			+ ",[WallConstructionExtension]"
			+ ",[WallConstructionMain]"
			+ ",[WallInsulationAlt]"
			+ ",[WallInsulationExtension]"
			+ ",[WallInsulationMain]"
			+ ",[WallLocationAlt]"
			+ ",[WaterHeatingType]"
			+ ",[WindowAreaMain]"
			+ ",[WindowAreaExtension]"
			+ ",[NoOfOpenFlues]"
			+ ",[NoOfGasFires]"
			+ ",[SolarHeatingCylinderSize]"
			+ ",[BoilerDatabaseVersion]"
			+ ",[BoilerDatabaseDate]"
			+ ",[BoilerCode]"
			+ ",[AutoFanAssisted]"
			+ ",[NoOfWarmAir]"
			+ ",[Updated]"
			+ ",[CHPFuel]"
			+ ",[CommunityHeatingKnown]"
			+ ",[MainsDistributionType]"
			+ ",[CHPFraction]"
			+ ",[CHPElectricalEfficiency]"
			+ ",[CHPHeatEfficiency]"
			+ ",[FlueType]"
			+ ",[FanAssistedPresent]"
			+ ",[MeterType]"
			+ ",[NoOfHeatedRooms]"
			+ ",[FirstFloorPerimeter]"
			+ ",[SecondFloorPerimeter]"
			+ ",[ThirdFloorPerimeter]"
			+ ",[FirstFloorPerimeterExtension]"
			+ ",[SecondFloorPerimeterExtension]"
			+ ",[ThirdFloorPerimeterExtension]"
			+ ",[PrimaryHeatingGroup]"
			+ ",[CondensingBoiler]"
			// Feb 2011 Updates
			+ ",[AgeBandExtension2]"
			+ ",[NoOfStoreysExtension2]"
			+ ",[WallConstructionExtension2]"
			+ ",[WallInsulationExtension2]"
			+ ",[RoofConstructionExtension2]"
			+ ",[RoofInsulationTypeExtension2]"
			+ ",[RoofInsulationThicknessExtension2]"
			+ ",[WindowAreaExtension2]"
			+ ",[DoubleGlazingPercentageExtension2]"
			+ ",[DoubleGlazingInstalledExtension2]"
			+ ",[WindowLocation1]"
			+ ",[WindowLocation2]"
			+ ",[WindowLocation3]"
			+ ",[WindowLocation4]"
			+ ",[WindowLocation5]"
			+ ",[WindowLocation6]"
			+ ",[WindowLocation7]"
			+ ",[WindowLocation8]"
			+ ",[WindowLocation9]"
			+ ",[WindowLocation10]"
			+ ",[WindowLocation11]"
			+ ",[WindowLocation12]"
			+ ",[WindowType1]"
			+ ",[WindowType2]"
			+ ",[WindowType3]"
			+ ",[WindowType4]"
			+ ",[WindowType5]"
			+ ",[WindowType6]"
			+ ",[WindowType7]"
			+ ",[WindowType8]"
			+ ",[WindowType9]"
			+ ",[WindowType10]"
			+ ",[WindowType11]"
			+ ",[WindowType12]"
			+ ",[WindowArea1]"
			+ ",[WindowArea2]"
			+ ",[WindowArea3]"
			+ ",[WindowArea4]"
			+ ",[WindowArea5]"
			+ ",[WindowArea6]"
			+ ",[WindowArea7]"
			+ ",[WindowArea8]"
			+ ",[WindowArea9]"
			+ ",[WindowArea10]"
			+ ",[WindowArea11]"
			+ ",[WindowArea12]"
			+ ",[FourthFloorArea]"
			+ ",[FifthFloorArea]"
			+ ",[SixthFloorArea]"
			+ ",[SeventhFloorArea]"
			+ ",[FourthFloorHeight]"
			+ ",[FifthFloorHeight]"
			+ ",[SixthFloorHeight]"
			+ ",[SeventhFloorHeight]"
			+ ",[FourthFloorPerimeter]"
			+ ",[FifthFloorPerimeter]"
			+ ",[SixthFloorPerimeter]"
			+ ",[SeventhFloorPerimeter]"
			+ ",[FourthFloorAreaExtension]"
			+ ",[FifthFloorAreaExtension]"
			+ ",[SixthFloorAreaExtension]"
			+ ",[SeventhFloorAreaExtension]"
			+ ",[FourthFloorHeightExtension]"
			+ ",[FifthFloorHeightExtension]"
			+ ",[SixthFloorHeightExtension]"
			+ ",[SeventhFloorHeightExtension]"
			+ ",[FourthFloorPerimeterExtension]"
			+ ",[FifthFloorPerimeterExtension]"
			+ ",[SixthFloorPerimeterExtension]"
			+ ",[SeventhFloorPerimeterExtension]"
			+ ",[GroundFloorAreaExtension2]"
			+ ",[FirstFloorAreaExtension2]"
			+ ",[SecondFloorAreaExtension2]"
			+ ",[ThirdFloorAreaExtension2]"
			+ ",[FourthFloorAreaExtension2]"
			+ ",[FifthFloorAreaExtension2]"
			+ ",[SixthFloorAreaExtension2]"
			+ ",[SeventhFloorAreaExtension2]"
			+ ",[GroundFloorHeightExtension2]"
			+ ",[FirstFloorHeightExtension2]"
			+ ",[SecondFloorHeightExtension2]"
			+ ",[ThirdFloorHeightExtension2]"
			+ ",[FourthFloorHeightExtension2]"
			+ ",[FifthFloorHeightExtension2]"
			+ ",[SixthFloorHeightExtension2]"
			+ ",[SeventhFloorHeightExtension2]"
			+ ",[GroundFloorPerimeterExtension2]"
			+ ",[FirstFloorPerimeterExtension2]"
			+ ",[SecondFloorPerimeterExtension2]"
			+ ",[ThirdFloorPerimeterExtension2]"
			+ ",[FourthFloorPerimeterExtension2]"
			+ ",[FifthFloorPerimeterExtension2]"
			+ ",[SixthFloorPerimeterExtension2]"
			+ ",[SeventhFloorPerimeterExtension2]"
			+ ",[DoubleGlazingAreaMain]"
			+ ",[SingleGlazingAreaMain]"
			+ ",[DoubleGlazingAreaExtension]"
			+ ",[SingleGlazingAreaExtension]"
			+ ",[_StoreType]"
			+ ",[_MainType]"
			+ ",[_AutoCombi]"
			+ ",[_StorageCombi]"
			+ ",[_Combi]"
			+ ",[_FlueType]"
			+ ",[_FanAssisted]"
			+ ",[_StoreVolume]"
			+ ",[_StoreInsulationType]"
			+ ",[_StoreInsulationThickness]"
			+ ",[_LastYearOfManufacture]"
			+ ",[Rooflight1]"
			+ ",[Rooflight2]"
			+ ",[Rooflight3]"
			+ ",[Rooflight4]"
			+ ",[Rooflight5]"
			+ ",[Rooflight6]"
			+ ",[Rooflight7]"
			+ ",[Rooflight8]"
			+ ",[Rooflight9]"
			+ ",[Rooflight10]"
			+ ",[Rooflight11]"
			+ ",[Rooflight12]"
			+ ",[AgeBandRoofExtension]"
			+ ",[AgeBandRoofExtension2]"
			+ ",[RoofFloorAreaExtension]"
			+ ",[RoofFloorAreaExtension2]"
			+ ",[HeatingCodePrimary]"
			+ ",[FuelCodePrimary]"
			+ ",[HeatingCodeControls]"
			+ ",[HeatingCodeSecondary]"
			+ ",[FuelCodeSecondary]"
			+ ",[HeatingCodeWater]"
			+ ",[FuelCodeWater]"
			+ ",[WaterHeatingFuel]"
			+ ",[TransactionType]"
			+ ",[ConservatoryType]"
			+ ",[TerrainType]"
			+ ",[WTPresent]"
			+ ",[BasementFloorInsulation]"
			+ ",[GroundFloorConstruction]"
			+ ",[GroundFloorInsulation]"
			+ ",[GroundFloorConstructionExtension]"
			+ ",[GroundFloorInsulationExtension]"
			+ ",[GroundFloorConstructionExtension2]"
			+ ",[GroundFloorInsulationExtension2]"
			+ ",[RoomsInRoofInsulationTypeMain]"
			+ ",[RoomsInRoofInsulationThicknessMain]"
			+ ",[RoomsInRoofInsulationTypeExtension]"
			+ ",[RoomsInRoofInsulationThicknessExtension]"
			+ ",[RoomsInRoofInsulationTypeExtension2]"
			+ ",[RoomsInRoofInsulationThicknessExtension2]"
			+ ",[DoubleGlazingTypeMain]"
			+ ",[DoubleGlazingMultipleMain]"
			+ ",[RoofAccessMain]"
			+ ",[RoofAccessExtension]"
			+ ",[RoofAccessExtension2]"
			+ ",[RoofInsulationExtraMain]"
			+ ",[RoofInsulationExtraExtension]"
			+ ",[RoofInsulationExtraExtension2]"

			//10pt decimal A450
			+ ",[FirstFloorInsulation]"
			+ ",[WelshEPC]"
			+ ",[ScotlandCR]"
			+ ",[ScotlandER]"
			+ ",[PrimaryHeatingType2RDSAP]"
			+ ",[WaterHeatingTypeRDSAP]"

			//10pt decimal A451
			+ ",[WallInsulationEvidenceMain]"
			+ ",[WallInsulationEvidenceExtension]"
			+ ",[WallInsulationEvidenceExtension2]"
			+ ",[WallInsulationEvidenceAlt]"
			+ ",[BasementFloorInsulationEvidence]"
			+ ",[GroundFloorInsulationEvidence]"
			+ ",[FirstFloorInsulationEvidence]"
			+ ",[GroundFloorInsulationEvidenceExtension]"
			+ ",[GroundFloorInsulationEvidenceExtension2]"
			+ ",[RoofInsulationEvidenceMain]"
			+ ",[RoofInsulationEvidenceExtension]"
			+ ",[RoofInsulationEvidenceExtension2]"
			+ ",[RoomsInRoofInsulationEvidenceMain]"
			+ ",[RoomsInRoofInsulationEvidenceExtension]"
			+ ",[RoomsInRoofInsulationEvidenceExtension2]"

			//Doc V1.1 BED2008DAT401-081 project data changes
			+ ",[SAPValueOld]"
			+ ",[EIValueOld]"
			+ ",[EDVersion]"
		    + ",[EDDate]"

			//Doc V1.1 BED2008DAT401-124 - calculation output fabric data...
			+ ",[RPD]"
			+ ",[Addenda1]"
			+ ",[Addenda2]"
			+ ",[Addenda3]"
			+ ",[Addenda4]"
			+ ",[Addenda5]"
			+ ",[Addenda6]"
			+ ",[Addenda7]"
			+ ",[Addenda8]"
			+ ",[Addenda9]"
			+ ",[Addenda10]"

			//Doc V1.1 BED2008DAT401-131 boiler efficiency decimals
			+ ",[_BoilerECase]"
			+ ",[_BoilerEWater]"

			// save comments to database
			+ ",[Comments]"

			+ ",[CloneType]"
			+ " from "
			+ "[983 RdSAP2005-Surveys - Energy Survey - Data Reduced]"
			+ " where ";

			// PropertyCode is an int, so concatenating it writes a plain numeric literal, for
			// example 1234 or -5, with no quotes around it. That matches a numeric key column, and
			// the filter is the only thing that ties the row to one property. Without this line
			// the statement would end in a dangling "where" and fail to parse. If the parameter
			// type ever changes to a string, the value must be passed as a parameter instead. The
			// trailing semicolon ends the statement, so nothing may be appended after this line.
			sql = sql + "[PropertyCode] = " + PropertyCode + ";";

			// The try covers both the query and the mapping. A conversion failure on any single
			// column therefore aborts the whole load, and no half-filled object is returned.
			try
			{
				// The whole row is fetched in one round trip. Every assignment in the initializer
				// then reads from this in-memory DataRow rather than from the database, so the
				// object is built from one consistent snapshot of the record.
				DataRow dr = server.GetDataRow(sql);

				// A missing record is not an error. The method returns null so callers can treat
				// "no reduced survey stored for this property" as its own state and test for it
				// before using any field. A caller that dereferences the result without a null
				// check will fail for properties that have no row yet.
				if (dr == null)
					return null;

				return new RdSAP983DataReduced
				{
					AgeBandExtension = ConvertAdapter.ToString(dr["AgeBandExtension"]),
					AgeBandMain = ConvertAdapter.ToString(dr["AgeBandMain"]),
					AgeBandRoof = ConvertAdapter.ToString(dr["AgeBandRoof"]),
					BasementFloorArea = ConvertAdapter.ToDouble(dr["BasementFloorArea"]),
					BasementFloorHeight = ConvertAdapter.ToDouble(dr["BasementFloorHeight"]),
					BasementFloorPerimeter = ConvertAdapter.ToDouble(dr["BasementFloorPerimeter"]),
					BasementPresent = ConvertAdapter.ToBoolean(dr["BasementPresent"]),
					BlockCorridorType = ConvertAdapter.ToString(dr["BlockCorridorType"]),
					BlockFloorLevel = ConvertAdapter.ToInt16(dr["BlockFloorLevel"]),
					BlockFloorType = ConvertAdapter.ToString(dr["BlockFloorType"]),
					BlockNoOfStoreys = ConvertAdapter.ToInt16(dr["BlockNoOfStoreys"]),
					BlockWallLength = ConvertAdapter.ToDouble(dr["BlockWallLength"]),
					BoilerEfficiency = ConvertAdapter.ToDouble(dr["BoilerEfficiency"]),
					BoilerManufacturer = ConvertAdapter.ToString(dr["BoilerManufacturer"]),
					BoilerModel = ConvertAdapter.ToString(dr["BoilerModel"]),
					BoilerSelect = ConvertAdapter.ToString(dr["BoilerSelect"]),
					BoilerVersion = ConvertAdapter.ToString(dr["BoilerVersion"]),
					CO2emissions = ConvertAdapter.ToDouble(dr["CO2emissions"]),
					Competency = ConvertAdapter.ToString(dr["Competency"]),
					ConservatoryArea = ConvertAdapter.ToDouble(dr["ConservatoryArea"]),
					ConservatoryDoubleGlazed = ConvertAdapter.ToBoolean(dr["ConservatoryDoubleGlazed"]),
					ConservatoryHeight = ConvertAdapter.ToString(dr["ConservatoryHeight"]),
					ConservatoryPerimeter = ConvertAdapter.ToDouble(dr["ConservatoryPerimeter"]),
					ConservatoryPresent = ConvertAdapter.ToBoolean(dr["ConservatoryPresent"]),
					ConsultantName = ConvertAdapter.ToString(dr["ConsultantName"]),
					CylinderInsulationThickness = ConvertAdapter.ToString(dr["CylinderInsulationThickness"]),
					CylinderInsulationType = ConvertAdapter.ToString(dr["CylinderInsulationType"]),
					CylinderSize = ConvertAdapter.ToString(dr["CylinderSize"]),
					CylinderStatPresent = ConvertAdapter.ToBoolean(dr["CylinderStatPresent"]),
					DERrating = ConvertAdapter.ToDouble(dr["DERrating"]),
					DERvalue = ConvertAdapter.ToDouble(dr["DERvalue"]),
					DimensionType = ConvertAdapter.ToString(dr["DimensionType"]),
					DoubleGlazingInstalledMain = ConvertAdapter.ToString(dr["DoubleGlazingInstalledMain"]),
					DoubleGlazingPercentageMain = ConvertAdapter.ToInt16(dr["DoubleGlazingPercentageMain"]),
					DoubleGlazingInstalledExtension = ConvertAdapter.ToString(dr["DoubleGlazingInstalledExtension"]),
					DoubleGlazingPercentageExtension = ConvertAdapter.ToInt16(dr["DoubleGlazingPercentageExtension"]),
					DwellingType1 = ConvertAdapter.ToString(dr["DwellingType1"]),
					DwellingType2 = ConvertAdapter.ToString(dr["DwellingType2"]),
					EIband = ConvertAdapter.ToString(dr["EIband"]),
					EIrating = ConvertAdapter.ToInt16(dr["EIrating"]),
					EIvalue = ConvertAdapter.ToDouble(dr["EIvalue"]),
					EnergyCode = ConvertAdapter.ToInt32(dr["EnergyCode"]),
					EnergyCost = ConvertAdapter.ToDouble(dr["EnergyCost"]),
					FirstFloorArea = ConvertAdapter.ToDouble(dr["FirstFloorArea"]),
					FirstFloorAreaExtension = ConvertAdapter.ToDouble(dr["FirstFloorAreaExtension"]),
					FirstFloorHeight = ConvertAdapter.ToDouble(dr["FirstFloorHeight"]),
					FirstFloorHeightExtension = ConvertAdapter.ToDouble(dr["FirstFloorHeightExtension"]),
					GroundFloorArea = ConvertAdapter.ToDouble(dr["GroundFloorArea"]),
					GroundFloorAreaExtension = ConvertAdapter.ToDouble(dr["GroundFloorAreaExtension"]),
					GroundFloorHeight = ConvertAdapter.ToDouble(dr["GroundFloorHeight"]),
					GroundFloorHeightExtension = ConvertAdapter.ToDouble(dr["GroundFloorHeightExtension"]),
					GroundFloorPerimeter = ConvertAdapter.ToDouble(dr["GroundFloorPerimeter"]),
					GroundFloorPerimeterExtension = ConvertAdapter.ToDouble(dr["GroundFloorPerimeterExtension"]),
					ImmersionType = ConvertAdapter.ToString(dr["ImmersionType"]),
					LELpercentage = ConvertAdapter.ToInt16(dr["LELpercentage"]),
					MainsGasAvailable = ConvertAdapter.ToBoolean(dr["MainsGasAvailable"]),
					NoOfOpenChimneys = ConvertAdapter.ToInt16(dr["NoOfOpenChimneys"]),
					NoOfRooms = ConvertAdapter.ToInt16(dr["NoOfRooms"]),
					NoOfStoreys = ConvertAdapter.ToInt16(dr["NoOfStoreys"]),
					NoOfStoreysExtension = ConvertAdapter.ToInt16(dr["NoOfStoreysExtension"]),
					PrimaryEnergy = ConvertAdapter.ToDouble(dr["PrimaryEnergy"]),
					PrimaryEnergyM2 = ConvertAdapter.ToDouble(dr["PrimaryEnergyM2"]),
					PrimaryHeatingControlType = ConvertAdapter.ToString(dr["PrimaryHeatingControlType"]),
					PrimaryHeatingEmitterType = ConvertAdapter.ToString(dr["PrimaryHeatingEmitterType"]),
					PrimaryHeatingType1 = ConvertAdapter.ToString(dr["PrimaryHeatingType1"]),
					PrimaryHeatingType2 = ConvertAdapter.ToString(dr["PrimaryHeatingType2"]),
					PrimaryHeatingType3 = ConvertAdapter.ToString(dr["PrimaryHeatingType3"]),
					PrimaryHeatingType4 = ConvertAdapter.ToString(dr["PrimaryHeatingType4"]),
					PropertyCode = ConvertAdapter.ToInt32(dr["PropertyCode"]),
					PVpercentage = ConvertAdapter.ToInt16(dr["PVpercentage"]),
					PVpresent = ConvertAdapter.ToBoolean(dr["PVpresent"]),
					Region = ConvertAdapter.ToString(dr["Region"]),
					RoofConstructionExtension = ConvertAdapter.ToString(dr["RoofConstructionExtension"]),
					RoofConstructionMain = ConvertAdapter.ToString(dr["RoofConstructionMain"]),
					RoofFloorArea = ConvertAdapter.ToDouble(dr["RoofFloorArea"]),
					RoofInsulationThicknessExtension = ConvertAdapter.ToString(dr["RoofInsulationThicknessExtension"]),
					RoofInsulationThicknessMain = ConvertAdapter.ToString(dr["RoofInsulationThicknessMain"]),
					RoofInsulationTypeExtension = ConvertAdapter.ToString(dr["RoofInsulationTypeExtension"]),
					RoofInsulationTypeMain = ConvertAdapter.ToString(dr["RoofInsulationTypeMain"]),
					SAPband = ConvertAdapter.ToString(dr["SAPband"]),
					SAPrating = ConvertAdapter.ToInt16(dr["SAPrating"]),
					SAPsystem = ConvertAdapter.ToString(dr["SAPsystem"]),
					SAPvalue = ConvertAdapter.ToDouble(dr["SAPvalue"]),
					SAPversion = ConvertAdapter.ToString(dr["SAPversion"]),
					SecondaryHeatingType1 = ConvertAdapter.ToString(dr["SecondaryHeatingType1"]),
					SecondaryHeatingType2 = ConvertAdapter.ToString(dr["SecondaryHeatingType2"]),
					SecondFloorArea = ConvertAdapter.ToDouble(dr["SecondFloorArea"]),
					SecondFloorAreaExtension = ConvertAdapter.ToDouble(dr["SecondFloorAreaExtension"]),
					SecondFloorHeight = ConvertAdapter.ToDouble(dr["SecondFloorHeight"]),
					SecondFloorHeightExtension = ConvertAdapter.ToDouble(dr["SecondFloorHeightExtension"]),
					SolarHeatingPresent = ConvertAdapter.ToBoolean(dr["SolarHeatingPresent"]),
					SurveyDate = ConvertAdapter.ToNullableDateTime(dr["SurveyDate"]),
					SurveyorName = ConvertAdapter.ToString(dr["SurveyorName"]),
					Telephone = ConvertAdapter.ToString(dr["Telephone"]),
					TERrating = ConvertAdapter.ToDouble(dr["TERrating"]),
					TERvalue = ConvertAdapter.ToDouble(dr["TERvalue"]),
					ThirdFloorArea = ConvertAdapter.ToDouble(dr["ThirdFloorArea"]),
					ThirdFloorAreaExtension = ConvertAdapter.ToDouble(dr["ThirdFloorAreaExtension"]),
					ThirdFloorHeight = ConvertAdapter.ToDouble(dr["ThirdFloorHeight"]),
					ThirdFloorHeightExtension = ConvertAdapter.ToDouble(dr["ThirdFloorHeightExtension"]),
					VentilationType = ConvertAdapter.ToString(dr["VentilationType"]),
					WallAreaAlt = ConvertAdapter.ToDouble(dr["WallAreaAlt"]),
					WallConstructionAlt = ConvertAdapter.ToString(dr["WallConstructionAlt"]),
					WallConstructionExtension = ConvertAdapter.ToString(dr["WallConstructionExtension"]),
					WallConstructionMain = ConvertAdapter.ToString(dr["WallConstructionMain"]),
					WallInsulationAlt = ConvertAdapter.ToString(dr["WallInsulationAlt"]),
					WallInsulationExtension = ConvertAdapter.ToString(dr["WallInsulationExtension"]),
					WallInsulationMain = ConvertAdapter.ToString(dr["WallInsulationMain"]),
					WallLocationAlt = ConvertAdapter.ToString(dr["WallLocationAlt"]),
					WaterHeatingType = ConvertAdapter.ToString(dr["WaterHeatingType"]),
					WindowAreaMain = ConvertAdapter.ToString(dr["WindowAreaMain"]),
					WindowAreaExtension = ConvertAdapter.ToString(dr["WindowAreaExtension"]),
					NoOfOpenFlues = ConvertAdapter.ToInt16(dr["NoOfOpenFlues"]),
					NoOfGasFires = ConvertAdapter.ToInt16(dr["NoOfGasFires"]),
					SolarHeatingCylinderSize = ConvertAdapter.ToDouble(dr["SolarHeatingCylinderSize"]),
					BoilerDatabaseVersion = ConvertAdapter.ToString(dr["BoilerDatabaseVersion"]),
					BoilerDatabaseDate = ConvertAdapter.ToNullableDateTime(dr["BoilerDatabaseDate"]),
					BoilerCode = ConvertAdapter.ToInt32(dr["BoilerCode"]),
					AutoFanAssisted = ConvertAdapter.ToBoolean(dr["AutoFanAssisted"]),
					NoOfWarmAir = ConvertAdapter.ToInt16(dr["NoOfWarmAir"]),
					Updated = ConvertAdapter.ToBoolean(dr["Updated"]),
					CHPFuel = ConvertAdapter.ToString(dr["CHPFuel"]),
					CommunityHeatingKnown = ConvertAdapter.ToBoolean(dr["CommunityHeatingKnown"]),
					MainsDistributionType = ConvertAdapter.ToString(dr["MainsDistributionType"]),
					CHPFraction = ConvertAdapter.ToDouble(dr["CHPFraction"]),
					CHPElectricalEfficiency = ConvertAdapter.ToDouble(dr["CHPElectricalEfficiency"]),
					CHPHeatEfficiency = ConvertAdapter.ToDouble(dr["CHPHeatEfficiency"]),
					FlueType = ConvertAdapter.ToString(dr["FlueType"]),
					FanAssistedPresent = ConvertAdapter.ToBoolean(dr["FanAssistedPresent"]),
					MeterType = ConvertAdapter.ToString(dr["MeterType"]),
					NoOfHeatedRooms = ConvertAdapter.ToInt32(dr["NoOfHeatedRooms"]),
					FirstFloorPerimeter = ConvertAdapter.ToDouble(dr["FirstFloorPerimeter"]),
					SecondFloorPerimeter = ConvertAdapter.ToDouble(dr["SecondFloorPerimeter"]),
					ThirdFloorPerimeter = ConvertAdapter.ToDouble(dr["ThirdFloorPerimeter"]),
					FirstFloorPerimeterExtension = ConvertAdapter.ToDouble(dr["FirstFloorPerimeterExtension"]),
					SecondFloorPerimeterExtension = ConvertAdapter.ToDouble(dr["SecondFloorPerimeterExtension"]),
					ThirdFloorPerimeterExtension = ConvertAdapter.ToDouble(dr["ThirdFloorPerimeterExtension"]),
					PrimaryHeatingGroup = ConvertAdapter.ToInt32(dr["PrimaryHeatingGroup"]),
					CondensingBoiler = ConvertAdapter.ToBoolean(dr["CondensingBoiler"]),
					// Feb 2011 Updates
					AgeBandExtension2 = ConvertAdapter.ToString(dr["AgeBandExtension2"]),
					NoOfStoreysExtension2 = ConvertAdapter.ToInt16(dr["NoOfStoreysExtension2"]),
					WallConstructionExtension2 = ConvertAdapter.ToString(dr["WallConstructionExtension2"]),
					WallInsulationExtension2 = ConvertAdapter.ToString(dr["WallInsulationExtension2"]),
					RoofConstructionExtension2 = ConvertAdapter.ToString(dr["RoofConstructionExtension2"]),
					RoofInsulationTypeExtension2 = ConvertAdapter.ToString(dr["RoofInsulationTypeExtension2"]),
					RoofInsulationThicknessExtension2 = ConvertAdapter.ToString(dr["RoofInsulationThicknessExtension2"]),
					WindowAreaExtension2 = ConvertAdapter.ToString(dr["WindowAreaExtension2"]),
					DoubleGlazingPercentageExtension2 = ConvertAdapter.ToInt16(dr["DoubleGlazingPercentageExtension2"]),
					DoubleGlazingInstalledExtension2 = ConvertAdapter.ToString(dr["DoubleGlazingInstalledExtension2"]),
					WindowLocation1 = ConvertAdapter.ToString(dr["WindowLocation1"]),
					WindowLocation2 = ConvertAdapter.ToString(dr["WindowLocation2"]),
					WindowLocation3 = ConvertAdapter.ToString(dr["WindowLocation3"]),
					WindowLocation4 = ConvertAdapter.ToString(dr["WindowLocation4"]),
					WindowLocation5 = ConvertAdapter.ToString(dr["WindowLocation5"]),
					WindowLocation6 = ConvertAdapter.ToString(dr["WindowLocation6"]),
					WindowLocation7 = ConvertAdapter.ToString(dr["WindowLocation7"]),
					WindowLocation8 = ConvertAdapter.ToString(dr["WindowLocation8"]),
					WindowLocation9 = ConvertAdapter.ToString(dr["WindowLocation9"]),
					WindowLocation10 = ConvertAdapter.ToString(dr["WindowLocation10"]),
					WindowLocation11 = ConvertAdapter.ToString(dr["WindowLocation11"]),
					WindowLocation12 = ConvertAdapter.ToString(dr["WindowLocation12"]),
					WindowType1 = ConvertAdapter.ToString(dr["WindowType1"]),
					WindowType2 = ConvertAdapter.ToString(dr["WindowType2"]),
					WindowType3 = ConvertAdapter.ToString(dr["WindowType3"]),
					WindowType4 = ConvertAdapter.ToString(dr["WindowType4"]),
					WindowType5 = ConvertAdapter.ToString(dr["WindowType5"]),
					WindowType6 = ConvertAdapter.ToString(dr["WindowType6"]),
					WindowType7 = ConvertAdapter.ToString(dr["WindowType7"]),
					WindowType8 = ConvertAdapter.ToString(dr["WindowType8"]),
					WindowType9 = ConvertAdapter.ToString(dr["WindowType9"]),
					WindowType10 = ConvertAdapter.ToString(dr["WindowType10"]),
					WindowType11 = ConvertAdapter.ToString(dr["WindowType11"]),
					WindowType12 = ConvertAdapter.ToString(dr["WindowType12"]),
					WindowArea1 = ConvertAdapter.ToDouble(dr["WindowArea1"]),
					WindowArea2 = ConvertAdapter.ToDouble(dr["WindowArea2"]),
					WindowArea3 = ConvertAdapter.ToDouble(dr["WindowArea3"]),
					WindowArea4 = ConvertAdapter.ToDouble(dr["WindowArea4"]),
					WindowArea5 = ConvertAdapter.ToDouble(dr["WindowArea5"]),
					WindowArea6 = ConvertAdapter.ToDouble(dr["WindowArea6"]),
					WindowArea7 = ConvertAdapter.ToDouble(dr["WindowArea7"]),
					WindowArea8 = ConvertAdapter.ToDouble(dr["WindowArea8"]),
					WindowArea9 = ConvertAdapter.ToDouble(dr["WindowArea9"]),
					WindowArea10 = ConvertAdapter.ToDouble(dr["WindowArea10"]),
					WindowArea11 = ConvertAdapter.ToDouble(dr["WindowArea11"]),
					WindowArea12 = ConvertAdapter.ToDouble(dr["WindowArea12"]),
					FourthFloorArea = ConvertAdapter.ToDouble(dr["FourthFloorArea"]),
					FifthFloorArea = ConvertAdapter.ToDouble(dr["FifthFloorArea"]),
					SixthFloorArea = ConvertAdapter.ToDouble(dr["SixthFloorArea"]),
					SeventhFloorArea = ConvertAdapter.ToDouble(dr["SeventhFloorArea"]),
					FourthFloorHeight = ConvertAdapter.ToDouble(dr["FourthFloorHeight"]),
					FifthFloorHeight = ConvertAdapter.ToDouble(dr["FifthFloorHeight"]),
					SixthFloorHeight = ConvertAdapter.ToDouble(dr["SixthFloorHeight"]),
					SeventhFloorHeight = ConvertAdapter.ToDouble(dr["SeventhFloorHeight"]),
					FourthFloorPerimeter = ConvertAdapter.ToDouble(dr["FourthFloorPerimeter"]),
					FifthFloorPerimeter = ConvertAdapter.ToDouble(dr["FifthFloorPerimeter"]),
					SixthFloorPerimeter = ConvertAdapter.ToDouble(dr["SixthFloorPerimeter"]),
					SeventhFloorPerimeter = ConvertAdapter.ToDouble(dr["SeventhFloorPerimeter"]),
					FourthFloorAreaExtension = ConvertAdapter.ToDouble(dr["FourthFloorAreaExtension"]),
					FifthFloorAreaExtension = ConvertAdapter.ToDouble(dr["FifthFloorAreaExtension"]),
					SixthFloorAreaExtension = ConvertAdapter.ToDouble(dr["SixthFloorAreaExtension"]),
					SeventhFloorAreaExtension = ConvertAdapter.ToDouble(dr["SeventhFloorAreaExtension"]),
					FourthFloorHeightExtension = ConvertAdapter.ToDouble(dr["FourthFloorHeightExtension"]),
					FifthFloorHeightExtension = ConvertAdapter.ToDouble(dr["FifthFloorHeightExtension"]),
					SixthFloorHeightExtension = ConvertAdapter.ToDouble(dr["SixthFloorHeightExtension"]),
					SeventhFloorHeightExtension = ConvertAdapter.ToDouble(dr["SeventhFloorHeightExtension"]),
					FourthFloorPerimeterExtension = ConvertAdapter.ToDouble(dr["FourthFloorPerimeterExtension"]),
					FifthFloorPerimeterExtension = ConvertAdapter.ToDouble(dr["FifthFloorPerimeterExtension"]),
					SixthFloorPerimeterExtension = ConvertAdapter.ToDouble(dr["SixthFloorPerimeterExtension"]),
					SeventhFloorPerimeterExtension = ConvertAdapter.ToDouble(dr["SeventhFloorPerimeterExtension"]),
					GroundFloorAreaExtension2 = ConvertAdapter.ToDouble(dr["GroundFloorAreaExtension2"]),
					FirstFloorAreaExtension2 = ConvertAdapter.ToDouble(dr["FirstFloorAreaExtension2"]),
					SecondFloorAreaExtension2 = ConvertAdapter.ToDouble(dr["SecondFloorAreaExtension2"]),
					ThirdFloorAreaExtension2 = ConvertAdapter.ToDouble(dr["ThirdFloorAreaExtension2"]),
					FourthFloorAreaExtension2 = ConvertAdapter.ToDouble(dr["FourthFloorAreaExtension2"]),
					FifthFloorAreaExtension2 = ConvertAdapter.ToDouble(dr["FifthFloorAreaExtension2"]),
					SixthFloorAreaExtension2 = ConvertAdapter.ToDouble(dr["SixthFloorAreaExtension2"]),
					SeventhFloorAreaExtension2 = ConvertAdapter.ToDouble(dr["SeventhFloorAreaExtension2"]),
					GroundFloorHeightExtension2 = ConvertAdapter.ToDouble(dr["GroundFloorHeightExtension2"]),
					FirstFloorHeightExtension2 = ConvertAdapter.ToDouble(dr["FirstFloorHeightExtension2"]),
					SecondFloorHeightExtension2 = ConvertAdapter.ToDouble(dr["SecondFloorHeightExtension2"]),
					ThirdFloorHeightExtension2 = ConvertAdapter.ToDouble(dr["ThirdFloorHeightExtension2"]),
					FourthFloorHeightExtension2 = ConvertAdapter.ToDouble(dr["FourthFloorHeightExtension2"]),
					FifthFloorHeightExtension2 = ConvertAdapter.ToDouble(dr["FifthFloorHeightExtension2"]),
					SixthFloorHeightExtension2 = ConvertAdapter.ToDouble(dr["SixthFloorHeightExtension2"]),
					SeventhFloorHeightExtension2 = ConvertAdapter.ToDouble(dr["SeventhFloorHeightExtension2"]),
					GroundFloorPerimeterExtension2 = ConvertAdapter.ToDouble(dr["GroundFloorPerimeterExtension2"]),
					FirstFloorPerimeterExtension2 = ConvertAdapter.ToDouble(dr["FirstFloorPerimeterExtension2"]),
					SecondFloorPerimeterExtension2 = ConvertAdapter.ToDouble(dr["SecondFloorPerimeterExtension2"]),
					ThirdFloorPerimeterExtension2 = ConvertAdapter.ToDouble(dr["ThirdFloorPerimeterExtension2"]),
					FourthFloorPerimeterExtension2 = ConvertAdapter.ToDouble(dr["FourthFloorPerimeterExtension2"]),
					FifthFloorPerimeterExtension2 = ConvertAdapter.ToDouble(dr["FifthFloorPerimeterExtension2"]),
					SixthFloorPerimeterExtension2 = ConvertAdapter.ToDouble(dr["SixthFloorPerimeterExtension2"]),
					SeventhFloorPerimeterExtension2 = ConvertAdapter.ToDouble(dr["SeventhFloorPerimeterExtension2"]),
					DoubleGlazingAreaMain = ConvertAdapter.ToDouble(dr["DoubleGlazingAreaMain"]),
					SingleGlazingAreaMain = ConvertAdapter.ToDouble(dr["SingleGlazingAreaMain"]),
					DoubleGlazingAreaExtension = ConvertAdapter.ToDouble(dr["DoubleGlazingAreaExtension"]),
					SingleGlazingAreaExtension = ConvertAdapter.ToDouble(dr["SingleGlazingAreaExtension"]),
					_StoreType = ConvertAdapter.ToString(dr["_StoreType"]),
					_MainType = ConvertAdapter.ToString(dr["_MainType"]),
					_AutoCombi = ConvertAdapter.ToBoolean(dr["_AutoCombi"]),
					_StorageCombi = ConvertAdapter.ToBoolean(dr["_StorageCombi"]),
					_Combi = ConvertAdapter.ToBoolean(dr["_Combi"]),
					_FlueType = ConvertAdapter.ToString(dr["_FlueType"]),
					_FanAssisted = ConvertAdapter.ToBoolean(dr["_FanAssisted"]),
					_StoreVolume = ConvertAdapter.ToDouble(dr["_StoreVolume"]),
					_StoreInsulationType = ConvertAdapter.ToString(dr["_StoreInsulationType"]),
					_StoreInsulationThickness = ConvertAdapter.ToInt16(dr["_StoreInsulationThickness"]),
					_LastYearOfManufacture = ConvertAdapter.ToString(dr["_LastYearOfManufacture"]),
					Rooflight1 = ConvertAdapter.ToBoolean(dr["Rooflight1"]),
					Rooflight2 = ConvertAdapter.ToBoolean(dr["Rooflight2"]),
					Rooflight3 = ConvertAdapter.ToBoolean(dr["Rooflight3"]),
					Rooflight4 = ConvertAdapter.ToBoolean(dr["Rooflight4"]),
					Rooflight5 = ConvertAdapter.ToBoolean(dr["Rooflight5"]),
					Rooflight6 = ConvertAdapter.ToBoolean(dr["Rooflight6"]),
					Rooflight7 = ConvertAdapter.ToBoolean(dr["Rooflight7"]),
					Rooflight8 = ConvertAdapter.ToBoolean(dr["Rooflight8"]),
					Rooflight9 = ConvertAdapter.ToBoolean(dr["Rooflight9"]),
					Rooflight10 = ConvertAdapter.ToBoolean(dr["Rooflight10"]),
					Rooflight11 = ConvertAdapter.ToBoolean(dr["Rooflight11"]),
					Rooflight12 = ConvertAdapter.ToBoolean(dr["Rooflight12"]),
					AgeBandRoofExtension = ConvertAdapter.ToString(dr["AgeBandRoofExtension"]),
					AgeBandRoofExtension2 = ConvertAdapter.ToString(dr["AgeBandRoofExtension2"]),
					RoofFloorAreaExtension = ConvertAdapter.ToDouble(dr["RoofFloorAreaExtension"]),
					RoofFloorAreaExtension2 = ConvertAdapter.ToDouble(dr["RoofFloorAreaExtension2"]),
					HeatingCodePrimary = ConvertAdapter.ToInt32(dr["HeatingCodePrimary"]),
					FuelCodePrimary = ConvertAdapter.ToInt32(dr["FuelCodePrimary"]),
					HeatingCodeControls = ConvertAdapter.ToInt32(dr["HeatingCodeControls"]),
					HeatingCodeSecondary = ConvertAdapter.ToInt32(dr["HeatingCodeSecondary"]),
					FuelCodeSecondary = ConvertAdapter.ToInt32(dr["FuelCodeSecondary"]),
					HeatingCodeWater = ConvertAdapter.ToInt32(dr["HeatingCodeWater"]),
					FuelCodeWater = ConvertAdapter.ToInt32(dr["FuelCodeWater"]),
					WaterHeatingFuel = ConvertAdapter.ToString(dr["WaterHeatingFuel"]),
					TransactionType = ConvertAdapter.ToString(dr["TransactionType"]),
					ConservatoryType = ConvertAdapter.ToString(dr["ConservatoryType"]),
					TerrainType = ConvertAdapter.ToString(dr["TerrainType"]),
					WTPresent = ConvertAdapter.ToBoolean(dr["WTPresent"]),
					BasementFloorInsulation = ConvertAdapter.ToString(dr["BasementFloorInsulation"]),
					GroundFloorConstruction = ConvertAdapter.ToString(dr["GroundFloorConstruction"]),
					GroundFloorInsulation = ConvertAdapter.ToString(dr["GroundFloorInsulation"]),
					GroundFloorConstructionExtension = ConvertAdapter.ToString(dr["GroundFloorConstructionExtension"]),
					GroundFloorInsulationExtension = ConvertAdapter.ToString(dr["GroundFloorInsulationExtension"]),
					GroundFloorConstructionExtension2 = ConvertAdapter.ToString(dr["GroundFloorConstructionExtension2"]),
					GroundFloorInsulationExtension2 = ConvertAdapter.ToString(dr["GroundFloorInsulationExtension2"]),
					RoomsInRoofInsulationTypeMain = ConvertAdapter.ToString(dr["RoomsInRoofInsulationTypeMain"]),
					RoomsInRoofInsulationThicknessMain = ConvertAdapter.ToString(dr["RoomsInRoofInsulationThicknessMain"]),
					RoomsInRoofInsulationTypeExtension = ConvertAdapter.ToString(dr["RoomsInRoofInsulationTypeExtension"]),
					RoomsInRoofInsulationThicknessExtension = ConvertAdapter.ToString(dr["RoomsInRoofInsulationThicknessExtension"]),
					RoomsInRoofInsulationTypeExtension2 = ConvertAdapter.ToString(dr["RoomsInRoofInsulationTypeExtension2"]),
					RoomsInRoofInsulationThicknessExtension2 = ConvertAdapter.ToString(dr["RoomsInRoofInsulationThicknessExtension2"]),
					DoubleGlazingTypeMain = ConvertAdapter.ToString(dr["DoubleGlazingTypeMain"]),
					DoubleGlazingMultipleMain = ConvertAdapter.ToBoolean(dr["DoubleGlazingMultipleMain"]),
					RoofAccessMain = ConvertAdapter.ToBoolean(dr["RoofAccessMain"]),
					RoofAccessExtension = ConvertAdapter.ToBoolean(dr["RoofAccessExtension"]),
					RoofAccessExtension2 = ConvertAdapter.ToBoolean(dr["RoofAccessExtension2"]),
					RoofInsulationExtraMain = ConvertAdapter.ToBoolean(dr["RoofInsulationExtraMain"]),
					RoofInsulationExtraExtension = ConvertAdapter.ToBoolean(dr["RoofInsulationExtraExtension"]),
					RoofInsulationExtraExtension2 = ConvertAdapter.ToBoolean(dr["RoofInsulationExtraExtension2"]),
					
					//10pt decimal A450
					FirstFloorInsulation = ConvertAdapter.ToString(dr["FirstFloorInsulation"]),
					WelshEPC = ConvertAdapter.ToBoolean(dr["WelshEPC"]),
					ScotlandCR = ConvertAdapter.ToBoolean(dr["ScotlandCR"]),
					ScotlandER = ConvertAdapter.ToBoolean(dr["ScotlandER"]),
					PrimaryHeatingType2RDSAP = ConvertAdapter.ToString(dr["PrimaryHeatingType2RDSAP"]),
					WaterHeatingTypeRDSAP = ConvertAdapter.ToString(dr["WaterHeatingTypeRDSAP"]),
					
					//10pt decimal A451
					WallInsulationEvidenceMain = ConvertAdapter.ToString(dr["WallInsulationEvidenceMain"]),
					WallInsulationEvidenceExtension = ConvertAdapter.ToString(dr["WallInsulationEvidenceExtension"]),
					WallInsulationEvidenceExtension2 = ConvertAdapter.ToString(dr["WallInsulationEvidenceExtension2"]),
					WallInsulationEvidenceAlt = ConvertAdapter.ToString(dr["WallInsulationEvidenceAlt"]),
					BasementFloorInsulationEvidence = ConvertAdapter.ToString(dr["BasementFloorInsulationEvidence"]),
					GroundFloorInsulationEvidence = ConvertAdapter.ToString(dr["GroundFloorInsulationEvidence"]),
					FirstFloorInsulationEvidence = ConvertAdapter.ToString(dr["FirstFloorInsulationEvidence"]),
					GroundFloorInsulationEvidenceExtension = ConvertAdapter.ToString(dr["GroundFloorInsulationEvidenceExtension"]),
					GroundFloorInsulationEvidenceExtension2 = ConvertAdapter.ToString(dr["GroundFloorInsulationEvidenceExtension2"]),
					RoofInsulationEvidenceMain = ConvertAdapter.ToString(dr["RoofInsulationEvidenceMain"]),
					RoofInsulationEvidenceExtension = ConvertAdapter.ToString(dr["RoofInsulationEvidenceExtension"]),
					RoofInsulationEvidenceExtension2 = ConvertAdapter.ToString(dr["RoofInsulationEvidenceExtension2"]),
					RoomsInRoofInsulationEvidenceMain = ConvertAdapter.ToString(dr["RoomsInRoofInsulationEvidenceMain"]),
					RoomsInRoofInsulationEvidenceExtension = ConvertAdapter.ToString(dr["RoomsInRoofInsulationEvidenceExtension"]),
					RoomsInRoofInsulationEvidenceExtension2 = ConvertAdapter.ToString(dr["RoomsInRoofInsulationEvidenceExtension2"]),
					
					//Doc V1.1 BED2008DAT401-081 project data changes
					SAPValueOld = ConvertAdapter.ToDouble(dr["SAPValueOld"]),
					EIValueOld = ConvertAdapter.ToDouble(dr["EIValueOld"]),
					EDVersion = ConvertAdapter.ToString(dr["EDVersion"]),
					EDDate = ConvertAdapter.ToNullableDateTime(dr["EDDate"]),

					//Doc V1.1 BED2008DAT401-124 - calculation output fabric data...
					RPD = ConvertAdapter.ToInt32(dr["RPD"]),
					Addenda1 = ConvertAdapter.ToInt32(dr["Addenda1"]),
					Addenda2 = ConvertAdapter.ToInt32(dr["Addenda2"]),
					Addenda3 = ConvertAdapter.ToInt32(dr["Addenda3"]),
					Addenda4 = ConvertAdapter.ToInt32(dr["Addenda4"]),
					Addenda5 = ConvertAdapter.ToInt32(dr["Addenda5"]),
					Addenda6 = ConvertAdapter.ToInt32(dr["Addenda6"]),
					Addenda7 = ConvertAdapter.ToInt32(dr["Addenda7"]),
					Addenda8 = ConvertAdapter.ToInt32(dr["Addenda8"]),
					Addenda9 = ConvertAdapter.ToInt32(dr["Addenda9"]),
					Addenda10 = ConvertAdapter.ToInt32(dr["Addenda10"]),

					//Doc V1.1 BED2008DAT401-131 boiler efficiency decimals
					_BoilerECase = ConvertAdapter.ToDouble(dr["_BoilerECase"]),
					_BoilerEWater = ConvertAdapter.ToDouble(dr["_BoilerEWater"]),

					// save comments to database
					Comments = ConvertAdapter.ToString(dr["Comments"]),
					// allow assessments to be cloned - which option has been selected for cloned house
					CloneType = ConvertAdapter.ToInt32(dr["CloneType"])
				};
			}
			catch (Exception ex)
			{
				// Any failure inside the try, whether from running the query or from converting a
				// column, is rethrown as a DataAccessException that carries the full SQL text and
				// the original exception as its inner cause. Callers see one exception type for
				// every database problem and can log the exact statement, including the property
				// code, that failed. A null result is never turned into an exception here: a
				// missing record leaves through the early return above and never reaches this
				// block.
				throw new DataAccessException(sql, ex);
			}

		}
		#endregion
	}
}
