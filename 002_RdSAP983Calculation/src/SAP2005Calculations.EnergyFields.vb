' Builds one string of comma-separated "Column = value" pairs from a single SAP2005Data object.
' The pairs cover the stored result figures, dwelling geometry, fabric, heating, hot water,
' renewables, ventilation and the IT-prefixed inputs. FormatEnergyFields reads each property once,
' in a fixed order, appends it to a local accumulator and returns that accumulator, so nothing is
' kept between calls. Each value is routed by kind: text-like fields go through sqlText, dates
' through sqlTime and flags through BooleanToInt. The rest are concatenated directly using VB's
' own conversion to text. The finished text has the shape of an SQL SET-style assignment list,
' with no keyword before it and no separator after it.
Option Compare Text

Imports System.Math
Imports System.Xml.Serialization

Partial Public Class SAP2005Calculations
        Inherits SQLInterface

#Region "Save Energy Result to SAP10 Format String to Save to Database"

    ''' <summary>
    ''' Energy must not be Nothing: the first property read throws a NullReferenceException before
    ''' any text is built. No value is validated or range-checked here, and each property is written
    ''' as it stands. Any checks on ranges, combinations or consistency belong to whatever fills the
    ''' SAP2005Data object. A column name that is misspelt on the left of a pair is only detected
    ''' when the finished statement runs against the database.
    ''' </summary>
    Function FormatEnergyFields(Energy As SAP2005Data) As String
        ' Starting from Nothing is harmless because VB's & operator treats a Nothing string as
        ' empty. After the next line, strInsert holds exactly "SurveyDate = " followed by the
        ' sqlTime result, with no leading separator.
        Dim strInsert As String = Nothing
        ' This is the only pair without the ", " prefix, and every later pair begins with it. That
        ' is what keeps the list free of a leading or doubled comma. If the pairs are reordered,
        ' whichever pair ends up first must drop its prefix, and SurveyDate must gain one.
        strInsert &= "SurveyDate = " & sqlTime(Energy.SurveyDate)
        strInsert &= ", SAPversion = " & sqlText(Energy.SAPversion)
        strInsert &= ", SAPsystem = " & sqlText(Energy.SAPSystem)
        strInsert &= ", BRegsRegion = " & sqlText(Energy.BRegsRegion)
        ' Unwrapped properties such as SAPValue rely on & to turn them into text. For example, a
        ' SAPValue of 65.5 appends ", SAPValue = 65.5". No quoting is added, so the column
        ' receives the literal text that VB's conversion produces for the current culture. A
        ' property written this way must keep a type whose text form is a valid literal for its
        ' column.
        strInsert &= ", SAPValue = " & Energy.SAPValue
        ' The column name and the property differ only in case here (SAPRating against SAPrating).
        ' VB resolves member names without regard to case, so this compiles, and only the
        ' column-name spelling reaches the database. The DER pair below works the same way.
        strInsert &= ", SAPRating = " & Energy.SAPrating
        strInsert &= ", SAPBand = " & sqlText(Energy.SAPBand)
        strInsert &= ", EIValue = " & Energy.EIValue
        strInsert &= ", EIRating = " & Energy.EIRating
        strInsert &= ", EIBand = " & sqlText(Energy.EIBand)
        strInsert &= ", CarbonValue = " & Energy.CarbonValue
        strInsert &= ", CarbonIndex = " & Energy.CarbonIndex
        ' The SAP, EI, DER and TER value and rating pairs are written side by side from separate
        ' properties. This method never derives a rating from its value, so a rating column only
        ' changes when its own property has been set.
        strInsert &= ", DERValue = " & Energy.DERValue
        strInsert &= ", DERRating = " & Energy.DERrating
        strInsert &= ", TERValue = " & Energy.TERValue
        strInsert &= ", TERRating = " & Energy.TERRating
        strInsert &= ", EnergyCost = " & Energy.EnergyCost
        strInsert &= ", PrimaryEnergy = " & Energy.PrimaryEnergy
        strInsert &= ", PrimaryEnergyM2 = " & Energy.PrimaryEnergyM2
        strInsert &= ", CO2emissions = " & Energy.CO2Emissions
        ' Flags go through BooleanToInt rather than being concatenated, so the column receives
        ' that helper's result instead of VB's True or False text. A new flag column added to the
        ' list needs the same wrapper to be stored in the same form as the existing ones.
        strInsert &= ", ElementalCompliance = " & BooleanToInt(Energy.ElementalCompliance)

        ' The column is named Structure, while the property is WallStructure. This is one of the
        ' few pairs whose column name is not the property name, so a search for the column name
        ' will not find where the property is read.
        strInsert &= ", Structure = " & sqlText(Energy.WallStructure)
        ' Counts such as storeys, chimneys, flues, fans and gas fires are appended unwrapped. A
        ' zero count is therefore written as 0, not skipped, and any value the property holds is
        ' sent without a range check.
        strInsert &= ", NoOfStoreys = " & Energy.NoOfStoreys
        strInsert &= ", NoOfChimneys = " & Energy.NoOfChimneys
        strInsert &= ", NoOfFlues = " & Energy.NoOfFlues
        strInsert &= ", NoOfFansVents = " & Energy.NoOfFansVents
        strInsert &= ", NoOfGasFires = " & Energy.NoOfGasFires
        strInsert &= ", DraughtLobbyPresent = " & BooleanToInt(Energy.DraughtLobbyPresent)
        strInsert &= ", NoOfShelteredSides = " & Energy.NoOfShelteredSides
        ' Wall types 1 to 3 each write construction, area and U-value in that order. Wall types 4,
        ' 5 and 6 are written much further down with the U-value before the area. A change to the
        ' wall columns therefore has to be repeated in all of those places.
        strInsert &= ", WallType1Construction = " & sqlText(Energy.WallType1Construction)
        strInsert &= ", WallType1Area = " & Energy.WallType1Area
        strInsert &= ", WallType1UValue = " & Energy.WallType1UValue
        strInsert &= ", WallType2Construction = " & sqlText(Energy.WallType2Construction)
        strInsert &= ", WallType2Area = " & Energy.WallType2Area
        strInsert &= ", WallType2UValue = " & Energy.WallType2UValue
        strInsert &= ", WallType3Construction = " & sqlText(Energy.WallType3Construction)
        strInsert &= ", WallType3Area = " & Energy.WallType3Area
        strInsert &= ", WallType3UValue = " & Energy.WallType3UValue

        ' The TB group writes a known flag and a type, then twenty values and twenty lengths as
        ' two separate runs numbered 1 to 20. Value n and length n share an index but are far
        ' apart in the string. TBvalue1 to TBvalue20 are written whether or not TBknown is set.
        strInsert &= ", TBknown = " & BooleanToInt(Energy.TBknown)
        strInsert &= ", TBtype = " & sqlText(Energy.TBtype)
        strInsert &= ", TBvalue1 = " & Energy.TBvalue1
        strInsert &= ", TBvalue2 = " & Energy.TBvalue2
        strInsert &= ", TBvalue3 = " & Energy.TBvalue3
        strInsert &= ", TBvalue4 = " & Energy.TBvalue4
        strInsert &= ", TBvalue5 = " & Energy.TBvalue5
        strInsert &= ", TBvalue6 = " & Energy.TBvalue6
        strInsert &= ", TBvalue7 = " & Energy.TBvalue7
        strInsert &= ", TBvalue8 = " & Energy.TBvalue8
        strInsert &= ", TBvalue9 = " & Energy.TBvalue9
        strInsert &= ", TBvalue10 = " & Energy.TBvalue10
        strInsert &= ", TBvalue11 = " & Energy.TBvalue11
        strInsert &= ", TBvalue12 = " & Energy.TBvalue12
        strInsert &= ", TBvalue13 = " & Energy.TBvalue13
        strInsert &= ", TBvalue14 = " & Energy.TBvalue14
        strInsert &= ", TBvalue15 = " & Energy.TBvalue15
        strInsert &= ", TBvalue16 = " & Energy.TBvalue16
        strInsert &= ", TBvalue17 = " & Energy.TBvalue17
        strInsert &= ", TBvalue18 = " & Energy.TBvalue18
        strInsert &= ", TBvalue19 = " & Energy.TBvalue19
        strInsert &= ", TBvalue20 = " & Energy.TBvalue20
        strInsert &= ", TBlength1 = " & Energy.TBlength1
        strInsert &= ", TBlength2 = " & Energy.TBlength2
        strInsert &= ", TBlength3 = " & Energy.TBlength3
        strInsert &= ", TBlength4 = " & Energy.TBlength4
        strInsert &= ", TBlength5 = " & Energy.TBlength5
        strInsert &= ", TBlength6 = " & Energy.TBlength6
        strInsert &= ", TBlength7 = " & Energy.TBlength7
        strInsert &= ", TBlength8 = " & Energy.TBlength8
        strInsert &= ", TBlength9 = " & Energy.TBlength9
        strInsert &= ", TBlength10 = " & Energy.TBlength10
        strInsert &= ", TBlength11 = " & Energy.TBlength11
        strInsert &= ", TBlength12 = " & Energy.TBlength12
        strInsert &= ", TBlength13 = " & Energy.TBlength13
        strInsert &= ", TBlength14 = " & Energy.TBlength14
        strInsert &= ", TBlength15 = " & Energy.TBlength15
        strInsert &= ", TBlength16 = " & Energy.TBlength16
        strInsert &= ", TBlength17 = " & Energy.TBlength17
        strInsert &= ", TBlength18 = " & Energy.TBlength18
        strInsert &= ", TBlength19 = " & Energy.TBlength19
        strInsert &= ", TBlength20 = " & Energy.TBlength20
        ' Only descriptions 17 to 20 are written. For indices 1 to 16, this method sends a value
        ' and a length but no description column.
        strInsert &= ", TBdescription17 = " & sqlText(Energy.TBdescription17)
        strInsert &= ", TBdescription18 = " & sqlText(Energy.TBdescription18)
        strInsert &= ", TBdescription19 = " & sqlText(Energy.TBdescription19)
        strInsert &= ", TBdescription20 = " & sqlText(Energy.TBdescription20)

        ' Each of the three door types writes the same eight columns in the same order:
        ' construction, frame, air gap, coating, half-glazed flag, area, description and U-value.
        ' Only the half-glazed flag goes through BooleanToInt, and only area and U-value are
        ' unwrapped. A new door column has to be added to all three blocks.
        strInsert &= ", DoorType1Construction = " & sqlText(Energy.DoorType1Construction)
        strInsert &= ", DoorType1Frame = " & sqlText(Energy.DoorType1Frame)
        strInsert &= ", DoorType1AirGap = " & sqlText(Energy.DoorType1AirGap)
        strInsert &= ", DoorType1Coating = " & sqlText(Energy.DoorType1Coating)
        strInsert &= ", DoorType1HalfGlazed = " & BooleanToInt(Energy.DoorType1HalfGlazed)
        strInsert &= ", DoorType1Area = " & Energy.DoorType1Area
        strInsert &= ", DoorType1Description = " & sqlText(Energy.DoorType1Description)
        strInsert &= ", DoorType1UValue = " & Energy.DoorType1UValue

        strInsert &= ", DoorType2Construction = " & sqlText(Energy.DoorType2Construction)
        strInsert &= ", DoorType2Frame = " & sqlText(Energy.DoorType2Frame)
        strInsert &= ", DoorType2AirGap = " & sqlText(Energy.DoorType2AirGap)
        strInsert &= ", DoorType2Coating = " & sqlText(Energy.DoorType2Coating)
        strInsert &= ", DoorType2HalfGlazed = " & BooleanToInt(Energy.DoorType2HalfGlazed)
        strInsert &= ", DoorType2Area = " & Energy.DoorType2Area
        strInsert &= ", DoorType2Description = " & sqlText(Energy.DoorType2Description)
        strInsert &= ", DoorType2UValue = " & Energy.DoorType2UValue

        strInsert &= ", DoorType3Construction = " & sqlText(Energy.DoorType3Construction)
        strInsert &= ", DoorType3Frame = " & sqlText(Energy.DoorType3Frame)
        strInsert &= ", DoorType3AirGap = " & sqlText(Energy.DoorType3AirGap)
        strInsert &= ", DoorType3Coating = " & sqlText(Energy.DoorType3Coating)
        strInsert &= ", DoorType3HalfGlazed = " & BooleanToInt(Energy.DoorType3HalfGlazed)
        strInsert &= ", DoorType3Area = " & Energy.DoorType3Area
        strInsert &= ", DoorType3Description = " & sqlText(Energy.DoorType3Description)
        strInsert &= ", DoorType3UValue = " & Energy.DoorType3UValue

        ' Window types 1 to 8 each write eight columns here, ending with the solar transmittance
        ' factor. Their Source column sits in a separate run of eight lines further down, not in
        ' these blocks. Window types 9 to 12 carry Source inside their own blocks instead.
        strInsert &= ", WindowType1Orientation = " & sqlText(Energy.WindowType1Orientation)
        strInsert &= ", WindowType1Construction = " & sqlText(Energy.WindowType1Construction)
        strInsert &= ", WindowType1Frame = " & sqlText(Energy.WindowType1Frame)
        strInsert &= ", WindowType1AirGap = " & sqlText(Energy.WindowType1AirGap)
        strInsert &= ", WindowType1Coating = " & sqlText(Energy.WindowType1Coating)
        strInsert &= ", WindowType1Area = " & Energy.WindowType1Area
        strInsert &= ", WindowType1UValue = " & Energy.WindowType1UValue
        strInsert &= ", WindowType1SolarTransmittanceFactor = " & Energy.WindowType1SolarTransmittanceFactor

        strInsert &= ", WindowType2Orientation = " & sqlText(Energy.WindowType2Orientation)
        strInsert &= ", WindowType2Construction = " & sqlText(Energy.WindowType2Construction)
        strInsert &= ", WindowType2Frame = " & sqlText(Energy.WindowType2Frame)
        strInsert &= ", WindowType2AirGap = " & sqlText(Energy.WindowType2AirGap)
        strInsert &= ", WindowType2Coating = " & sqlText(Energy.WindowType2Coating)
        strInsert &= ", WindowType2Area = " & Energy.WindowType2Area
        strInsert &= ", WindowType2UValue = " & Energy.WindowType2UValue
        strInsert &= ", WindowType2SolarTransmittanceFactor = " & Energy.WindowType2SolarTransmittanceFactor

        strInsert &= ", WindowType3Orientation = " & sqlText(Energy.WindowType3Orientation)
        strInsert &= ", WindowType3Construction = " & sqlText(Energy.WindowType3Construction)
        strInsert &= ", WindowType3Frame = " & sqlText(Energy.WindowType3Frame)
        strInsert &= ", WindowType3AirGap = " & sqlText(Energy.WindowType3AirGap)
        strInsert &= ", WindowType3Coating = " & sqlText(Energy.WindowType3Coating)
        strInsert &= ", WindowType3Area = " & Energy.WindowType3Area
        strInsert &= ", WindowType3UValue = " & Energy.WindowType3UValue
        strInsert &= ", WindowType3SolarTransmittanceFactor = " & Energy.WindowType3SolarTransmittanceFactor

        strInsert &= ", WindowType4Orientation = " & sqlText(Energy.WindowType4Orientation)
        strInsert &= ", WindowType4Construction = " & sqlText(Energy.WindowType4Construction)
        strInsert &= ", WindowType4Frame = " & sqlText(Energy.WindowType4Frame)
        strInsert &= ", WindowType4AirGap = " & sqlText(Energy.WindowType4AirGap)
        strInsert &= ", WindowType4Coating = " & sqlText(Energy.WindowType4Coating)
        strInsert &= ", WindowType4Area = " & Energy.WindowType4Area
        strInsert &= ", WindowType4UValue = " & Energy.WindowType4UValue
        strInsert &= ", WindowType4SolarTransmittanceFactor = " & Energy.WindowType4SolarTransmittanceFactor

        strInsert &= ", WindowType5Orientation = " & sqlText(Energy.WindowType5Orientation)
        strInsert &= ", WindowType5Construction = " & sqlText(Energy.WindowType5Construction)
        strInsert &= ", WindowType5Frame = " & sqlText(Energy.WindowType5Frame)
        strInsert &= ", WindowType5AirGap = " & sqlText(Energy.WindowType5AirGap)
        strInsert &= ", WindowType5Coating = " & sqlText(Energy.WindowType5Coating)
        strInsert &= ", WindowType5Area = " & Energy.WindowType5Area
        strInsert &= ", WindowType5UValue = " & Energy.WindowType5UValue
        strInsert &= ", WindowType5SolarTransmittanceFactor = " & Energy.WindowType5SolarTransmittanceFactor

        strInsert &= ", WindowType6Orientation = " & sqlText(Energy.WindowType6Orientation)
        strInsert &= ", WindowType6Construction = " & sqlText(Energy.WindowType6Construction)
        strInsert &= ", WindowType6Frame = " & sqlText(Energy.WindowType6Frame)
        strInsert &= ", WindowType6AirGap = " & sqlText(Energy.WindowType6AirGap)
        strInsert &= ", WindowType6Coating = " & sqlText(Energy.WindowType6Coating)
        strInsert &= ", WindowType6Area = " & Energy.WindowType6Area
        strInsert &= ", WindowType6UValue = " & Energy.WindowType6UValue
        strInsert &= ", WindowType6SolarTransmittanceFactor = " & Energy.WindowType6SolarTransmittanceFactor

        strInsert &= ", WindowType7Orientation = " & sqlText(Energy.WindowType7Orientation)
        strInsert &= ", WindowType7Construction = " & sqlText(Energy.WindowType7Construction)
        strInsert &= ", WindowType7Frame = " & sqlText(Energy.WindowType7Frame)
        strInsert &= ", WindowType7AirGap = " & sqlText(Energy.WindowType7AirGap)
        strInsert &= ", WindowType7Coating = " & sqlText(Energy.WindowType7Coating)
        strInsert &= ", WindowType7Area = " & Energy.WindowType7Area
        strInsert &= ", WindowType7UValue = " & Energy.WindowType7UValue
        strInsert &= ", WindowType7SolarTransmittanceFactor = " & Energy.WindowType7SolarTransmittanceFactor

        strInsert &= ", WindowType8Orientation = " & sqlText(Energy.WindowType8Orientation)
        strInsert &= ", WindowType8Construction = " & sqlText(Energy.WindowType8Construction)
        strInsert &= ", WindowType8Frame = " & sqlText(Energy.WindowType8Frame)
        strInsert &= ", WindowType8AirGap = " & sqlText(Energy.WindowType8AirGap)
        strInsert &= ", WindowType8Coating = " & sqlText(Energy.WindowType8Coating)
        strInsert &= ", WindowType8Area = " & Energy.WindowType8Area
        strInsert &= ", WindowType8UValue = " & Energy.WindowType8UValue
        strInsert &= ", WindowType8SolarTransmittanceFactor = " & Energy.WindowType8SolarTransmittanceFactor

        ' Roof types 1 to 3 write construction, finish, area and U-value, with the finish passed
        ' through sqlText. Roof types 4, 5 and 6 appear later in the list with the U-value before
        ' the area.
        strInsert &= ", RoofType1Construction = " & sqlText(Energy.RoofType1Construction)
        strInsert &= ", RoofType1Finish = " & sqlText(Energy.RoofType1Finish)
        strInsert &= ", RoofType1Area = " & Energy.RoofType1Area
        strInsert &= ", RoofType1UValue = " & Energy.RoofType1UValue
        strInsert &= ", RoofType2Construction = " & sqlText(Energy.RoofType2Construction)
        strInsert &= ", RoofType2Finish = " & sqlText(Energy.RoofType2Finish)
        strInsert &= ", RoofType2Area = " & Energy.RoofType2Area
        strInsert &= ", RoofType2UValue = " & Energy.RoofType2UValue
        strInsert &= ", RoofType3Construction = " & sqlText(Energy.RoofType3Construction)
        strInsert &= ", RoofType3Finish = " & sqlText(Energy.RoofType3Finish)
        strInsert &= ", RoofType3Area = " & Energy.RoofType3Area
        strInsert &= ", RoofType3UValue = " & Energy.RoofType3UValue

        ' The first rooflight uses unnumbered columns and properties, and the second uses the 2
        ' suffix. Each writes nine columns here, and the angle goes through sqlText, so it is
        ' stored in that helper's text form rather than as a bare number. Both rooflights' Source
        ' columns come later, just after the window sources. The properties RoofLightArea and
        ' RoofLightUValue use a different capitalisation from the other rooflight properties,
        ' which VB resolves without regard to case.
        strInsert &= ", RooflightOrientation = " & sqlText(Energy.RooflightOrientation)
        strInsert &= ", RooflightConstruction = " & sqlText(Energy.RooflightConstruction)
        strInsert &= ", RooflightFrame = " & sqlText(Energy.RooflightFrame)
        strInsert &= ", RooflightAirGap = " & sqlText(Energy.RooflightAirGap)
        strInsert &= ", RooflightCoating = " & sqlText(Energy.RooflightCoating)
        strInsert &= ", RooflightAngle = " & sqlText(Energy.RooflightAngle)
        strInsert &= ", RooflightArea = " & Energy.RoofLightArea
        strInsert &= ", RooflightUValue = " & Energy.RoofLightUValue
        strInsert &= ", RooflightSolarTransmittanceFactor = " & Energy.RooflightSolarTransmittanceFactor

        strInsert &= ", Rooflight2Orientation = " & sqlText(Energy.Rooflight2Orientation)
        strInsert &= ", Rooflight2Construction = " & sqlText(Energy.Rooflight2Construction)
        strInsert &= ", Rooflight2Frame = " & sqlText(Energy.Rooflight2Frame)
        strInsert &= ", Rooflight2AirGap = " & sqlText(Energy.Rooflight2AirGap)
        strInsert &= ", Rooflight2Coating = " & sqlText(Energy.Rooflight2Coating)
        strInsert &= ", Rooflight2Angle = " & sqlText(Energy.Rooflight2Angle)
        strInsert &= ", Rooflight2Area = " & Energy.Rooflight2Area
        strInsert &= ", Rooflight2UValue = " & Energy.Rooflight2UValue
        strInsert &= ", Rooflight2SolarTransmittanceFactor = " & Energy.Rooflight2SolarTransmittanceFactor

        ' The ground floor writes area, height, perimeter, insulation type, insulation thickness
        ' and U-value. The thickness goes through sqlText, unlike the other dimensions. The first
        ' to third floors write only area and height here; their perimeters are appended later,
        ' next to the fourth to seventh floors.
        strInsert &= ", Shading = " & sqlText(Energy.Shading)
        strInsert &= ", GroundFloorArea = " & Energy.GroundFloorArea
        strInsert &= ", GroundFloorHeight = " & Energy.GroundFloorHeight
        strInsert &= ", GroundFloorPerimeter = " & Energy.GroundFloorPerimeter
        strInsert &= ", GroundFloorInsulationType = " & sqlText(Energy.GroundFloorInsulationType)
        strInsert &= ", GroundFloorInsulationThickness = " & sqlText(Energy.GroundFloorInsulationThickness)
        strInsert &= ", GroundFloorUValue = " & Energy.GroundFloorUValue
        strInsert &= ", FirstFloorArea = " & Energy.FirstFloorArea
        strInsert &= ", FirstFloorHeight = " & Energy.FirstFloorHeight
        strInsert &= ", SecondFloorArea = " & Energy.SecondFloorArea
        strInsert &= ", SecondFloorHeight = " & Energy.SecondFloorHeight
        strInsert &= ", ThirdFloorArea = " & Energy.ThirdFloorArea
        strInsert &= ", ThirdFloorHeight = " & Energy.ThirdFloorHeight
        strInsert &= ", LivingRoomArea = " & Energy.LivingRoomArea
        ' The single Other element writes description, U-value and area, in that order. This puts
        ' the U-value before the area, the reverse of the order used by wall and roof types 1 to
        ' 3.
        strInsert &= ", OtherDescription = " & sqlText(Energy.OtherDescription)
        strInsert &= ", OtherUValue = " & Energy.OtherUValue
        strInsert &= ", OtherArea = " & Energy.OtherArea
        ' PercentDraughtStripped is sent unwrapped, so the stored number uses whatever scale the
        ' property holds. This method does no conversion between a fraction and a percentage.
        strInsert &= ", PercentDraughtStripped = " & Energy.PercentDraughtStripped
        strInsert &= ", WoodenFloorPresent = " & BooleanToInt(Energy.WoodenFloorPresent)
        strInsert &= ", WoodenFloorSealed = " & BooleanToInt(Energy.WoodenFloorSealed)
        ' The first pressure test writes only its present flag and leakage rate here. Its date,
        ' its assumed and predicted flags, the design and assumed leakage rates, and the whole
        ' second-test set are spread further down the list. A change to pressure-test storage has
        ' to account for all of those lines together.
        strInsert &= ", PressureTestPresent = " & BooleanToInt(Energy.PressureTestPresent)
        strInsert &= ", PressureTestLeakageRate = " & Energy.PressureTestLeakageRate
        strInsert &= ", VentilationType = " & sqlText(Energy.VentilationType)
        ' SFPKnown and SFPValue are written independently, so the value column is filled from its
        ' property whether or not the known flag is set. The same holds for the other
        ' known-and-value pairs, such as MVHRKnown with MVHRValue and the two solar collector
        ' pairs.
        strInsert &= ", SFPKnown = " & BooleanToInt(Energy.SFPKnown)
        strInsert &= ", SFPValue = " & Energy.SFPValue
        strInsert &= ", PrimaryHeatingType = " & sqlText(Energy.PrimaryHeatingType)
        strInsert &= ", SmokelessZone = " & BooleanToInt(Energy.SmokelessZone)
        strInsert &= ", PrimaryHeatingFuel = " & sqlText(Energy.PrimaryHeatingFuel)
        strInsert &= ", PrimaryHeatingFuel2 = " & sqlText(Energy.PrimaryHeatingFuel2)
        ' The boiler group mixes all the routes. BoilerDatabaseDate goes through sqlTime,
        ' BoilerCode and BoilerEfficiency are unwrapped, and the select, version, manufacturer,
        ' model and type fields go through sqlText. The body, the case and water values, and the
        ' main type are written much later in the list.
        strInsert &= ", BoilerSelect = " & sqlText(Energy.BoilerSelect)
        strInsert &= ", BoilerDatabaseVersion = " & sqlText(Energy.BoilerDatabaseVersion)
        strInsert &= ", BoilerDatabaseDate = " & sqlTime(Energy.BoilerDatabaseDate)
        strInsert &= ", BoilerCode = " & Energy.BoilerCode
        strInsert &= ", BoilerManufacturer = " & sqlText(Energy.BoilerManufacturer)
        strInsert &= ", BoilerModel = " & sqlText(Energy.BoilerModel)
        strInsert &= ", BoilerVersion = " & sqlText(Energy.BoilerVersion)
        strInsert &= ", BoilerEfficiency = " & Energy.BoilerEfficiency
        strInsert &= ", BoilerType = " & sqlText(Energy.BoilerType)

        strInsert &= ", BoilerOptions = " & sqlText(Energy.BoilerOptions)
        strInsert &= ", HetasApproved = " & BooleanToInt(Energy.HetasApproved)

        ' ControlEfficiencyAdjustment is written exactly as held, and this method does not apply
        ' it to BoilerEfficiency. The two columns are independent copies of their properties.
        strInsert &= ", ControlEfficiencyAdjustment = " & Energy.ControlEfficiencyAdjustment
        strInsert &= ", FanAssistedPresent = " & BooleanToInt(Energy.FanAssistedPresent)
        strInsert &= ", NoOfFanAssisted = " & Energy.NoOfFanAssisted
        strInsert &= ", NoOfWarmAir = " & Energy.NoOfWarmAir
        strInsert &= ", CompensatorPresent = " & BooleanToInt(Energy.CompensatorPresent)
        strInsert &= ", IntegratedThermalStorePresent = " & BooleanToInt(Energy.IntegratedThermalStorePresent)
        strInsert &= ", HotWaterThermalStorePresent = " & BooleanToInt(Energy.HotWaterThermalStorePresent)
        strInsert &= ", UnderfloorHeatingType = " & sqlText(Energy.UnderfloorHeatingType)
        strInsert &= ", MainsDistributionType = " & sqlText(Energy.MainsDistributionType)
        strInsert &= ", HeatingSystemControlType = " & sqlText(Energy.HeatingSystemControlType)
        strInsert &= ", NoOfPumpsHeated = " & Energy.NoOfPumpsHeated
        strInsert &= ", NoOfPumpsUnheated = " & Energy.NoOfPumpsUnheated
        ' The gas fire details (select, manufacturer, model, test method and efficiency) are
        ' written here. GasFireBody and the secondary HETAS flag come much later in the list. The
        ' string's order gives the database no grouping, so related columns can sit anywhere in
        ' the list.
        strInsert &= ", SecondaryHeatingType = " & sqlText(Energy.SecondaryHeatingType)
        strInsert &= ", GasFireSelect = " & sqlText(Energy.GasFireSelect)
        strInsert &= ", GasFireManufacturer = " & sqlText(Energy.GasFireManufacturer)
        strInsert &= ", GasFireModel = " & sqlText(Energy.GasFireModel)
        strInsert &= ", GasFireTestMethod = " & sqlText(Energy.GasFireTestMethod)
        strInsert &= ", GasFireEfficiency = " & Energy.GasFireEfficiency
        strInsert &= ", SecondaryHeatingSubType = " & sqlText(Energy.SecondaryHeatingSubType)
        ' HotWaterVolume and HotWaterInsulationThickness go through sqlText, while their Other
        ' counterparts are unwrapped. Each pair therefore stores a text selection alongside a free
        ' numeric value, and both columns of each pair must exist in the table.
        strInsert &= ", HotWaterHeatingType = " & sqlText(Energy.HotWaterHeatingType)
        strInsert &= ", StorageCombinationBoilerAge = " & sqlText(Energy.StorageCombinationBoilerAge)
        strInsert &= ", HotWaterVolume = " & sqlText(Energy.HotWaterVolume)
        strInsert &= ", OtherHotWaterVolume = " & Energy.OtherHotWaterVolume
        strInsert &= ", CylinderPresent = " & BooleanToInt(Energy.CylinderPresent)
        strInsert &= ", CylinderStatPresent = " & BooleanToInt(Energy.CylinderStatPresent)
        strInsert &= ", WinterOperatingTemperature = " & sqlText(Energy.WinterOperatingTemperature)
        strInsert &= ", HotWaterInsulationType = " & sqlText(Energy.HotWaterInsulationType)
        strInsert &= ", HotWaterStorageLossFactor = " & Energy.HotWaterStorageLossFactor
        strInsert &= ", HotWaterInsulationThickness = " & sqlText(Energy.HotWaterInsulationThickness)
        strInsert &= ", OtherHotWaterInsulationThickness = " & Energy.OtherHotWaterInsulationThickness
        strInsert &= ", StorageCombinationBoiler = " & sqlText(Energy.StorageCombinationBoiler)
        strInsert &= ", ThermalStoreCPSUairingCupboard = " & BooleanToInt(Energy.ThermalStoreCPSUairingCupboard)
        strInsert &= ", HotWaterSystemType = " & sqlText(Energy.HotWaterSystemType)
        strInsert &= ", KeepHotFacility = " & sqlText(Energy.KeepHotFacility)
        strInsert &= ", KeepHotElectric = " & Energy.KeepHotElectric
        ' The solar water heating group writes the present flag, the collector type, the area type
        ' and area, the two known-and-value pairs, then orientation, angle, shading and storage.
        ' Orientation, angle, shading and the storage volume type go through sqlText. A summer
        ' immersion flag and a separate community solar group are appended later.
        strInsert &= ", SolarHeatingPresent = " & BooleanToInt(Energy.SolarHeatingPresent)
        strInsert &= ", SolarHeatingCollectorType = " & sqlText(Energy.SolarHeatingCollectorType)
        strInsert &= ", SolarHeatingAreaType = " & sqlText(Energy.SolarHeatingAreaType)
        strInsert &= ", SolarHeatingArea = " & Energy.SolarHeatingArea
        strInsert &= ", SolarHeatingZLCEfficiencyKnown = " & BooleanToInt(Energy.SolarHeatingZLCEfficiencyKnown)
        strInsert &= ", SolarHeatingZLCEfficiency = " & Energy.SolarHeatingZLCEfficiency
        strInsert &= ", SolarHeatingCollectorHeatLossKnown = " & BooleanToInt(Energy.SolarHeatingCollectorHeatLossKnown)
        strInsert &= ", SolarHeatingCollectorHeatLoss = " & Energy.SolarHeatingCollectorHeatLoss
        strInsert &= ", SolarHeatingCollectorOrientation = " & sqlText(Energy.SolarHeatingCollectorOrientation)
        strInsert &= ", SolarHeatingCollectorAngle = " & sqlText(Energy.SolarHeatingCollectorAngle)
        strInsert &= ", SolarHeatingShading = " & sqlText(Energy.SolarHeatingShading)
        strInsert &= ", SolarHeatingStorageVolumeType = " & sqlText(Energy.SolarHeatingStorageVolumeType)
        strInsert &= ", SolarHeatingStorageVolume = " & Energy.SolarHeatingStorageVolume
        strInsert &= ", SolarHeatingHeatPumpPresent = " & BooleanToInt(Energy.SolarHeatingHeatPumpPresent)
        ' The CHP fraction and efficiencies are unwrapped. The DHW-only CHP efficiencies further
        ' down are separate properties and columns, not copies of these values.
        strInsert &= ", CHPfraction = " & Energy.CHPfraction
        strInsert &= ", CHPElectricalEfficiency = " & Energy.CHPElectricalEfficiency
        strInsert &= ", CHPHeatEfficiency = " & Energy.CHPHeatEfficiency
        ' Both light counts are written as held, and nothing here checks that the low-energy count
        ' stays at or below the total.
        strInsert &= ", NoOfLights = " & Energy.NoOfLights
        strInsert &= ", NoOfLowEnergyLights = " & Energy.NoOfLowEnergyLights
        ' PV power is unwrapped, while orientation, angle and shading go through sqlText, the same
        ' split used for the solar heating collector. The NT group pairs its unwrapped energy
        ' saved and energy used values with NTFuelSaved and NTFuelUsed, which are appended near
        ' the end as text.
        strInsert &= ", PVPresent = " & BooleanToInt(Energy.PVPresent)
        strInsert &= ", PVPower = " & Energy.PVPower
        strInsert &= ", PVOrientation = " & sqlText(Energy.PVOrientation)
        strInsert &= ", PVAngle = " & sqlText(Energy.PVAngle)
        strInsert &= ", PVShading = " & sqlText(Energy.PVShading)
        strInsert &= ", NTPresent = " & BooleanToInt(Energy.NTPresent)
        strInsert &= ", NTDescription = " & sqlText(Energy.NTDescription)
        strInsert &= ", NTEnergySaved = " & Energy.NTEnergySaved
        strInsert &= ", NTEnergyUsed = " & Energy.NTEnergyUsed
        ' The IT-prefixed block starts with two window-opening selections and a TMP source and
        ' value. The source goes through sqlText and the value is unwrapped; an ACH source and
        ' value pair written later follows the same pattern.
        strInsert &= ", ITWindowOpening1 = " & sqlText(Energy.ITWindowOpening1)
        strInsert &= ", ITWindowOpening2 = " & sqlText(Energy.ITWindowOpening2)
        strInsert &= ", ITTMPSource = " & sqlText(Energy.ITTMPSource)
        strInsert &= ", ITTMPValue = " & Energy.ITTMPValue

        ' Only IT descriptions 45 to 48 are written, and they come before the 48 Y-values and 48
        ' areas. Indices 1 to 44 therefore send a Y-value and an area but no description.
        strInsert &= ", ITDescription45 = " & sqlText(Energy.ITDescription45)
        strInsert &= ", ITDescription46 = " & sqlText(Energy.ITDescription46)
        strInsert &= ", ITDescription47 = " & sqlText(Energy.ITDescription47)
        strInsert &= ", ITDescription48 = " & sqlText(Energy.ITDescription48)

        ' ITYValue1 to ITYValue48 form one consecutive run, and ITArea1 to ITArea48 follow as a
        ' second run. The nth Y-value and the nth area share an index but not a position in the
        ' string.
        strInsert &= ", ITYValue1 = " & Energy.ITYValue1
        strInsert &= ", ITYValue2 = " & Energy.ITYValue2
        strInsert &= ", ITYValue3 = " & Energy.ITYValue3
        strInsert &= ", ITYValue4 = " & Energy.ITYValue4
        strInsert &= ", ITYValue5 = " & Energy.ITYValue5
        strInsert &= ", ITYValue6 = " & Energy.ITYValue6
        strInsert &= ", ITYValue7 = " & Energy.ITYValue7
        strInsert &= ", ITYValue8 = " & Energy.ITYValue8
        strInsert &= ", ITYValue9 = " & Energy.ITYValue9
        strInsert &= ", ITYValue10 = " & Energy.ITYValue10
        strInsert &= ", ITYValue11 = " & Energy.ITYValue11
        strInsert &= ", ITYValue12 = " & Energy.ITYValue12
        strInsert &= ", ITYValue13 = " & Energy.ITYValue13
        strInsert &= ", ITYValue14 = " & Energy.ITYValue14
        strInsert &= ", ITYValue15 = " & Energy.ITYValue15
        strInsert &= ", ITYValue16 = " & Energy.ITYValue16
        strInsert &= ", ITYValue17 = " & Energy.ITYValue17
        strInsert &= ", ITYValue18 = " & Energy.ITYValue18
        strInsert &= ", ITYValue19 = " & Energy.ITYValue19
        strInsert &= ", ITYValue20 = " & Energy.ITYValue20
        strInsert &= ", ITYValue21 = " & Energy.ITYValue21
        strInsert &= ", ITYValue22 = " & Energy.ITYValue22
        strInsert &= ", ITYValue23 = " & Energy.ITYValue23
        strInsert &= ", ITYValue24 = " & Energy.ITYValue24
        strInsert &= ", ITYValue25 = " & Energy.ITYValue25
        strInsert &= ", ITYValue26 = " & Energy.ITYValue26
        strInsert &= ", ITYValue27 = " & Energy.ITYValue27
        strInsert &= ", ITYValue28 = " & Energy.ITYValue28
        strInsert &= ", ITYValue29 = " & Energy.ITYValue29
        strInsert &= ", ITYValue30 = " & Energy.ITYValue30
        strInsert &= ", ITYValue31 = " & Energy.ITYValue31
        strInsert &= ", ITYValue32 = " & Energy.ITYValue32
        strInsert &= ", ITYValue33 = " & Energy.ITYValue33
        strInsert &= ", ITYValue34 = " & Energy.ITYValue34
        strInsert &= ", ITYValue35 = " & Energy.ITYValue35
        strInsert &= ", ITYValue36 = " & Energy.ITYValue36
        strInsert &= ", ITYValue37 = " & Energy.ITYValue37
        strInsert &= ", ITYValue38 = " & Energy.ITYValue38
        strInsert &= ", ITYValue39 = " & Energy.ITYValue39
        strInsert &= ", ITYValue40 = " & Energy.ITYValue40
        strInsert &= ", ITYValue41 = " & Energy.ITYValue41
        strInsert &= ", ITYValue42 = " & Energy.ITYValue42
        strInsert &= ", ITYValue43 = " & Energy.ITYValue43
        strInsert &= ", ITYValue44 = " & Energy.ITYValue44
        strInsert &= ", ITYValue45 = " & Energy.ITYValue45
        strInsert &= ", ITYValue46 = " & Energy.ITYValue46
        strInsert &= ", ITYValue47 = " & Energy.ITYValue47
        strInsert &= ", ITYValue48 = " & Energy.ITYValue48

        strInsert &= ", ITArea1 = " & Energy.ITArea1
        strInsert &= ", ITArea2 = " & Energy.ITArea2
        strInsert &= ", ITArea3 = " & Energy.ITArea3
        strInsert &= ", ITArea4 = " & Energy.ITArea4
        strInsert &= ", ITArea5 = " & Energy.ITArea5
        strInsert &= ", ITArea6 = " & Energy.ITArea6
        strInsert &= ", ITArea7 = " & Energy.ITArea7
        strInsert &= ", ITArea8 = " & Energy.ITArea8
        strInsert &= ", ITArea9 = " & Energy.ITArea9
        strInsert &= ", ITArea10 = " & Energy.ITArea10
        strInsert &= ", ITArea11 = " & Energy.ITArea11
        strInsert &= ", ITArea12 = " & Energy.ITArea12
        strInsert &= ", ITArea13 = " & Energy.ITArea13
        strInsert &= ", ITArea14 = " & Energy.ITArea14
        strInsert &= ", ITArea15 = " & Energy.ITArea15
        strInsert &= ", ITArea16 = " & Energy.ITArea16
        strInsert &= ", ITArea17 = " & Energy.ITArea17
        strInsert &= ", ITArea18 = " & Energy.ITArea18
        strInsert &= ", ITArea19 = " & Energy.ITArea19
        strInsert &= ", ITArea20 = " & Energy.ITArea20
        strInsert &= ", ITArea21 = " & Energy.ITArea21
        strInsert &= ", ITArea22 = " & Energy.ITArea22
        strInsert &= ", ITArea23 = " & Energy.ITArea23
        strInsert &= ", ITArea24 = " & Energy.ITArea24
        strInsert &= ", ITArea25 = " & Energy.ITArea25
        strInsert &= ", ITArea26 = " & Energy.ITArea26
        strInsert &= ", ITArea27 = " & Energy.ITArea27
        strInsert &= ", ITArea28 = " & Energy.ITArea28
        strInsert &= ", ITArea29 = " & Energy.ITArea29
        strInsert &= ", ITArea30 = " & Energy.ITArea30
        strInsert &= ", ITArea31 = " & Energy.ITArea31
        strInsert &= ", ITArea32 = " & Energy.ITArea32
        strInsert &= ", ITArea33 = " & Energy.ITArea33
        strInsert &= ", ITArea34 = " & Energy.ITArea34
        strInsert &= ", ITArea35 = " & Energy.ITArea35
        strInsert &= ", ITArea36 = " & Energy.ITArea36
        strInsert &= ", ITArea37 = " & Energy.ITArea37
        strInsert &= ", ITArea38 = " & Energy.ITArea38
        strInsert &= ", ITArea39 = " & Energy.ITArea39
        strInsert &= ", ITArea40 = " & Energy.ITArea40
        strInsert &= ", ITArea41 = " & Energy.ITArea41
        strInsert &= ", ITArea42 = " & Energy.ITArea42
        strInsert &= ", ITArea43 = " & Energy.ITArea43
        strInsert &= ", ITArea44 = " & Energy.ITArea44
        strInsert &= ", ITArea45 = " & Energy.ITArea45
        strInsert &= ", ITArea46 = " & Energy.ITArea46
        strInsert &= ", ITArea47 = " & Energy.ITArea47
        strInsert &= ", ITArea48 = " & Energy.ITArea48

        ' Overhang widths and depths 1 to 8, plus the two R-suffixed pairs, all pass through
        ' sqlText, so these dimensions reach the database in that helper's text form.
        ' ITPercentage, just before them, is unwrapped, as is ITRating below.
        strInsert &= ", ITCurtains = " & sqlText(Energy.ITCurtains)
        strInsert &= ", ITPercentage = " & Energy.ITPercentage
        strInsert &= ", ITOverhangWidth1 = " & sqlText(Energy.ITOverhangWidth1)
        strInsert &= ", ITOverhangDepth1 = " & sqlText(Energy.ITOverhangDepth1)
        strInsert &= ", ITOverhangWidth2 = " & sqlText(Energy.ITOverhangWidth2)
        strInsert &= ", ITOverhangDepth2 = " & sqlText(Energy.ITOverhangDepth2)
        strInsert &= ", ITOverhangWidth3 = " & sqlText(Energy.ITOverhangWidth3)
        strInsert &= ", ITOverhangDepth3 = " & sqlText(Energy.ITOverhangDepth3)
        strInsert &= ", ITOverhangWidth4 = " & sqlText(Energy.ITOverhangWidth4)
        strInsert &= ", ITOverhangDepth4 = " & sqlText(Energy.ITOverhangDepth4)
        strInsert &= ", ITOverhangWidth5 = " & sqlText(Energy.ITOverhangWidth5)
        strInsert &= ", ITOverhangDepth5 = " & sqlText(Energy.ITOverhangDepth5)
        strInsert &= ", ITOverhangWidth6 = " & sqlText(Energy.ITOverhangWidth6)
        strInsert &= ", ITOverhangDepth6 = " & sqlText(Energy.ITOverhangDepth6)
        strInsert &= ", ITOverhangWidth7 = " & sqlText(Energy.ITOverhangWidth7)
        strInsert &= ", ITOverhangDepth7 = " & sqlText(Energy.ITOverhangDepth7)
        strInsert &= ", ITOverhangWidth8 = " & sqlText(Energy.ITOverhangWidth8)
        strInsert &= ", ITOverhangDepth8 = " & sqlText(Energy.ITOverhangDepth8)
        strInsert &= ", ITOverhangWidth1R = " & sqlText(Energy.ITOverhangWidth1R)
        strInsert &= ", ITOverhangDepth1R = " & sqlText(Energy.ITOverhangDepth1R)
        strInsert &= ", ITOverhangWidth2R = " & sqlText(Energy.ITOverhangWidth2R)
        strInsert &= ", ITOverhangDepth2R = " & sqlText(Energy.ITOverhangDepth2R)
        strInsert &= ", ITRegion = " & sqlText(Energy.ITRegion)
        strInsert &= ", ITConstruction = " & sqlText(Energy.ITConstruction)
        strInsert &= ", ITRating = " & Energy.ITRating
        strInsert &= ", ITBand = " & sqlText(Energy.ITBand)
        ' Comments is free text, and how quotes or very long text within it are handled depends
        ' entirely on sqlText. DwellingType is written here, and DwellingType2 is written much
        ' later as a separate column.
        strInsert &= ", Comments = " & sqlText(Energy.Comments)
        strInsert &= ", DwellingType = " & sqlText(Energy.DwellingType)
        ' From here on, the list continues with further members of earlier groups: wall type 4,
        ' roof type 4, the basement, a second ground floor and an exposed floor. These appear
        ' after the IT block rather than beside their siblings, so a search by group has to cover
        ' the whole method.
        strInsert &= ", WallType4Construction = " & sqlText(Energy.WallType4Construction)
        strInsert &= ", WallType4UValue = " & Energy.WallType4UValue
        strInsert &= ", WallType4Area = " & Energy.WallType4Area
        strInsert &= ", RoofType4Construction = " & sqlText(Energy.RoofType4Construction)
        strInsert &= ", RoofType4Finish = " & sqlText(Energy.RoofType4Finish)
        strInsert &= ", RoofType4UValue = " & Energy.RoofType4UValue
        strInsert &= ", RoofType4Area = " & Energy.RoofType4Area
        ' The basement writes a present flag, the floor U-value, area and height, and the wall
        ' U-value and area here. Its floor perimeter and insulation fields are appended after
        ' window type 12. The other basement columns are written whatever the present flag holds.
        strInsert &= ", BasementPresent = " & BooleanToInt(Energy.BasementPresent)
        strInsert &= ", BasementFloorUValue = " & Energy.BasementFloorUValue
        strInsert &= ", BasementFloorArea = " & Energy.BasementFloorArea
        strInsert &= ", BasementFloorHeight = " & Energy.BasementFloorHeight
        strInsert &= ", BasementWallUValue = " & Energy.BasementWallUValue
        strInsert &= ", BasementWallArea = " & Energy.BasementWallArea
        ' The second ground floor and the exposed floor each write insulation type and thickness
        ' through sqlText, then U-value, perimeter, area and height unwrapped. This differs from
        ' the main ground floor, which writes area, height and perimeter first.
        strInsert &= ", GroundFloor2InsulationType = " & sqlText(Energy.GroundFloor2InsulationType)
        strInsert &= ", GroundFloor2InsulationThickness = " & sqlText(Energy.GroundFloor2InsulationThickness)
        strInsert &= ", GroundFloor2UValue = " & Energy.GroundFloor2UValue
        strInsert &= ", GroundFloor2Perimeter = " & Energy.GroundFloor2Perimeter
        strInsert &= ", GroundFloor2Area = " & Energy.GroundFloor2Area
        strInsert &= ", GroundFloor2Height = " & Energy.GroundFloor2Height
        strInsert &= ", ExposedFloorInsulationType = " & sqlText(Energy.ExposedFloorInsulationType)
        strInsert &= ", ExposedFloorInsulationThickness = " & sqlText(Energy.ExposedFloorInsulationThickness)
        strInsert &= ", ExposedFloorUValue = " & Energy.ExposedFloorUValue
        strInsert &= ", ExposedFloorPerimeter = " & Energy.ExposedFloorPerimeter
        strInsert &= ", ExposedFloorArea = " & Energy.ExposedFloorArea
        strInsert &= ", ExposedFloorHeight = " & Energy.ExposedFloorHeight
        ' PressureTestAssumed and PressureTest2LeakageRate are written here, but
        ' PressureTest2Present and PressureTest2Date appear further down. All of the second test's
        ' columns have to stay present for that test to be stored completely.
        strInsert &= ", PressureTestAssumed = " & BooleanToInt(Energy.PressureTestAssumed)
        strInsert &= ", PressureTest2LeakageRate = " & Energy.PressureTest2LeakageRate
        ' BoilerBody is text, while BoilerECase and BoilerEWater are unwrapped, so they receive
        ' the properties' literal text.
        strInsert &= ", BoilerBody = " & sqlText(Energy.BoilerBody)
        strInsert &= ", BoilerECase = " & Energy.BoilerECase
        strInsert &= ", BoilerEWater = " & Energy.BoilerEWater
        strInsert &= ", GasFireBody = " & sqlText(Energy.GasFireBody)
        strInsert &= ", SecondaryHeatingHetasApproved = " & BooleanToInt(Energy.SecondaryHeatingHetasApproved)
        strInsert &= ", SolarHeatingSummerImmersionPresent = " & BooleanToInt(Energy.SolarHeatingSummerImmersionPresent)
        strInsert &= ", Competency = " & sqlText(Energy.Competency)
        ' PrimaryHeatingGroup and TBYValue are unwrapped. TBYValue has two extension counterparts
        ' written later, and those are independent properties, not derived from it.
        strInsert &= ", PrimaryHeatingGroup = " & Energy.PrimaryHeatingGroup
        strInsert &= ", TBYValue = " & Energy.TBYValue
        strInsert &= ", MVHRKnown = " & BooleanToInt(Energy.MVHRKnown)
        strInsert &= ", MVHRValue = " & Energy.MVHRValue
        ' This run supplies the Source column for window types 1 to 8, which their own blocks
        ' above do not write. Each source goes through sqlText, and the two rooflight sources
        ' follow straight after.
        strInsert &= ", WindowType1Source = " & sqlText(Energy.WindowType1Source)
        strInsert &= ", WindowType2Source = " & sqlText(Energy.WindowType2Source)
        strInsert &= ", WindowType3Source = " & sqlText(Energy.WindowType3Source)
        strInsert &= ", WindowType4Source = " & sqlText(Energy.WindowType4Source)
        strInsert &= ", WindowType5Source = " & sqlText(Energy.WindowType5Source)
        strInsert &= ", WindowType6Source = " & sqlText(Energy.WindowType6Source)
        strInsert &= ", WindowType7Source = " & sqlText(Energy.WindowType7Source)
        strInsert &= ", WindowType8Source = " & sqlText(Energy.WindowType8Source)

        strInsert &= ", RooflightSource = " & sqlText(Energy.RooflightSource)
        strInsert &= ", Rooflight2Source = " & sqlText(Energy.Rooflight2Source)
        ' PressureTest2Date goes through sqlTime. Only four columns in the list use sqlTime:
        ' SurveyDate, BoilerDatabaseDate, PressureTest2Date and PressureTestDate.
        strInsert &= ", PressureTest2Date = " & sqlTime(Energy.PressureTest2Date)

        strInsert &= ", PressureTestDesignLeakageRate = " & Energy.PressureTestDesignLeakageRate
        strInsert &= ", ITACHSource = " & sqlText(Energy.ITACHSource)
        strInsert &= ", ITACHValue = " & Energy.ITACHValue
        strInsert &= ", TimerPresent = " & BooleanToInt(Energy.TimerPresent)
        strInsert &= ", HotWaterStorageLossKnown = " & BooleanToInt(Energy.HotWaterStorageLossKnown)
        strInsert &= ", SummerImmersionPresent = " & BooleanToInt(Energy.SummerImmersionPresent)
        strInsert &= ", RadiatorsPresent = " & BooleanToInt(Energy.RadiatorsPresent)
        ' NTFuelSaved and NTFuelUsed are text columns. They pair with NTEnergySaved and
        ' NTEnergyUsed, which are written earlier and unwrapped.
        strInsert &= ", NTFuelSaved = " & sqlText(Energy.NTFuelSaved)
        strInsert &= ", NTFuelUsed = " & sqlText(Energy.NTFuelUsed)
        strInsert &= ", OilPumpType = " & sqlText(Energy.OilPumpType)
        strInsert &= ", PressureTest2Present = " & BooleanToInt(Energy.PressureTest2Present)
        strInsert &= ", PressureTestAssumedLeakageRate = " & Energy.PressureTestAssumedLeakageRate
        strInsert &= ", PressureTestPredicted = " & BooleanToInt(Energy.PressureTestPredicted)
        strInsert &= ", BoilerMainType = " & sqlText(Energy.BoilerMainType)
        strInsert &= ", PressureTestDate = " & sqlTime(Energy.PressureTestDate)

        ' The extension columns mirror the main dwelling for two extensions, suffixed Extension
        ' and Extension2: a Y-value, then a ground floor set, and later the upper floors and roof
        ' floor. Their ground floors use the main ground floor's order and wrapping, with
        ' insulation type and thickness through sqlText and the dimensions unwrapped.
        strInsert &= ", TBYValueExtension1 = " & Energy.TBYValueExtension1
        strInsert &= ", TBYValueExtension2 = " & Energy.TBYValueExtension2

        strInsert &= ", GroundFloorAreaExtension = " & Energy.GroundFloorAreaExtension
        strInsert &= ", GroundFloorHeightExtension = " & Energy.GroundFloorHeightExtension
        strInsert &= ", GroundFloorPerimeterExtension = " & Energy.GroundFloorPerimeterExtension
        strInsert &= ", GroundFloorInsulationTypeExtension = " & sqlText(Energy.GroundFloorInsulationTypeExtension)
        strInsert &= ", GroundFloorInsulationThicknessExtension = " & sqlText(Energy.GroundFloorInsulationThicknessExtension)
        strInsert &= ", GroundFloorUValueExtension = " & Energy.GroundFloorUValueExtension
        strInsert &= ", GroundFloorAreaExtension2 = " & Energy.GroundFloorAreaExtension2
        strInsert &= ", GroundFloorHeightExtension2 = " & Energy.GroundFloorHeightExtension2
        strInsert &= ", GroundFloorPerimeterExtension2 = " & Energy.GroundFloorPerimeterExtension2
        strInsert &= ", GroundFloorInsulationTypeExtension2 = " & sqlText(Energy.GroundFloorInsulationTypeExtension2)
        strInsert &= ", GroundFloorInsulationThicknessExtension2 = " & sqlText(Energy.GroundFloorInsulationThicknessExtension2)
        strInsert &= ", GroundFloorUValueExtension2 = " & Energy.GroundFloorUValueExtension2

        ' The conservatory writes a double-glazed flag, a full floor set, and wall and roof area
        ' and U-value pairs. SeparatedConservatoryPresent is a different column, written further
        ' down.
        strInsert &= ", ConservatoryDoubleGlazed = " & BooleanToInt(Energy.ConservatoryDoubleGlazed)
        strInsert &= ", ConservatoryFloorArea = " & Energy.ConservatoryFloorArea
        strInsert &= ", ConservatoryFloorHeight = " & Energy.ConservatoryFloorHeight
        strInsert &= ", ConservatoryFloorPerimeter = " & Energy.ConservatoryFloorPerimeter
        strInsert &= ", ConservatoryFloorInsulationType = " & sqlText(Energy.ConservatoryFloorInsulationType)
        strInsert &= ", ConservatoryFloorInsulationThickness = " & sqlText(Energy.ConservatoryFloorInsulationThickness)
        strInsert &= ", ConservatoryFloorUValue = " & Energy.ConservatoryFloorUValue
        strInsert &= ", ConservatoryWallArea = " & Energy.ConservatoryWallArea
        strInsert &= ", ConservatoryWallUValue = " & Energy.ConservatoryWallUValue
        strInsert &= ", ConservatoryRoofArea = " & Energy.ConservatoryRoofArea
        strInsert &= ", ConservatoryRoofUValue = " & Energy.ConservatoryRoofUValue

        ' The perimeters of the first to third floors are written here, apart from their area and
        ' height columns above. The fourth to seventh floors write area, height and perimeter
        ' together.
        strInsert &= ", FirstFloorPerimeter = " & Energy.FirstFloorPerimeter
        strInsert &= ", SecondFloorPerimeter = " & Energy.SecondFloorPerimeter
        strInsert &= ", ThirdFloorPerimeter = " & Energy.ThirdFloorPerimeter

        strInsert &= ", FourthFloorArea = " & Energy.FourthFloorArea
        strInsert &= ", FourthFloorHeight = " & Energy.FourthFloorHeight
        strInsert &= ", FourthFloorPerimeter = " & Energy.FourthFloorPerimeter
        strInsert &= ", FifthFloorArea = " & Energy.FifthFloorArea
        strInsert &= ", FifthFloorHeight = " & Energy.FifthFloorHeight
        strInsert &= ", FifthFloorPerimeter = " & Energy.FifthFloorPerimeter
        strInsert &= ", SixthFloorArea = " & Energy.SixthFloorArea
        strInsert &= ", SixthFloorHeight = " & Energy.SixthFloorHeight
        strInsert &= ", SixthFloorPerimeter = " & Energy.SixthFloorPerimeter
        strInsert &= ", SeventhFloorArea = " & Energy.SeventhFloorArea
        strInsert &= ", SeventhFloorHeight = " & Energy.SeventhFloorHeight
        strInsert &= ", SeventhFloorPerimeter = " & Energy.SeventhFloorPerimeter

        ' The roof floor has an area and a height but no perimeter anywhere in this list, and the
        ' same holds for both extensions' roof floors.
        strInsert &= ", RoofFloorArea = " & Energy.RoofFloorArea

        strInsert &= ", RoofFloorHeight = " & Energy.RoofFloorHeight


        ' For each extension, floors one to seven write area, height and perimeter in that order.
        ' The Extension run and the Extension2 run below have identical structure and differ only
        ' in the suffix, so a change to one should be made to the other.
        strInsert &= ", FirstFloorAreaExtension = " & Energy.FirstFloorAreaExtension
        strInsert &= ", FirstFloorHeightExtension = " & Energy.FirstFloorHeightExtension
        strInsert &= ", FirstFloorPerimeterExtension = " & Energy.FirstFloorPerimeterExtension
        strInsert &= ", SecondFloorAreaExtension = " & Energy.SecondFloorAreaExtension
        strInsert &= ", SecondFloorHeightExtension = " & Energy.SecondFloorHeightExtension
        strInsert &= ", SecondFloorPerimeterExtension = " & Energy.SecondFloorPerimeterExtension
        strInsert &= ", ThirdFloorAreaExtension = " & Energy.ThirdFloorAreaExtension
        strInsert &= ", ThirdFloorHeightExtension = " & Energy.ThirdFloorHeightExtension
        strInsert &= ", ThirdFloorPerimeterExtension = " & Energy.ThirdFloorPerimeterExtension
        strInsert &= ", FourthFloorAreaExtension = " & Energy.FourthFloorAreaExtension
        strInsert &= ", FourthFloorHeightExtension = " & Energy.FourthFloorHeightExtension
        strInsert &= ", FourthFloorPerimeterExtension = " & Energy.FourthFloorPerimeterExtension
        strInsert &= ", FifthFloorAreaExtension = " & Energy.FifthFloorAreaExtension
        strInsert &= ", FifthFloorHeightExtension = " & Energy.FifthFloorHeightExtension
        strInsert &= ", FifthFloorPerimeterExtension = " & Energy.FifthFloorPerimeterExtension
        strInsert &= ", SixthFloorAreaExtension = " & Energy.SixthFloorAreaExtension
        strInsert &= ", SixthFloorHeightExtension = " & Energy.SixthFloorHeightExtension
        strInsert &= ", SixthFloorPerimeterExtension = " & Energy.SixthFloorPerimeterExtension
        strInsert &= ", SeventhFloorAreaExtension = " & Energy.SeventhFloorAreaExtension
        strInsert &= ", SeventhFloorHeightExtension = " & Energy.SeventhFloorHeightExtension
        strInsert &= ", SeventhFloorPerimeterExtension = " & Energy.SeventhFloorPerimeterExtension

        strInsert &= ", FirstFloorAreaExtension2 = " & Energy.FirstFloorAreaExtension2
        strInsert &= ", FirstFloorHeightExtension2 = " & Energy.FirstFloorHeightExtension2
        strInsert &= ", FirstFloorPerimeterExtension2 = " & Energy.FirstFloorPerimeterExtension2
        strInsert &= ", SecondFloorAreaExtension2 = " & Energy.SecondFloorAreaExtension2
        strInsert &= ", SecondFloorHeightExtension2 = " & Energy.SecondFloorHeightExtension2
        strInsert &= ", SecondFloorPerimeterExtension2 = " & Energy.SecondFloorPerimeterExtension2
        strInsert &= ", ThirdFloorAreaExtension2 = " & Energy.ThirdFloorAreaExtension2
        strInsert &= ", ThirdFloorHeightExtension2 = " & Energy.ThirdFloorHeightExtension2
        strInsert &= ", ThirdFloorPerimeterExtension2 = " & Energy.ThirdFloorPerimeterExtension2
        strInsert &= ", FourthFloorAreaExtension2 = " & Energy.FourthFloorAreaExtension2
        strInsert &= ", FourthFloorHeightExtension2 = " & Energy.FourthFloorHeightExtension2
        strInsert &= ", FourthFloorPerimeterExtension2 = " & Energy.FourthFloorPerimeterExtension2
        strInsert &= ", FifthFloorAreaExtension2 = " & Energy.FifthFloorAreaExtension2
        strInsert &= ", FifthFloorHeightExtension2 = " & Energy.FifthFloorHeightExtension2
        strInsert &= ", FifthFloorPerimeterExtension2 = " & Energy.FifthFloorPerimeterExtension2
        strInsert &= ", SixthFloorAreaExtension2 = " & Energy.SixthFloorAreaExtension2
        strInsert &= ", SixthFloorHeightExtension2 = " & Energy.SixthFloorHeightExtension2
        strInsert &= ", SixthFloorPerimeterExtension2 = " & Energy.SixthFloorPerimeterExtension2
        strInsert &= ", SeventhFloorAreaExtension2 = " & Energy.SeventhFloorAreaExtension2
        strInsert &= ", SeventhFloorHeightExtension2 = " & Energy.SeventhFloorHeightExtension2
        strInsert &= ", SeventhFloorPerimeterExtension2 = " & Energy.SeventhFloorPerimeterExtension2

        ' Window types 9 to 12 write nine columns each, with Source placed between area and
        ' U-value. Each block is therefore one column longer than those of window types 1 to 8,
        ' which get their Source from the separate run above.
        strInsert &= ", WindowType9Orientation = " & sqlText(Energy.WindowType9Orientation)
        strInsert &= ", WindowType9Construction = " & sqlText(Energy.WindowType9Construction)
        strInsert &= ", WindowType9Frame = " & sqlText(Energy.WindowType9Frame)
        strInsert &= ", WindowType9AirGap = " & sqlText(Energy.WindowType9AirGap)
        strInsert &= ", WindowType9Coating = " & sqlText(Energy.WindowType9Coating)
        strInsert &= ", WindowType9Area = " & Energy.WindowType9Area
        strInsert &= ", WindowType9Source = " & sqlText(Energy.WindowType9Source)
        strInsert &= ", WindowType9UValue = " & Energy.WindowType9UValue
        strInsert &= ", WindowType9SolarTransmittanceFactor = " & Energy.WindowType9SolarTransmittanceFactor

        strInsert &= ", WindowType10Orientation = " & sqlText(Energy.WindowType10Orientation)
        strInsert &= ", WindowType10Construction = " & sqlText(Energy.WindowType10Construction)
        strInsert &= ", WindowType10Frame = " & sqlText(Energy.WindowType10Frame)
        strInsert &= ", WindowType10AirGap = " & sqlText(Energy.WindowType10AirGap)
        strInsert &= ", WindowType10Coating = " & sqlText(Energy.WindowType10Coating)
        strInsert &= ", WindowType10Area = " & Energy.WindowType10Area
        strInsert &= ", WindowType10Source = " & sqlText(Energy.WindowType10Source)
        strInsert &= ", WindowType10UValue = " & Energy.WindowType10UValue
        strInsert &= ", WindowType10SolarTransmittanceFactor = " & Energy.WindowType10SolarTransmittanceFactor

        strInsert &= ", WindowType11Orientation = " & sqlText(Energy.WindowType11Orientation)
        strInsert &= ", WindowType11Construction = " & sqlText(Energy.WindowType11Construction)
        strInsert &= ", WindowType11Frame = " & sqlText(Energy.WindowType11Frame)
        strInsert &= ", WindowType11AirGap = " & sqlText(Energy.WindowType11AirGap)
        strInsert &= ", WindowType11Coating = " & sqlText(Energy.WindowType11Coating)
        strInsert &= ", WindowType11Area = " & Energy.WindowType11Area
        strInsert &= ", WindowType11Source = " & sqlText(Energy.WindowType11Source)
        strInsert &= ", WindowType11UValue = " & Energy.WindowType11UValue
        strInsert &= ", WindowType11SolarTransmittanceFactor = " & Energy.WindowType11SolarTransmittanceFactor

        strInsert &= ", WindowType12Orientation = " & sqlText(Energy.WindowType12Orientation)
        strInsert &= ", WindowType12Construction = " & sqlText(Energy.WindowType12Construction)
        strInsert &= ", WindowType12Frame = " & sqlText(Energy.WindowType12Frame)
        strInsert &= ", WindowType12AirGap = " & sqlText(Energy.WindowType12AirGap)
        strInsert &= ", WindowType12Coating = " & sqlText(Energy.WindowType12Coating)
        strInsert &= ", WindowType12Area = " & Energy.WindowType12Area
        strInsert &= ", WindowType12Source = " & sqlText(Energy.WindowType12Source)
        strInsert &= ", WindowType12UValue = " & Energy.WindowType12UValue
        strInsert &= ", WindowType12SolarTransmittanceFactor = " & Energy.WindowType12SolarTransmittanceFactor

        ' Wall type 5 writes construction, U-value and area, the same order as wall types 4 and 6.
        strInsert &= ", WallType5Construction = " & sqlText(Energy.WallType5Construction)
        strInsert &= ", WallType5UValue = " & Energy.WallType5UValue
        strInsert &= ", WallType5Area = " & Energy.WallType5Area

        ' These basement floor columns complete the basement set started after the IT block.
        ' Insulation type and thickness go through sqlText, like the other floor insulation
        ' fields.
        strInsert &= ", BasementFloorPerimeter = " & Energy.BasementFloorPerimeter
        strInsert &= ", BasementFloorInsulationType = " & sqlText(Energy.BasementFloorInsulationType)
        strInsert &= ", BasementFloorInsulationThickness = " & sqlText(Energy.BasementFloorInsulationThickness)

        ' Roof types 5 and 6 write construction, finish, U-value and area, matching roof type 4
        ' rather than roof types 1 to 3.
        strInsert &= ", RoofType5Construction = " & sqlText(Energy.RoofType5Construction)
        strInsert &= ", RoofType5Finish = " & sqlText(Energy.RoofType5Finish)
        strInsert &= ", RoofType5UValue = " & Energy.RoofType5UValue
        strInsert &= ", RoofType5Area = " & Energy.RoofType5Area

        strInsert &= ", RoofType6Construction = " & sqlText(Energy.RoofType6Construction)
        strInsert &= ", RoofType6Finish = " & sqlText(Energy.RoofType6Finish)
        strInsert &= ", RoofType6UValue = " & Energy.RoofType6UValue
        strInsert &= ", RoofType6Area = " & Energy.RoofType6Area

        ' The roof floor area and height for both extensions are written here, separately from
        ' their other extension floors above.
        strInsert &= ", RoofFloorAreaExtension = " & Energy.RoofFloorAreaExtension
        strInsert &= ", RoofFloorHeightExtension = " & Energy.RoofFloorHeightExtension
        strInsert &= ", RoofFloorAreaExtension2 = " & Energy.RoofFloorAreaExtension2
        strInsert &= ", RoofFloorHeightExtension2 = " & Energy.RoofFloorHeightExtension2

        ' The micro wind turbine columns store a present flag, turbine count, rotor diameter,
        ' terrain type as text, and turbine height. The count and both dimensions are unwrapped
        ' and written whatever the present flag holds.
        strInsert &= ", FixedAirConditioningPresent = " & BooleanToInt(Energy.FixedAirConditioningPresent)
        strInsert &= ", SeparatedConservatoryPresent = " & BooleanToInt(Energy.SeparatedConservatoryPresent)
        strInsert &= ", MWT_Present = " & BooleanToInt(Energy.MWT_Present)
        strInsert &= ", MWT_NoOfTurbines = " & Energy.MWT_NoOfTurbines
        strInsert &= ", MWT_RotorDiameter = " & Energy.MWT_RotorDiameter
        strInsert &= ", MWT_TerrainType = " & sqlText(Energy.MWT_TerrainType)
        strInsert &= ", MWT_TurbineHeight = " & Energy.MWT_TurbineHeight

        ' DwellingType2 and YearOfConstruction go through sqlText. The heating and fuel code
        ' properties are unwrapped, so their columns receive the codes' literal text.
        strInsert &= ", DwellingType2 = " & sqlText(Energy.DwellingType2)
        strInsert &= ", YearOfConstruction = " & sqlText(Energy.YearOfConstruction)
        strInsert &= ", HeatingCodePrimary = " & Energy.HeatingCodePrimary
        strInsert &= ", FuelCodePrimary = " & Energy.FuelCodePrimary
        strInsert &= ", HeatingCodeControls = " & Energy.HeatingCodeControls
        strInsert &= ", HeatingCodeSecondary = " & Energy.HeatingCodeSecondary
        strInsert &= ", FuelCodeSecondary = " & Energy.FuelCodeSecondary
        strInsert &= ", HeatingCodeWater = " & Energy.HeatingCodeWater
        strInsert &= ", FuelCodeWater = " & Energy.FuelCodeWater
        ' WaterHeatingFuel is read from the member _WaterHeatingFuel, not from a property with the
        ' column's name. If that member is renamed or made inaccessible, this line stops
        ' compiling.
        strInsert &= ", WaterHeatingFuel = " & sqlText(Energy._WaterHeatingFuel)
        ' The DHW-only group writes a present flag, type and fuel as text, two unwrapped CHP
        ' efficiencies, and a distribution type. All of them are written whatever the present flag
        ' holds.
        strInsert &= ", DHWonlyPresent = " & BooleanToInt(Energy.DHWonlyPresent)
        strInsert &= ", DHWonlyType = " & sqlText(Energy.DHWonlyType)
        strInsert &= ", DHWonlyFuel = " & sqlText(Energy.DHWonlyFuel)
        strInsert &= ", DHWonlyCHPHeatEfficiency = " & Energy.DHWonlyCHPHeatEfficiency
        strInsert &= ", DHWonlyCHPElectricalEfficiency = " & Energy.DHWonlyCHPElectricalEfficiency
        strInsert &= ", DHWonlyMainsDistributionType = " & sqlText(Energy.DHWonlyMainsDistributionType)
        strInsert &= ", TBReference = " & sqlText(Energy.TBReference)

        ' The community solar group writes a present flag and three unwrapped figures: total floor
        ' area, collector area and storage volume.
        strInsert &= ", CommunitySolarHeatingPresent = " & BooleanToInt(Energy.CommunitySolarHeatingPresent)
        strInsert &= ", CommunityTotalFloorArea = " & Energy.CommunityTotalFloorArea
        strInsert &= ", CommunitySolarHeatingArea = " & Energy.CommunitySolarHeatingArea
        strInsert &= ", CommunitySolarHeatingStorageVolume = " & Energy.CommunitySolarHeatingStorageVolume

        ' HEPresent, ZCpresent and ZCpass are flags routed through BooleanToInt. HEEnergySaved,
        ' CSH and ZCelectricity are unwrapped and written as held.
        strInsert &= ", HEPresent = " & BooleanToInt(Energy.HEPresent)
        strInsert &= ", HEEnergySaved = " & Energy.HEEnergySaved

        strInsert &= ", CSH = " & Energy.CSH

        strInsert &= ", ZCpresent = " & BooleanToInt(Energy.ZCpresent)
        strInsert &= ", ZCelectricity = " & Energy.ZCelectricity
        strInsert &= ", ZCpass = " & BooleanToInt(Energy.ZCpass)

        ' The ventilation product group follows the boiler pattern. Identifiers go through
        ' sqlText, VentilationCode is unwrapped, and the insulated-ducting flag goes through
        ' BooleanToInt.
        strInsert &= ", VentilationSource = " & sqlText(Energy.VentilationSource)
        strInsert &= ", VentilationDuctingType = " & sqlText(Energy.VentilationDuctingType)
        strInsert &= ", VentilationDuctingInsulated = " & BooleanToInt(Energy.VentilationDuctingInsulated)
        strInsert &= ", VentilationManufacturer = " & sqlText(Energy.VentilationManufacturer)
        strInsert &= ", VentilationModel = " & sqlText(Energy.VentilationModel)
        strInsert &= ", VentilationVersion = " & sqlText(Energy.VentilationVersion)
        strInsert &= ", VentilationCode = " & Energy.VentilationCode
        strInsert &= ", VentilationDescription = " & sqlText(Energy.VentilationDescription)

        strInsert &= ", WelshEPC = " & BooleanToInt(Energy.WelshEPC)

        strInsert &= ", PEA = " & BooleanToInt(Energy.PEA)

        ' Kitchen and other fans each have three numbered slots for SFP and for count. The SFPs
        ' are written before ITOrientation and NoOfWetRooms, and the counts after them, so slot n
        ' of each is split across two places.
        strInsert &= ", KitchenSFP1 = " & Energy.KitchenSFP1
        strInsert &= ", KitchenSFP2 = " & Energy.KitchenSFP2
        strInsert &= ", KitchenSFP3 = " & Energy.KitchenSFP3
        strInsert &= ", OtherSFP1 = " & Energy.OtherSFP1
        strInsert &= ", OtherSFP2 = " & Energy.OtherSFP2
        strInsert &= ", OtherSFP3 = " & Energy.OtherSFP3

        strInsert &= ", ITOrientation = " & sqlText(Energy.ITOrientation)
        ' NoOfWetRooms goes through sqlText even though the fan counts beside it are unwrapped, so
        ' this count is stored in that helper's text form.
        strInsert &= ", NoOfWetRooms = " & sqlText(Energy.NoOfWetRooms)
        strInsert &= ", KitchenNoOfFans1 = " & Energy.KitchenNoOfFans1
        strInsert &= ", KitchenNoOfFans2 = " & Energy.KitchenNoOfFans2
        strInsert &= ", KitchenNoOfFans3 = " & Energy.KitchenNoOfFans3
        strInsert &= ", OtherNoOfFans1 = " & Energy.OtherNoOfFans1
        strInsert &= ", OtherNoOfFans2 = " & Energy.OtherNoOfFans2
        strInsert &= ", OtherNoOfFans3 = " & Energy.OtherNoOfFans3
        ' Wall type 6 writes the final pairs. A pair added after it only needs the usual leading
        ' ", " prefix, because no separator is left trailing.
        strInsert &= ", WallType6Construction = " & sqlText(Energy.WallType6Construction)
        strInsert &= ", WallType6UValue = " & Energy.WallType6UValue
        strInsert &= ", WallType6Area = " & Energy.WallType6Area
        ' The returned string ends with the last value and has no trailing comma. It can be placed
        ' wherever a comma-separated assignment list is expected.
        Return strInsert
    End Function

#End Region

End Class
