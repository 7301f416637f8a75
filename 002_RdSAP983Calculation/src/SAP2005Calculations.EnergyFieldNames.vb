' Builds a fixed list of several hundred field names, separated by comma and space, covering
' identifiers and ratings, walls, openings, floors, ventilation, heating, hot water, renewables
' and extension floors. All the work is done by one method on the partial SAP2005Calculations
' class. It takes no arguments and reads no instance state. Each name's position in the returned
' text is the only structure the text has. Topic groups are often split: window and rooflight
' sources, upper-floor perimeters, extra wall and roof types and several pressure-test fields sit
' in later runs, away from their related fields. Option Compare Text makes string comparisons in
' this file case-insensitive and culture-aware.
Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

#Region "Energy "

    ''' <summary>
    ''' Returns the names joined by ", ", with no leading or trailing separator and no brackets, so
    ''' a caller must add any enclosing syntax. The order of the appends is the whole contract:
    ''' inserting or removing one name shifts every later name by one position.
    ''' </summary>
    Public Function FormatEnergyFieldNames() As String

        ' Starting from Nothing works because the & operator treats Nothing as an empty string.
        ' The first append therefore yields "PropertyCode" rather than failing on a null
        ' reference, and no separator is put in front of it.
        Dim sValues As String = Nothing

        sValues &= "PropertyCode"
        ' Every name after the first carries the ", " prefix, so after this append the text is
        ' "PropertyCode, SurveyDate". A name placed above PropertyCode would need its prefix
        ' removed, and PropertyCode would then need one.
        sValues &= ", SurveyDate"

        sValues &= ", SAPversion"
        sValues &= ", SAPsystem"
        sValues &= ", BRegsRegion"

        ' SAP and EI each contribute a value, a rating and a band. The carbon, DER and TER results
        ' that follow supply only two fields each, so these result groups differ in width.
        sValues &= ", SAPValue"
        sValues &= ", SAPRating"
        sValues &= ", SAPBand"

        sValues &= ", EIValue"
        sValues &= ", EIRating"
        sValues &= ", EIBand"

        sValues &= ", CarbonValue"
        sValues &= ", CarbonIndex"

        sValues &= ", DERValue"
        sValues &= ", DERRating"

        sValues &= ", TERValue"
        sValues &= ", TERRating"

        sValues &= ", EnergyCost"

        sValues &= ", PrimaryEnergy"
        sValues &= ", PrimaryEnergyM2"

        sValues &= ", CO2emissions"

        sValues &= ", ElementalCompliance"

        sValues &= ", Structure"

        sValues &= ", NoOfStoreys"

        sValues &= ", NoOfChimneys"
        sValues &= ", NoOfFlues"
        sValues &= ", NoOfFansVents"
        sValues &= ", NoOfGasFires"

        sValues &= ", DraughtLobbyPresent"

        sValues &= ", NoOfShelteredSides"

        ' Measurements
        sValues &= ", WallType1Construction"
        ' Wall types 1 to 3 list Construction, Area, UValue. Wall types 4, 5 and 6 list
        ' Construction, UValue, Area instead, so code that walks wall groups by fixed offset
        ' cannot treat all six alike.
        sValues &= ", WallType1Area"
        sValues &= ", WallType1UValue"

        sValues &= ", WallType2Construction"
        sValues &= ", WallType2Area"
        sValues &= ", WallType2UValue"

        sValues &= ", WallType3Construction"
        sValues &= ", WallType3Area"
        sValues &= ", WallType3UValue"

        ' After the two thermal-bridge flags come twenty values and then twenty lengths as
        ' separate runs, not interleaved by index, so TBlength1 sits twenty positions after
        ' TBvalue1. Descriptions exist only for indices 17 to 20.
        sValues &= ", TBknown"
        sValues &= ", TBtype"
        sValues &= ", TBvalue1"
        sValues &= ", TBvalue2"
        sValues &= ", TBvalue3"
        sValues &= ", TBvalue4"
        sValues &= ", TBvalue5"
        sValues &= ", TBvalue6"
        sValues &= ", TBvalue7"
        sValues &= ", TBvalue8"
        sValues &= ", TBvalue9"
        sValues &= ", TBvalue10"
        sValues &= ", TBvalue11"
        sValues &= ", TBvalue12"
        sValues &= ", TBvalue13"
        sValues &= ", TBvalue14"
        sValues &= ", TBvalue15"
        sValues &= ", TBvalue16"
        sValues &= ", TBvalue17"
        sValues &= ", TBvalue18"
        sValues &= ", TBvalue19"
        sValues &= ", TBvalue20"
        sValues &= ", TBlength1"
        sValues &= ", TBlength2"
        sValues &= ", TBlength3"
        sValues &= ", TBlength4"
        sValues &= ", TBlength5"
        sValues &= ", TBlength6"
        sValues &= ", TBlength7"
        sValues &= ", TBlength8"
        sValues &= ", TBlength9"
        sValues &= ", TBlength10"
        sValues &= ", TBlength11"
        sValues &= ", TBlength12"
        sValues &= ", TBlength13"
        sValues &= ", TBlength14"
        sValues &= ", TBlength15"
        sValues &= ", TBlength16"
        sValues &= ", TBlength17"
        sValues &= ", TBlength18"
        sValues &= ", TBlength19"
        sValues &= ", TBlength20"
        sValues &= ", TBdescription17"
        sValues &= ", TBdescription18"
        sValues &= ", TBdescription19"
        sValues &= ", TBdescription20"

        ' Each of the three door groups has eight fields in the same order, ending with
        ' Description then UValue, so DoorType2Construction sits eight positions after
        ' DoorType1Construction.
        sValues &= ", DoorType1Construction"
        sValues &= ", DoorType1Frame"
        sValues &= ", DoorType1AirGap"
        sValues &= ", DoorType1Coating"
        sValues &= ", DoorType1HalfGlazed"
        sValues &= ", DoorType1Area"
        sValues &= ", DoorType1Description"
        sValues &= ", DoorType1UValue"

        sValues &= ", DoorType2Construction"
        sValues &= ", DoorType2Frame"
        sValues &= ", DoorType2AirGap"
        sValues &= ", DoorType2Coating"
        sValues &= ", DoorType2HalfGlazed"
        sValues &= ", DoorType2Area"
        sValues &= ", DoorType2Description"
        sValues &= ", DoorType2UValue"

        sValues &= ", DoorType3Construction"
        sValues &= ", DoorType3Frame"
        sValues &= ", DoorType3AirGap"
        sValues &= ", DoorType3Coating"
        sValues &= ", DoorType3HalfGlazed"
        sValues &= ", DoorType3Area"
        sValues &= ", DoorType3Description"
        sValues &= ", DoorType3UValue"

        ' Window types 1 to 8 add eight fields each, from Orientation to SolarTransmittanceFactor.
        ' Their Source fields come later as a separate run. Types 9 to 12 instead carry Source
        ' inside their own nine-field blocks, between Area and UValue.
        sValues &= ", WindowType1Orientation"
        sValues &= ", WindowType1Construction"
        sValues &= ", WindowType1Frame"
        sValues &= ", WindowType1AirGap"
        sValues &= ", WindowType1Coating"
        sValues &= ", WindowType1Area"
        sValues &= ", WindowType1UValue"
        sValues &= ", WindowType1SolarTransmittanceFactor"

        sValues &= ", WindowType2Orientation"
        sValues &= ", WindowType2Construction"
        sValues &= ", WindowType2Frame"
        sValues &= ", WindowType2AirGap"
        sValues &= ", WindowType2Coating"
        sValues &= ", WindowType2Area"
        sValues &= ", WindowType2UValue"
        sValues &= ", WindowType2SolarTransmittanceFactor"

        sValues &= ", WindowType3Orientation"
        sValues &= ", WindowType3Construction"
        sValues &= ", WindowType3Frame"
        sValues &= ", WindowType3AirGap"
        sValues &= ", WindowType3Coating"
        sValues &= ", WindowType3Area"
        sValues &= ", WindowType3UValue"
        sValues &= ", WindowType3SolarTransmittanceFactor"

        sValues &= ", WindowType4Orientation"
        sValues &= ", WindowType4Construction"
        sValues &= ", WindowType4Frame"
        sValues &= ", WindowType4AirGap"
        sValues &= ", WindowType4Coating"
        sValues &= ", WindowType4Area"
        sValues &= ", WindowType4UValue"
        sValues &= ", WindowType4SolarTransmittanceFactor"

        sValues &= ", WindowType5Orientation"
        sValues &= ", WindowType5Construction"
        sValues &= ", WindowType5Frame"
        sValues &= ", WindowType5AirGap"
        sValues &= ", WindowType5Coating"
        sValues &= ", WindowType5Area"
        sValues &= ", WindowType5UValue"
        sValues &= ", WindowType5SolarTransmittanceFactor"

        sValues &= ", WindowType6Orientation"
        sValues &= ", WindowType6Construction"
        sValues &= ", WindowType6Frame"
        sValues &= ", WindowType6AirGap"
        sValues &= ", WindowType6Coating"
        sValues &= ", WindowType6Area"
        sValues &= ", WindowType6UValue"
        sValues &= ", WindowType6SolarTransmittanceFactor"

        sValues &= ", WindowType7Orientation"
        sValues &= ", WindowType7Construction"
        sValues &= ", WindowType7Frame"
        sValues &= ", WindowType7AirGap"
        sValues &= ", WindowType7Coating"
        sValues &= ", WindowType7Area"
        sValues &= ", WindowType7UValue"
        sValues &= ", WindowType7SolarTransmittanceFactor"

        sValues &= ", WindowType8Orientation"
        sValues &= ", WindowType8Construction"
        sValues &= ", WindowType8Frame"
        sValues &= ", WindowType8AirGap"
        sValues &= ", WindowType8Coating"
        sValues &= ", WindowType8Area"
        sValues &= ", WindowType8UValue"
        sValues &= ", WindowType8SolarTransmittanceFactor"

        ' Roof types 1 to 3 use the order Construction, Finish, Area, UValue. Roof types 4 to 6
        ' swap the last two, ending with UValue then Area.
        sValues &= ", RoofType1Construction"
        sValues &= ", RoofType1Finish"
        sValues &= ", RoofType1Area"
        sValues &= ", RoofType1UValue"

        sValues &= ", RoofType2Construction"
        sValues &= ", RoofType2Finish"
        sValues &= ", RoofType2Area"
        sValues &= ", RoofType2UValue"

        sValues &= ", RoofType3Construction"
        sValues &= ", RoofType3Finish"
        sValues &= ", RoofType3Area"
        sValues &= ", RoofType3UValue"

        ' The first rooflight has no number in its names, while the second uses the Rooflight2
        ' prefix. Both have nine fields, including an Angle that the window groups lack. Their
        ' Source fields are also appended later with the window sources.
        sValues &= ", RooflightOrientation"
        sValues &= ", RooflightConstruction"
        sValues &= ", RooflightFrame"
        sValues &= ", RooflightAirGap"
        sValues &= ", RooflightCoating"
        sValues &= ", RooflightAngle"
        sValues &= ", RooflightArea"
        sValues &= ", RooflightUValue"
        sValues &= ", RooflightSolarTransmittanceFactor"

        sValues &= ", Rooflight2Orientation"
        sValues &= ", Rooflight2Construction"
        sValues &= ", Rooflight2Frame"
        sValues &= ", Rooflight2AirGap"
        sValues &= ", Rooflight2Coating"
        sValues &= ", Rooflight2Angle"
        sValues &= ", Rooflight2Area"
        sValues &= ", Rooflight2UValue"
        sValues &= ", Rooflight2SolarTransmittanceFactor"

        sValues &= ", Shading"

        ' The ground floor lists area, height, perimeter, insulation type, thickness and U-value.
        ' First to third floors here supply only area and height; their perimeters are appended
        ' after the conservatory fields.
        sValues &= ", GroundFloorArea"

        sValues &= ", GroundFloorHeight"

        sValues &= ", GroundFloorPerimeter"
        sValues &= ", GroundFloorInsulationType"
        sValues &= ", GroundFloorInsulationThickness"
        sValues &= ", GroundFloorUValue"

        sValues &= ", FirstFloorArea"
        sValues &= ", FirstFloorHeight"

        sValues &= ", SecondFloorArea"
        sValues &= ", SecondFloorHeight"

        sValues &= ", ThirdFloorArea"
        sValues &= ", ThirdFloorHeight"

        sValues &= ", LivingRoomArea"

        sValues &= ", OtherDescription"
        sValues &= ", OtherUValue"
        sValues &= ", OtherArea"

        sValues &= ", PercentDraughtStripped"

        ' Infiltration
        sValues &= ", WoodenFloorPresent"
        ' Wooden-floor presence and sealing precede the first pressure-test pair. The assumed,
        ' second-test, design, predicted and date fields for pressure tests are scattered through
        ' later runs rather than kept here.
        sValues &= ", WoodenFloorSealed"

        sValues &= ", PressureTestPresent"
        sValues &= ", PressureTestLeakageRate"

        ' VentilationType and the specific-fan-power flag and value open the ventilation data. The
        ' source, ducting, product and per-room fan fields appear near the end of the list.
        sValues &= ", VentilationType"
        sValues &= ", SFPKnown"
        sValues &= ", SFPValue"

        ' Heating
        sValues &= ", PrimaryHeatingType"
        ' Two primary heating fuel fields sit beside the smokeless-zone flag. PrimaryHeatingGroup
        ' and the heating and fuel code fields are listed much later, apart from this group.
        sValues &= ", SmokelessZone"
        sValues &= ", PrimaryHeatingFuel"
        sValues &= ", PrimaryHeatingFuel2"

        ' Boiler
        sValues &= ", BoilerSelect"
        ' Boiler identification (database version and date, code, manufacturer, model, version)
        ' precedes efficiency, type and options. BoilerBody, BoilerECase, BoilerEWater and
        ' BoilerMainType are added in later runs.
        sValues &= ", BoilerDatabaseVersion"
        sValues &= ", BoilerDatabaseDate"
        sValues &= ", BoilerCode"
        sValues &= ", BoilerManufacturer"
        sValues &= ", BoilerModel"
        sValues &= ", BoilerVersion"

        sValues &= ", BoilerEfficiency"
        sValues &= ", BoilerType"
        sValues &= ", BoilerOptions"

        sValues &= ", HetasApproved"

        sValues &= ", ControlEfficiencyAdjustment"

        sValues &= ", FanAssistedPresent"
        sValues &= ", NoOfFanAssisted"

        sValues &= ", NoOfWarmAir"

        sValues &= ", CompensatorPresent"
        sValues &= ", IntegratedThermalStorePresent"
        sValues &= ", HotWaterThermalStorePresent"
        sValues &= ", UnderfloorHeatingType"
        sValues &= ", MainsDistributionType"
        sValues &= ", HeatingSystemControlType"
        sValues &= ", NoOfPumpsHeated"
        sValues &= ", NoOfPumpsUnheated"

        ' Secondary Heating
        sValues &= ", SecondaryHeatingType"
        ' The gas-fire product fields follow the secondary heating type, and the sub-type comes
        ' after them rather than next to the type. GasFireBody and the secondary HETAS flag are
        ' appended later.
        sValues &= ", GasFireSelect"
        sValues &= ", GasFireManufacturer"
        sValues &= ", GasFireModel"
        sValues &= ", GasFireTestMethod"
        sValues &= ", GasFireEfficiency"

        sValues &= ", SecondaryHeatingSubType"

        ' Water Heating
        sValues &= ", HotWaterHeatingType"
        ' Hot water volume and insulation thickness each have an Other companion, listed directly
        ' after the main field. The storage loss factor sits between insulation type and
        ' thickness.
        sValues &= ", StorageCombinationBoilerAge"
        sValues &= ", HotWaterVolume"
        sValues &= ", OtherHotWaterVolume"
        sValues &= ", CylinderPresent"
        sValues &= ", CylinderStatPresent"
        sValues &= ", WinterOperatingTemperature"

        sValues &= ", HotWaterInsulationType"
        sValues &= ", HotWaterStorageLossFactor"
        sValues &= ", HotWaterInsulationThickness"
        sValues &= ", OtherHotWaterInsulationThickness"

        sValues &= ", StorageCombinationBoiler"
        sValues &= ", ThermalStoreCPSUairingCupboard"
        sValues &= ", HotWaterSystemType"

        sValues &= ", KeepHotFacility"
        sValues &= ", KeepHotElectric"

        ' Solar Heating
        sValues &= ", SolarHeatingPresent"
        ' Collector efficiency and heat loss each pair a Known flag with a value, with the flag
        ' first. Storage volume pairs a type with a value in the same way.
        sValues &= ", SolarHeatingCollectorType"
        sValues &= ", SolarHeatingAreaType"
        sValues &= ", SolarHeatingArea"
        sValues &= ", SolarHeatingZLCEfficiencyKnown"
        sValues &= ", SolarHeatingZLCEfficiency"
        sValues &= ", SolarHeatingCollectorHeatLossKnown"
        sValues &= ", SolarHeatingCollectorHeatLoss"
        sValues &= ", SolarHeatingCollectorOrientation"
        sValues &= ", SolarHeatingCollectorAngle"
        sValues &= ", SolarHeatingShading"
        sValues &= ", SolarHeatingStorageVolumeType"
        sValues &= ", SolarHeatingStorageVolume"
        sValues &= ", SolarHeatingHeatPumpPresent"

        ' The main CHP group lists electrical efficiency before heat efficiency. The DHW-only CHP
        ' pair further down lists heat before electrical, the reverse order.
        sValues &= ", CHPfraction"
        sValues &= ", CHPElectricalEfficiency"
        sValues &= ", CHPHeatEfficiency"

        sValues &= ", NoOfLights"
        sValues &= ", NoOfLowEnergyLights"

        ' PVs
        sValues &= ", PVPresent"
        ' PV presence comes first, then power, orientation, angle and shading. This keeps
        ' orientation before angle, as the rooflight groups do.
        sValues &= ", PVPower"
        sValues &= ", PVOrientation"
        sValues &= ", PVAngle"
        sValues &= ", PVShading"

        ' The NT group here holds description and energy saved and used. The matching fuel saved
        ' and used fields are appended later in the list.
        sValues &= ", NTPresent"
        sValues &= ", NTDescription"
        sValues &= ", NTEnergySaved"
        sValues &= ", NTEnergyUsed"


        ' The IT block holds two window-opening fields, a TMP source and value pair, descriptions
        ' numbered 45 to 48 only, and then 48 Y-values and 48 areas as two separate runs. ITArea1
        ' therefore sits 48 positions after ITYValue1.
        sValues &= ", ITWindowOpening1"
        sValues &= ", ITWindowOpening2"
        sValues &= ", ITTMPSource"
        sValues &= ", ITTMPValue"
        sValues &= ", ITDescription45"
        sValues &= ", ITDescription46"
        sValues &= ", ITDescription47"
        sValues &= ", ITDescription48"
        sValues &= ", ITYValue1"
        sValues &= ", ITYValue2"
        sValues &= ", ITYValue3"
        sValues &= ", ITYValue4"
        sValues &= ", ITYValue5"
        sValues &= ", ITYValue6"
        sValues &= ", ITYValue7"
        sValues &= ", ITYValue8"
        sValues &= ", ITYValue9"
        sValues &= ", ITYValue10"
        sValues &= ", ITYValue11"
        sValues &= ", ITYValue12"
        sValues &= ", ITYValue13"
        sValues &= ", ITYValue14"
        sValues &= ", ITYValue15"
        sValues &= ", ITYValue16"
        sValues &= ", ITYValue17"
        sValues &= ", ITYValue18"
        sValues &= ", ITYValue19"
        sValues &= ", ITYValue20"
        sValues &= ", ITYValue21"
        sValues &= ", ITYValue22"
        sValues &= ", ITYValue23"
        sValues &= ", ITYValue24"
        sValues &= ", ITYValue25"
        sValues &= ", ITYValue26"
        sValues &= ", ITYValue27"
        sValues &= ", ITYValue28"
        sValues &= ", ITYValue29"
        sValues &= ", ITYValue30"
        sValues &= ", ITYValue31"
        sValues &= ", ITYValue32"
        sValues &= ", ITYValue33"
        sValues &= ", ITYValue34"
        sValues &= ", ITYValue35"
        sValues &= ", ITYValue36"
        sValues &= ", ITYValue37"
        sValues &= ", ITYValue38"
        sValues &= ", ITYValue39"
        sValues &= ", ITYValue40"
        sValues &= ", ITYValue41"
        sValues &= ", ITYValue42"
        sValues &= ", ITYValue43"
        sValues &= ", ITYValue44"
        sValues &= ", ITYValue45"
        sValues &= ", ITYValue46"
        sValues &= ", ITYValue47"
        sValues &= ", ITYValue48"
        sValues &= ", ITArea1"
        sValues &= ", ITArea2"
        sValues &= ", ITArea3"
        sValues &= ", ITArea4"
        sValues &= ", ITArea5"
        sValues &= ", ITArea6"
        sValues &= ", ITArea7"
        sValues &= ", ITArea8"
        sValues &= ", ITArea9"
        sValues &= ", ITArea10"
        sValues &= ", ITArea11"
        sValues &= ", ITArea12"
        sValues &= ", ITArea13"
        sValues &= ", ITArea14"
        sValues &= ", ITArea15"
        sValues &= ", ITArea16"
        sValues &= ", ITArea17"
        sValues &= ", ITArea18"
        sValues &= ", ITArea19"
        sValues &= ", ITArea20"
        sValues &= ", ITArea21"
        sValues &= ", ITArea22"
        sValues &= ", ITArea23"
        sValues &= ", ITArea24"
        sValues &= ", ITArea25"
        sValues &= ", ITArea26"
        sValues &= ", ITArea27"
        sValues &= ", ITArea28"
        sValues &= ", ITArea29"
        sValues &= ", ITArea30"
        sValues &= ", ITArea31"
        sValues &= ", ITArea32"
        sValues &= ", ITArea33"
        sValues &= ", ITArea34"
        sValues &= ", ITArea35"
        sValues &= ", ITArea36"
        sValues &= ", ITArea37"
        sValues &= ", ITArea38"
        sValues &= ", ITArea39"
        sValues &= ", ITArea40"
        sValues &= ", ITArea41"
        sValues &= ", ITArea42"
        sValues &= ", ITArea43"
        sValues &= ", ITArea44"
        sValues &= ", ITArea45"
        sValues &= ", ITArea46"
        sValues &= ", ITArea47"
        sValues &= ", ITArea48"
        sValues &= ", ITCurtains"
        sValues &= ", ITPercentage"
        ' Overhang width and depth alternate by index for eight entries, then two R-suffixed pairs
        ' follow. ITRegion, ITConstruction, ITRating and ITBand close the block, while
        ' ITOrientation and the ACH pair sit elsewhere.
        sValues &= ", ITOverhangWidth1"
        sValues &= ", ITOverhangDepth1"
        sValues &= ", ITOverhangWidth2"
        sValues &= ", ITOverhangDepth2"
        sValues &= ", ITOverhangWidth3"
        sValues &= ", ITOverhangDepth3"
        sValues &= ", ITOverhangWidth4"
        sValues &= ", ITOverhangDepth4"
        sValues &= ", ITOverhangWidth5"
        sValues &= ", ITOverhangDepth5"
        sValues &= ", ITOverhangWidth6"
        sValues &= ", ITOverhangDepth6"
        sValues &= ", ITOverhangWidth7"
        sValues &= ", ITOverhangDepth7"
        sValues &= ", ITOverhangWidth8"
        sValues &= ", ITOverhangDepth8"
        sValues &= ", ITOverhangWidth1R"
        sValues &= ", ITOverhangDepth1R"
        sValues &= ", ITOverhangWidth2R"
        sValues &= ", ITOverhangDepth2R"
        sValues &= ", ITRegion"
        sValues &= ", ITConstruction"
        sValues &= ", ITRating"
        sValues &= ", ITBand"

        ' Comments and DwellingType sit between the IT block and wall type 4. A separate
        ' DwellingType2 appears much further down.
        sValues &= ", Comments"

        sValues &= ", DwellingType"


        ' Wall type 4 is placed after the IT block and wall types 5 and 6 further down, so none of
        ' them is adjacent to types 1 to 3.
        sValues &= ", WallType4Construction"
        sValues &= ", WallType4UValue"
        sValues &= ", WallType4Area"


        sValues &= ", RoofType4Construction"
        sValues &= ", RoofType4Finish"
        sValues &= ", RoofType4UValue"
        sValues &= ", RoofType4Area"

        ' Walls
        sValues &= ", BasementPresent"

        ' The basement floor U-value, area and height come before the basement wall pair. The
        ' basement floor perimeter and insulation fields are appended after wall type 5.
        sValues &= ", BasementFloorUValue"

        sValues &= ", BasementFloorArea"
        sValues &= ", BasementFloorHeight"


        sValues &= ", BasementWallUValue"
        sValues &= ", BasementWallArea"

        ' The second ground floor and the exposed floor each list insulation type, thickness,
        ' U-value, perimeter, area and height. The main ground floor puts area and height first
        ' instead.
        sValues &= ", GroundFloor2InsulationType"
        sValues &= ", GroundFloor2InsulationThickness"
        sValues &= ", GroundFloor2UValue"
        sValues &= ", GroundFloor2Perimeter"
        sValues &= ", GroundFloor2Area"
        sValues &= ", GroundFloor2Height"

        sValues &= ", ExposedFloorInsulationType"
        sValues &= ", ExposedFloorInsulationThickness"
        sValues &= ", ExposedFloorUValue"
        sValues &= ", ExposedFloorPerimeter"
        sValues &= ", ExposedFloorArea"
        sValues &= ", ExposedFloorHeight"

        ' Measurements
        sValues &= ", PressureTestAssumed"
        ' PressureTestAssumed is listed here with the second test's leakage rate, far from
        ' PressureTestAssumedLeakageRate further down.
        sValues &= ", PressureTest2LeakageRate"

        ' Boiler
        sValues &= ", BoilerBody"
        sValues &= ", BoilerECase"
        sValues &= ", BoilerEWater"

        sValues &= ", GasFireBody"
        sValues &= ", SecondaryHeatingHetasApproved"

        sValues &= ", SolarHeatingSummerImmersionPresent"

        sValues &= ", Competency"


        sValues &= ", PrimaryHeatingGroup"

        ' TBYValue has two counterparts, TBYValueExtension1 and TBYValueExtension2, which are
        ' listed later just before the extension ground floors.
        sValues &= ", TBYValue"

        sValues &= ", MVHRKnown"
        sValues &= ", MVHRValue"

        ' openings
        sValues &= ", WindowType1Source"
        ' The Source fields for window types 1 to 8 and both rooflights form one run of ten names
        ' in type order, detached from the fields of each opening.
        sValues &= ", WindowType2Source"
        sValues &= ", WindowType3Source"
        sValues &= ", WindowType4Source"
        sValues &= ", WindowType5Source"
        sValues &= ", WindowType6Source"
        sValues &= ", WindowType7Source"
        sValues &= ", WindowType8Source"

        sValues &= ", RooflightSource"
        sValues &= ", Rooflight2Source"

        sValues &= ", PressureTest2Date"

        sValues &= ", PressureTestDesignLeakageRate"

        sValues &= ", ITACHSource"
        sValues &= ", ITACHValue"

        sValues &= ", TimerPresent"
        sValues &= ", HotWaterStorageLossKnown"

        sValues &= ", SummerImmersionPresent"
        sValues &= ", RadiatorsPresent"

        sValues &= ", NTFuelSaved"
        sValues &= ", NTFuelUsed"

        sValues &= ", OilPumpType"

        sValues &= ", PressureTest2Present"
        sValues &= ", PressureTestAssumedLeakageRate"
        sValues &= ", PressureTestPredicted"
        sValues &= ", BoilerMainType"
        sValues &= ", PressureTestDate"


        ' The extension data starts here. Each of the two extension ground floors has six fields,
        ' in the same order as the main ground floor: area, height, perimeter, insulation type,
        ' thickness and U-value.
        sValues &= ", TBYValueExtension1"
        sValues &= ", TBYValueExtension2"

        sValues &= ", GroundFloorAreaExtension"
        sValues &= ", GroundFloorHeightExtension"

        sValues &= ", GroundFloorPerimeterExtension"

        sValues &= ", GroundFloorInsulationTypeExtension"
        sValues &= ", GroundFloorInsulationThicknessExtension"
        sValues &= ", GroundFloorUValueExtension"

        sValues &= ", GroundFloorAreaExtension2"
        sValues &= ", GroundFloorHeightExtension2"

        sValues &= ", GroundFloorPerimeterExtension2"

        sValues &= ", GroundFloorInsulationTypeExtension2"
        sValues &= ", GroundFloorInsulationThicknessExtension2"
        sValues &= ", GroundFloorUValueExtension2"

        ' The conservatory floor follows the main ground floor order, after a double-glazed flag.
        ' Its wall and roof each add an area and U-value pair, with area first.
        sValues &= ", ConservatoryDoubleGlazed"

        sValues &= ", ConservatoryFloorArea"
        sValues &= ", ConservatoryFloorHeight"

        sValues &= ", ConservatoryFloorPerimeter"

        sValues &= ", ConservatoryFloorInsulationType"
        sValues &= ", ConservatoryFloorInsulationThickness"

        sValues &= ", ConservatoryFloorUValue"

        sValues &= ", ConservatoryWallArea"
        sValues &= ", ConservatoryWallUValue"

        sValues &= ", ConservatoryRoofArea"
        sValues &= ", ConservatoryRoofUValue"


        ' Perimeters for the first to third floors are appended here, apart from their area and
        ' height. From the fourth floor on, each floor's area, height and perimeter are listed
        ' together.
        sValues &= ", FirstFloorPerimeter"

        sValues &= ", SecondFloorPerimeter"

        sValues &= ", ThirdFloorPerimeter"

        ' New Flors to SAP 9.83
        sValues &= ", FourthFloorArea"
        ' Fourth to seventh floors each add area, height and perimeter in that order. The roof
        ' floor gets only area and height, with no perimeter.
        sValues &= ", FourthFloorHeight"

        sValues &= ", FourthFloorPerimeter"

        sValues &= ", FifthFloorArea"
        sValues &= ", FifthFloorHeight"

        sValues &= ", FifthFloorPerimeter"

        sValues &= ", SixthFloorArea"
        sValues &= ", SixthFloorHeight"

        sValues &= ", SixthFloorPerimeter"

        sValues &= ", SeventhFloorArea"
        sValues &= ", SeventhFloorHeight"

        sValues &= ", SeventhFloorPerimeter"

        sValues &= ", RoofFloorArea"
        sValues &= ", RoofFloorHeight"

        ' Extension Floors
        sValues &= ", FirstFloorAreaExtension"
        ' The first extension lists first to seventh floors with three fields each in area,
        ' height, perimeter order, giving 21 names. Its roof floor is appended after roof type 6.
        sValues &= ", FirstFloorHeightExtension"
        sValues &= ", FirstFloorPerimeterExtension"

        sValues &= ", SecondFloorAreaExtension"
        sValues &= ", SecondFloorHeightExtension"
        sValues &= ", SecondFloorPerimeterExtension"

        sValues &= ", ThirdFloorAreaExtension"
        sValues &= ", ThirdFloorHeightExtension"
        sValues &= ", ThirdFloorPerimeterExtension"

        sValues &= ", FourthFloorAreaExtension"
        sValues &= ", FourthFloorHeightExtension"
        sValues &= ", FourthFloorPerimeterExtension"

        sValues &= ", FifthFloorAreaExtension"
        sValues &= ", FifthFloorHeightExtension"
        sValues &= ", FifthFloorPerimeterExtension"

        sValues &= ", SixthFloorAreaExtension"
        sValues &= ", SixthFloorHeightExtension"
        sValues &= ", SixthFloorPerimeterExtension"

        sValues &= ", SeventhFloorAreaExtension"
        sValues &= ", SeventhFloorHeightExtension"
        sValues &= ", SeventhFloorPerimeterExtension"

        ' Extension 2 Floors
        sValues &= ", FirstFloorAreaExtension2"
        ' The second extension mirrors the first name for name with the Extension2 suffix, so a
        ' per-floor change has to be made in both runs and in the main-floor fields.
        sValues &= ", FirstFloorHeightExtension2"
        sValues &= ", FirstFloorPerimeterExtension2"

        sValues &= ", SecondFloorAreaExtension2"
        sValues &= ", SecondFloorHeightExtension2"
        sValues &= ", SecondFloorPerimeterExtension2"

        sValues &= ", ThirdFloorAreaExtension2"
        sValues &= ", ThirdFloorHeightExtension2"
        sValues &= ", ThirdFloorPerimeterExtension2"

        sValues &= ", FourthFloorAreaExtension2"
        sValues &= ", FourthFloorHeightExtension2"
        sValues &= ", FourthFloorPerimeterExtension2"

        sValues &= ", FifthFloorAreaExtension2"
        sValues &= ", FifthFloorHeightExtension2"
        sValues &= ", FifthFloorPerimeterExtension2"

        sValues &= ", SixthFloorAreaExtension2"
        sValues &= ", SixthFloorHeightExtension2"
        sValues &= ", SixthFloorPerimeterExtension2"

        sValues &= ", SeventhFloorAreaExtension2"
        sValues &= ", SeventhFloorHeightExtension2"
        sValues &= ", SeventhFloorPerimeterExtension2"


        ' Window types 9 to 12 add 36 names, nine per type. Each type's Source sits inside its
        ' block rather than in the earlier source run.
        sValues &= ", WindowType9Orientation"
        sValues &= ", WindowType9Construction"
        sValues &= ", WindowType9Frame"
        sValues &= ", WindowType9AirGap"
        sValues &= ", WindowType9Coating"
        sValues &= ", WindowType9Area"
        sValues &= ", WindowType9Source"
        sValues &= ", WindowType9UValue"
        sValues &= ", WindowType9SolarTransmittanceFactor"

        sValues &= ", WindowType10Orientation"
        sValues &= ", WindowType10Construction"
        sValues &= ", WindowType10Frame"
        sValues &= ", WindowType10AirGap"
        sValues &= ", WindowType10Coating"
        sValues &= ", WindowType10Area"
        sValues &= ", WindowType10Source"
        sValues &= ", WindowType10UValue"
        sValues &= ", WindowType10SolarTransmittanceFactor"

        sValues &= ", WindowType11Orientation"
        sValues &= ", WindowType11Construction"
        sValues &= ", WindowType11Frame"
        sValues &= ", WindowType11AirGap"
        sValues &= ", WindowType11Coating"
        sValues &= ", WindowType11Area"
        sValues &= ", WindowType11Source"
        sValues &= ", WindowType11UValue"
        sValues &= ", WindowType11SolarTransmittanceFactor"

        sValues &= ", WindowType12Orientation"
        sValues &= ", WindowType12Construction"
        sValues &= ", WindowType12Frame"
        sValues &= ", WindowType12AirGap"
        sValues &= ", WindowType12Coating"
        sValues &= ", WindowType12Area"
        sValues &= ", WindowType12Source"
        sValues &= ", WindowType12UValue"
        sValues &= ", WindowType12SolarTransmittanceFactor"

        ' Wall type 5 follows the later windows rather than wall type 4. The basement floor
        ' perimeter and insulation fields come directly after it.
        sValues &= ", WallType5Construction"
        sValues &= ", WallType5UValue"
        sValues &= ", WallType5Area"

        sValues &= ", BasementFloorPerimeter"

        sValues &= ", BasementFloorInsulationType"
        sValues &= ", BasementFloorInsulationThickness"


        ' Roof types 5 and 6 repeat roof type 4's field order, ending with UValue then Area.
        sValues &= ", RoofType5Construction"
        sValues &= ", RoofType5Finish"
        sValues &= ", RoofType5UValue"
        sValues &= ", RoofType5Area"

        sValues &= ", RoofType6Construction"
        sValues &= ", RoofType6Finish"
        sValues &= ", RoofType6UValue"
        sValues &= ", RoofType6Area"


        sValues &= ", RoofFloorAreaExtension"
        sValues &= ", RoofFloorHeightExtension"

        sValues &= ", RoofFloorAreaExtension2"
        sValues &= ", RoofFloorHeightExtension2"

        sValues &= ", FixedAirConditioningPresent"

        sValues &= ", SeparatedConservatoryPresent"

        sValues &= ", MWT_Present"
        sValues &= ", MWT_NoOfTurbines"
        sValues &= ", MWT_RotorDiameter"
        sValues &= ", MWT_TerrainType"
        sValues &= ", MWT_TurbineHeight"


        sValues &= ", DwellingType2"

        ' Heating and fuel codes come in pairs for primary, secondary and water heating. Controls
        ' has a heating code only.
        sValues &= ", YearOfConstruction"
        sValues &= ", HeatingCodePrimary"
        sValues &= ", FuelCodePrimary"

        sValues &= ", HeatingCodeControls"

        sValues &= ", HeatingCodeSecondary"
        sValues &= ", FuelCodeSecondary"

        sValues &= ", HeatingCodeWater"
        sValues &= ", FuelCodeWater"

        sValues &= ", WaterHeatingFuel"

        ' The DHW-only group has its own presence flag, type, fuel, CHP efficiency pair and mains
        ' distribution type, separate from the main heating fields.
        sValues &= ", DHWonlyPresent"
        sValues &= ", DHWonlyType"
        sValues &= ", DHWonlyFuel"
        sValues &= ", DHWonlyCHPHeatEfficiency"
        sValues &= ", DHWonlyCHPElectricalEfficiency"
        sValues &= ", DHWonlyMainsDistributionType"

        sValues &= ", TBReference"

        sValues &= ", CommunitySolarHeatingPresent"
        sValues &= ", CommunityTotalFloorArea"
        sValues &= ", CommunitySolarHeatingArea"
        sValues &= ", CommunitySolarHeatingStorageVolume"

        sValues &= ", HEPresent"
        sValues &= ", HEEnergySaved"

        sValues &= ", CSH"
        sValues &= ", ZCpresent"
        sValues &= ", ZCelectricity"
        sValues &= ", ZCpass"

        ' Ventilation product fields run manufacturer, model, version, then code. The boiler group
        ' puts its code before the manufacturer.
        sValues &= ", VentilationSource"
        sValues &= ", VentilationDuctingType"
        sValues &= ", VentilationDuctingInsulated"
        sValues &= ", VentilationManufacturer"
        sValues &= ", VentilationModel"
        sValues &= ", VentilationVersion"
        sValues &= ", VentilationCode"
        sValues &= ", VentilationDescription"

        sValues &= ", WelshEPC"

        sValues &= ", PEA"

        ' Kitchen and other fans each have three SFP fields. After ITOrientation and NoOfWetRooms
        ' come three fan-count fields for each, with matching suffixes 1 to 3.
        sValues &= ", KitchenSFP1"
        sValues &= ", KitchenSFP2"
        sValues &= ", KitchenSFP3"
        sValues &= ", OtherSFP1"
        sValues &= ", OtherSFP2"
        sValues &= ", OtherSFP3"
        sValues &= ", ITOrientation"
        sValues &= ", NoOfWetRooms"

        sValues &= ", KitchenNoOfFans1"
        sValues &= ", KitchenNoOfFans2"
        sValues &= ", KitchenNoOfFans3"
        sValues &= ", OtherNoOfFans1"
        sValues &= ", OtherNoOfFans2"
        sValues &= ", OtherNoOfFans3"


        ' Wall type 6 is the final entry, so the text ends with "WallType6Area" and no trailing
        ' separator. Any name added after it needs the ", " prefix like every entry after the
        ' first.
        sValues &= ", WallType6Construction"
        sValues &= ", WallType6UValue"
        sValues &= ", WallType6Area"

        ' The text is rebuilt on every call from locals only, with no field read or written, so
        ' repeated or concurrent calls return identical strings.
        Return sValues
    End Function

#End Region
End Class
