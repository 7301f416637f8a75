' Flattens one SAP2005DataReduced record into a single comma-separated string of values, one value
' per field, in a fixed order. Each value is converted according to its kind: text goes through
' sqlText, dates go through sqlTime, and booleans go through BooleanToInt. Numbers are appended
' through Visual Basic's own string conversion. The string carries no column names, so a value's
' position is the only thing that ties it to its field. Any consumer that reads the string
' positionally depends on this exact order and count, so any field added here must be placed where
' that consumer expects it.
Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface


    ''' <summary>
    ''' Builds the value list by repeated concatenation onto one string and returns it. There is no
    ''' leading or trailing separator, so the result is only a fragment, and the caller supplies any
    ''' surrounding statement text. Numeric fields are appended without a helper, so their text
    ''' follows Visual Basic's default conversion, which uses the current culture's number format.
    ''' </summary>
    Public Function FormatReducedEnergyFieldValues(ByVal Energy As SAP2005DataReduced) As String
        ' The string starts as Nothing. Visual Basic's & operator treats Nothing as an empty
        ' string, so the first append yields just the property code with no separator in front of
        ' it.
        Dim str As String = Nothing

        ' The property code is appended raw, not through sqlText. With PropertyCode 12 and
        ' SAPValue 65.5, the first two steps give "12" and then "12, 65.5".
        str &= Energy.PropertyCode
        str &= ", " & Energy.SAPValue
        str &= ", " & Energy.SAPrating
        ' The band is text and is wrapped by sqlText, unlike the numeric value and rating on
        ' either side of it. The same split repeats for the EI figures.
        str &= ", " & sqlText(Energy.SAPBand)
        str &= ", " & Energy.EIValue
        str &= ", " & Energy.EIRating
        str &= ", " & sqlText(Energy.EIBand)
        str &= ", " & Energy.DERValue
        str &= ", " & Energy.DERrating
        str &= ", " & Energy.TERValue
        str &= ", " & Energy.TERRating
        str &= ", " & Energy.EnergyCost
        str &= ", " & Energy.PrimaryEnergy
        str &= ", " & Energy.PrimaryEnergyM2
        str &= ", " & Energy.CO2Emissions
        str &= ", " & sqlText(Energy.SAPVersion)
        str &= ", " & sqlText(Energy.SAPSystem)
        ' The survey date is rendered through sqlTime rather than the default conversion, so its
        ' format is controlled by that helper, not by the culture.
        str &= ", " & sqlTime(Energy.SurveyDate)
        str &= ", " & sqlText(Energy.Competency)

        ' This block holds the dwelling description: type, region, and the age bands of the main
        ' building, its extensions and its roof.
        str &= ", " & sqlText(Energy.DwellingType1)
        str &= ", " & sqlText(Energy.DwellingType2)
        str &= ", " & sqlText(Energy.Region)
        str &= ", " & sqlText(Energy.AgeBandMain)
        str &= ", " & sqlText(Energy.AgeBandExtension)
        str &= ", " & sqlText(Energy.AgeBandExtension2)
        str &= ", " & sqlText(Energy.AgeBandRoof)
        str &= ", " & Energy.NoOfStoreys
        str &= ", " & Energy.NoOfOpenChimneys
        str &= ", " & Energy.NoOfRooms
        str &= ", " & Energy.NoOfStoreysExtension
        str &= ", " & Energy.NoOfStoreysExtension2
        ' Booleans go through BooleanToInt, because the default conversion would write the words
        ' True or False into the list.
        str &= ", " & BooleanToInt(Energy.BasementPresent)
        str &= ", " & BooleanToInt(Energy.ConservatoryPresent)
        str &= ", " & sqlText(Energy.VentilationType)
        str &= ", " & Energy.LELPercentage
        str &= ", " & BooleanToInt(Energy.PVPresent)
        str &= ", " & Energy.PVPercentage
        str &= ", " & sqlText(Energy.WallConstructionMain)
        str &= ", " & sqlText(Energy.WallInsulationMain)
        str &= ", " & sqlText(Energy.WallConstructionExtension)
        str &= ", " & sqlText(Energy.WallInsulationExtension)
        str &= ", " & sqlText(Energy.WallConstructionExtension2)
        str &= ", " & sqlText(Energy.WallInsulationExtension2)
        str &= ", " & sqlText(Energy.WallLocationAlt)
        str &= ", " & sqlText(Energy.WallConstructionAlt)
        str &= ", " & sqlText(Energy.WallInsulationAlt)
        str &= ", " & Energy.WallAreaAlt
        ' WindowAreaMain is passed through sqlText, so it is treated as text, while the per-window
        ' areas below are appended as plain numbers.
        str &= ", " & sqlText(Energy.WindowAreaMain)
        str &= ", " & Energy.DoubleGlazingPercentageMain
        str &= ", " & sqlText(Energy.DoubleGlazingInstalledMain)
        ' The twelve window slots are grouped by attribute, not by window. All twelve locations
        ' come first, then all twelve types, then all twelve areas, then all twelve rooflight
        ' flags. Entry n of each run therefore sits twelve positions apart from entry n of the
        ' next run.
        str &= ", " & sqlText(Energy.WindowLocation1)
        str &= ", " & sqlText(Energy.WindowLocation2)
        str &= ", " & sqlText(Energy.WindowLocation3)
        str &= ", " & sqlText(Energy.WindowLocation4)
        str &= ", " & sqlText(Energy.WindowLocation5)
        str &= ", " & sqlText(Energy.WindowLocation6)
        str &= ", " & sqlText(Energy.WindowLocation7)
        str &= ", " & sqlText(Energy.WindowLocation8)
        str &= ", " & sqlText(Energy.WindowLocation9)
        str &= ", " & sqlText(Energy.WindowLocation10)
        str &= ", " & sqlText(Energy.WindowLocation11)
        str &= ", " & sqlText(Energy.WindowLocation12)
        str &= ", " & sqlText(Energy.WindowType1)
        str &= ", " & sqlText(Energy.WindowType2)
        str &= ", " & sqlText(Energy.WindowType3)
        str &= ", " & sqlText(Energy.WindowType4)
        str &= ", " & sqlText(Energy.WindowType5)
        str &= ", " & sqlText(Energy.WindowType6)
        str &= ", " & sqlText(Energy.WindowType7)
        str &= ", " & sqlText(Energy.WindowType8)
        str &= ", " & sqlText(Energy.WindowType9)
        str &= ", " & sqlText(Energy.WindowType10)
        str &= ", " & sqlText(Energy.WindowType11)
        str &= ", " & sqlText(Energy.WindowType12)
        str &= ", " & Energy.WindowArea1
        str &= ", " & Energy.WindowArea2
        str &= ", " & Energy.WindowArea3
        str &= ", " & Energy.WindowArea4
        str &= ", " & Energy.WindowArea5
        str &= ", " & Energy.WindowArea6
        str &= ", " & Energy.WindowArea7
        str &= ", " & Energy.WindowArea8
        str &= ", " & Energy.WindowArea9
        str &= ", " & Energy.WindowArea10
        str &= ", " & Energy.WindowArea11
        str &= ", " & Energy.WindowArea12
        str &= ", " & BooleanToInt(Energy.Rooflight1)
        str &= ", " & BooleanToInt(Energy.Rooflight2)
        str &= ", " & BooleanToInt(Energy.Rooflight3)
        str &= ", " & BooleanToInt(Energy.Rooflight4)
        str &= ", " & BooleanToInt(Energy.Rooflight5)
        str &= ", " & BooleanToInt(Energy.Rooflight6)
        str &= ", " & BooleanToInt(Energy.Rooflight7)
        str &= ", " & BooleanToInt(Energy.Rooflight8)
        str &= ", " & BooleanToInt(Energy.Rooflight9)
        str &= ", " & BooleanToInt(Energy.Rooflight10)
        str &= ", " & BooleanToInt(Energy.Rooflight11)
        str &= ", " & BooleanToInt(Energy.Rooflight12)
        ' Roof construction, insulation type and insulation thickness follow as three consecutive
        ' triples, for the main part, the first extension and the second extension. The thickness
        ' values are text here, not numbers.
        str &= ", " & sqlText(Energy.RoofConstructionMain)
        str &= ", " & sqlText(Energy.RoofInsulationTypeMain)
        str &= ", " & sqlText(Energy.RoofInsulationThicknessMain)
        str &= ", " & sqlText(Energy.RoofConstructionExtension)
        str &= ", " & sqlText(Energy.RoofInsulationTypeExtension)
        str &= ", " & sqlText(Energy.RoofInsulationThicknessExtension)
        str &= ", " & sqlText(Energy.RoofConstructionExtension2)
        str &= ", " & sqlText(Energy.RoofInsulationTypeExtension2)
        str &= ", " & sqlText(Energy.RoofInsulationThicknessExtension2)

        ' The dimension type precedes the floor geometry. The main part is written as area, height
        ' and perimeter triples from basement to seventh floor. A single roof floor area follows,
        ' which breaks the triple pattern before the extension values start.
        str &= ", " & sqlText(Energy.DimensionType)
        str &= ", " & Energy.BasementFloorArea
        str &= ", " & Energy.BasementFloorHeight
        str &= ", " & Energy.BasementFloorPerimeter
        str &= ", " & Energy.GroundFloorArea
        str &= ", " & Energy.GroundFloorHeight
        str &= ", " & Energy.GroundFloorPerimeter
        str &= ", " & Energy.FirstFloorArea
        str &= ", " & Energy.FirstFloorHeight
        str &= ", " & Energy.FirstFloorPerimeter
        str &= ", " & Energy.SecondFloorArea
        str &= ", " & Energy.SecondFloorHeight
        str &= ", " & Energy.SecondFloorPerimeter
        str &= ", " & Energy.ThirdFloorArea
        str &= ", " & Energy.ThirdFloorHeight
        str &= ", " & Energy.ThirdFloorPerimeter
        str &= ", " & Energy.FourthFloorArea
        str &= ", " & Energy.FourthFloorHeight
        str &= ", " & Energy.FourthFloorPerimeter
        str &= ", " & Energy.FifthFloorArea
        str &= ", " & Energy.FifthFloorHeight
        str &= ", " & Energy.FifthFloorPerimeter
        str &= ", " & Energy.SixthFloorArea
        str &= ", " & Energy.SixthFloorHeight
        str &= ", " & Energy.SixthFloorPerimeter
        str &= ", " & Energy.SeventhFloorArea
        str &= ", " & Energy.SeventhFloorHeight
        str &= ", " & Energy.SeventhFloorPerimeter
        str &= ", " & Energy.RoofFloorArea
        ' The first extension repeats the triple pattern from ground to seventh floor, with no
        ' basement triple.
        str &= ", " & Energy.GroundFloorAreaExtension
        str &= ", " & Energy.GroundFloorHeightExtension
        str &= ", " & Energy.GroundFloorPerimeterExtension
        str &= ", " & Energy.FirstFloorAreaExtension
        str &= ", " & Energy.FirstFloorHeightExtension
        str &= ", " & Energy.FirstFloorPerimeterExtension
        str &= ", " & Energy.SecondFloorAreaExtension
        str &= ", " & Energy.SecondFloorHeightExtension
        str &= ", " & Energy.SecondFloorPerimeterExtension
        str &= ", " & Energy.ThirdFloorAreaExtension
        str &= ", " & Energy.ThirdFloorHeightExtension
        str &= ", " & Energy.ThirdFloorPerimeterExtension
        str &= ", " & Energy.FourthFloorAreaExtension
        str &= ", " & Energy.FourthFloorHeightExtension
        str &= ", " & Energy.FourthFloorPerimeterExtension
        str &= ", " & Energy.FifthFloorAreaExtension
        str &= ", " & Energy.FifthFloorHeightExtension
        str &= ", " & Energy.FifthFloorPerimeterExtension
        str &= ", " & Energy.SixthFloorAreaExtension
        str &= ", " & Energy.SixthFloorHeightExtension
        str &= ", " & Energy.SixthFloorPerimeterExtension
        str &= ", " & Energy.SeventhFloorAreaExtension
        str &= ", " & Energy.SeventhFloorHeightExtension
        str &= ", " & Energy.SeventhFloorPerimeterExtension
        ' The second extension uses the same ground to seventh floor layout as the first
        ' extension.
        str &= ", " & Energy.GroundFloorAreaExtension2
        str &= ", " & Energy.GroundFloorHeightExtension2
        str &= ", " & Energy.GroundFloorPerimeterExtension2
        str &= ", " & Energy.FirstFloorAreaExtension2
        str &= ", " & Energy.FirstFloorHeightExtension2
        str &= ", " & Energy.FirstFloorPerimeterExtension2
        str &= ", " & Energy.SecondFloorAreaExtension2
        str &= ", " & Energy.SecondFloorHeightExtension2
        str &= ", " & Energy.SecondFloorPerimeterExtension2
        str &= ", " & Energy.ThirdFloorAreaExtension2
        str &= ", " & Energy.ThirdFloorHeightExtension2
        str &= ", " & Energy.ThirdFloorPerimeterExtension2
        str &= ", " & Energy.FourthFloorAreaExtension2
        str &= ", " & Energy.FourthFloorHeightExtension2
        str &= ", " & Energy.FourthFloorPerimeterExtension2
        str &= ", " & Energy.FifthFloorAreaExtension2
        str &= ", " & Energy.FifthFloorHeightExtension2
        str &= ", " & Energy.FifthFloorPerimeterExtension2
        str &= ", " & Energy.SixthFloorAreaExtension2
        str &= ", " & Energy.SixthFloorHeightExtension2
        str &= ", " & Energy.SixthFloorPerimeterExtension2
        str &= ", " & Energy.SeventhFloorAreaExtension2
        str &= ", " & Energy.SeventhFloorHeightExtension2
        str &= ", " & Energy.SeventhFloorPerimeterExtension2

        ' The conservatory's height goes through sqlText, so it is text, while its area and
        ' perimeter are numeric.
        str &= ", " & Energy.ConservatoryArea
        str &= ", " & Energy.ConservatoryPerimeter
        str &= ", " & sqlText(Energy.ConservatoryHeight)
        str &= ", " & BooleanToInt(Energy.ConservatoryDoubleGlazed)

        ' These are the block or flat position values: corridor and floor types as text, and
        ' length, level and storey count as numbers.
        str &= ", " & sqlText(Energy.BlockCorridorType)
        str &= ", " & Energy.BlockWallLength
        str &= ", " & Energy.BlockFloorLevel
        str &= ", " & Energy.BlockNoOfStoreys
        str &= ", " & sqlText(Energy.BlockFloorType)

        ' The heating types and the CHP fuel are text. The CHP fraction and efficiencies come
        ' later as numbers, after the boiler identity fields.
        str &= ", " & sqlText(Energy.PrimaryHeatingType1)
        str &= ", " & sqlText(Energy.PrimaryHeatingType2)
        str &= ", " & sqlText(Energy.CHPFuel)

        ' The boiler identity fields are written as four text values, followed by a numeric
        ' efficiency.
        str &= ", " & sqlText(Energy.BoilerSelect)
        str &= ", " & sqlText(Energy.BoilerManufacturer)
        str &= ", " & sqlText(Energy.BoilerModel)
        str &= ", " & sqlText(Energy.BoilerVersion)
        str &= ", " & Energy.BoilerEfficiency
        str &= ", " & sqlText(Energy.PrimaryHeatingType3)
        str &= ", " & sqlText(Energy.PrimaryHeatingType4)
        str &= ", " & sqlText(Energy.PrimaryHeatingEmitterType)
        str &= ", " & BooleanToInt(Energy.MainsGasAvailable)
        str &= ", " & sqlText(Energy.MainsDistributionType)
        str &= ", " & Energy.CHPfraction
        str &= ", " & Energy.CHPElectricalEfficiency
        str &= ", " & Energy.CHPHeatEfficiency
        str &= ", " & sqlText(Energy.PrimaryHeatingControlType)

        str &= ", " & sqlText(Energy.SecondaryHeatingType1)
        str &= ", " & sqlText(Energy.SecondaryHeatingType2)
        str &= ", " & sqlText(Energy.WaterHeatingType)
        str &= ", " & sqlText(Energy.CylinderSize)
        str &= ", " & sqlText(Energy.CylinderInsulationType)
        str &= ", " & sqlText(Energy.CylinderInsulationThickness)
        str &= ", " & BooleanToInt(Energy.CylinderStatPresent)
        str &= ", " & BooleanToInt(Energy.SolarHeatingPresent)

        ' The boiler database version and date lead a run of numeric codes: heating and fuel codes
        ' for the primary, controls, secondary and water systems.
        str &= ", " & sqlText(Energy.BoilerDatabaseVersion)
        str &= ", " & sqlTime(Energy.BoilerDatabaseDate)
        str &= ", " & Energy.BoilerCode
        str &= ", " & BooleanToInt(Energy.AutoFanAssisted)
        str &= ", " & Energy.NoOfWarmAir
        str &= ", " & Energy.PrimaryHeatingGroup
        str &= ", " & BooleanToInt(Energy.CondensingBoiler)
        str &= ", " & Energy.HeatingCodePrimary
        str &= ", " & Energy.FuelCodePrimary
        str &= ", " & Energy.HeatingCodeControls
        str &= ", " & Energy.HeatingCodeSecondary
        str &= ", " & Energy.FuelCodeSecondary
        str &= ", " & Energy.HeatingCodeWater
        str &= ", " & Energy.FuelCodeWater
        str &= ", " & sqlText(Energy.WaterHeatingFuel)
        ' The members with a leading underscore are read directly from the record. They sit
        ' between WaterHeatingFuel and the unprefixed FlueType, and must stay in that position.
        str &= ", " & sqlText(Energy._StoreType)
        str &= ", " & Energy._StoreVolume
        str &= ", " & sqlText(Energy._StoreInsulationType)
        str &= ", " & Energy._StoreInsulationThickness
        str &= ", " & sqlText(Energy._LastYearOfManufacture)
        str &= ", " & sqlText(Energy._MainType)
        str &= ", " & BooleanToInt(Energy._AutoCombi)
        str &= ", " & BooleanToInt(Energy._StorageCombi)
        str &= ", " & BooleanToInt(Energy._Combi)
        ' _FlueType and FlueType are separate members, each written to its own position. The same
        ' applies to _FanAssisted and FanAssistedPresent.
        str &= ", " & sqlText(Energy._FlueType)
        str &= ", " & BooleanToInt(Energy._FanAssisted)
        str &= ", " & sqlText(Energy.FlueType)
        str &= ", " & BooleanToInt(Energy.FanAssistedPresent)

        ' The meter type and heated room count are followed by the roof age bands and roof floor
        ' areas of the extensions. These sit here rather than beside the main roof floor area
        ' written earlier.
        str &= ", " & sqlText(Energy.MeterType)
        str &= ", " & Energy.NoOfHeatedRooms
        str &= ", " & sqlText(Energy.AgeBandRoofExtension)
        str &= ", " & sqlText(Energy.AgeBandRoofExtension2)
        str &= ", " & Energy.RoofFloorAreaExtension
        str &= ", " & Energy.RoofFloorAreaExtension2
        str &= ", " & sqlText(Energy.TransactionType)
        str &= ", " & sqlText(Energy.ConservatoryType)
        str &= ", " & sqlText(Energy.TerrainType)
        str &= ", " & BooleanToInt(Energy.WTPresent)

        ' Floor construction and insulation text values appear for the basement, ground and first
        ' floors of the main part, and for the ground floor of each extension.
        str &= ", " & sqlText(Energy.BasementFloorInsulation)
        str &= ", " & sqlText(Energy.GroundFloorConstruction)
        str &= ", " & sqlText(Energy.GroundFloorInsulation)
        str &= ", " & sqlText(Energy.FirstFloorInsulation)
        str &= ", " & sqlText(Energy.GroundFloorConstructionExtension)
        str &= ", " & sqlText(Energy.GroundFloorInsulationExtension)
        str &= ", " & sqlText(Energy.GroundFloorConstructionExtension2)
        str &= ", " & sqlText(Energy.GroundFloorInsulationExtension2)

        ' The rooms-in-roof insulation type and thickness are written as text pairs for the main
        ' part, then the first extension, then the second extension.
        str &= ", " & sqlText(Energy.RoomsInRoofInsulationTypeMain)
        str &= ", " & sqlText(Energy.RoomsInRoofInsulationThicknessMain)

        str &= ", " & sqlText(Energy.RoomsInRoofInsulationTypeExtension)
        str &= ", " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension)
        str &= ", " & sqlText(Energy.RoomsInRoofInsulationTypeExtension2)
        str &= ", " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension2)
        ' The glazing type is followed by boolean flags for multiple glazing, roof access and
        ' extra roof insulation. Each flag is converted through BooleanToInt.
        str &= ", " & sqlText(Energy.DoubleGlazingTypeMain)
        str &= ", " & BooleanToInt(Energy.DoubleGlazingMultipleMain)
        str &= ", " & BooleanToInt(Energy.RoofAccessMain)
        str &= ", " & BooleanToInt(Energy.RoofAccessExtension)
        str &= ", " & BooleanToInt(Energy.RoofAccessExtension2)
        str &= ", " & BooleanToInt(Energy.RoofInsulationExtraMain)
        str &= ", " & BooleanToInt(Energy.RoofInsulationExtraExtension)
        str &= ", " & BooleanToInt(Energy.RoofInsulationExtraExtension2)

        ' These are three regional boolean flags, each written as its own value.
        str &= ", " & BooleanToInt(Energy.WelshEPC)
        str &= ", " & BooleanToInt(Energy.ScotlandCR)
        str &= ", " & BooleanToInt(Energy.ScotlandER)

        ' These are RDSAP-specific variants of the second heating type and of the water heating
        ' type, written in addition to the earlier fields with similar names.
        str &= ", " & sqlText(Energy.PrimaryHeatingType2RDSAP)
        str &= ", " & sqlText(Energy.WaterHeatingTypeRDSAP)

        ' The insulation evidence values follow the same part order used elsewhere: walls for
        ' main, extension, second extension and alternative wall. The floors, roofs and
        ' rooms-in-roof evidence come next.
        str &= ", " & sqlText(Energy.WallInsulationEvidenceMain)
        str &= ", " & sqlText(Energy.WallInsulationEvidenceExtension)
        str &= ", " & sqlText(Energy.WallInsulationEvidenceExtension2)
        str &= ", " & sqlText(Energy.WallInsulationEvidenceAlt)

        str &= ", " & sqlText(Energy.BasementFloorInsulationEvidence)
        str &= ", " & sqlText(Energy.GroundFloorInsulationEvidence)
        str &= ", " & sqlText(Energy.FirstFloorInsulationEvidence)
        str &= ", " & sqlText(Energy.GroundFloorInsulationEvidenceExtension)
        str &= ", " & sqlText(Energy.GroundFloorInsulationEvidenceExtension2)

        str &= ", " & sqlText(Energy.RoofInsulationEvidenceMain)
        str &= ", " & sqlText(Energy.RoofInsulationEvidenceExtension)
        str &= ", " & sqlText(Energy.RoofInsulationEvidenceExtension2)
        str &= ", " & sqlText(Energy.RoomsInRoofInsulationEvidenceMain)
        str &= ", " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension)
        str &= ", " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension2)

        ' The ED version and date come first, followed by RPD and ten addenda values that are
        ' appended as plain values. The two boiler values with a leading underscore close the
        ' list.
        str &= ", " & sqlText(Energy.EDVersion)
        str &= ", " & sqlTime(Energy.EDDate)
        str &= ", " & Energy.RPD
        str &= ", " & Energy.Addenda1
        str &= ", " & Energy.Addenda2
        str &= ", " & Energy.Addenda3
        str &= ", " & Energy.Addenda4
        str &= ", " & Energy.Addenda5
        str &= ", " & Energy.Addenda6
        str &= ", " & Energy.Addenda7
        str &= ", " & Energy.Addenda8
        str &= ", " & Energy.Addenda9
        str &= ", " & Energy.Addenda10
        str &= ", " & Energy._BoilerECase
        str &= ", " & Energy._BoilerEWater

        ' The string is returned as built. No trailing separator is added after the last value.
        Return str
    End Function


End Class
