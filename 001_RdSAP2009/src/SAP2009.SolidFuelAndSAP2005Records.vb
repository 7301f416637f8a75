' Declares two record structures, with no behaviour, inside the partial SAP2009 module. One
' describes a single solid fuel boiler product entry. The other holds a reduced survey record for
' one dwelling, covering its fabric, floors, heating and water heating, together with fields that
' receive rating results. Both are value types, so assigning or passing one ByVal copies every
' field, and a change to the copy leaves the original unchanged. A new instance starts with
' numeric fields at 0, Booleans False, and Strings and Object fields Nothing.
Imports System.Math

Partial Public Module SAP2009

#Region "Data store"
    ''' <summary>
    ''' Inside a Structure, Dim declares a Public field, so each member here can be read and written
    ''' by any caller. No value is checked on assignment.
    ''' </summary>
    Public Structure SolidFuelBoilerRecord
        ''' <summary>
        ''' BoilerCode and ManufacturerCode are Long keys. Nothing in the structure makes them
        ''' unique, so duplicate codes can exist across records.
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
        ''' Years are kept as String, not as numbers. A record with no year assigned holds Nothing,
        ''' so convert and check before any comparison or arithmetic.
        ''' </summary>
        Dim FirstYearOfManufacture As String
        Dim LastYearOfManufacture As String
        Dim Fuel As String
        Dim MainType As String
        Dim FlueType As String
        Dim FanAssistance As String
        ''' <summary>
        ''' Power figures are plain Doubles, and the structure does not require bottom ≤ top ≤
        ''' anything. A freshly created record reads 0 for all three values.
        ''' </summary>
        Dim BoilerPowerBottomOfRange As Double
        Dim BoilerPowerTopOfRange As Double
        Dim BoilerPowerMinimumBurnRate As Double
        Dim EfficiencyBand As String
        Dim EfficiencyClass As String
        ''' <summary>
        ''' Efficiency is numeric, while the band, class and category next to it are text. The
        ''' structure does not keep them consistent with each other.
        ''' </summary>
        Dim Efficiency As Double
        Dim EfficiencyCategory As String
        ''' <summary>
        ''' These full-load and part-load input and output pairs are stored independently. Any ratio
        ''' taken from them, such as output divided by input, needs a non-zero FuelInputFull or
        ''' FuelInputPartial first, because an unset record holds 0.
        ''' </summary>
        Dim FuelInputFull As Double
        Dim HeatOutputWaterFull As Double
        Dim HeatOutputRoomFull As Double
        Dim FuelInputPartial As Double
        Dim HeatOutputWaterPartial As Double
        Dim HeatOutputRoomPartial As Double
        Dim PLETestMethod As String
        Dim BurnerControl As String
        Dim ElectricalPowerBoilerFiring As Double
        Dim ElectricalPowerBoilerNotFiring As Double
        Dim VentilationRate As Double
        ''' <summary>
        ''' Declared As Object, so it can hold a Date, Nothing or any other value. Callers must test
        ''' and convert it before treating it as a date.
        ''' </summary>
        Dim DateUpdated As Object
    End Structure
    ''' <summary>
    ''' A per-dwelling survey record mixing stored inputs with working and result fields. Because it
    ''' is a large value type, each assignment or ByVal call copies every field listed below.
    ''' </summary>
    Public Structure SAP2005DataReduced

        ''' <summary>
        ''' PropertyCode and EnergyCode are the only Long identifiers at the top of the record. They
        ''' default to 0 until assigned.
        ''' </summary>
        Dim PropertyCode As Long
        Dim EnergyCode As Long
        Dim SAPversion As String
        Dim SAPSystem As String
        ''' <summary>
        ''' Object, like DateUpdated above, so an unset survey date is Nothing rather than a default
        ''' Date.
        ''' </summary>
        Dim SurveyDate As Object
        Dim ConsultantName As String
        Dim SurveyorName As String
        Dim Telephone As String
        Dim Competency As String
        Dim DwellingType1 As String
        Dim DwellingType2 As String
        Dim Region As String

        ''Age bands
        Dim AgeBandMain As String
        ''' <summary>
        ''' Extension and Extension2 fields repeat the main-part fields for up to two further
        ''' building parts. Parts not surveyed keep Nothing for strings and 0 for numbers.
        ''' </summary>
        Dim AgeBandExtension As String
        Dim AgeBandExtension2 As String
        Dim AgeBandRoof As String
        Dim AgeBandRoofExtension As String
        Dim AgeBandRoofExtension2 As String

        'Storeys
        Dim NoOfStoreys As Integer
        Dim NoOfOpenChimneys As Integer
        Dim NoOfRooms As Integer
        Dim NoOfStoreysExtension As Integer
        Dim NoOfStoreysExtension2 As Integer

        'Basement
        Dim BasementPresent As Boolean
        'SAP2009
        Dim ConservatoryPresent As Boolean
        Dim VentilationType As String
        ''' <summary>
        ''' Percentages are whole-number Integers here, unlike the Double _DGPercentage and
        ''' _SGPercentage fields near the end. Nothing limits them to 0–100.
        ''' </summary>
        Dim LELPercentage As Integer
        Dim PVPresent As Boolean
        Dim PVPercentage As Integer
        'walls
        Dim WallConstructionMain As String
        Dim WallInsulationMain As String
        Dim WallConstructionExtension As String
        Dim WallInsulationExtension As String
        Dim WallConstructionExtension2 As String
        Dim WallInsulationExtension2 As String
        Dim WallLocationAlt As String
        Dim WallConstructionAlt As String
        Dim WallInsulationAlt As String
        ''' <summary>
        ''' WallAreaAlt is a Double area, while WindowAreaMain just below is a String. Convert the
        ''' latter before using it in arithmetic.
        ''' </summary>
        Dim WallAreaAlt As Double
        Dim WindowAreaMain As String

        'Windows
        Dim DoubleGlazingPercentageMain As Integer ' changed from % glazed area double glazing
        Dim DoubleGlazingInstalledMain As String 'replaces secondary glazing
        ''' <summary>
        ''' Each window attribute has exactly twelve numbered fields, so the record can describe at
        ''' most twelve numbered windows. Supporting more would mean adding a field to the location,
        ''' type, area and rooflight groups alike.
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
        ''' Window areas default to 0, so an unused window slot contributes zero area if summed.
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

        ''' <summary>
        ''' Rooflight flags default to False, so an unassigned slot reads as an ordinary window, not
        ''' a rooflight.
        ''' </summary>
        Dim Rooflight1 As Boolean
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

        'Roof
        Dim RoofConstructionMain As String
        Dim RoofInsulationTypeMain As String
        ''' <summary>
        ''' Roof insulation thickness is text, not a number, so it may hold non-numeric entries.
        ''' Parse it before calculating with it.
        ''' </summary>
        Dim RoofInsulationThicknessMain As String 'replaces roof type and insulation
        Dim RoofConstructionExtension As String
        Dim RoofInsulationTypeExtension As String
        Dim RoofInsulationThicknessExtension As String 'replaces roof type and insulation
        Dim RoofConstructionExtension2 As String
        Dim RoofInsulationTypeExtension2 As String
        Dim RoofInsulationThicknessExtension2 As String 'replaces roof type and insulation


        'Floors
        Dim DimensionType As String
        ''' <summary>
        ''' Floor levels run from basement through seventh plus a roof area for the main part. The
        ''' extensions below have no basement level, so basement figures exist only for the main
        ''' part.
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
        ''' RoofFloorArea has no height or perimeter partner, unlike the storey levels above it.
        ''' </summary>
        Dim RoofFloorArea As Double

        'floors extension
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

        'floors extension 2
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

        'Conservatory
        Dim ConservatoryArea As Double
        ''' <summary>
        ''' ConservatoryHeight is a String while area and perimeter are Doubles, so it needs
        ''' conversion before use with them.
        ''' </summary>
        Dim ConservatoryHeight As String
        Dim ConservatoryPerimeter As Double 'new
        Dim ConservatoryDoubleGlazed As Boolean

        'Structure X - to indicate a flatlet inside a block with a corridor or something like that
        Dim BlockCorridorType As String
        ''' <summary>
        ''' Block fields are numeric apart from the corridor and floor types. BlockFloorLevel and
        ''' BlockNoOfStoreys are Integers with no check that the level lies within the storey count.
        ''' </summary>
        Dim BlockWallLength As Double
        Dim BlockFloorLevel As Integer
        Dim BlockNoOfStoreys As Integer
        Dim BlockFloorType As String
        'Heating
        'First system
        Dim PrimaryHeatingType1 As String
        ''' <summary>
        ''' Main heating is described by four type strings plus free-text boiler identity.
        ''' BoilerEfficiency is a separate number that the structure does not tie to BoilerSelect or
        ''' the model text.
        ''' </summary>
        Dim CommunityHeatingKnown As Boolean
        Dim PrimaryHeatingType2 As String
        Dim CHPFuel As String
        Dim BoilerSelect As String
        Dim BoilerManufacturer As String
        Dim BoilerModel As String
        Dim BoilerVersion As String
        Dim BoilerEfficiency As Double
        Dim PrimaryHeatingType3 As String
        Dim PrimaryHeatingType4 As String
        Dim PrimaryHeatingEmitterType As String
        Dim MainsGasAvailable As Boolean
        Dim MainsDistributionType As String
        ''' <summary>
        ''' The CHP fraction and efficiencies are raw Doubles with no range check. They read 0 when
        ''' community heating data is not filled in.
        ''' </summary>
        Dim CHPfraction As Double
        Dim CHPElectricalEfficiency As Double
        Dim CHPHeatEfficiency As Double

        'new SAP2009
        Dim PrimaryHeatingControlType As String
        '2ND Heating System
        Dim SecondaryHeatingType1 As String
        ''' <summary>
        ''' Only type strings are held for the second system. Its numeric codes appear among the
        ''' unsaved fields further down.
        ''' </summary>
        Dim SecondaryHeatingType2 As String
        'Water Heating
        Dim WaterHeatingType As String
        ''' <summary>
        ''' Cylinder size and insulation thickness are text, while CylinderStatPresent is a Boolean
        ''' flag.
        ''' </summary>
        Dim CylinderSize As String
        Dim CylinderInsulationType As String 'new
        Dim CylinderInsulationThickness As String
        Dim CylinderStatPresent As Boolean

        'More stuff: Renewables

        Dim SolarHeatingPresent As Boolean

        'More stuff:solid fuel
        Dim FlueType As String
        Dim FanAssistedPresent As Boolean
        Dim MeterType As String
        Dim NoOfHeatedRooms As Integer
        ' The following fields are not saved in table
        Dim BoilerDatabaseVersion As String
        Dim BoilerDatabaseDate As Object
        Dim BoilerCode As Long
        Dim AutoFanAssisted As Boolean
        Dim NoOfWarmAir As Integer
        Dim PrimaryHeatingGroup As Integer
        Dim CondensingBoiler As Boolean
        ''' <summary>
        ''' These Long codes sit beside the descriptive strings above. The structure does not keep
        ''' the two in step, so updating one does not update the other.
        ''' </summary>
        Dim HeatingCodePrimary As Long 'heating system
        Dim FuelCodePrimary As Long
        Dim HeatingCodeControls As Long
        Dim HeatingCodeSecondary As Long
        Dim FuelCodeSecondary As Long
        Dim HeatingCodeWater As Long
        Dim FuelCodeWater As Long
        Dim WaterHeatingFuel As String

        '200807 we need to store some more data

        Public _StoreType As String
        Public _StoreVolume As Double
        Public _StoreInsulationType As String
        Public _StoreInsulationThickness As Double
        Public _LastYearOfManufacture As String
        Public _MainType As String

        ''' <summary>
        ''' _AutoCombi, _StorageCombi and _Combi are independent flags. More than one of them can be
        ''' True at once, because nothing here excludes it.
        ''' </summary>
        Public _AutoCombi As Boolean
        Public _StorageCombi As Boolean
        Public _Combi As Boolean
        Public _FlueType As String
        Public _FanAssisted As Boolean

        ''' <summary>
        ''' ApplySecondaryGlazing defaults to False in a new record.
        ''' </summary>
        Public ApplySecondaryGlazing As Boolean

        ' ---------------------------------------
        ' Results (not saved in database)
        ' Keep public fields where possible
        ' ---------------------------------------

        ' SAP results
        Public SAPValue As Double
        Public SAPrating As Integer
        Public SAPBand As String
        Public EIValue As Double
        Public EIRating As Integer
        Public EIBand As String
        Public DERValue As Double
        Public DERrating As Double
        Public TERValue As Double
        Public TERRating As Double
        Public EnergyCost As Double
        Public PrimaryEnergy As Double
        Public PrimaryEnergyM2 As Double
        Public CO2Emissions As Double

        ''' <summary>
        ''' These Double percentages can hold fractional values, unlike DoubleGlazingPercentageMain,
        ''' which is a whole number.
        ''' </summary>
        Public _DGPercentage As Double 'new SAP2009 - public because of extensive calculation of double glazing based on age bands
        Public _SGPercentage As Double
        Public _PercentDraughtStripped As Double
        ''' <summary>
        ''' _AverageWindowUValue reads 0 until set, so check it before dividing by it or comparing
        ''' it.
        ''' </summary>
        Public _AverageWindowUValue As Double

    End Structure
#End Region


End Module
