' Declares the data shapes of SAP2005Calculations and contains no procedures. It has three
' enumerations: floor type, soil type, and a private heat-pump kind. It also has flat structures
' for a solid-fuel boiler record, a reduced dwelling survey with its results, element descriptions
' with cost and CO2 bands, wall material layers, scenario estimates and lettered improvement
' entries. Every structure is a value type, so assigning one variable to another or passing it
' ByVal copies all fields, and a callee's changes to a ByVal copy never reach the caller. Option
' Compare applies per file, so this setting governs only string comparisons written in this file,
' not those in other partial parts of the class.
Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

#Region "Enumerations"
    ''' <summary>
    ''' Members are numbered from 1, so a variable of this type left at its default holds 0, which
    ''' matches no member. A Select Case over it needs a Case Else, or the variable must be assigned
    ''' first.
    ''' </summary>
    Enum sapFloorType
        sapFloorTypeSlabOnGroundFloor = 1
        sapFloorTypeSuspendedFloor = 2
        sapFloorTypeHeatedBasementFloor = 3
    End Enum
    ''' <summary>
    ''' The explicit numbers keep each member's value fixed even if the lines are reordered. Stored
    ''' integers such as 2 therefore go on mapping to sapSoilTypeSandOrGravel. As with sapFloorType,
    ''' the default 0 is not a named member.
    ''' </summary>
    Enum sapSoilType
        sapSoilTypeClayOrSilt = 1
        sapSoilTypeSandOrGravel = 2
        sapSoilTypeRock = 3
    End Enum
    ''' <summary>
    ''' Being Private, this enum is visible only inside SAP2005Calculations and its other partial
    ''' files, so it cannot appear in the signature of a Public member. Because 0 is named None, a
    ''' default-initialised variable reads as sapHeatPumpTypeNone.
    ''' </summary>
    Private Enum sapHeatPumpType
        sapHeatPumpTypeNone = 0
        sapHeatPumpTypeGround = 1
        sapHeatPumpTypeAir = 2
    End Enum
#End Region

#Region "Custom Datatypes"

#Region "Datatypes and Enums"
    ''' <summary>
    ''' Describes one boiler as a single flat record: identity codes, descriptive text, power range,
    ''' efficiency figures, full- and partial-load heat balances and electrical power. A new
    ''' instance has every String as Nothing, every number as 0 and DateUpdated as Nothing, so
    ''' readers must handle unfilled fields.
    ''' </summary>
    Structure SolidFuelBoilerRecord
        ''' <summary>
        ''' The two codes are 64-bit Long values, so assigning one to an Integer variable overflows
        ''' for any code above 2147483647.
        ''' </summary>
        Dim BoilerCode As Long
        Dim ManufacturerCode As Long
        Dim CurrentManufacturer As String
        Dim OriginalManufacturer As String
        Dim Brand As String
        Dim Model As String
        Dim Version As String
        Dim ID As String
        ''' <summary>
        ''' Both year fields are strings, so ordering them compares text rather than numbers. "2009"
        ''' &lt; "2010" holds, but "999" compares greater than "2010" because '9' sorts after '2'.
        ''' </summary>
        Dim FirstYearOfManufacture As String
        Dim LastYearOfManufacture As String
        Dim Fuel As String
        Dim MainType As String
        Dim FlueType As String
        Dim FanAssistance As String
        Dim FuelFeed As String
        ''' <summary>
        ''' In a default record, bottom, top and minimum burn rate are all 0, so a test that power
        ''' lies between bottom and top accepts only 0 until the record is filled.
        ''' </summary>
        Dim BoilerPowerBottomOfRange As Double
        Dim BoilerPowerTopOfRange As Double
        Dim BoilerPowerMinimumBurnRate As Double
        Dim EfficiencyBand As String
        Dim EfficiencyClass As String
        ''' <summary>
        ''' The numeric efficiency sits beside three text descriptors of it; nothing in the
        ''' structure keeps them consistent with one another.
        ''' </summary>
        Dim Efficiency As Double
        Dim EfficiencyCategory As String
        ''' <summary>
        ''' If fuel input is left at 0, any ratio of output to input is a Double division by zero.
        ''' That yields Infinity (e.g. 16 / 0) or NaN (0 / 0) rather than raising an exception.
        ''' </summary>
        Dim FuelInputFull As Double
        Dim HeatOutputWaterFull As Double
        Dim HeatOutputRoomFull As Double
        Dim FuelInputPartial As Double
        Dim HeatOutputWaterPartial As Double
        Dim HeatOutputRoomPartial As Double
        ''' <summary>
        ''' The text fields below hold descriptions as strings; any numeric use of them needs
        ''' explicit parsing.
        ''' </summary>
        Dim PLETestMethod As String
        Dim BurnerControl As String
        Dim ElectricalPowerBoilerFiring As Double
        Dim ElectricalPowerBoilerNotFiring As Double
        Dim VentilationRate As Double
        ''' <summary>
        ''' Typed Object, so it accepts any value, including Nothing or DBNull.Value, which a Date
        ''' field could not hold. Check the runtime type before treating it as a date.
        ''' </summary>
        Dim DateUpdated As Object
    End Structure
    ''' <summary>
    ''' Carries one dwelling's survey inputs, its derived element values and its rating results in a
    ''' single flat value-type record of several hundred fields. Copying it, or passing it ByVal,
    ''' duplicates every field. Repeated slots (windows, floors, addenda) are separate named fields,
    ''' not arrays, so a loop over them must name each field.
    ''' </summary>
    Structure SAP2005DataReduced
        ''' <summary>
        ''' Both keys are Long; together they appear at the top of the Elements, Estimates and
        ''' Improvements structures too, which is the only shared link between those records.
        ''' </summary>
        Dim PropertyCode As Long
        Dim EnergyCode As Long
        Dim SAPversion As String
        Dim SAPSystem As String
        'added v3.0 SAP2009
        Dim SurveyDate As Object
        Dim Competency As String
        ''' <summary>
        ''' Dwelling type, region and age bands are free strings, so the accepted spellings are not
        ''' constrained here.
        ''' </summary>
        Dim DwellingType1 As String
        Dim DwellingType2 As String
        Dim Region As String
        Dim AgeBandMain As String
        Dim AgeBandExtension As String
        Dim AgeBandExtension2 As String
        Dim AgeBandRoof As String 'age band from Table 10 (doesn't account for refurb)
        Dim AgeBandRoofExtension As String
        Dim AgeBandRoofExtension2 As String
        'Section 2: Building details
        Dim NoOfStoreys As Integer
        ''' <summary>
        ''' Counts are Integer and default to 0, so an unfilled survey reads as zero storeys,
        ''' chimneys and rooms rather than as unknown.
        ''' </summary>
        Dim NoOfOpenChimneys As Integer
        Dim NoOfRooms As Integer
        Dim NoOfStoreysExtension As Integer
        Dim NoOfStoreysExtension2 As Integer
        ''' <summary>
        ''' Booleans default to False, so an unset flag cannot be told apart from an explicit "not
        ''' present".
        ''' </summary>
        Dim BasementPresent As Boolean
        Dim ConservatoryPresent As Boolean
        Dim VentilationType As String

        'v4.0
        Dim LELPercentage As Integer


        'Section 3: Photovoltaics
        Dim PVPresent As Boolean
        ''' <summary>
        ''' Whole percent only. Assigning 12.5 converts with banker's rounding to 12, while 13.5
        ''' becomes 14.
        ''' </summary>
        Dim PVPercentage As Integer

        'Section 4: Envelope Dimensions
        Dim WallConstructionMain As String
        ''' <summary>
        ''' Each wall zone (main, extension, second extension, alternative) has its construction and
        ''' insulation as text; only the alternative wall also carries an area.
        ''' </summary>
        Dim WallInsulationMain As String
        Dim WallConstructionExtension As String
        Dim WallInsulationExtension As String
        Dim WallConstructionExtension2 As String
        Dim WallInsulationExtension2 As String
        Dim WallLocationAlt As String
        Dim WallConstructionAlt As String
        Dim WallInsulationAlt As String
        Dim WallAreaAlt As Double
        Dim WindowAreaMain As String 'what type of information (from SAP_MainWalls.WindowArea)
        ''' <summary>
        ''' Integer like PVPercentage, so fractional percentages are rounded on assignment in the
        ''' same half-to-even way.
        ''' </summary>
        Dim DoubleGlazingPercentageMain As Integer
        Dim DoubleGlazingInstalledMain As String

        ''' <summary>
        ''' WindowLocation, WindowType, WindowArea and Rooflight each have twelve slots numbered 1
        ''' to 12. The shared suffix is the only thing pairing them, and a thirteenth window has no
        ''' slot.
        ''' </summary>
        Dim WindowLocation1 As String
        Dim WindowLocation2 As String
        Dim WindowLocation3 As String
        Dim WindowLocation4 As String
        Dim WindowLocation5 As String
        Dim WindowLocation6 As String
        Dim WindowLocation7 As String
        Dim WindowLocation8 As String
        Dim WindowLocation9 As String
        Dim WindowLocation10 As String
        Dim WindowLocation11 As String
        Dim WindowLocation12 As String
        Dim WindowType1 As String
        Dim WindowType2 As String
        Dim WindowType3 As String
        Dim WindowType4 As String
        Dim WindowType5 As String
        Dim WindowType6 As String
        Dim WindowType7 As String
        Dim WindowType8 As String
        Dim WindowType9 As String
        Dim WindowType10 As String
        Dim WindowType11 As String
        Dim WindowType12 As String
        ''' <summary>
        ''' Unused slots keep area 0, so summing all twelve areas is unaffected by empty slots: 3.2
        ''' + 1.5 + 0 × 10 = 4.7.
        ''' </summary>
        Dim WindowArea1 As Double
        Dim WindowArea2 As Double
        Dim WindowArea3 As Double
        Dim WindowArea4 As Double
        Dim WindowArea5 As Double
        Dim WindowArea6 As Double
        Dim WindowArea7 As Double
        Dim WindowArea8 As Double
        Dim WindowArea9 As Double
        Dim WindowArea10 As Double
        Dim WindowArea11 As Double
        Dim WindowArea12 As Double
        'v5.0 the Rooflights field indicates whether if the window is a rooflight or normal window
        Dim Rooflight1 As Boolean
        ''' <summary>
        ''' Defaults to False, so an unfilled slot counts as an ordinary window rather than a
        ''' rooflight.
        ''' </summary>
        Dim Rooflight2 As Boolean
        Dim Rooflight3 As Boolean
        Dim Rooflight4 As Boolean
        Dim Rooflight5 As Boolean
        Dim Rooflight6 As Boolean
        Dim Rooflight7 As Boolean
        Dim Rooflight8 As Boolean
        Dim Rooflight9 As Boolean
        Dim Rooflight10 As Boolean
        Dim Rooflight11 As Boolean
        Dim Rooflight12 As Boolean


        ''' <summary>
        ''' Insulation thickness is stored as text for all three roof zones, so values such as "100"
        ''' and "100mm" are distinct and arithmetic needs parsing first.
        ''' </summary>
        Dim RoofConstructionMain As String
        Dim RoofInsulationTypeMain As String
        Dim RoofInsulationThicknessMain As String
        Dim RoofConstructionExtension As String
        Dim RoofInsulationTypeExtension As String
        Dim RoofInsulationThicknessExtension As String
        Dim RoofConstructionExtension2 As String
        Dim RoofInsulationTypeExtension2 As String
        Dim RoofInsulationThicknessExtension2 As String
        'determines whether using floor area, external wall, internal floor dimensions
        '(enum diminfo)
        Dim DimensionType As String
        ''' <summary>
        ''' Each storey has an area, height and perimeter triple, from basement up to seventh floor;
        ''' the roof storey has only an area. Storeys not present stay 0, so totals such as 45 + 45
        ''' + 0 × 6 = 90 count only filled floors.
        ''' </summary>
        Dim BasementFloorArea As Double
        Dim BasementFloorHeight As Double
        Dim BasementFloorPerimeter As Double
        Dim GroundFloorArea As Double
        Dim GroundFloorHeight As Double
        Dim GroundFloorPerimeter As Double
        Dim FirstFloorArea As Double
        Dim FirstFloorHeight As Double
        Dim FirstFloorPerimeter As Double
        Dim SecondFloorArea As Double
        Dim SecondFloorHeight As Double
        Dim SecondFloorPerimeter As Double
        Dim ThirdFloorArea As Double
        Dim ThirdFloorHeight As Double
        Dim ThirdFloorPerimeter As Double
        Dim FourthFloorArea As Double
        Dim FourthFloorHeight As Double
        Dim FourthFloorPerimeter As Double
        Dim FifthFloorArea As Double
        Dim FifthFloorHeight As Double
        Dim FifthFloorPerimeter As Double
        Dim SixthFloorArea As Double
        Dim SixthFloorHeight As Double
        Dim SixthFloorPerimeter As Double
        Dim SeventhFloorArea As Double
        Dim SeventhFloorHeight As Double
        Dim SeventhFloorPerimeter As Double
        ''' <summary>
        ''' Unlike the storeys above it, the roof level has no height or perimeter field.
        ''' </summary>
        Dim RoofFloorArea As Double
        ''' <summary>
        ''' The first extension repeats the ground-to-seventh triples and roof area, without a
        ''' basement set.
        ''' </summary>
        Dim GroundFloorAreaExtension As Double
        Dim GroundFloorHeightExtension As Double
        Dim GroundFloorPerimeterExtension As Double
        Dim FirstFloorAreaExtension As Double
        Dim FirstFloorHeightExtension As Double
        Dim FirstFloorPerimeterExtension As Double
        Dim SecondFloorAreaExtension As Double
        Dim SecondFloorHeightExtension As Double
        Dim SecondFloorPerimeterExtension As Double
        Dim ThirdFloorAreaExtension As Double
        Dim ThirdFloorHeightExtension As Double
        Dim ThirdFloorPerimeterExtension As Double
        Dim FourthFloorAreaExtension As Double
        Dim FourthFloorHeightExtension As Double
        Dim FourthFloorPerimeterExtension As Double
        Dim FifthFloorAreaExtension As Double
        Dim FifthFloorHeightExtension As Double
        Dim FifthFloorPerimeterExtension As Double
        Dim SixthFloorAreaExtension As Double
        Dim SixthFloorHeightExtension As Double
        Dim SixthFloorPerimeterExtension As Double
        Dim SeventhFloorAreaExtension As Double
        Dim SeventhFloorHeightExtension As Double
        Dim SeventhFloorPerimeterExtension As Double
        Dim RoofFloorAreaExtension As Double

        ''' <summary>
        ''' The second extension mirrors the first field for field, again without a basement set.
        ''' </summary>
        Dim GroundFloorAreaExtension2 As Double
        Dim GroundFloorHeightExtension2 As Double
        Dim GroundFloorPerimeterExtension2 As Double
        Dim FirstFloorAreaExtension2 As Double
        Dim FirstFloorHeightExtension2 As Double
        Dim FirstFloorPerimeterExtension2 As Double
        Dim SecondFloorAreaExtension2 As Double
        Dim SecondFloorHeightExtension2 As Double
        Dim SecondFloorPerimeterExtension2 As Double
        Dim ThirdFloorAreaExtension2 As Double
        Dim ThirdFloorHeightExtension2 As Double
        Dim ThirdFloorPerimeterExtension2 As Double
        Dim FourthFloorAreaExtension2 As Double
        Dim FourthFloorHeightExtension2 As Double
        Dim FourthFloorPerimeterExtension2 As Double
        Dim FifthFloorAreaExtension2 As Double
        Dim FifthFloorHeightExtension2 As Double
        Dim FifthFloorPerimeterExtension2 As Double
        Dim SixthFloorAreaExtension2 As Double
        Dim SixthFloorHeightExtension2 As Double
        Dim SixthFloorPerimeterExtension2 As Double
        Dim SeventhFloorAreaExtension2 As Double
        Dim SeventhFloorHeightExtension2 As Double
        Dim SeventhFloorPerimeterExtension2 As Double
        Dim RoofFloorAreaExtension2 As Double

        ''' <summary>
        ''' Area and perimeter are Double, but height is a String (see its comment), so it needs
        ''' parsing before use in arithmetic.
        ''' </summary>
        Dim ConservatoryArea As Double
        Dim ConservatoryHeight As String 'could be real number or description
        Dim ConservatoryPerimeter As Double
        Dim ConservatoryDoubleGlazed As Boolean

        'v2.04 SAP2009
        Dim BlockCorridorType As String
        ''' <summary>
        ''' Block geometry defaults to zero length, level 0 and zero storeys when not filled.
        ''' </summary>
        Dim BlockWallLength As Double
        Dim BlockFloorLevel As Integer
        Dim BlockNoOfStoreys As Integer
        Dim BlockFloorType As String

        'Section 5: Heating Systems
        Dim PrimaryHeatingType1 As String
        ''' <summary>
        ''' The primary heating type is split across several numbered string fields plus an RDSAP
        ''' variant further down; the record does not say which takes precedence.
        ''' </summary>
        Dim PrimaryHeatingType2 As String
        Dim CHPFuel As String
        Dim BoilerSelect As String
        Dim BoilerManufacturer As String
        Dim BoilerModel As String
        Dim BoilerVersion As String
        ''' <summary>
        ''' Stored as Double with no range rule here, so both a fraction such as 0.85 and a percent
        ''' such as 85 fit.
        ''' </summary>
        Dim BoilerEfficiency As Double
        Dim PrimaryHeatingType3 As String
        Dim PrimaryHeatingType4 As String
        Dim PrimaryHeatingEmitterType As String
        Dim MainsGasAvailable As Boolean
        Dim MainsDistributionType As String
        ''' <summary>
        ''' The three CHP figures are Doubles defaulting to 0; any division by one of them while
        ''' unset gives Infinity or NaN rather than an error.
        ''' </summary>
        Dim CHPfraction As Double
        Dim CHPElectricalEfficiency As Double
        Dim CHPHeatEfficiency As Double
        Dim PrimaryHeatingControlType As String

        'Section 6: WaterHeating
        Dim SecondaryHeatingType1 As String
        ''' <summary>
        ''' Secondary and water heating types are strings; the matching numeric codes appear
        ''' separately in the HeatingCode and FuelCode fields.
        ''' </summary>
        Dim SecondaryHeatingType2 As String
        Dim WaterHeatingType As String
        ''' <summary>
        ''' Cylinder size and insulation are text here, while the underscore-prefixed store fields
        ''' below hold volume and thickness as Double.
        ''' </summary>
        Dim CylinderSize As String
        Dim CylinderInsulationType As String
        Dim CylinderInsulationThickness As String
        Dim CylinderStatPresent As Boolean
        Dim SolarHeatingPresent As Boolean

        ''' <summary>
        ''' This flue type and fan flag have underscore-prefixed counterparts further down
        ''' (_FlueType, _FanAssisted), and AutoFanAssisted sits beside them; nothing links the
        ''' pairs.
        ''' </summary>
        Dim FlueType As String
        Dim FanAssistedPresent As Boolean
        Dim MeterType As String
        Dim NoOfHeatedRooms As Integer
        'v1.01
        Dim BoilerDatabaseVersion As String
        ''' <summary>
        ''' Typed Object for the same reason as DateUpdated; a caller must test the runtime type
        ''' before reading a date.
        ''' </summary>
        Dim BoilerDatabaseDate As Object
        ''' <summary>
        ''' Same name and Long type as SolidFuelBoilerRecord.BoilerCode, but a separate field;
        ''' values move between the two records only by explicit assignment.
        ''' </summary>
        Dim BoilerCode As Long
        Dim AutoFanAssisted As Boolean
        'v2.03 SAP2009
        Dim NoOfWarmAir As Integer
        ''' <summary>
        ''' Integer group number defaulting to 0, while the heating type fields are text.
        ''' </summary>
        Dim PrimaryHeatingGroup As Integer
        'v3.01
        Dim CondensingBoiler As Boolean

        ''' <summary>
        ''' Seven Long codes for heating, controls, secondary and water systems and their fuels. A
        ''' default of 0 cannot be told apart from a real code of 0.
        ''' </summary>
        Dim HeatingCodePrimary As Long
        Dim FuelCodePrimary As Long
        Dim HeatingCodeControls As Long
        Dim HeatingCodeSecondary As Long
        Dim FuelCodeSecondary As Long
        Dim HeatingCodeWater As Long
        Dim FuelCodeWater As Long

        Dim WaterHeatingFuel As String
        ''' <summary>
        ''' The leading underscore is only part of the name. Dim inside a Structure is Public, so
        ''' these fields are as accessible as the rest.
        ''' </summary>
        Dim _StoreType As String
        ''' <summary>
        ''' Double volume beside the text CylinderSize above; the record keeps no rule that they
        ''' agree.
        ''' </summary>
        Dim _StoreVolume As Double
        Dim _StoreInsulationType As String
        ''' <summary>
        ''' Double thickness here versus the String CylinderInsulationThickness earlier.
        ''' </summary>
        Dim _StoreInsulationThickness As Double
        'store volume, type and insulation from codes in table 2a or 2b or manual entry
        'below are from section 3 of assessors manual - boiler efficiency database
        'which can be entered manually or selected from database
        Dim _LastYearOfManufacture As String
        ''' <summary>
        ''' Text fields for boiler main type and last year of manufacture; the year compares as
        ''' text, like the boiler record's year fields.
        ''' </summary>
        Dim _MainType As String
        'true if boiler is multipoint with automatic pilot relighting
        Dim _AutoCombi As Boolean
        ''' <summary>
        ''' Three independent flags; nothing prevents more than one of _AutoCombi, _StorageCombi and
        ''' _Combi from being True together.
        ''' </summary>
        Dim _StorageCombi As Boolean
        Dim _Combi As Boolean
        Dim _FlueType As String
        Dim _FanAssisted As Boolean

        'section 9: Summary of energy efficiency
        Dim ApplySecondaryGlazing As Boolean

        ''' <summary>
        ''' Each result has a Double value, an Integer rating and a String band. Converting 67.5
        ''' with CInt gives 68 and 66.5 gives 66, because VB rounds halves to even.
        ''' </summary>
        Dim SAPValue As Double
        Dim SAPrating As Integer
        Dim SAPBand As String
        Dim EIValue As Double
        Dim EIRating As Integer
        Dim EIBand As String
        Dim DERValue As Double
        ''' <summary>
        ''' DER and TER ratings are Double, unlike the Integer SAP and EI ratings, so they keep
        ''' fractions.
        ''' </summary>
        Dim DERrating As Double
        Dim TERValue As Double
        Dim TERRating As Double
        ''' <summary>
        ''' Cost, primary energy, per-square-metre primary energy and emissions all default to 0
        ''' until a calculation fills them.
        ''' </summary>
        Dim EnergyCost As Double
        Dim PrimaryEnergy As Double
        Dim PrimaryEnergyM2 As Double
        Dim CO2Emissions As Double


        ''' <summary>
        ''' Glazing percentages are Double here, unlike the Integer DoubleGlazingPercentageMain, so
        ''' 62.5 survives without rounding.
        ''' </summary>
        Dim _DGPercentage As Double
        Dim _SGPercentage As Double
        Dim _PercentDraughtStripped As Double
        Dim _AverageWindowUValue As Double
        Dim TransactionType As String
        Dim ConservatoryType As String
        Dim TerrainType As String
        Dim WTPresent As Boolean
        ''' <summary>
        ''' Floor, rooms-in-roof and glazing details are text per zone, following the
        ''' main/extension/extension2 pattern of the wall and roof fields.
        ''' </summary>
        Dim BasementFloorInsulation As String
        Dim GroundFloorConstruction As String
        Dim GroundFloorInsulation As String
        Dim FirstFloorInsulation As String
        Dim GroundFloorConstructionExtension As String
        Dim GroundFloorInsulationExtension As String
        Dim GroundFloorConstructionExtension2 As String
        Dim GroundFloorInsulationExtension2 As String
        Dim RoomsInRoofInsulationTypeMain As String
        Dim RoomsInRoofInsulationThicknessMain As String
        Dim RoomsInRoofInsulationTypeExtension As String
        Dim RoomsInRoofInsulationThicknessExtension As String
        Dim RoomsInRoofInsulationTypeExtension2 As String
        Dim RoomsInRoofInsulationThicknessExtension2 As String
        Dim DoubleGlazingTypeMain As String
        Dim DoubleGlazingMultipleMain As Boolean
        ''' <summary>
        ''' Roof access and extra-insulation flags repeat per zone and default to False.
        ''' </summary>
        Dim RoofAccessMain As Boolean
        Dim RoofAccessExtension As Boolean
        Dim RoofAccessExtension2 As Boolean
        Dim RoofInsulationExtraMain As Boolean
        Dim RoofInsulationExtraExtension As Boolean
        Dim RoofInsulationExtraExtension2 As Boolean
        ''' <summary>
        ''' Three independent region-related flags; the structure does not stop more than one from
        ''' being True.
        ''' </summary>
        Dim WelshEPC As Boolean
        Dim ScotlandCR As Boolean
        Dim ScotlandER As Boolean
        ''' <summary>
        ''' RDSAP variants of two earlier fields; both the plain and RDSAP forms are stored side by
        ''' side.
        ''' </summary>
        Dim PrimaryHeatingType2RDSAP As String
        Dim WaterHeatingTypeRDSAP As String

        ''' <summary>
        ''' Evidence strings parallel the wall, floor, roof and rooms-in-roof insulation fields zone
        ''' by zone; an unset one is Nothing.
        ''' </summary>
        Dim WallInsulationEvidenceMain As String
        Dim WallInsulationEvidenceExtension As String
        Dim WallInsulationEvidenceExtension2 As String
        Dim WallInsulationEvidenceAlt As String
        Dim BasementFloorInsulationEvidence As String
        Dim GroundFloorInsulationEvidence As String
        Dim FirstFloorInsulationEvidence As String
        Dim GroundFloorInsulationEvidenceExtension As String
        Dim GroundFloorInsulationEvidenceExtension2 As String
        Dim RoofInsulationEvidenceMain As String
        Dim RoofInsulationEvidenceExtension As String
        Dim RoofInsulationEvidenceExtension2 As String
        Dim RoomsInRoofInsulationEvidenceMain As String
        Dim RoomsInRoofInsulationEvidenceExtension As String
        Dim RoomsInRoofInsulationEvidenceExtension2 As String

        ''' <summary>
        ''' PV power is Double, separate from the Integer PVPresent/PVPercentage pair in the
        ''' photovoltaics section.
        ''' </summary>
        Dim _PVPower As Double
        ''' <summary>
        ''' U-values per wall zone, defaulting to 0 when not yet filled.
        ''' </summary>
        Dim _WallUValueMain As Double
        Dim _WallUValueExtension As Double
        Dim _WallUValueExtension2 As Double
        Dim _WallUValueAlt As Double
        Dim _TripleGlazed As Boolean
        Dim _DoubleGlazed As Boolean
        Dim _SecondaryGlazed As Boolean
        ''' <summary>
        ''' Roof area, U-value, wall area, ceiling U-value and wall U-value each come in main,
        ''' extension and extension2 forms, fifteen Doubles in all.
        ''' </summary>
        Dim _RoofArea As Double
        Dim _RoofAreaExtension As Double
        Dim _RoofAreaExtension2 As Double
        Dim _RoofUValue As Double
        Dim _RoofUValueExtension As Double
        Dim _RoofUValueExtension2 As Double
        Dim _RoofWallArea As Double
        Dim _RoofWallAreaExtension As Double
        Dim _RoofWallAreaExtension2 As Double
        Dim _RoofCeilingUValue As Double
        Dim _RoofCeilingUValueExtension As Double
        Dim _RoofCeilingUValueExtension2 As Double
        Dim _RoofWallUValue As Double
        Dim _RoofWallUValueExtension As Double
        Dim _RoofWallUValueExtension2 As Double
        'v1.01
        Dim EDVersion As String
        ''' <summary>
        ''' Typed Object, so it may hold Nothing or DBNull.Value as well as a date.
        ''' </summary>
        Dim EDDate As Object

        'v2.01 SAP2009
        Dim RPD As Integer 'Reduced Data Procedure where multiple dwellings share the same heating/hot water supply
        ''' <summary>
        ''' Ten fixed Long slots; an eleventh addendum has nowhere to go, and unused slots read as
        ''' 0.
        ''' </summary>
        Dim Addenda1 As Long
        Dim Addenda2 As Long
        Dim Addenda3 As Long
        Dim Addenda4 As Long
        Dim Addenda5 As Long
        Dim Addenda6 As Long
        Dim Addenda7 As Long
        Dim Addenda8 As Long
        Dim Addenda9 As Long
        Dim Addenda10 As Long

        'v3.0 SAP2009

        Dim _BoilerECase As Double
        ''' <summary>
        ''' Paired with _BoilerECase on the line above; both Doubles default to 0.
        ''' </summary>
        Dim _BoilerEWater As Double

        'v3.0 SAP2009
        Dim _TimerPresent As Boolean

    End Structure
    ''' <summary>
    ''' Holds twenty-one Element/Description/CostBand/CO2Band quadruples: groups 1, 2 and 3 have
    ''' five, six and four sub-items, then items 4 to 9 stand alone. Bands are strings, so comparing
    ''' two bands compares text.
    ''' </summary>
    Structure SAP2005Elements
        Dim PropertyCode As Long
        Dim EnergyCode As Long
        Dim Element1_1 As String
        Dim Description1_1 As String
        Dim CostBand1_1 As String
        Dim CO2Band1_1 As String
        Dim Element1_2 As String
        Dim Description1_2 As String
        Dim CostBand1_2 As String
        Dim CO2Band1_2 As String
        Dim Element1_3 As String
        Dim Description1_3 As String
        Dim CostBand1_3 As String
        Dim CO2Band1_3 As String
        Dim Element1_4 As String
        Dim Description1_4 As String
        Dim CostBand1_4 As String
        Dim CO2Band1_4 As String
        Dim Element1_5 As String
        Dim Description1_5 As String
        Dim CostBand1_5 As String
        Dim CO2Band1_5 As String
        Dim Element2_1 As String
        Dim Description2_1 As String
        Dim CostBand2_1 As String
        Dim CO2Band2_1 As String
        Dim Element2_2 As String
        Dim Description2_2 As String
        Dim CostBand2_2 As String
        Dim CO2Band2_2 As String
        Dim Element2_3 As String
        Dim Description2_3 As String
        Dim CostBand2_3 As String
        Dim CO2Band2_3 As String
        Dim Element2_4 As String
        Dim Description2_4 As String
        Dim CostBand2_4 As String
        Dim CO2Band2_4 As String
        Dim Element2_5 As String
        Dim Description2_5 As String
        Dim CostBand2_5 As String
        Dim CO2Band2_5 As String
        Dim Element2_6 As String
        Dim Description2_6 As String
        Dim CostBand2_6 As String
        Dim CO2Band2_6 As String
        Dim Element3_1 As String
        Dim Description3_1 As String
        Dim CostBand3_1 As String
        Dim CO2Band3_1 As String
        Dim Element3_2 As String
        Dim Description3_2 As String
        Dim CostBand3_2 As String
        Dim CO2Band3_2 As String
        Dim Element3_3 As String
        Dim Description3_3 As String
        Dim CostBand3_3 As String
        Dim CO2Band3_3 As String
        Dim Element3_4 As String
        Dim Description3_4 As String
        Dim CostBand3_4 As String
        Dim CO2Band3_4 As String
        Dim Element4 As String
        Dim Description4 As String
        Dim CostBand4 As String
        Dim CO2Band4 As String
        Dim Element5 As String
        Dim Description5 As String
        Dim CostBand5 As String
        Dim CO2Band5 As String
        Dim Element6 As String
        Dim Description6 As String
        Dim CostBand6 As String
        Dim CO2Band6 As String
        Dim Element7 As String
        Dim Description7 As String
        Dim CostBand7 As String
        Dim CO2Band7 As String
        Dim Element8 As String
        Dim Description8 As String
        Dim CostBand8 As String
        Dim CO2Band8 As String
        Dim Element9 As String
        Dim Description9 As String
        Dim CostBand9 As String
        Dim CO2Band9 As String
    End Structure
    ''' <summary>
    ''' Describes up to five material layers, each a name and an Integer thickness, plus an airspace
    ''' flag and a U-value. Unused layers keep Nothing and 0, so a total such as 100 + 50 + 0 + 0 +
    ''' 0 = 150 counts only filled layers.
    ''' </summary>
    Structure WallMaterialRecord
        Dim Material1 As String
        Dim Thickness1 As Integer
        Dim Material2 As String
        Dim Thickness2 As Integer
        Dim Material3 As String
        Dim Thickness3 As Integer
        Dim Material4 As String
        Dim Thickness4 As Integer
        Dim Material5 As String
        Dim Thickness5 As Integer
        Dim Airspace As Boolean
        Dim UValue As Double
    End Structure
    ''' <summary>
    ''' Three scenarios (Current, Potential, Enhanced) each carry the same five Double quantities;
    ''' comparing scenarios means pairing fields by their shared suffix.
    ''' </summary>
    Structure SAP2005Estimates
        Dim PropertyCode As Long
        Dim EnergyCode As Long
        Dim Current_PrimaryEnergy As Double
        Dim Current_CO2Emissions As Double
        Dim Current_LightingCost As Double
        Dim Current_HeatingCost As Double
        Dim Current_WaterCost As Double
        Dim Potential_PrimaryEnergy As Double
        Dim Potential_CO2Emissions As Double
        Dim Potential_LightingCost As Double
        Dim Potential_HeatingCost As Double
        Dim Potential_WaterCost As Double
        Dim Enhanced_PrimaryEnergy As Double
        Dim Enhanced_CO2Emissions As Double
        Dim Enhanced_LightingCost As Double
        Dim Enhanced_HeatingCost As Double
        Dim Enhanced_WaterCost As Double
    End Structure

    ''' <summary>
    ''' Holds 22 lettered improvement entries, A to V, each with the same thirteen fields: record
    ''' number, SAP and EI values, ratings, bands and changes, cost saving, a selection flag, and
    ''' status and cancellation text. The summary ratings follow. Entries are fixed named fields,
    ''' not an array.
    ''' </summary>
    Structure SAP2005Improvements
        Dim PropertyCode As Long
        Dim EnergyCode As Long
        Dim A_RecNumber As Integer
        Dim A_SAPvalue As Double
        Dim A_EIvalue As Double
        Dim A_SAPrating As Integer
        Dim A_EIrating As Integer
        Dim A_SAPband As String
        Dim A_EIband As String
        ''' <summary>
        ''' Cost saving is Integer, so a fractional saving assigned here is rounded half-to-even,
        ''' e.g. 12.5 becomes 12.
        ''' </summary>
        Dim A_CostSaving As Integer
        Dim A_SAPchange As Double
        Dim A_EIchange As Double
        ''' <summary>
        ''' Selection is a Boolean defaulting to False, while Cancelled is a String, so an unset
        ''' cancellation reads as Nothing rather than False.
        ''' </summary>
        Dim A_Selected As Boolean
        Dim A_Status As String
        Dim A_Cancelled As String
        Dim B_RecNumber As Integer
        Dim B_SAPvalue As Double
        Dim B_EIvalue As Double
        Dim B_SAPrating As Integer
        Dim B_EIrating As Integer
        Dim B_SAPband As String
        Dim B_EIband As String
        Dim B_CostSaving As Integer
        Dim B_SAPchange As Double
        Dim B_EIchange As Double
        Dim B_Selected As Boolean
        Dim B_Status As String
        Dim B_Cancelled As String
        Dim C_RecNumber As Integer
        Dim C_SAPvalue As Double
        Dim C_EIvalue As Double
        Dim C_SAPrating As Integer
        Dim C_EIrating As Integer
        Dim C_SAPband As String
        Dim C_EIband As String
        Dim C_CostSaving As Integer
        Dim C_SAPchange As Double
        Dim C_EIchange As Double
        Dim C_Selected As Boolean
        Dim C_Status As String
        Dim C_Cancelled As String
        Dim D_RecNumber As Integer
        Dim D_SAPvalue As Double
        Dim D_EIvalue As Double
        Dim D_SAPrating As Integer
        Dim D_EIrating As Integer
        Dim D_SAPband As String
        Dim D_EIband As String
        Dim D_CostSaving As Integer
        Dim D_SAPchange As Double
        Dim D_EIchange As Double
        Dim D_Selected As Boolean
        Dim D_Status As String
        Dim D_Cancelled As String
        Dim E_RecNumber As Integer
        Dim E_SAPvalue As Double
        Dim E_EIvalue As Double
        Dim E_SAPrating As Integer
        Dim E_EIrating As Integer
        Dim E_SAPband As String
        Dim E_EIband As String
        Dim E_CostSaving As Integer
        Dim E_SAPchange As Double
        Dim E_EIchange As Double
        Dim E_Selected As Boolean
        Dim E_Status As String
        Dim E_Cancelled As String
        Dim F_RecNumber As Integer
        Dim F_SAPvalue As Double
        Dim F_EIvalue As Double
        Dim F_SAPrating As Integer
        Dim F_EIrating As Integer
        Dim F_SAPband As String
        Dim F_EIband As String
        Dim F_CostSaving As Integer
        Dim F_SAPchange As Double
        Dim F_EIchange As Double
        Dim F_Selected As Boolean
        Dim F_Status As String
        Dim F_Cancelled As String
        Dim G_RecNumber As Integer
        Dim G_SAPvalue As Double
        Dim G_EIvalue As Double
        Dim G_SAPrating As Integer
        Dim G_EIrating As Integer
        Dim G_SAPband As String
        Dim G_EIband As String
        Dim G_CostSaving As Integer
        Dim G_SAPchange As Double
        Dim G_EIchange As Double
        Dim G_Selected As Boolean
        Dim G_Status As String
        Dim G_Cancelled As String
        Dim H_RecNumber As Integer
        Dim H_SAPvalue As Double
        Dim H_EIvalue As Double
        Dim H_SAPrating As Integer
        Dim H_EIrating As Integer
        Dim H_SAPband As String
        Dim H_EIband As String
        Dim H_CostSaving As Integer
        Dim H_SAPchange As Double
        Dim H_EIchange As Double
        Dim H_Selected As Boolean
        Dim H_Status As String
        Dim H_Cancelled As String
        Dim I_RecNumber As Integer
        Dim I_SAPvalue As Double
        Dim I_EIvalue As Double
        Dim I_SAPrating As Integer
        Dim I_EIrating As Integer
        Dim I_SAPband As String
        Dim I_EIband As String
        Dim I_CostSaving As Integer
        Dim I_SAPchange As Double
        Dim I_EIchange As Double
        Dim I_Selected As Boolean
        Dim I_Status As String
        Dim I_Cancelled As String
        Dim J_RecNumber As Integer
        Dim J_SAPvalue As Double
        Dim J_EIvalue As Double
        Dim J_SAPrating As Integer
        Dim J_EIrating As Integer
        Dim J_SAPband As String
        Dim J_EIband As String
        Dim J_CostSaving As Integer
        Dim J_SAPchange As Double
        Dim J_EIchange As Double
        Dim J_Selected As Boolean
        Dim J_Status As String
        Dim J_Cancelled As String
        Dim K_RecNumber As Integer
        Dim K_SAPvalue As Double
        Dim K_EIvalue As Double
        Dim K_SAPrating As Integer
        Dim K_EIrating As Integer
        Dim K_SAPband As String
        Dim K_EIband As String
        Dim K_CostSaving As Integer
        Dim K_SAPchange As Double
        Dim K_EIchange As Double
        Dim K_Selected As Boolean
        Dim K_Status As String
        Dim K_Cancelled As String
        Dim L_RecNumber As Integer
        Dim L_SAPvalue As Double
        Dim L_EIvalue As Double
        Dim L_SAPrating As Integer
        Dim L_EIrating As Integer
        Dim L_SAPband As String
        Dim L_EIband As String
        Dim L_CostSaving As Integer
        Dim L_SAPchange As Double
        Dim L_EIchange As Double
        Dim L_Selected As Boolean
        Dim L_Status As String
        Dim L_Cancelled As String
        Dim M_RecNumber As Integer
        Dim M_SAPvalue As Double
        Dim M_EIvalue As Double
        Dim M_SAPrating As Integer
        Dim M_EIrating As Integer
        Dim M_SAPband As String
        Dim M_EIband As String
        Dim M_CostSaving As Integer
        Dim M_SAPchange As Double
        Dim M_EIchange As Double
        Dim M_Selected As Boolean
        Dim M_Status As String
        Dim M_Cancelled As String
        Dim N_RecNumber As Integer
        Dim N_SAPvalue As Double
        Dim N_EIvalue As Double
        Dim N_SAPrating As Integer
        Dim N_EIrating As Integer
        Dim N_SAPband As String
        Dim N_EIband As String
        Dim N_CostSaving As Integer
        Dim N_SAPchange As Double
        Dim N_EIchange As Double
        Dim N_Selected As Boolean
        Dim N_Status As String
        Dim N_Cancelled As String
        Dim O_RecNumber As Integer
        Dim O_SAPvalue As Double
        Dim O_EIvalue As Double
        Dim O_SAPrating As Integer
        Dim O_EIrating As Integer
        Dim O_SAPband As String
        Dim O_EIband As String
        Dim O_CostSaving As Integer
        Dim O_SAPchange As Double
        Dim O_EIchange As Double
        Dim O_Selected As Boolean
        Dim O_Status As String
        Dim O_Cancelled As String
        Dim P_RecNumber As Integer
        Dim P_SAPvalue As Double
        Dim P_EIvalue As Double
        Dim P_SAPrating As Integer
        Dim P_EIrating As Integer
        Dim P_SAPband As String
        Dim P_EIband As String
        Dim P_CostSaving As Integer
        Dim P_SAPchange As Double
        Dim P_EIchange As Double
        Dim P_Selected As Boolean
        Dim P_Status As String
        Dim P_Cancelled As String
        Dim Q_RecNumber As Integer
        Dim Q_SAPvalue As Double
        Dim Q_EIvalue As Double
        Dim Q_SAPrating As Integer
        Dim Q_EIrating As Integer
        Dim Q_SAPband As String
        Dim Q_EIband As String
        Dim Q_CostSaving As Integer
        Dim Q_SAPchange As Double
        Dim Q_EIchange As Double
        Dim Q_Selected As Boolean
        Dim Q_Status As String
        Dim Q_Cancelled As String
        Dim R_RecNumber As Integer
        Dim R_SAPvalue As Double
        Dim R_EIvalue As Double
        Dim R_SAPrating As Integer
        Dim R_EIrating As Integer
        Dim R_SAPband As String
        Dim R_EIband As String
        Dim R_CostSaving As Integer
        Dim R_SAPchange As Double
        Dim R_EIchange As Double
        Dim R_Selected As Boolean
        Dim R_Status As String
        Dim R_Cancelled As String
        Dim S_RecNumber As Integer
        Dim S_SAPvalue As Double
        Dim S_EIvalue As Double
        Dim S_SAPrating As Integer
        Dim S_EIrating As Integer
        Dim S_SAPband As String
        Dim S_EIband As String
        Dim S_CostSaving As Integer
        Dim S_SAPchange As Double
        Dim S_EIchange As Double
        Dim S_Selected As Boolean
        Dim S_Status As String
        Dim S_Cancelled As String
        Dim T_RecNumber As Integer
        Dim T_SAPvalue As Double
        Dim T_EIvalue As Double
        Dim T_SAPrating As Integer
        Dim T_EIrating As Integer
        Dim T_SAPband As String
        Dim T_EIband As String
        Dim T_CostSaving As Integer
        Dim T_SAPchange As Double
        Dim T_EIchange As Double
        Dim T_Selected As Boolean
        Dim T_Status As String
        Dim T_Cancelled As String
        Dim U_RecNumber As Integer
        Dim U_SAPvalue As Double
        Dim U_EIvalue As Double
        Dim U_SAPrating As Integer
        Dim U_EIrating As Integer
        Dim U_SAPband As String
        Dim U_EIband As String
        Dim U_CostSaving As Integer
        Dim U_SAPchange As Double
        Dim U_EIchange As Double
        Dim U_Selected As Boolean
        Dim U_Status As String
        Dim U_Cancelled As String
        Dim V_RecNumber As Integer
        Dim V_SAPvalue As Double
        Dim V_EIvalue As Double
        Dim V_SAPrating As Integer
        Dim V_EIrating As Integer
        Dim V_SAPband As String
        Dim V_EIband As String
        Dim V_CostSaving As Integer
        Dim V_SAPchange As Double
        Dim V_EIchange As Double
        Dim V_Selected As Boolean
        Dim V_Status As String
        Dim V_Cancelled As String

        'v5.0 Field to indicate which elements a measure changes
        Dim A_Affects As String
        ''' <summary>
        ''' Only entries A, B and Q have an Affects field; the other lettered entries carry nothing
        ''' of this kind.
        ''' </summary>
        Dim B_Affects As String
        Dim Q_Affects As String
        'drive the suggestion
        Dim Current_SAPrating As Integer
        ''' <summary>
        ''' Current, Potential and Enhanced each get an Integer rating and a String band for both
        ''' SAP and EI, with their Double values listed further down.
        ''' </summary>
        Dim Current_SAPband As String
        Dim Current_EIrating As Integer
        Dim Current_EIband As String
        Dim Potential_SAPrating As Integer
        Dim Potential_SAPband As String
        Dim Potential_EIrating As Integer
        Dim Potential_EIband As String
        Dim Enhanced_SAPrating As Integer
        Dim Enhanced_SAPband As String
        Dim Enhanced_EIrating As Integer
        Dim Enhanced_EIband As String
        ''' <summary>
        ''' These Doubles keep the unrounded values behind the Integer ratings above; CInt of 72.5
        ''' gives 72, so the rating alone cannot recover the value.
        ''' </summary>
        Dim Current_SAPvalue As Double
        Dim Potential_SAPvalue As Double
        Dim Enhanced_SAPvalue As Double
        Dim Current_EIvalue As Double
        Dim Potential_EIvalue As Double
        Dim Enhanced_EIvalue As Double

        ''' <summary>
        ''' A second, separate set of potential SAP and EI values, ratings and bands, distinct from
        ''' the Potential_ fields above and from the S_ improvement entry; nothing here keeps the
        ''' sets in step.
        ''' </summary>
        Dim S_Potential_SAPvalue As Double
        Dim S_Potential_SAPrating As Integer
        Dim S_Potential_SAPband As String
        Dim S_Potential_EIvalue As Double
        Dim S_Potential_EIrating As Integer
        Dim S_Potential_EIband As String
    End Structure
#End Region

#End Region

End Class
