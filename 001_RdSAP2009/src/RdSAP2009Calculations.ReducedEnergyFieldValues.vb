' Flattens one RdSAP2009Data record into a single comma-separated string with one entry per
' property, in a fixed order, so each value's meaning comes only from its position. Text and coded
' fields go through sqlText, dates through sqlTime and flags through BooleanToInt. Numeric fields
' are appended directly, so their text depends on the thread culture. For that reason the function
' switches the current thread to the invariant culture while it builds the string, and restores
' the caller's culture in a Finally block. A positive segment number passes the finished string to
' SelectSegment instead of returning it whole.
Option Compare Text
Option Strict Off
Option Explicit On


Imports System.Data.OleDb
Imports System.Data.SqlClient


Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

#Region "Assessor Database access"

    ''' <summary>
    ''' Reads each listed member of Energy exactly once and joins them with ", " separators. Adding,
    ''' removing or moving one append shifts the position of every value after it. Any exception
    ''' from a member getter or helper passes to the caller, but only after the Finally block has
    ''' put the original culture back.
    ''' </summary>
    Function FormatReducedEnergyFieldValues( _
                                             ByVal Energy As RdSAP2009Data, _
                                             Optional ByVal intSegment As Integer = 0 _
                                             ) As String
        ' Numbers are built under the invariant culture so the decimal separator is always a
        ' point; a value like 65,4 would split into two values.
        Dim savedCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' CurrentCulture belongs to the calling thread only, so other threads formatting numbers
        ' at the same time keep their own culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        ' Try opens only after the culture switch, so the Finally block restores savedCulture on
        ' every exit. That covers the plain Return, the segment Return and any exception.
        Try

        ' s starts as Nothing, and VB's & operator treats Nothing as an empty string. The first
        ' append therefore yields the PropertyCode value alone, with no leading separator.
        Dim s As String = Nothing

        ' Worked example: with PropertyCode 101 and SAPValue 65.4 the string begins "101, 65.4".
        ' Each later line adds ", " and then one value, so N values produce N-1 separators.
        s = s & Energy.PropertyCode
        s = s & ", " & Energy.SAPValue
        s = s & ", " & Energy.SAPrating
        ' The band letters go through sqlText, while the numeric values and ratings around them
        ' are appended raw. Changing a member's type therefore also means choosing the matching
        ' helper for its append.
        s = s & ", " & sqlText(Energy.SAPBand)
        s = s & ", " & Energy.EIValue
        s = s & ", " & Energy.EIRating
        s = s & ", " & sqlText(Energy.EIBand)
        s = s & ", " & Energy.DERValue
        s = s & ", " & Energy.DERrating
        s = s & ", " & Energy.TERValue
        s = s & ", " & Energy.TERRating
        s = s & ", " & Energy.EnergyCost
        s = s & ", " & Energy.PrimaryEnergy
        s = s & ", " & Energy.PrimaryEnergyM2
        s = s & ", " & Energy.CO2Emissions
        s = s & ", " & Energy.CO2EmissionsM2
        s = s & ", " & sqlText(Energy.SAPversion)
        s = s & ", " & sqlText(Energy.SAPSystem)
        ' SurveyDate is formatted by sqlTime while the invariant culture is in force, as are the
        ' later BoilerDatabaseDate and EDDate.
        s = s & ", " & sqlTime(Energy.SurveyDate)
        s = s & ", " & sqlText(Energy.Competency)
        s = s & ", " & sqlText(Energy.DwellingType1)
        s = s & ", " & sqlText(Energy.DwellingType2)
        s = s & ", " & sqlText(Energy.Region)
        s = s & ", " & sqlText(Energy.Region2)
        s = s & ", " & sqlText(Energy.AgeBandMain)
        s = s & ", " & sqlText(Energy.AgeBandExtension)
        s = s & ", " & sqlText(Energy.AgeBandExtension2)
        s = s & ", " & sqlText(Energy.AgeBandRoof)
        s = s & ", " & Energy.NoOfStoreys
        s = s & ", " & Energy.NoOfOpenChimneys
        s = s & ", " & Energy.NoOfRooms
        s = s & ", " & Energy.NoOfStoreysExtension
        s = s & ", " & Energy.NoOfStoreysExtension2
        s = s & ", " & BooleanToInt(Energy.BasementPresent)  'Convert Boolean toInteger to DB'
        s = s & ", " & BooleanToInt(Energy.ConservatoryPresent)  'Convert Boolean toInteger to DB'
        s = s & ", " & sqlText(Energy.VentilationType)
        s = s & ", " & Energy.LELPercentage
        ' Only the PV presence flag and percentage sit here. PVKnown, PVPower and the PV
        ' orientation, angle and shading are appended much later, after NoOfLEL.
        s = s & ", " & BooleanToInt(Energy.PVPresent)
        s = s & ", " & Energy.PVPercentage
        s = s & ", " & sqlText(Energy.WallConstructionMain)
        s = s & ", " & sqlText(Energy.WallInsulationMain)
        s = s & ", " & sqlText(Energy.WallConstructionExtension)
        s = s & ", " & sqlText(Energy.WallInsulationExtension)
        s = s & ", " & sqlText(Energy.WallConstructionExtension2)
        s = s & ", " & sqlText(Energy.WallInsulationExtension2)
        s = s & ", " & sqlText(Energy.WallLocationAlt)
        s = s & ", " & sqlText(Energy.WallConstructionAlt)
        s = s & ", " & sqlText(Energy.WallInsulationAlt)
        s = s & ", " & Energy.WallAreaAlt
        ' WindowAreaMain goes through sqlText and is written as text, unlike the numeric
        ' WindowArea1 to WindowArea12 further down.
        s = s & ", " & sqlText(Energy.WindowAreaMain)
        s = s & ", " & Energy.DoubleGlazingPercentageMain
        s = s & ", " & sqlText(Energy.DoubleGlazingInstalledMain)
        ' The twelve windows are written attribute by attribute: all twelve locations, then all
        ' twelve types, then twelve areas, then twelve rooflight flags. Window n's entries
        ' therefore sit twelve positions apart.
        s = s & ", " & sqlText(Energy.WindowLocation1)
        s = s & ", " & sqlText(Energy.WindowLocation2)
        s = s & ", " & sqlText(Energy.WindowLocation3)
        s = s & ", " & sqlText(Energy.WindowLocation4)
        s = s & ", " & sqlText(Energy.WindowLocation5)
        s = s & ", " & sqlText(Energy.WindowLocation6)
        s = s & ", " & sqlText(Energy.WindowLocation7)
        s = s & ", " & sqlText(Energy.WindowLocation8)
        s = s & ", " & sqlText(Energy.WindowLocation9)
        s = s & ", " & sqlText(Energy.WindowLocation10)
        s = s & ", " & sqlText(Energy.WindowLocation11)
        s = s & ", " & sqlText(Energy.WindowLocation12)
        s = s & ", " & sqlText(Energy.WindowType1)
        s = s & ", " & sqlText(Energy.WindowType2)
        s = s & ", " & sqlText(Energy.WindowType3)
        s = s & ", " & sqlText(Energy.WindowType4)
        s = s & ", " & sqlText(Energy.WindowType5)
        s = s & ", " & sqlText(Energy.WindowType6)
        s = s & ", " & sqlText(Energy.WindowType7)
        s = s & ", " & sqlText(Energy.WindowType8)
        s = s & ", " & sqlText(Energy.WindowType9)
        s = s & ", " & sqlText(Energy.WindowType10)
        s = s & ", " & sqlText(Energy.WindowType11)
        s = s & ", " & sqlText(Energy.WindowType12)
        s = s & ", " & Energy.WindowArea1
        s = s & ", " & Energy.WindowArea2
        s = s & ", " & Energy.WindowArea3
        s = s & ", " & Energy.WindowArea4
        s = s & ", " & Energy.WindowArea5
        s = s & ", " & Energy.WindowArea6
        s = s & ", " & Energy.WindowArea7
        s = s & ", " & Energy.WindowArea8
        s = s & ", " & Energy.WindowArea9
        s = s & ", " & Energy.WindowArea10
        s = s & ", " & Energy.WindowArea11
        s = s & ", " & Energy.WindowArea12
        s = s & ", " & BooleanToInt(Energy.Rooflight1)
        s = s & ", " & BooleanToInt(Energy.Rooflight2)
        s = s & ", " & BooleanToInt(Energy.Rooflight3)
        s = s & ", " & BooleanToInt(Energy.Rooflight4)
        s = s & ", " & BooleanToInt(Energy.Rooflight5)
        s = s & ", " & BooleanToInt(Energy.Rooflight6)
        s = s & ", " & BooleanToInt(Energy.Rooflight7)
        s = s & ", " & BooleanToInt(Energy.Rooflight8)
        s = s & ", " & BooleanToInt(Energy.Rooflight9)
        s = s & ", " & BooleanToInt(Energy.Rooflight10)
        s = s & ", " & BooleanToInt(Energy.Rooflight11)
        s = s & ", " & BooleanToInt(Energy.Rooflight12)
        s = s & ", " & sqlText(Energy.RoofConstructionMain)
        s = s & ", " & sqlText(Energy.RoofInsulationTypeMain)
        ' Roof insulation thickness is passed through sqlText here. The hot water store insulation
        ' thickness later is appended as a raw value.
        s = s & ", " & sqlText(Energy.RoofInsulationThicknessMain)
        s = s & ", " & sqlText(Energy.RoofConstructionExtension)
        s = s & ", " & sqlText(Energy.RoofInsulationTypeExtension)
        s = s & ", " & sqlText(Energy.RoofInsulationThicknessExtension)
        s = s & ", " & sqlText(Energy.RoofConstructionExtension2)
        s = s & ", " & sqlText(Energy.RoofInsulationTypeExtension2)
        s = s & ", " & sqlText(Energy.RoofInsulationThicknessExtension2)
        s = s & ", " & sqlText(Energy.DimensionType)
        ' Main dwelling dimensions repeat an area, height, perimeter triple per level, from
        ' basement through seventh floor, giving 27 values before RoofFloorArea. A triple with a
        ' value left out would misalign every later triple.
        s = s & ", " & Energy.BasementFloorArea
        s = s & ", " & Energy.BasementFloorHeight
        s = s & ", " & Energy.BasementFloorPerimeter
        s = s & ", " & Energy.GroundFloorArea
        s = s & ", " & Energy.GroundFloorHeight
        s = s & ", " & Energy.GroundFloorPerimeter
        s = s & ", " & Energy.FirstFloorArea
        s = s & ", " & Energy.FirstFloorHeight
        s = s & ", " & Energy.FirstFloorPerimeter
        s = s & ", " & Energy.SecondFloorArea
        s = s & ", " & Energy.SecondFloorHeight
        s = s & ", " & Energy.SecondFloorPerimeter
        s = s & ", " & Energy.ThirdFloorArea
        s = s & ", " & Energy.ThirdFloorHeight
        s = s & ", " & Energy.ThirdFloorPerimeter
        s = s & ", " & Energy.FourthFloorArea
        s = s & ", " & Energy.FourthFloorHeight
        s = s & ", " & Energy.FourthFloorPerimeter
        s = s & ", " & Energy.FifthFloorArea
        s = s & ", " & Energy.FifthFloorHeight
        s = s & ", " & Energy.FifthFloorPerimeter
        s = s & ", " & Energy.SixthFloorArea
        s = s & ", " & Energy.SixthFloorHeight
        s = s & ", " & Energy.SixthFloorPerimeter
        s = s & ", " & Energy.SeventhFloorArea
        s = s & ", " & Energy.SeventhFloorHeight
        s = s & ", " & Energy.SeventhFloorPerimeter
        s = s & ", " & Energy.RoofFloorArea
        ' Each extension block holds triples for ground through seventh floor only, 24 values. The
        ' first two extensions get their roof floor areas later, after NoOfHeatedRooms, not at the
        ' end of their block.
        s = s & ", " & Energy.GroundFloorAreaExtension
        s = s & ", " & Energy.GroundFloorHeightExtension
        s = s & ", " & Energy.GroundFloorPerimeterExtension
        s = s & ", " & Energy.FirstFloorAreaExtension
        s = s & ", " & Energy.FirstFloorHeightExtension
        s = s & ", " & Energy.FirstFloorPerimeterExtension
        s = s & ", " & Energy.SecondFloorAreaExtension
        s = s & ", " & Energy.SecondFloorHeightExtension
        s = s & ", " & Energy.SecondFloorPerimeterExtension
        s = s & ", " & Energy.ThirdFloorAreaExtension
        s = s & ", " & Energy.ThirdFloorHeightExtension
        s = s & ", " & Energy.ThirdFloorPerimeterExtension
        s = s & ", " & Energy.FourthFloorAreaExtension
        s = s & ", " & Energy.FourthFloorHeightExtension
        s = s & ", " & Energy.FourthFloorPerimeterExtension
        s = s & ", " & Energy.FifthFloorAreaExtension
        s = s & ", " & Energy.FifthFloorHeightExtension
        s = s & ", " & Energy.FifthFloorPerimeterExtension
        s = s & ", " & Energy.SixthFloorAreaExtension
        s = s & ", " & Energy.SixthFloorHeightExtension
        s = s & ", " & Energy.SixthFloorPerimeterExtension
        s = s & ", " & Energy.SeventhFloorAreaExtension
        s = s & ", " & Energy.SeventhFloorHeightExtension
        s = s & ", " & Energy.SeventhFloorPerimeterExtension
        s = s & ", " & Energy.GroundFloorAreaExtension2
        s = s & ", " & Energy.GroundFloorHeightExtension2
        s = s & ", " & Energy.GroundFloorPerimeterExtension2
        s = s & ", " & Energy.FirstFloorAreaExtension2
        s = s & ", " & Energy.FirstFloorHeightExtension2
        s = s & ", " & Energy.FirstFloorPerimeterExtension2
        s = s & ", " & Energy.SecondFloorAreaExtension2
        s = s & ", " & Energy.SecondFloorHeightExtension2
        s = s & ", " & Energy.SecondFloorPerimeterExtension2
        s = s & ", " & Energy.ThirdFloorAreaExtension2
        s = s & ", " & Energy.ThirdFloorHeightExtension2
        s = s & ", " & Energy.ThirdFloorPerimeterExtension2
        s = s & ", " & Energy.FourthFloorAreaExtension2
        s = s & ", " & Energy.FourthFloorHeightExtension2
        s = s & ", " & Energy.FourthFloorPerimeterExtension2
        s = s & ", " & Energy.FifthFloorAreaExtension2
        s = s & ", " & Energy.FifthFloorHeightExtension2
        s = s & ", " & Energy.FifthFloorPerimeterExtension2
        s = s & ", " & Energy.SixthFloorAreaExtension2
        s = s & ", " & Energy.SixthFloorHeightExtension2
        s = s & ", " & Energy.SixthFloorPerimeterExtension2
        s = s & ", " & Energy.SeventhFloorAreaExtension2
        s = s & ", " & Energy.SeventhFloorHeightExtension2
        s = s & ", " & Energy.SeventhFloorPerimeterExtension2
        ' ConservatoryArea and ConservatoryPerimeter are appended raw, but ConservatoryHeight goes
        ' through sqlText and is written as text.
        s = s & ", " & Energy.ConservatoryArea
        s = s & ", " & Energy.ConservatoryPerimeter
        s = s & ", " & sqlText(Energy.ConservatoryHeight)
        s = s & ", " & BooleanToInt(Energy.ConservatoryDoubleGlazed)
        s = s & ", " & sqlText(Energy.BlockCorridorType)
        s = s & ", " & Energy.BlockWallLength
        s = s & ", " & Energy.BlockFloorLevel
        s = s & ", " & Energy.BlockNoOfStoreys
        s = s & ", " & sqlText(Energy.BlockFloorType)
        ' First heating system: types, boiler identity and efficiency, emitter, gas availability
        ' and distribution, CHP figures, then controls. The second system near the end repeats
        ' many of these members but in a different order.
        s = s & ", " & sqlText(Energy.PrimaryHeatingType1)
        s = s & ", " & sqlText(Energy.PrimaryHeatingType2)
        s = s & ", " & sqlText(Energy.CHPFuel)
        s = s & ", " & sqlText(Energy.BoilerSelect)
        s = s & ", " & sqlText(Energy.BoilerManufacturer)
        s = s & ", " & sqlText(Energy.BoilerModel)
        s = s & ", " & sqlText(Energy.BoilerVersion)
        s = s & ", " & Energy.BoilerEfficiency
        s = s & ", " & sqlText(Energy.PrimaryHeatingType3)
        s = s & ", " & sqlText(Energy.PrimaryHeatingType4)
        s = s & ", " & sqlText(Energy.PrimaryHeatingEmitterType)
        s = s & ", " & BooleanToInt(Energy.MainsGasAvailable)
        s = s & ", " & sqlText(Energy.MainsDistributionType)
        s = s & ", " & Energy.CHPfraction
        s = s & ", " & Energy.CHPElectricalEfficiency
        s = s & ", " & Energy.CHPHeatEfficiency
        s = s & ", " & sqlText(Energy.PrimaryHeatingControlType)
        s = s & ", " & sqlText(Energy.SecondaryHeatingType1)
        s = s & ", " & sqlText(Energy.SecondaryHeatingType2)
        s = s & ", " & sqlText(Energy.WaterHeatingType)
        s = s & ", " & sqlText(Energy.CylinderSize)
        s = s & ", " & sqlText(Energy.CylinderInsulationType)
        s = s & ", " & sqlText(Energy.CylinderInsulationThickness)
        s = s & ", " & BooleanToInt(Energy.CylinderStatPresent)
        s = s & ", " & BooleanToInt(Energy.SolarHeatingPresent)
        s = s & ", " & sqlText(Energy.BoilerDatabaseVersion)
        s = s & ", " & sqlTime(Energy.BoilerDatabaseDate)
        ' BoilerCode and the heating group are appended raw, next to the boolean-converted fan and
        ' condensing flags.
        s = s & ", " & Energy.BoilerCode
        s = s & ", " & BooleanToInt(Energy.AutoFanAssisted)
        s = s & ", " & Energy.NoOfWarmAir
        s = s & ", " & Energy.PrimaryHeatingGroup
        s = s & ", " & BooleanToInt(Energy.CondensingBoiler)

        ' The numeric heating and fuel codes for primary, controls, secondary and water are
        ' appended raw. WaterHeatingFuel, the text form, follows them.
        s = s & ", " & Energy.HeatingCodePrimary
        s = s & ", " & Energy.FuelCodePrimary
        s = s & ", " & Energy.HeatingCodeControls
        s = s & ", " & Energy.HeatingCodeSecondary
        s = s & ", " & Energy.FuelCodeSecondary
        s = s & ", " & Energy.HeatingCodeWater
        s = s & ", " & Energy.FuelCodeWater
        s = s & ", " & sqlText(Energy.WaterHeatingFuel)
        ' Underscore-prefixed members are read alongside similarly named public ones. _FlueType
        ' and FlueType, and _FanAssisted and FanAssistedPresent, are separate members, and each is
        ' written to its own position.
        s = s & ", " & sqlText(Energy._StoreType)
        s = s & ", " & Energy._StoreVolume
        s = s & ", " & sqlText(Energy._StoreInsulationType)
        s = s & ", " & Energy._StoreInsulationThickness
        s = s & ", " & sqlText(Energy._LastYearOfManufacture)
        s = s & ", " & sqlText(Energy._MainType)
        s = s & ", " & BooleanToInt(Energy._AutoCombi)
        s = s & ", " & BooleanToInt(Energy._StorageCombi)
        s = s & ", " & BooleanToInt(Energy._Combi)
        s = s & ", " & sqlText(Energy._FlueType)
        s = s & ", " & BooleanToInt(Energy._FanAssisted)
        s = s & ", " & sqlText(Energy.FlueType)
        s = s & ", " & BooleanToInt(Energy.FanAssistedPresent)

        s = s & ", " & sqlText(Energy.MeterType)
        s = s & ", " & Energy.NoOfHeatedRooms
        ' Roof age bands and roof floor areas for the first two extensions land here, away from
        ' their floor triples. Extensions 3 and 4 place RoofFloorArea straight after their own
        ' floor blocks instead.
        s = s & ", " & sqlText(Energy.AgeBandRoofExtension)
        s = s & ", " & sqlText(Energy.AgeBandRoofExtension2)
        s = s & ", " & Energy.RoofFloorAreaExtension
        s = s & ", " & Energy.RoofFloorAreaExtension2
        s = s & ", " & sqlText(Energy.TransactionType)
        s = s & ", " & sqlText(Energy.ConservatoryType)
        s = s & ", " & sqlText(Energy.TerrainType)
        s = s & ", " & BooleanToInt(Energy.WTPresent)
        s = s & ", " & sqlText(Energy.BasementFloorInsulation)
        s = s & ", " & sqlText(Energy.GroundFloorConstruction)
        s = s & ", " & sqlText(Energy.GroundFloorInsulation)
        s = s & ", " & sqlText(Energy.FirstFloorInsulation)
        s = s & ", " & sqlText(Energy.GroundFloorConstructionExtension)
        s = s & ", " & sqlText(Energy.GroundFloorInsulationExtension)
        s = s & ", " & sqlText(Energy.GroundFloorConstructionExtension2)
        s = s & ", " & sqlText(Energy.GroundFloorInsulationExtension2)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationTypeMain)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationThicknessMain)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationTypeExtension)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationTypeExtension2)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension2)
        s = s & ", " & sqlText(Energy.DoubleGlazingTypeMain)
        ' Roof access and extra-insulation flags for the main part and the first two extensions
        ' form separate runs here. Extensions 3 and 4 keep the same flags inside their own roof
        ' groups.
        s = s & ", " & BooleanToInt(Energy.DoubleGlazingMultipleMain)
        s = s & ", " & BooleanToInt(Energy.RoofAccessMain)
        s = s & ", " & BooleanToInt(Energy.RoofAccessExtension)
        s = s & ", " & BooleanToInt(Energy.RoofAccessExtension2)
        s = s & ", " & BooleanToInt(Energy.RoofInsulationExtraMain)
        s = s & ", " & BooleanToInt(Energy.RoofInsulationExtraExtension)
        s = s & ", " & BooleanToInt(Energy.RoofInsulationExtraExtension2)

        ' The three regional flags are written as 0/1 integers through BooleanToInt.
        s = s & ", " & BooleanToInt(Energy.WelshEPC)
        s = s & ", " & BooleanToInt(Energy.ScotlandCR)
        s = s & ", " & BooleanToInt(Energy.ScotlandER)

        s = s & ", " & sqlText(Energy.PrimaryHeatingType2RDSAP)
        s = s & ", " & sqlText(Energy.WaterHeatingTypeRDSAP)
        ' The insulation evidence fields follow one pattern per building element: main, then
        ' extension, then extension 2. Walls also include the alternative wall.
        s = s & ", " & sqlText(Energy.WallInsulationEvidenceMain)
        s = s & ", " & sqlText(Energy.WallInsulationEvidenceExtension)
        s = s & ", " & sqlText(Energy.WallInsulationEvidenceExtension2)
        s = s & ", " & sqlText(Energy.WallInsulationEvidenceAlt)
        s = s & ", " & sqlText(Energy.BasementFloorInsulationEvidence)
        s = s & ", " & sqlText(Energy.GroundFloorInsulationEvidence)
        s = s & ", " & sqlText(Energy.FirstFloorInsulationEvidence)
        s = s & ", " & sqlText(Energy.GroundFloorInsulationEvidenceExtension)
        s = s & ", " & sqlText(Energy.GroundFloorInsulationEvidenceExtension2)
        s = s & ", " & sqlText(Energy.RoofInsulationEvidenceMain)
        s = s & ", " & sqlText(Energy.RoofInsulationEvidenceExtension)
        s = s & ", " & sqlText(Energy.RoofInsulationEvidenceExtension2)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationEvidenceMain)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension2)
        s = s & ", " & sqlText(Energy.EDVersion)
        s = s & ", " & sqlTime(Energy.EDDate)
        ' RPD and the ten Addenda values are appended raw, followed by the first store's two
        ' _BoilerE values.
        s = s & ", " & Energy.RPD
        s = s & ", " & Energy.Addenda1
        s = s & ", " & Energy.Addenda2
        s = s & ", " & Energy.Addenda3
        s = s & ", " & Energy.Addenda4
        s = s & ", " & Energy.Addenda5
        s = s & ", " & Energy.Addenda6
        s = s & ", " & Energy.Addenda7
        s = s & ", " & Energy.Addenda8
        s = s & ", " & Energy.Addenda9
        s = s & ", " & Energy.Addenda10
        s = s & ", " & Energy._BoilerECase
        s = s & ", " & Energy._BoilerEWater

        s = s & ", " & Energy.RHISpaceHeating
        s = s & ", " & Energy.RHIWaterHeating
        s = s & ", " & BooleanToInt(Energy.ElectricImmersionOffPeak)  'Convert Boolean toInteger to DB'
        ' Extensions 3 and 4 are spread over several runs: age bands and storeys here, walls next,
        ' then ground floor, roof and rooms-in-roof, and finally the floor triples.
        s = s & ", " & sqlText(Energy.AgeBandExtension3)
        s = s & ", " & sqlText(Energy.AgeBandExtension4)
        s = s & ", " & sqlText(Energy.AgeBandRoofExtension3)
        s = s & ", " & sqlText(Energy.AgeBandRoofExtension4)
        s = s & ", " & Energy.NoOfStoreysExtension3
        s = s & ", " & Energy.NoOfStoreysExtension4
        s = s & ", " & BooleanToInt(Energy.FixedAirConditioningPresent)
        s = s & ", " & Energy.NoOfLights
        s = s & ", " & Energy.NoOfLEL
        'PV
        s = s & ", " & BooleanToInt(Energy.PVKnown)  'Convert Boolean toInteger to DB'
        ' PVPower is appended as a number. Orientation, angle and shading go through sqlText.
        s = s & ", " & Energy.PVPower
        s = s & ", " & sqlText(Energy.PVOrientation)
        s = s & ", " & sqlText(Energy.PVAngle)
        s = s & ", " & sqlText(Energy.PVShading)
        s = s & ", " & sqlText(Energy.WallConstructionExtension3)
        s = s & ", " & sqlText(Energy.WallInsulationExtension3)
        s = s & ", " & sqlText(Energy.WallInsulationEvidenceExtension3)
        s = s & ", " & sqlText(Energy.WallConstructionExtension4)
        s = s & ", " & sqlText(Energy.WallInsulationExtension4)
        s = s & ", " & sqlText(Energy.WallInsulationEvidenceExtension4)

        s = s & ", " & sqlText(Energy.GroundFloorConstructionExtension3)
        s = s & ", " & sqlText(Energy.GroundFloorInsulationExtension3)
        s = s & ", " & sqlText(Energy.GroundFloorInsulationEvidenceExtension3)
        s = s & ", " & sqlText(Energy.GroundFloorConstructionExtension4)
        s = s & ", " & sqlText(Energy.GroundFloorInsulationExtension4)
        s = s & ", " & sqlText(Energy.GroundFloorInsulationEvidenceExtension4)
        ' Each of the extension 3 and 4 roof groups runs construction, access flag, insulation
        ' type, thickness, extra-insulation flag, evidence. In the earlier extensions these flags
        ' sit in separate runs.
        s = s & ", " & sqlText(Energy.RoofConstructionExtension3)
        s = s & ", " & BooleanToInt(Energy.RoofAccessExtension3)
        s = s & ", " & sqlText(Energy.RoofInsulationTypeExtension3)
        s = s & ", " & sqlText(Energy.RoofInsulationThicknessExtension3)
        s = s & ", " & BooleanToInt(Energy.RoofInsulationExtraExtension3)
        s = s & ", " & sqlText(Energy.RoofInsulationEvidenceExtension3)
        s = s & ", " & sqlText(Energy.RoofConstructionExtension4)
        s = s & ", " & BooleanToInt(Energy.RoofAccessExtension4)
        s = s & ", " & sqlText(Energy.RoofInsulationTypeExtension4)
        s = s & ", " & sqlText(Energy.RoofInsulationThicknessExtension4)
        s = s & ", " & BooleanToInt(Energy.RoofInsulationExtraExtension4)
        s = s & ", " & sqlText(Energy.RoofInsulationEvidenceExtension4)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationTypeExtension3)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension3)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension3)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationTypeExtension4)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension4)
        s = s & ", " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension4)
        ' Extension 3 floor triples, ground to seventh, are followed right away by its roof floor
        ' area. Extension 4 repeats the same 24 plus 1 layout.
        s = s & ", " & Energy.GroundFloorAreaExtension3
        s = s & ", " & Energy.GroundFloorHeightExtension3
        s = s & ", " & Energy.GroundFloorPerimeterExtension3
        s = s & ", " & Energy.FirstFloorAreaExtension3
        s = s & ", " & Energy.FirstFloorHeightExtension3
        s = s & ", " & Energy.FirstFloorPerimeterExtension3
        s = s & ", " & Energy.SecondFloorAreaExtension3
        s = s & ", " & Energy.SecondFloorHeightExtension3
        s = s & ", " & Energy.SecondFloorPerimeterExtension3
        s = s & ", " & Energy.ThirdFloorAreaExtension3
        s = s & ", " & Energy.ThirdFloorHeightExtension3
        s = s & ", " & Energy.ThirdFloorPerimeterExtension3
        s = s & ", " & Energy.FourthFloorAreaExtension3
        s = s & ", " & Energy.FourthFloorHeightExtension3
        s = s & ", " & Energy.FourthFloorPerimeterExtension3
        s = s & ", " & Energy.FifthFloorAreaExtension3
        s = s & ", " & Energy.FifthFloorHeightExtension3
        s = s & ", " & Energy.FifthFloorPerimeterExtension3
        s = s & ", " & Energy.SixthFloorAreaExtension3
        s = s & ", " & Energy.SixthFloorHeightExtension3
        s = s & ", " & Energy.SixthFloorPerimeterExtension3
        s = s & ", " & Energy.SeventhFloorAreaExtension3
        s = s & ", " & Energy.SeventhFloorHeightExtension3
        s = s & ", " & Energy.SeventhFloorPerimeterExtension3

        s = s & ", " & Energy.RoofFloorAreaExtension3
        'ext4
        s = s & ", " & Energy.GroundFloorAreaExtension4
        s = s & ", " & Energy.GroundFloorHeightExtension4
        s = s & ", " & Energy.GroundFloorPerimeterExtension4
        s = s & ", " & Energy.FirstFloorAreaExtension4
        s = s & ", " & Energy.FirstFloorHeightExtension4
        s = s & ", " & Energy.FirstFloorPerimeterExtension4
        s = s & ", " & Energy.SecondFloorAreaExtension4
        s = s & ", " & Energy.SecondFloorHeightExtension4
        s = s & ", " & Energy.SecondFloorPerimeterExtension4
        s = s & ", " & Energy.ThirdFloorAreaExtension4
        s = s & ", " & Energy.ThirdFloorHeightExtension4
        s = s & ", " & Energy.ThirdFloorPerimeterExtension4
        s = s & ", " & Energy.FourthFloorAreaExtension4
        s = s & ", " & Energy.FourthFloorHeightExtension4
        s = s & ", " & Energy.FourthFloorPerimeterExtension4
        s = s & ", " & Energy.FifthFloorAreaExtension4
        s = s & ", " & Energy.FifthFloorHeightExtension4
        s = s & ", " & Energy.FifthFloorPerimeterExtension4
        s = s & ", " & Energy.SixthFloorAreaExtension4
        s = s & ", " & Energy.SixthFloorHeightExtension4
        s = s & ", " & Energy.SixthFloorPerimeterExtension4
        s = s & ", " & Energy.SeventhFloorAreaExtension4
        s = s & ", " & Energy.SeventhFloorHeightExtension4
        s = s & ", " & Energy.SeventhFloorPerimeterExtension4

        s = s & ", " & Energy.RoofFloorAreaExtension4
        ' The second heating system mirrors the first. Here, though, the control type comes before
        ' the emitter type, and flue, fan, DHW-only flag, fraction and HeatingSeparate follow
        ' before its numeric codes.
        s = s & ", " & sqlText(Energy.PrimaryHeatingType1_2)
        s = s & ", " & sqlText(Energy.PrimaryHeatingType2_2)
        s = s & ", " & sqlText(Energy.BoilerSelect_2)
        s = s & ", " & sqlText(Energy.BoilerManufacturer_2)
        s = s & ", " & sqlText(Energy.BoilerModel_2)
        s = s & ", " & sqlText(Energy.BoilerVersion_2)
        s = s & ", " & Energy.BoilerEfficiency_2
        s = s & ", " & sqlText(Energy.PrimaryHeatingType3_2)
        s = s & ", " & sqlText(Energy.PrimaryHeatingType4_2)
        s = s & ", " & sqlText(Energy.PrimaryHeatingControlType_2)
        s = s & ", " & sqlText(Energy.PrimaryHeatingEmitterType_2)
        s = s & ", " & sqlText(Energy.FlueType_2)
        s = s & ", " & BooleanToInt(Energy.FanAssistedPresent_2)
        s = s & ", " & BooleanToInt(Energy.BoilerDHWOnly_2)
        s = s & ", " & Energy.BoilerFraction_2
        s = s & ", " & BooleanToInt(Energy.HeatingSeparate)
        s = s & ", " & Energy.HeatingCodePrimary_2
        s = s & ", " & Energy.FuelCodePrimary_2
        s = s & ", " & Energy.HeatingCodeControls_2
        s = s & ", " & Energy.BoilerCode_2
        s = s & ", " & Energy.PrimaryHeatingGroup_2
        s = s & ", " & BooleanToInt(Energy.AutoFanAssisted_2)
        s = s & ", " & Energy.NoOfWarmAir_2

        s = s & ", " & BooleanToInt(Energy.CondensingBoiler_2)

        'Hot Water Store 2
        s = s & ", " & sqlText(Energy._StoreType_2)
        ' The second hot water store mirrors the first store's run member for member. Its two
        ' _BoilerE values follow right after the store, whereas the first store's pair sits after
        ' the Addenda.
        s = s & ", " & Energy._StoreVolume_2
        s = s & ", " & sqlText(Energy._StoreInsulationType_2)
        s = s & ", " & Energy._StoreInsulationThickness_2
        s = s & ", " & sqlText(Energy._LastYearOfManufacture_2)
        s = s & ", " & sqlText(Energy._MainType_2)
        s = s & ", " & BooleanToInt(Energy._AutoCombi_2)
        s = s & ", " & BooleanToInt(Energy._StorageCombi_2)
        s = s & ", " & BooleanToInt(Energy._Combi_2)
        s = s & ", " & sqlText(Energy._FlueType_2)
        s = s & ", " & BooleanToInt(Energy._FanAssisted_2)

        s = s & ", " & Energy._BoilerECase_2
        s = s & ", " & Energy._BoilerEWater_2

        ' Ground floor type for the main part and all four extensions is appended as one run at
        ' this point, not next to the matching ground floor construction fields.
        s = s & ", " & sqlText(Energy.GroundFloorType)
        s = s & ", " & sqlText(Energy.GroundFloorTypeExtension)
        s = s & ", " & sqlText(Energy.GroundFloorTypeExtension2)
        s = s & ", " & sqlText(Energy.GroundFloorTypeExtension3)
        s = s & ", " & sqlText(Energy.GroundFloorTypeExtension4)

        'DHWOnly
        s = s & ", " & sqlText(Energy.DHWOnlySource)
        ' DHW-only source and fuel are text, and efficiencies, fraction and codes are raw numbers.
        ' Charging and mains distribution type close the group as text.
        s = s & ", " & sqlText(Energy.DHWOnlyFuel)
        s = s & ", " & Energy.DHWOnlyHeatEfficiency
        s = s & ", " & Energy.DHWOnlyFraction
        s = s & ", " & Energy.DHWOnlyElectricalEfficiency
        s = s & ", " & Energy.DHWOnlyHeatingCode
        s = s & ", " & Energy.DHWOnlyFuelCode
        s = s & ", " & sqlText(Energy.DHWOnlyCharging)
        s = s & ", " & sqlText(Energy.DHWOnlyMainsDistributionType)

        'RoomsInRoof Insulation Thickness Extended
        s = s & ", " & sqlText(Energy.RoomsInRoofWallInsulationThicknessMain)
        ' Rooms-in-roof wall insulation thickness for the main part and four extensions, all
        ' through sqlText.
        s = s & ", " & sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension)
        s = s & ", " & sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension2)
        s = s & ", " & sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension3)
        s = s & ", " & sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension4)

        ' Service provision and hot water vessel for both heating systems, in the order first
        ' system, first system, second, second.
        s = s & ", " & sqlText(Energy._ServiceProvision)
        s = s & ", " & sqlText(Energy._HWVessel)
        s = s & ", " & sqlText(Energy._ServiceProvision_2)
        s = s & ", " & sqlText(Energy._HWVessel_2)
        s = s & ", " & BooleanToInt(Energy.ElectricImmersionSeparateCylinder)  'Convert Boolean toInteger to DB'
        s = s & ", " & sqlText(Energy.DwellingType3)
        s = s & ", " & sqlText(Energy.FirstFloorType)
        s = s & ", " & sqlText(Energy.Comments)
        ' CloneType is appended raw and the Updated flag is the final value, so a new field added
        ' after it shifts no earlier position.
        s = s & ", " & Energy.CloneType
        s = s & ", " & BooleanToInt(Energy.Updated)  'Convert Boolean toInteger to DB'

        ' intSegment defaults to 0. Zero or any negative value returns the full string, and only a
        ' positive number routes it through SelectSegment.
        If intSegment > 0 Then Return SelectSegment(s, intSegment)
        Return s
        Finally
            ' Runs on every exit from the Try, so the caller's thread culture is restored even
            ' when a getter or helper throws.
            System.Threading.Thread.CurrentThread.CurrentCulture = savedCulture
        End Try

    End Function
#End Region

End Class
