' Builds one comma-separated string of field names that describes a property's energy assessment
' record, covering ratings, dwelling geometry, walls, glazing, roofs, floors, heating and water
' heating. The single function takes no arguments and reads no object state, so it returns the
' same text on every call. It starts from Nothing and appends each name after a ", " separator, so
' the result opens with the first name and ends with the last one, with no stray separator at
' either end. Related fields are not always adjacent, because several groups were appended after
' the main blocks.
Imports System.Math
Imports System.Data.Odbc

Partial Public Class SAP2005Calculations
    Inherits SQLInterface
#Region "Reduce"
    ''' <summary>
    ''' Returns the names in one hard-coded order. Inserting, removing or moving a name shifts the
    ''' position of every later name in the returned string, so anything matching these names to
    ''' values by position has to change with it.
    ''' </summary>
    Public Function FormatReducedEnergyFieldNames() As String
        Dim strReturn As String

        ' Updated to conform with HCR 133 - note made to separate out
        ' the individual double glazing table entries by double
        ' gazing percentage, type and installed type.
        ' This is due to different percentage calculations for
        ' Rdsap/SAP.
        strReturn = Nothing
        ' strReturn is Nothing at this point. The VB & operator treats Nothing as an empty string,
        ' so the result begins with "PropertyCode" itself. This is the only name appended without
        ' a leading ", ", which is what keeps a separator off the front of the list.
        strReturn = strReturn & "PropertyCode"
        ' SAP and EI each get three names (value, rating, band), laid out in the same order so the
        ' two groups mirror each other.
        strReturn = strReturn & ", SAPValue"
        strReturn = strReturn & ", SAPRating"
        strReturn = strReturn & ", SAPBand"

        strReturn = strReturn & ", EIValue"
        strReturn = strReturn & ", EIRating"
        strReturn = strReturn & ", EIBand"

        ' DER and TER carry only a value and a rating, with no band name, unlike the SAP and EI
        ' groups above.
        strReturn = strReturn & ", DERValue"
        strReturn = strReturn & ", DERRating"
        strReturn = strReturn & ", TERValue"
        strReturn = strReturn & ", TERRating"

        ' Cost and energy results, with primary energy given twice: as a total and as a
        ' per-square-metre figure.
        strReturn = strReturn & ", EnergyCost"
        strReturn = strReturn & ", PrimaryEnergy"
        strReturn = strReturn & ", PrimaryEnergyM2"
        strReturn = strReturn & ", CO2emissions"

        ' Record metadata about the assessment itself, kept separate from the dwelling description
        ' that follows.
        strReturn = strReturn & ", SAPversion"
        strReturn = strReturn & ", SAPsystem"
        strReturn = strReturn & ", SurveyDate"
        strReturn = strReturn & ", Competency"

        ' Age bands cover the main part, two extensions and the roof. The roof age bands for the
        ' two extensions are appended much later, after NoOfHeatedRooms.
        strReturn = strReturn & ", DwellingType1"
        strReturn = strReturn & ", DwellingType2"
        strReturn = strReturn & ", Region"
        strReturn = strReturn & ", AgeBandMain"
        strReturn = strReturn & ", AgeBandExtension"
        strReturn = strReturn & ", AgeBandExtension2"
        strReturn = strReturn & ", AgeBandRoof"

        ' Storey counts for the extensions follow in the next group rather than here beside the
        ' main storey count.
        strReturn = strReturn & ", NoOfStoreys"
        strReturn = strReturn & ", NoOfOpenChimneys"
        strReturn = strReturn & ", NoOfRooms"

        strReturn = strReturn & ", NoOfStoreysExtension"
        strReturn = strReturn & ", NoOfStoreysExtension2"
        strReturn = strReturn & ", BasementPresent"
        strReturn = strReturn & ", ConservatoryPresent"

        ' Ventilation, low-energy lighting percentage and photovoltaic presence and percentage are
        ' grouped together.
        strReturn = strReturn & ", VentilationType"
        strReturn = strReturn & ", LELPercentage"
        strReturn = strReturn & ", PVPresent"
        strReturn = strReturn & ", PVPercentage"

        ' Construction and insulation pairs run main, Extension, Extension2. The alternative wall
        ' then adds a location and an area that the other three parts do not have.
        strReturn = strReturn & ", WallConstructionMain"
        strReturn = strReturn & ", WallInsulationMain"
        strReturn = strReturn & ", WallConstructionExtension"
        strReturn = strReturn & ", WallInsulationExtension"
        strReturn = strReturn & ", WallConstructionExtension2"
        strReturn = strReturn & ", WallInsulationExtension2"
        strReturn = strReturn & ", WallLocationAlt"
        strReturn = strReturn & ", WallConstructionAlt"
        strReturn = strReturn & ", WallInsulationAlt"
        strReturn = strReturn & ", WallAreaAlt"

        ' Only three main glazing names appear here. DoubleGlazingTypeMain and
        ' DoubleGlazingMultipleMain are appended much further down, so the main glazing details
        ' are split across two places in the string.
        strReturn = strReturn & ", WindowAreaMain"
        strReturn = strReturn & ", DoubleGlazingPercentageMain"
        strReturn = strReturn & ", DoubleGlazingInstalledMain"
        ' There are twelve numbered window slots, grouped by attribute rather than by window. All
        ' locations come first, then all types, then all areas, so one window's three fields sit
        ' twelve names apart. For example, WindowLocation3 is followed twelve names later by
        ' WindowType3 and twenty-four names later by WindowArea3.
        strReturn = strReturn & ", WindowLocation1"
        strReturn = strReturn & ", WindowLocation2"
        strReturn = strReturn & ", WindowLocation3"
        strReturn = strReturn & ", WindowLocation4"
        strReturn = strReturn & ", WindowLocation5"
        strReturn = strReturn & ", WindowLocation6"
        strReturn = strReturn & ", WindowLocation7"
        strReturn = strReturn & ", WindowLocation8"
        strReturn = strReturn & ", WindowLocation9"
        strReturn = strReturn & ", WindowLocation10"
        strReturn = strReturn & ", WindowLocation11"
        strReturn = strReturn & ", WindowLocation12"
        ' Types use the same 1–12 numbering as the locations, so slot n here belongs with
        ' WindowLocation n.
        strReturn = strReturn & ", WindowType1"
        strReturn = strReturn & ", WindowType2"
        strReturn = strReturn & ", WindowType3"
        strReturn = strReturn & ", WindowType4"
        strReturn = strReturn & ", WindowType5"
        strReturn = strReturn & ", WindowType6"
        strReturn = strReturn & ", WindowType7"
        strReturn = strReturn & ", WindowType8"
        strReturn = strReturn & ", WindowType9"
        strReturn = strReturn & ", WindowType10"
        strReturn = strReturn & ", WindowType11"
        strReturn = strReturn & ", WindowType12"
        ' Areas close the window block. The last window name, WindowArea12, is followed directly
        ' by Rooflight1.
        strReturn = strReturn & ", WindowArea1"
        strReturn = strReturn & ", WindowArea2"
        strReturn = strReturn & ", WindowArea3"
        strReturn = strReturn & ", WindowArea4"
        strReturn = strReturn & ", WindowArea5"
        strReturn = strReturn & ", WindowArea6"
        strReturn = strReturn & ", WindowArea7"
        strReturn = strReturn & ", WindowArea8"
        strReturn = strReturn & ", WindowArea9"
        strReturn = strReturn & ", WindowArea10"
        strReturn = strReturn & ", WindowArea11"
        strReturn = strReturn & ", WindowArea12"

        ' Rooflights use the same twelve-slot numbering as the windows, but each slot has one name
        ' instead of three.
        strReturn = strReturn & ", Rooflight1"
        strReturn = strReturn & ", Rooflight2"
        strReturn = strReturn & ", Rooflight3"
        strReturn = strReturn & ", Rooflight4"
        strReturn = strReturn & ", Rooflight5"
        strReturn = strReturn & ", Rooflight6"
        strReturn = strReturn & ", Rooflight7"
        strReturn = strReturn & ", Rooflight8"
        strReturn = strReturn & ", Rooflight9"
        strReturn = strReturn & ", Rooflight10"
        strReturn = strReturn & ", Rooflight11"
        strReturn = strReturn & ", Rooflight12"

        ' Roof triples (construction, insulation type, insulation thickness) repeat for main,
        ' Extension and Extension2 in that order.
        strReturn = strReturn & ", RoofConstructionMain"
        strReturn = strReturn & ", RoofInsulationTypeMain"
        strReturn = strReturn & ", RoofInsulationThicknessMain"
        strReturn = strReturn & ", RoofConstructionExtension"
        strReturn = strReturn & ", RoofInsulationTypeExtension"
        strReturn = strReturn & ", RoofInsulationThicknessExtension"
        strReturn = strReturn & ", RoofConstructionExtension2"
        strReturn = strReturn & ", RoofInsulationTypeExtension2"
        strReturn = strReturn & ", RoofInsulationThicknessExtension2"

        ' After DimensionType, the main part lists area, height and perimeter for nine levels:
        ' basement, ground, then first through seventh. That gives twenty-seven names before
        ' RoofFloorArea.
        strReturn = strReturn & ", DimensionType"
        strReturn = strReturn & ", BasementFloorArea"
        strReturn = strReturn & ", BasementFloorHeight"
        strReturn = strReturn & ", BasementFloorPerimeter"
        strReturn = strReturn & ", GroundFloorArea"
        strReturn = strReturn & ", GroundFloorHeight"
        strReturn = strReturn & ", GroundFloorPerimeter"
        strReturn = strReturn & ", FirstFloorArea"
        strReturn = strReturn & ", FirstFloorHeight"
        strReturn = strReturn & ", FirstFloorPerimeter"
        strReturn = strReturn & ", SecondFloorArea"
        strReturn = strReturn & ", SecondFloorHeight"
        strReturn = strReturn & ", SecondFloorPerimeter"
        strReturn = strReturn & ", ThirdFloorArea"
        strReturn = strReturn & ", ThirdFloorHeight"
        strReturn = strReturn & ", ThirdFloorPerimeter"
        strReturn = strReturn & ", FourthFloorArea"
        strReturn = strReturn & ", FourthFloorHeight"
        strReturn = strReturn & ", FourthFloorPerimeter"
        strReturn = strReturn & ", FifthFloorArea"
        strReturn = strReturn & ", FifthFloorHeight"
        strReturn = strReturn & ", FifthFloorPerimeter"
        strReturn = strReturn & ", SixthFloorArea"
        strReturn = strReturn & ", SixthFloorHeight"
        strReturn = strReturn & ", SixthFloorPerimeter"
        strReturn = strReturn & ", SeventhFloorArea"
        strReturn = strReturn & ", SeventhFloorHeight"
        strReturn = strReturn & ", SeventhFloorPerimeter"
        ' The main roof floor has an area only, with no height or perimeter. The matching
        ' extension roof areas are appended much later, after AgeBandRoofExtension2.
        strReturn = strReturn & ", RoofFloorArea"


        ' The first extension repeats the area, height and perimeter triple from ground to seventh
        ' floor. That is eight levels and twenty-four names, with no basement level.
        strReturn = strReturn & ", GroundFloorAreaExtension"
        strReturn = strReturn & ", GroundFloorHeightExtension"
        strReturn = strReturn & ", GroundFloorPerimeterExtension"
        strReturn = strReturn & ", FirstFloorAreaExtension"
        strReturn = strReturn & ", FirstFloorHeightExtension"
        strReturn = strReturn & ", FirstFloorPerimeterExtension"
        strReturn = strReturn & ", SecondFloorAreaExtension"
        strReturn = strReturn & ", SecondFloorHeightExtension"
        strReturn = strReturn & ", SecondFloorPerimeterExtension"
        strReturn = strReturn & ", ThirdFloorAreaExtension"
        strReturn = strReturn & ", ThirdFloorHeightExtension"
        strReturn = strReturn & ", ThirdFloorPerimeterExtension"
        strReturn = strReturn & ", FourthFloorAreaExtension"
        strReturn = strReturn & ", FourthFloorHeightExtension"
        strReturn = strReturn & ", FourthFloorPerimeterExtension"
        strReturn = strReturn & ", FifthFloorAreaExtension"
        strReturn = strReturn & ", FifthFloorHeightExtension"
        strReturn = strReturn & ", FifthFloorPerimeterExtension"
        strReturn = strReturn & ", SixthFloorAreaExtension"
        strReturn = strReturn & ", SixthFloorHeightExtension"
        strReturn = strReturn & ", SixthFloorPerimeterExtension"
        strReturn = strReturn & ", SeventhFloorAreaExtension"
        strReturn = strReturn & ", SeventhFloorHeightExtension"
        strReturn = strReturn & ", SeventhFloorPerimeterExtension"

        ' The second extension mirrors the first exactly, including eight levels with no basement,
        ' and differs only by the Extension2 suffix.
        strReturn = strReturn & ", GroundFloorAreaExtension2"
        strReturn = strReturn & ", GroundFloorHeightExtension2"
        strReturn = strReturn & ", GroundFloorPerimeterExtension2"
        strReturn = strReturn & ", FirstFloorAreaExtension2"
        strReturn = strReturn & ", FirstFloorHeightExtension2"
        strReturn = strReturn & ", FirstFloorPerimeterExtension2"
        strReturn = strReturn & ", SecondFloorAreaExtension2"
        strReturn = strReturn & ", SecondFloorHeightExtension2"
        strReturn = strReturn & ", SecondFloorPerimeterExtension2"
        strReturn = strReturn & ", ThirdFloorAreaExtension2"
        strReturn = strReturn & ", ThirdFloorHeightExtension2"
        strReturn = strReturn & ", ThirdFloorPerimeterExtension2"
        strReturn = strReturn & ", FourthFloorAreaExtension2"
        strReturn = strReturn & ", FourthFloorHeightExtension2"
        strReturn = strReturn & ", FourthFloorPerimeterExtension2"
        strReturn = strReturn & ", FifthFloorAreaExtension2"
        strReturn = strReturn & ", FifthFloorHeightExtension2"
        strReturn = strReturn & ", FifthFloorPerimeterExtension2"
        strReturn = strReturn & ", SixthFloorAreaExtension2"
        strReturn = strReturn & ", SixthFloorHeightExtension2"
        strReturn = strReturn & ", SixthFloorPerimeterExtension2"
        strReturn = strReturn & ", SeventhFloorAreaExtension2"
        strReturn = strReturn & ", SeventhFloorHeightExtension2"
        strReturn = strReturn & ", SeventhFloorPerimeterExtension2"

        ' Conservatory geometry and glazing are grouped here. ConservatoryType is appended
        ' separately later, after TransactionType.
        strReturn = strReturn & ", ConservatoryArea"
        strReturn = strReturn & ", ConservatoryPerimeter"
        strReturn = strReturn & ", ConservatoryHeight"
        strReturn = strReturn & ", ConservatoryDoubleGlazed"

        ' Block fields describe the building the dwelling sits in: corridor type, wall length,
        ' floor level, storeys and floor type.
        strReturn = strReturn & ", BlockCorridorType"
        strReturn = strReturn & ", BlockWallLength"
        strReturn = strReturn & ", BlockFloorLevel"
        strReturn = strReturn & ", BlockNoOfStoreys"
        strReturn = strReturn & ", BlockFloorType"

        ' Primary heating names are interleaved with boiler identification and CHP names.
        ' PrimaryHeatingType3 and 4 follow the boiler fields instead of sitting next to types 1
        ' and 2.
        strReturn = strReturn & ", PrimaryHeatingType1"
        strReturn = strReturn & ", PrimaryHeatingType2"
        strReturn = strReturn & ", CHPFuel"
        strReturn = strReturn & ", BoilerSelect"
        strReturn = strReturn & ", BoilerManufacturer"
        strReturn = strReturn & ", BoilerModel"
        strReturn = strReturn & ", BoilerVersion"
        strReturn = strReturn & ", BoilerEfficiency"
        strReturn = strReturn & ", PrimaryHeatingType3"
        strReturn = strReturn & ", PrimaryHeatingType4"
        strReturn = strReturn & ", PrimaryHeatingEmitterType"
        strReturn = strReturn & ", MainsGasAvailable"
        strReturn = strReturn & ", MainsDistributionType"
        strReturn = strReturn & ", CHPfraction"
        strReturn = strReturn & ", CHPElectricalEfficiency"
        strReturn = strReturn & ", CHPHeatEfficiency"
        strReturn = strReturn & ", PrimaryHeatingControlType"
        ' Secondary heating and water heating follow the primary heating controls.
        ' WaterHeatingFuel is appended separately, after the code fields below.
        strReturn = strReturn & ", SecondaryHeatingType1"
        strReturn = strReturn & ", SecondaryHeatingType2"
        strReturn = strReturn & ", WaterHeatingType"
        strReturn = strReturn & ", CylinderSize"
        strReturn = strReturn & ", CylinderInsulationType"
        strReturn = strReturn & ", CylinderInsulationThickness"
        strReturn = strReturn & ", CylinderStatPresent"
        strReturn = strReturn & ", SolarHeatingPresent"
        ' Boiler database version, date and code sit apart from BoilerManufacturer, BoilerModel
        ' and BoilerVersion above.
        strReturn = strReturn & ", BoilerDatabaseVersion"
        strReturn = strReturn & ", BoilerDatabaseDate"
        strReturn = strReturn & ", BoilerCode"
        strReturn = strReturn & ", AutoFanAssisted"
        strReturn = strReturn & ", NoOfWarmAir"
        strReturn = strReturn & ", PrimaryHeatingGroup"
        strReturn = strReturn & ", CondensingBoiler"
        ' Code names come in heating and fuel pairs for primary, secondary and water. The controls
        ' have a heating code but no fuel code.
        strReturn = strReturn & ", HeatingCodePrimary"
        strReturn = strReturn & ", FuelCodePrimary"
        strReturn = strReturn & ", HeatingCodeControls"
        strReturn = strReturn & ", HeatingCodeSecondary"
        strReturn = strReturn & ", FuelCodeSecondary"
        strReturn = strReturn & ", HeatingCodeWater"
        strReturn = strReturn & ", FuelCodeWater"
        strReturn = strReturn & ", WaterHeatingFuel"
        ' Names beginning with an underscore are emitted exactly as written, leading underscore
        ' included, like every other name in the list.
        strReturn = strReturn & ", _StoreType"
        strReturn = strReturn & ", _StoreVolume"
        strReturn = strReturn & ", _StoreInsulationType"
        strReturn = strReturn & ", _StoreInsulationThickness"
        strReturn = strReturn & ", _LastYearOfManufacture"
        strReturn = strReturn & ", _MainType"
        strReturn = strReturn & ", _AutoCombi"
        strReturn = strReturn & ", _StorageCombi"
        strReturn = strReturn & ", _Combi"
        strReturn = strReturn & ", _FlueType"
        strReturn = strReturn & ", _FanAssisted"

        ' FlueType and FanAssistedPresent are separate names from _FlueType and _FanAssisted
        ' above. Both pairs appear in the output.
        strReturn = strReturn & ", FlueType"
        strReturn = strReturn & ", FanAssistedPresent"
        strReturn = strReturn & ", MeterType"

        ' From here on, single names and small groups are appended out of topical order. Searching
        ' by name is more reliable than assuming related fields sit together.
        strReturn = strReturn & ", NoOfHeatedRooms"

        ' These extend the AgeBandRoof name from the dwelling group to the two extensions.
        strReturn = strReturn & ", AgeBandRoofExtension"
        strReturn = strReturn & ", AgeBandRoofExtension2"

        ' These complete the roof floor areas that began with RoofFloorArea for the main part.
        ' TransactionType and ConservatoryType then follow in the same run.
        strReturn = strReturn & ", RoofFloorAreaExtension"
        strReturn = strReturn & ", RoofFloorAreaExtension2"
        strReturn = strReturn & ", TransactionType"
        strReturn = strReturn & ", ConservatoryType"

        strReturn = strReturn & ", TerrainType"

        strReturn = strReturn & ", WTPresent"

        ' Floor construction is listed for ground floors only, while insulation also covers the
        ' basement and first floor. Each extension contributes a ground-floor pair.
        strReturn = strReturn & ", BasementFloorInsulation"
        strReturn = strReturn & ", GroundFloorConstruction"
        strReturn = strReturn & ", GroundFloorInsulation"
        strReturn = strReturn & ", FirstFloorInsulation"
        strReturn = strReturn & ", GroundFloorConstructionExtension"
        strReturn = strReturn & ", GroundFloorInsulationExtension"
        strReturn = strReturn & ", GroundFloorConstructionExtension2"
        strReturn = strReturn & ", GroundFloorInsulationExtension2"

        ' Rooms-in-roof insulation uses the same type and thickness pattern as the roof group,
        ' repeated for main, Extension and Extension2.
        strReturn = strReturn & ", RoomsInRoofInsulationTypeMain"
        strReturn = strReturn & ", RoomsInRoofInsulationThicknessMain"
        strReturn = strReturn & ", RoomsInRoofInsulationTypeExtension"
        strReturn = strReturn & ", RoomsInRoofInsulationThicknessExtension"
        strReturn = strReturn & ", RoomsInRoofInsulationTypeExtension2"
        strReturn = strReturn & ", RoomsInRoofInsulationThicknessExtension2"

        ' These two complete the main glazing details, whose other names come right after
        ' WallAreaAlt.
        strReturn = strReturn & ", DoubleGlazingTypeMain"
        strReturn = strReturn & ", DoubleGlazingMultipleMain"

        ' Roof access and extra roof insulation each repeat across main, Extension and Extension2.
        strReturn = strReturn & ", RoofAccessMain"
        strReturn = strReturn & ", RoofAccessExtension"
        strReturn = strReturn & ", RoofAccessExtension2"

        strReturn = strReturn & ", RoofInsulationExtraMain"
        strReturn = strReturn & ", RoofInsulationExtraExtension"
        strReturn = strReturn & ", RoofInsulationExtraExtension2"

        ' These three names hold country-specific certificate values and sit together in the list.
        strReturn = strReturn & ", WelshEPC"
        strReturn = strReturn & ", ScotlandCR"
        strReturn = strReturn & ", ScotlandER"

        ' RDSAP variants are extra names alongside PrimaryHeatingType2 and WaterHeatingType. They
        ' do not replace them, so both versions appear in the output.
        strReturn = strReturn & ", PrimaryHeatingType2RDSAP"
        strReturn = strReturn & ", WaterHeatingTypeRDSAP"

        ' Evidence names mirror the insulation groups: wall for main, two extensions and
        ' alternative; floor for basement, ground, first and the extensions' ground floors; then
        ' roof; then rooms in roof.
        strReturn = strReturn & ", WallInsulationEvidenceMain"
        strReturn = strReturn & ", WallInsulationEvidenceExtension"
        strReturn = strReturn & ", WallInsulationEvidenceExtension2"
        strReturn = strReturn & ", WallInsulationEvidenceAlt"

        strReturn = strReturn & ", BasementFloorInsulationEvidence"
        strReturn = strReturn & ", GroundFloorInsulationEvidence"
        strReturn = strReturn & ", FirstFloorInsulationEvidence"
        strReturn = strReturn & ", GroundFloorInsulationEvidenceExtension"
        strReturn = strReturn & ", GroundFloorInsulationEvidenceExtension2"

        strReturn = strReturn & ", RoofInsulationEvidenceMain"
        strReturn = strReturn & ", RoofInsulationEvidenceExtension"
        strReturn = strReturn & ", RoofInsulationEvidenceExtension2"

        strReturn = strReturn & ", RoomsInRoofInsulationEvidenceMain"
        strReturn = strReturn & ", RoomsInRoofInsulationEvidenceExtension"
        strReturn = strReturn & ", RoomsInRoofInsulationEvidenceExtension2"

        ' After the edition version and date, ten addenda slots follow, numbered 1 to 10.
        strReturn = strReturn & ", EDVersion"
        strReturn = strReturn & ", EDDate"
        strReturn = strReturn & ", RPD"
        strReturn = strReturn & ", Addenda1"
        strReturn = strReturn & ", Addenda2"
        strReturn = strReturn & ", Addenda3"
        strReturn = strReturn & ", Addenda4"
        strReturn = strReturn & ", Addenda5"
        strReturn = strReturn & ", Addenda6"
        strReturn = strReturn & ", Addenda7"
        strReturn = strReturn & ", Addenda8"
        strReturn = strReturn & ", Addenda9"
        strReturn = strReturn & ", Addenda10"

        ' These two are the last names. Because each name carries its own leading separator,
        ' nothing trails _BoilerEWater.
        strReturn = strReturn & ", _BoilerECase"
        strReturn = strReturn & ", _BoilerEWater"

        ' The returned string is never empty, since the first append always adds PropertyCode.
        Return strReturn

    End Function

#End Region

End Class
