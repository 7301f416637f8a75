' Flattens one RdSAP2009Data record into a single line of 475 values, each joined to the one
' before it by a comma and a space, in a fixed order that runs from the rating results through the
' dwelling's geometry, fabric and heating details. Each value is converted in one of four ways:
' free text and codes go through SAP2009sqlInterface.sqlText, dates through
' SAP2009sqlInterface.sqlTime, Boolean flags through SAP2009General.BooleanToInt, and the
' remaining values are appended as the & operator renders them. The method only reads the record
' and keeps no state between calls, so it can be called in any order relative to the module's
' other members.
Option Compare Text


Partial Public Module SAP2009

#Region " data Field Handling "

    ''' <summary>
    ''' Builds the result by appending one value per statement to a local string, so each value's
    ''' position is fixed purely by statement order. Inserting, deleting or moving a line shifts
    ''' every later position. There is no branching, so every position is written for every record
    ''' whatever its values. For example, a record with PropertyCode 1001, SAPValue 62.4 and
    ''' SAPrating 62 gives output that starts "1001, 62.4, 62, " before the SAP band, when the
    ''' culture writes a dot as the decimal mark.
    ''' </summary>
    Public Function FormatReducedEnergyFieldValues(ByVal Energy As RdSAP2009Data) As String

        ' Accumulator for the whole line. Each following statement replaces it with a longer
        ' string, and it is returned unchanged after the last append.
        Dim OutputText As String = ""

        ' PropertyCode is written bare, with no separator before it, so it always takes the first
        ' position. Every other statement adds its own leading ", ". If another line were moved
        ' above this one, the output would start with a separator.
        OutputText &= Energy.PropertyCode
        ' Numeric results such as SAPValue become text through Visual Basic's own & conversion,
        ' which follows the current thread culture. As a result, the decimal mark in the output
        ' depends on where the code runs.
        OutputText &= ", " & Energy.SAPValue
        OutputText &= ", " & Energy.SAPrating
        ' The band goes through sqlText rather than being appended raw. Each line's wrapper is
        ' chosen separately and must be kept when the line is copied or moved, because a
        ' property's name does not reveal it: RoofInsulationThicknessMain is wrapped, while
        ' _StoreInsulationThickness is appended bare.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.SAPBand)
        ' The EI group repeats the SAP pattern of raw value, raw rating, then wrapped band.
        ' Positions 5 to 7 therefore mirror positions 2 to 4.
        OutputText &= ", " & Energy.EIValue
        OutputText &= ", " & Energy.EIRating
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.EIBand)
        ' DER and TER each contribute a raw value and a raw rating, with no band, filling
        ' positions 8 to 11.
        OutputText &= ", " & Energy.DERValue
        OutputText &= ", " & Energy.DERrating
        OutputText &= ", " & Energy.TERValue
        OutputText &= ", " & Energy.TERRating
        ' Cost, primary energy and CO2 follow as five raw numbers, positions 12 to 16. Each of the
        ' two totals is immediately followed by its M2 counterpart.
        OutputText &= ", " & Energy.EnergyCost
        OutputText &= ", " & Energy.PrimaryEnergy
        OutputText &= ", " & Energy.PrimaryEnergyM2
        OutputText &= ", " & Energy.CO2Emissions
        OutputText &= ", " & Energy.CO2EmissionsM2
        ' Version, system, survey date and competency close the results header. SurveyDate is one
        ' of only three values routed through sqlTime; the others are BoilerDatabaseDate and
        ' EDDate.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.SAPversion)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.SAPSystem)
        OutputText &= ", " & SAP2009sqlInterface.sqlTime(Energy.SurveyDate)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.Competency)
        ' Dwelling description starts here: two dwelling types, two regions and four age bands,
        ' all wrapped. Roof age bands for the extensions are appended much later, beside the meter
        ' type.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.DwellingType1)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.DwellingType2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.Region)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.Region2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.AgeBandMain)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.AgeBandExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.AgeBandExtension2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.AgeBandRoof)
        ' Storey, chimney and room counts are appended raw. Only the Extension and Extension2
        ' storey counts sit here; those for Extension3 and Extension4 come after the RHI values.
        OutputText &= ", " & Energy.NoOfStoreys
        OutputText &= ", " & Energy.NoOfOpenChimneys
        OutputText &= ", " & Energy.NoOfRooms
        OutputText &= ", " & Energy.NoOfStoreysExtension
        OutputText &= ", " & Energy.NoOfStoreysExtension2
        ' Flags such as BasementPresent pass through BooleanToInt instead of being rendered by the
        ' & operator, so every flag uses whatever single form that helper returns.
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.BasementPresent)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.ConservatoryPresent)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.VentilationType)
        ' LELPercentage is appended raw here, and the separate NoOfLights and NoOfLEL counts come
        ' much later. The PV flag and percentage follow; a second PV description (PVKnown, PVPower
        ' and three descriptors) is written further on, and both are always emitted.
        OutputText &= ", " & Energy.LELPercentage
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.PVPresent)
        OutputText &= ", " & Energy.PVPercentage
        ' Wall construction and insulation come as pairs for main, Extension and Extension2,
        ' followed by an Alt set of location, construction and insulation, then the raw
        ' WallAreaAlt. The evidence values for these four sets are appended separately, after the
        ' regional flags.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallConstructionMain)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallInsulationMain)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallConstructionExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallInsulationExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallConstructionExtension2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallInsulationExtension2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallLocationAlt)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallConstructionAlt)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallInsulationAlt)
        OutputText &= ", " & Energy.WallAreaAlt
        ' WindowAreaMain is wrapped as text, while the per-window areas further down are appended
        ' raw, so the two kinds of window area take different output forms.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowAreaMain)
        ' Glazing percentage is raw and its installation value is wrapped. DoubleGlazingTypeMain
        ' and the multiple-glazing flag are written much later.
        OutputText &= ", " & Energy.DoubleGlazingPercentageMain
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.DoubleGlazingInstalledMain)
        ' The twelve window slots are written as four blocks of twelve: all locations, then all
        ' types, then all areas, then all rooflight flags. Window n's location, type, area and
        ' rooflight are therefore 12 positions apart, for example WindowLocation1 at position 53
        ' and WindowType1 at position 65. Adding a slot needs one new line in each block.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowLocation1)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowLocation2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowLocation3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowLocation4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowLocation5)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowLocation6)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowLocation7)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowLocation8)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowLocation9)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowLocation10)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowLocation11)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowLocation12)
        ' Window types use the same slot order as the locations above. Slot k of both blocks must
        ' describe the same window.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowType1)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowType2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowType3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowType4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowType5)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowType6)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowType7)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowType8)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowType9)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowType10)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowType11)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WindowType12)
        ' Window areas are appended raw and follow the same slot order, taking positions 77 to 88.
        OutputText &= ", " & Energy.WindowArea1
        OutputText &= ", " & Energy.WindowArea2
        OutputText &= ", " & Energy.WindowArea3
        OutputText &= ", " & Energy.WindowArea4
        OutputText &= ", " & Energy.WindowArea5
        OutputText &= ", " & Energy.WindowArea6
        OutputText &= ", " & Energy.WindowArea7
        OutputText &= ", " & Energy.WindowArea8
        OutputText &= ", " & Energy.WindowArea9
        OutputText &= ", " & Energy.WindowArea10
        OutputText &= ", " & Energy.WindowArea11
        OutputText &= ", " & Energy.WindowArea12
        ' Rooflight flags close the window blocks at positions 89 to 100, each one converted
        ' through BooleanToInt.
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.Rooflight1)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.Rooflight2)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.Rooflight3)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.Rooflight4)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.Rooflight5)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.Rooflight6)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.Rooflight7)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.Rooflight8)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.Rooflight9)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.Rooflight10)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.Rooflight11)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.Rooflight12)
        ' Roof data is grouped per building part as construction, insulation type and insulation
        ' thickness, all wrapped, for main, Extension and Extension2. The Extension3 and
        ' Extension4 roof groups appear later and also interleave access flags, extra-insulation
        ' flags and evidence.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofConstructionMain)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationTypeMain)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationThicknessMain)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofConstructionExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationTypeExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationThicknessExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofConstructionExtension2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationTypeExtension2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationThicknessExtension2)
        ' DimensionType leads the floor dimensions. These follow as raw area, height and perimeter
        ' triples for the basement and then ground through seventh floor of the main part, with
        ' RoofFloorArea closing the main part on its own.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.DimensionType)
        OutputText &= ", " & Energy.BasementFloorArea
        OutputText &= ", " & Energy.BasementFloorHeight
        OutputText &= ", " & Energy.BasementFloorPerimeter
        OutputText &= ", " & Energy.GroundFloorArea
        OutputText &= ", " & Energy.GroundFloorHeight
        OutputText &= ", " & Energy.GroundFloorPerimeter
        OutputText &= ", " & Energy.FirstFloorArea
        OutputText &= ", " & Energy.FirstFloorHeight
        OutputText &= ", " & Energy.FirstFloorPerimeter
        OutputText &= ", " & Energy.SecondFloorArea
        OutputText &= ", " & Energy.SecondFloorHeight
        OutputText &= ", " & Energy.SecondFloorPerimeter
        OutputText &= ", " & Energy.ThirdFloorArea
        OutputText &= ", " & Energy.ThirdFloorHeight
        OutputText &= ", " & Energy.ThirdFloorPerimeter
        OutputText &= ", " & Energy.FourthFloorArea
        OutputText &= ", " & Energy.FourthFloorHeight
        OutputText &= ", " & Energy.FourthFloorPerimeter
        OutputText &= ", " & Energy.FifthFloorArea
        OutputText &= ", " & Energy.FifthFloorHeight
        OutputText &= ", " & Energy.FifthFloorPerimeter
        OutputText &= ", " & Energy.SixthFloorArea
        OutputText &= ", " & Energy.SixthFloorHeight
        OutputText &= ", " & Energy.SixthFloorPerimeter
        OutputText &= ", " & Energy.SeventhFloorArea
        OutputText &= ", " & Energy.SeventhFloorHeight
        OutputText &= ", " & Energy.SeventhFloorPerimeter
        OutputText &= ", " & Energy.RoofFloorArea
        ' Extension and Extension2 each repeat the ground-to-seventh triples, 24 values apiece.
        ' Their roof floor areas are not placed here: RoofFloorAreaExtension and
        ' RoofFloorAreaExtension2 appear after the heated-room count, while Extension3 and
        ' Extension4 end their own blocks with theirs.
        OutputText &= ", " & Energy.GroundFloorAreaExtension
        OutputText &= ", " & Energy.GroundFloorHeightExtension
        OutputText &= ", " & Energy.GroundFloorPerimeterExtension
        OutputText &= ", " & Energy.FirstFloorAreaExtension
        OutputText &= ", " & Energy.FirstFloorHeightExtension
        OutputText &= ", " & Energy.FirstFloorPerimeterExtension
        OutputText &= ", " & Energy.SecondFloorAreaExtension
        OutputText &= ", " & Energy.SecondFloorHeightExtension
        OutputText &= ", " & Energy.SecondFloorPerimeterExtension
        OutputText &= ", " & Energy.ThirdFloorAreaExtension
        OutputText &= ", " & Energy.ThirdFloorHeightExtension
        OutputText &= ", " & Energy.ThirdFloorPerimeterExtension
        OutputText &= ", " & Energy.FourthFloorAreaExtension
        OutputText &= ", " & Energy.FourthFloorHeightExtension
        OutputText &= ", " & Energy.FourthFloorPerimeterExtension
        OutputText &= ", " & Energy.FifthFloorAreaExtension
        OutputText &= ", " & Energy.FifthFloorHeightExtension
        OutputText &= ", " & Energy.FifthFloorPerimeterExtension
        OutputText &= ", " & Energy.SixthFloorAreaExtension
        OutputText &= ", " & Energy.SixthFloorHeightExtension
        OutputText &= ", " & Energy.SixthFloorPerimeterExtension
        OutputText &= ", " & Energy.SeventhFloorAreaExtension
        OutputText &= ", " & Energy.SeventhFloorHeightExtension
        OutputText &= ", " & Energy.SeventhFloorPerimeterExtension
        ' Extension2 dimensions repeat the Extension layout exactly, so position p here matches
        ' position p minus 24 in the block above.
        OutputText &= ", " & Energy.GroundFloorAreaExtension2
        OutputText &= ", " & Energy.GroundFloorHeightExtension2
        OutputText &= ", " & Energy.GroundFloorPerimeterExtension2
        OutputText &= ", " & Energy.FirstFloorAreaExtension2
        OutputText &= ", " & Energy.FirstFloorHeightExtension2
        OutputText &= ", " & Energy.FirstFloorPerimeterExtension2
        OutputText &= ", " & Energy.SecondFloorAreaExtension2
        OutputText &= ", " & Energy.SecondFloorHeightExtension2
        OutputText &= ", " & Energy.SecondFloorPerimeterExtension2
        OutputText &= ", " & Energy.ThirdFloorAreaExtension2
        OutputText &= ", " & Energy.ThirdFloorHeightExtension2
        OutputText &= ", " & Energy.ThirdFloorPerimeterExtension2
        OutputText &= ", " & Energy.FourthFloorAreaExtension2
        OutputText &= ", " & Energy.FourthFloorHeightExtension2
        OutputText &= ", " & Energy.FourthFloorPerimeterExtension2
        OutputText &= ", " & Energy.FifthFloorAreaExtension2
        OutputText &= ", " & Energy.FifthFloorHeightExtension2
        OutputText &= ", " & Energy.FifthFloorPerimeterExtension2
        OutputText &= ", " & Energy.SixthFloorAreaExtension2
        OutputText &= ", " & Energy.SixthFloorHeightExtension2
        OutputText &= ", " & Energy.SixthFloorPerimeterExtension2
        OutputText &= ", " & Energy.SeventhFloorAreaExtension2
        OutputText &= ", " & Energy.SeventhFloorHeightExtension2
        OutputText &= ", " & Energy.SeventhFloorPerimeterExtension2
        ' Conservatory area and perimeter are raw, height is wrapped, and double glazing is a
        ' flag. ConservatoryPresent was written earlier and ConservatoryType comes later, so the
        ' conservatory's values are spread across three places.
        OutputText &= ", " & Energy.ConservatoryArea
        OutputText &= ", " & Energy.ConservatoryPerimeter
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.ConservatoryHeight)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.ConservatoryDoubleGlazed)
        ' Block values mix a wrapped corridor type, three raw numbers and a wrapped floor type.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BlockCorridorType)
        OutputText &= ", " & Energy.BlockWallLength
        OutputText &= ", " & Energy.BlockFloorLevel
        OutputText &= ", " & Energy.BlockNoOfStoreys
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BlockFloorType)
        ' The first heating system's description starts here: types and boiler identification
        ' wrapped, BoilerEfficiency raw, then emitter type, gas availability flag, distribution
        ' type, three raw CHP figures and the control type. The second system's counterparts,
        ' suffixed _2, form a separate block near the end in a different order.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingType1)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingType2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.CHPFuel)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BoilerSelect)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BoilerManufacturer)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BoilerModel)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BoilerVersion)
        OutputText &= ", " & Energy.BoilerEfficiency
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingType3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingType4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingEmitterType)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.MainsGasAvailable)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.MainsDistributionType)
        OutputText &= ", " & Energy.CHPfraction
        OutputText &= ", " & Energy.CHPElectricalEfficiency
        OutputText &= ", " & Energy.CHPHeatEfficiency
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingControlType)
        ' Secondary heating, water heating and cylinder values are all wrapped, including
        ' CylinderSize and the insulation thickness. They are followed by the cylinder-stat and
        ' solar flags.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.SecondaryHeatingType1)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.SecondaryHeatingType2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WaterHeatingType)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.CylinderSize)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.CylinderInsulationType)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.CylinderInsulationThickness)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.CylinderStatPresent)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.SolarHeatingPresent)
        ' Boiler database version and date bracket the raw BoilerCode. The date goes through
        ' sqlTime, like SurveyDate.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BoilerDatabaseVersion)
        OutputText &= ", " & SAP2009sqlInterface.sqlTime(Energy.BoilerDatabaseDate)
        OutputText &= ", " & Energy.BoilerCode
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.AutoFanAssisted)
        OutputText &= ", " & Energy.NoOfWarmAir
        OutputText &= ", " & Energy.PrimaryHeatingGroup
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.CondensingBoiler)
        ' Heating and fuel codes are appended raw in the order primary, controls, secondary,
        ' water. The second system later supplies only primary heating, fuel and controls codes,
        ' plus its own boiler code.
        OutputText &= ", " & Energy.HeatingCodePrimary
        OutputText &= ", " & Energy.FuelCodePrimary
        OutputText &= ", " & Energy.HeatingCodeControls
        OutputText &= ", " & Energy.HeatingCodeSecondary
        OutputText &= ", " & Energy.FuelCodeSecondary
        OutputText &= ", " & Energy.HeatingCodeWater
        OutputText &= ", " & Energy.FuelCodeWater
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WaterHeatingFuel)
        ' The underscore-prefixed members from _StoreType to _FanAssisted are read like any
        ' others. _FlueType and FlueType, and _FanAssisted and FanAssistedPresent, are distinct
        ' members, and each takes its own position.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._StoreType)
        OutputText &= ", " & Energy._StoreVolume
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._StoreInsulationType)
        OutputText &= ", " & Energy._StoreInsulationThickness
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._LastYearOfManufacture)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._MainType)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy._AutoCombi)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy._StorageCombi)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy._Combi)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._FlueType)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy._FanAssisted)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.FlueType)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.FanAssistedPresent)
        ' MeterType and the heated-room count precede the roof age bands and roof floor areas for
        ' Extension and Extension2, which fill the gaps left in their dimension blocks.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.MeterType)
        OutputText &= ", " & Energy.NoOfHeatedRooms
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.AgeBandRoofExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.AgeBandRoofExtension2)
        OutputText &= ", " & Energy.RoofFloorAreaExtension
        OutputText &= ", " & Energy.RoofFloorAreaExtension2
        ' Transaction, conservatory and terrain types are wrapped, and WTPresent is a flag.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.TransactionType)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.ConservatoryType)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.TerrainType)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.WTPresent)
        ' Floor construction and insulation cover basement insulation, ground floor construction
        ' and insulation, first floor insulation, then construction and insulation pairs for
        ' Extension and Extension2.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BasementFloorInsulation)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorConstruction)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorInsulation)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.FirstFloorInsulation)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorConstructionExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorInsulationExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorConstructionExtension2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorInsulationExtension2)
        ' Rooms-in-roof insulation type and thickness are paired for main, Extension and
        ' Extension2, all wrapped.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationTypeMain)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationThicknessMain)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationTypeExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationThicknessExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationTypeExtension2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationThicknessExtension2)
        ' The glazing type is followed by nine flags: multiple glazing, roof access for three
        ' parts and extra roof insulation for three parts.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.DoubleGlazingTypeMain)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.DoubleGlazingMultipleMain)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.RoofAccessMain)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.RoofAccessExtension)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.RoofAccessExtension2)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.RoofInsulationExtraMain)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.RoofInsulationExtraExtension)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.RoofInsulationExtraExtension2)
        ' Three regional flags are appended in a fixed order and must keep their relative
        ' positions.
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.WelshEPC)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.ScotlandCR)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.ScotlandER)
        ' These RDSAP variants are separate members from PrimaryHeatingType2 and WaterHeatingType
        ' written earlier, and both sets are emitted.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingType2RDSAP)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WaterHeatingTypeRDSAP)
        ' Fifteen wrapped evidence values follow: four for walls, five for floors, three for roofs
        ' and three for rooms in roof. Each set keeps the part order used where its construction
        ' values were written.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallInsulationEvidenceMain)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallInsulationEvidenceExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallInsulationEvidenceExtension2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallInsulationEvidenceAlt)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BasementFloorInsulationEvidence)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorInsulationEvidence)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.FirstFloorInsulationEvidence)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorInsulationEvidenceExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorInsulationEvidenceExtension2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationEvidenceMain)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationEvidenceExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationEvidenceExtension2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationEvidenceMain)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationEvidenceExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationEvidenceExtension2)
        ' EDVersion is wrapped, EDDate goes through sqlTime, and RPD is appended raw.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.EDVersion)
        OutputText &= ", " & SAP2009sqlInterface.sqlTime(Energy.EDDate)
        OutputText &= ", " & Energy.RPD
        ' Ten Addenda values are appended raw in numeric order, taking ten consecutive positions.
        OutputText &= ", " & Energy.Addenda1
        OutputText &= ", " & Energy.Addenda2
        OutputText &= ", " & Energy.Addenda3
        OutputText &= ", " & Energy.Addenda4
        OutputText &= ", " & Energy.Addenda5
        OutputText &= ", " & Energy.Addenda6
        OutputText &= ", " & Energy.Addenda7
        OutputText &= ", " & Energy.Addenda8
        OutputText &= ", " & Energy.Addenda9
        OutputText &= ", " & Energy.Addenda10
        ' Boiler case and water values for the first system are raw, followed by the two raw RHI
        ' figures.
        OutputText &= ", " & Energy._BoilerECase
        OutputText &= ", " & Energy._BoilerEWater
        OutputText &= ", " & Energy.RHISpaceHeating
        OutputText &= ", " & Energy.RHIWaterHeating
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.ElectricImmersionOffPeak)
        ' Extension3 and Extension4 start here with wrapped age bands and roof age bands, then raw
        ' storey counts.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.AgeBandExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.AgeBandExtension4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.AgeBandRoofExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.AgeBandRoofExtension4)
        OutputText &= ", " & Energy.NoOfStoreysExtension3
        OutputText &= ", " & Energy.NoOfStoreysExtension4
        ' Air-conditioning flag, raw light counts, then the second PV description: PVKnown flag,
        ' raw PVPower, and wrapped orientation, angle and shading.
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.FixedAirConditioningPresent)
        OutputText &= ", " & Energy.NoOfLights
        OutputText &= ", " & Energy.NoOfLEL
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.PVKnown)
        OutputText &= ", " & Energy.PVPower
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PVOrientation)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PVAngle)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PVShading)
        ' For Extension3 and Extension4, walls and then ground floors are written as construction,
        ' insulation and evidence triples per part. This differs from the earlier parts, whose
        ' evidence values sit in a separate block.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallConstructionExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallInsulationExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallInsulationEvidenceExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallConstructionExtension4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallInsulationExtension4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.WallInsulationEvidenceExtension4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorConstructionExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorInsulationExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorInsulationEvidenceExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorConstructionExtension4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorInsulationExtension4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorInsulationEvidenceExtension4)
        ' Each of Extension3 and Extension4 writes six roof values in the order construction,
        ' access flag, insulation type, thickness, extra-insulation flag, evidence. Flags and
        ' wrapped text alternate, so the wrapper per line must be kept.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofConstructionExtension3)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.RoofAccessExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationTypeExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationThicknessExtension3)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.RoofInsulationExtraExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationEvidenceExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofConstructionExtension4)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.RoofAccessExtension4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationTypeExtension4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationThicknessExtension4)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.RoofInsulationExtraExtension4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoofInsulationEvidenceExtension4)
        ' Rooms-in-roof values for Extension3 and Extension4 come as type, thickness and evidence
        ' per part.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationTypeExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationThicknessExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationEvidenceExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationTypeExtension4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationThicknessExtension4)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofInsulationEvidenceExtension4)
        ' Extension3 dimensions are the ground-to-seventh raw triples plus RoofFloorAreaExtension3
        ' at the end, 25 values in all.
        OutputText &= ", " & Energy.GroundFloorAreaExtension3
        OutputText &= ", " & Energy.GroundFloorHeightExtension3
        OutputText &= ", " & Energy.GroundFloorPerimeterExtension3
        OutputText &= ", " & Energy.FirstFloorAreaExtension3
        OutputText &= ", " & Energy.FirstFloorHeightExtension3
        OutputText &= ", " & Energy.FirstFloorPerimeterExtension3
        OutputText &= ", " & Energy.SecondFloorAreaExtension3
        OutputText &= ", " & Energy.SecondFloorHeightExtension3
        OutputText &= ", " & Energy.SecondFloorPerimeterExtension3
        OutputText &= ", " & Energy.ThirdFloorAreaExtension3
        OutputText &= ", " & Energy.ThirdFloorHeightExtension3
        OutputText &= ", " & Energy.ThirdFloorPerimeterExtension3
        OutputText &= ", " & Energy.FourthFloorAreaExtension3
        OutputText &= ", " & Energy.FourthFloorHeightExtension3
        OutputText &= ", " & Energy.FourthFloorPerimeterExtension3
        OutputText &= ", " & Energy.FifthFloorAreaExtension3
        OutputText &= ", " & Energy.FifthFloorHeightExtension3
        OutputText &= ", " & Energy.FifthFloorPerimeterExtension3
        OutputText &= ", " & Energy.SixthFloorAreaExtension3
        OutputText &= ", " & Energy.SixthFloorHeightExtension3
        OutputText &= ", " & Energy.SixthFloorPerimeterExtension3
        OutputText &= ", " & Energy.SeventhFloorAreaExtension3
        OutputText &= ", " & Energy.SeventhFloorHeightExtension3
        OutputText &= ", " & Energy.SeventhFloorPerimeterExtension3
        OutputText &= ", " & Energy.RoofFloorAreaExtension3
        ' Extension4 uses the same 25-value layout as Extension3, ending with
        ' RoofFloorAreaExtension4.
        OutputText &= ", " & Energy.GroundFloorAreaExtension4
        OutputText &= ", " & Energy.GroundFloorHeightExtension4
        OutputText &= ", " & Energy.GroundFloorPerimeterExtension4
        OutputText &= ", " & Energy.FirstFloorAreaExtension4
        OutputText &= ", " & Energy.FirstFloorHeightExtension4
        OutputText &= ", " & Energy.FirstFloorPerimeterExtension4
        OutputText &= ", " & Energy.SecondFloorAreaExtension4
        OutputText &= ", " & Energy.SecondFloorHeightExtension4
        OutputText &= ", " & Energy.SecondFloorPerimeterExtension4
        OutputText &= ", " & Energy.ThirdFloorAreaExtension4
        OutputText &= ", " & Energy.ThirdFloorHeightExtension4
        OutputText &= ", " & Energy.ThirdFloorPerimeterExtension4
        OutputText &= ", " & Energy.FourthFloorAreaExtension4
        OutputText &= ", " & Energy.FourthFloorHeightExtension4
        OutputText &= ", " & Energy.FourthFloorPerimeterExtension4
        OutputText &= ", " & Energy.FifthFloorAreaExtension4
        OutputText &= ", " & Energy.FifthFloorHeightExtension4
        OutputText &= ", " & Energy.FifthFloorPerimeterExtension4
        OutputText &= ", " & Energy.SixthFloorAreaExtension4
        OutputText &= ", " & Energy.SixthFloorHeightExtension4
        OutputText &= ", " & Energy.SixthFloorPerimeterExtension4
        OutputText &= ", " & Energy.SeventhFloorAreaExtension4
        OutputText &= ", " & Energy.SeventhFloorHeightExtension4
        OutputText &= ", " & Energy.SeventhFloorPerimeterExtension4
        OutputText &= ", " & Energy.RoofFloorAreaExtension4
        ' The second heating system block starts here. Its order differs from the first system's:
        ' control type comes before emitter type, and flue and fan values follow directly.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingType1_2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingType2_2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BoilerSelect_2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BoilerManufacturer_2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BoilerModel_2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.BoilerVersion_2)
        OutputText &= ", " & Energy.BoilerEfficiency_2
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingType3_2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingType4_2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingControlType_2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.PrimaryHeatingEmitterType_2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.FlueType_2)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.FanAssistedPresent_2)
        ' BoilerDHWOnly_2, the raw BoilerFraction_2 and the HeatingSeparate flag sit inside the _2
        ' block, although HeatingSeparate has no _2 suffix.
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.BoilerDHWOnly_2)
        OutputText &= ", " & Energy.BoilerFraction_2
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.HeatingSeparate)
        OutputText &= ", " & Energy.HeatingCodePrimary_2
        OutputText &= ", " & Energy.FuelCodePrimary_2
        OutputText &= ", " & Energy.HeatingCodeControls_2
        OutputText &= ", " & Energy.BoilerCode_2
        OutputText &= ", " & Energy.PrimaryHeatingGroup_2
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.AutoFanAssisted_2)
        OutputText &= ", " & Energy.NoOfWarmAir_2
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.CondensingBoiler_2)
        ' The second system's underscore-prefixed store and boiler values follow the same order as
        ' _StoreType through _FanAssisted, then end with the raw case and water values.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._StoreType_2)
        OutputText &= ", " & Energy._StoreVolume_2
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._StoreInsulationType_2)
        OutputText &= ", " & Energy._StoreInsulationThickness_2
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._LastYearOfManufacture_2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._MainType_2)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy._AutoCombi_2)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy._StorageCombi_2)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy._Combi_2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._FlueType_2)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy._FanAssisted_2)
        OutputText &= ", " & Energy._BoilerECase_2
        OutputText &= ", " & Energy._BoilerEWater_2
        ' Ground floor type is written for main and each of the four extensions, all wrapped.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorType)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorTypeExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorTypeExtension2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorTypeExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.GroundFloorTypeExtension4)
        ' DHWOnly values mix wrapped source, fuel, charging and distribution values with five raw
        ' figures for efficiencies, fraction and codes.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.DHWOnlySource)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.DHWOnlyFuel)
        OutputText &= ", " & Energy.DHWOnlyHeatEfficiency
        OutputText &= ", " & Energy.DHWOnlyFraction
        OutputText &= ", " & Energy.DHWOnlyElectricalEfficiency
        OutputText &= ", " & Energy.DHWOnlyHeatingCode
        OutputText &= ", " & Energy.DHWOnlyFuelCode
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.DHWOnlyCharging)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.DHWOnlyMainsDistributionType)
        ' Rooms-in-roof wall insulation thickness is wrapped for main and the four extensions in
        ' order.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofWallInsulationThicknessMain)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension4)
        ' Service provision and HWVessel are written as a pair for the first system, then as a
        ' pair for the second.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._ServiceProvision)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._HWVessel)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._ServiceProvision_2)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy._HWVessel_2)
        OutputText &= ", " & SAP2009General.BooleanToInt(Energy.ElectricImmersionSeparateCylinder)
        ' DwellingType3 sits here, apart from DwellingType1 and DwellingType2, and FirstFloorType
        ' takes the final position, number 475, with no separator after it.
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.DwellingType3)
        OutputText &= ", " & SAP2009sqlInterface.sqlText(Energy.FirstFloorType)

        ' Returned exactly as built, with no trimming and no trailing separator or line ending.
        Return OutputText

    End Function

#End Region

End Module
