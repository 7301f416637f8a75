' Declares the flat in-memory record carried by the partial class SAP2005Calculations. It has
' several hundred public fields, grouped under comment headings by building element, with numbered
' slots (Wall 1 to 6, Window 1 to 13, Roof 1 to 6 and so on) instead of arrays. Because it is a
' Structure, every assignment or ByVal pass copies all of those fields, so a change made to a copy
' never reaches the caller's record unless the copy is passed ByRef or assigned back. Fields start
' at their type defaults (0, False, Nothing), so a field that is never filled reads exactly like a
' real zero or False. It declares no methods, constructors or validation, so no range or
' consistency rule is enforced when a field is assigned.
Option Compare Text
Imports System.xml
Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' Outside the class this nested type is named SAP2005Calculations.SAP2005Data, while every
    ''' partial file of the class can use the short name. A plain Dim without New already gives a
    ''' usable instance, because a structure variable cannot be Nothing, and New SAP2005Data()
    ''' yields the same all-default record. Copying an instance this size duplicates every field, so
    ''' keeping a single instance and passing it ByRef avoids both the cost and lost updates.
    ''' </summary>
    Public Structure SAP2005Data
        ' This is used to hold the data in memory rather than having to read from database repeatedly
        ' Also used during SAP calculations

        'System Fields taken from XML
        Public PropertyCode As Long
        ''' <summary>
        ''' This and PropertyCode above are Long, so the codes they hold are 64-bit. Moving either
        ''' into an Integer overflows for any value above 2,147,483,647.
        ''' </summary>
        Public EnergyCode As Long
        ''' <summary>
        ''' Typed Object rather than Date, so it accepts whatever is assigned, including text or a
        ''' database null. Date arithmetic on it therefore has to test or convert the stored value
        ''' first, and an unset field is Nothing.
        ''' </summary>
        Public SurveyDate As Object
        Public BRegsRegion As String
        Public SAPversion As String
        Public SAPSystem As String
        ''' <summary>
        ''' The continuous value, its whole-number rating and its band text are three independent
        ''' fields. Nothing here keeps them consistent, so code that changes one has to set the
        ''' other two itself.
        ''' </summary>
        Public SAPValue As Double
        Public SAPrating As Integer
        Public SAPBand As String
        ''' <summary>
        ''' Uses the same Double, Integer and String trio as the SAP fields above, with the same
        ''' lack of any link between the three.
        ''' </summary>
        Public EIValue As Double
        Public EIRating As Integer
        Public EIBand As String
        Public CarbonValue As Double
        Public CarbonIndex As Double
        Public DERValue As Double
        ''' <summary>
        ''' Unlike SAPrating and EIRating, this rating is a Double and keeps fractions. Implicitly
        ''' converting it to Integer rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4.
        ''' </summary>
        Public DERrating As Double
        Public EnergyCost As Double
        Public PrimaryEnergy As Double
        Public PrimaryEnergyM2 As Double
        Public CO2Emissions As Double
        ''' <summary>
        ''' Defaults to False, so a record that never sets it reads as not compliant.
        ''' </summary>
        Public ElementalCompliance As Boolean

        'Prefix tag
        Public WallStructure As String

        'Dimensions tags
        Public NoOfStoreys As Integer
        ''' <summary>
        ''' The counts in this group are Integer and start at 0, which is indistinguishable from
        ''' "none". Nothing here rejects a negative count.
        ''' </summary>
        Public NoOfChimneys As Integer
        Public NoOfFlues As Integer
        Public NoOfFansVents As Integer
        Public NoOfGasFires As Integer
        Public DraughtLobbyPresent As Boolean
        ''' <summary>
        ''' Unlike the counts above it is a Double, so it can hold a fractional value such as 1.5.
        ''' </summary>
        Public NoOfShelteredSides As Double

        'Wall type construction tags
        Public WallType1Construction As String
        ''' <summary>
        ''' Each wall slot is construction text plus a Double area and U-value. Slots 1 to 3 sit
        ''' here and slots 4 to 6 are declared further down, with 4 and 6 listing U-value before
        ''' area. Declaration order does not affect access by name.
        ''' </summary>
        Public WallType1Area As Double
        Public WallType1UValue As Double

        Public WallType2Construction As String
        Public WallType2Area As Double
        Public WallType2UValue As Double

        Public WallType3Construction As String
        Public WallType3Area As Double
        Public WallType3UValue As Double

        'TBs
        Public TBknown As Boolean
        ''' <summary>
        ''' The TB group has twenty numbered value fields and twenty numbered length fields, plus a
        ''' type text and a Boolean flag above.
        ''' </summary>
        Public TBtype As String
        Public TBvalue1 As Double
        Public TBvalue2 As Double
        Public TBvalue3 As Double
        Public TBvalue4 As Double
        Public TBvalue5 As Double
        Public TBvalue6 As Double
        Public TBvalue7 As Double
        Public TBvalue8 As Double
        Public TBvalue9 As Double
        Public TBvalue10 As Double
        Public TBvalue11 As Double
        Public TBvalue12 As Double
        Public TBvalue13 As Double
        Public TBvalue14 As Double
        Public TBvalue15 As Double
        Public TBvalue16 As Double
        Public TBvalue17 As Double
        Public TBvalue18 As Double
        Public TBvalue19 As Double
        Public TBvalue20 As Double


        ''' <summary>
        ''' Lengths are numbered 1 to 20 like the values. Because they are separate fields and not
        ''' an array, no loop can index them: each slot is read or written by its own name, and
        ''' adding a slot means adding a field.
        ''' </summary>
        Public TBlength1 As Double
        Public TBlength2 As Double
        Public TBlength3 As Double
        Public TBlength4 As Double
        Public TBlength5 As Double
        Public TBlength6 As Double
        Public TBlength7 As Double
        Public TBlength8 As Double
        Public TBlength9 As Double
        Public TBlength10 As Double
        Public TBlength11 As Double
        Public TBlength12 As Double
        Public TBlength13 As Double
        Public TBlength14 As Double
        Public TBlength15 As Double
        Public TBlength16 As Double
        Public TBlength17 As Double
        Public TBlength18 As Double
        Public TBlength19 As Double
        Public TBlength20 As Double


        ''' <summary>
        ''' Description fields exist only for slots 17 to 20. Slots 1 to 16 have no text field of
        ''' their own in this record.
        ''' </summary>
        Public TBdescription17 As String
        Public TBdescription18 As String
        Public TBdescription19 As String
        Public TBdescription20 As String

        'Doors
        Public DoorType1Construction As String
        ''' <summary>
        ''' Door slots 1 to 3 share one layout: construction, frame, air gap and coating as text, a
        ''' half-glazed flag, a Double area, a description and a Double U-value.
        ''' </summary>
        Public DoorType1Frame As String
        Public DoorType1AirGap As String
        Public DoorType1Coating As String
        Public DoorType1HalfGlazed As Boolean
        Public DoorType1Area As Double
        Public DoorType1Description As String
        Public DoorType1UValue As Double
        Public DoorType2Construction As String
        Public DoorType2Frame As String
        Public DoorType2AirGap As String
        Public DoorType2Coating As String
        Public DoorType2HalfGlazed As Boolean
        Public DoorType2Area As Double
        Public DoorType2Description As String
        Public DoorType2UValue As Double
        Public DoorType3Construction As String
        Public DoorType3Frame As String
        Public DoorType3AirGap As String
        Public DoorType3Coating As String
        Public DoorType3HalfGlazed As Boolean
        Public DoorType3Area As Double
        Public DoorType3Description As String
        Public DoorType3UValue As Double

        'Window Tags
        Public WindowType1Orientation As String
        ''' <summary>
        ''' Window slots 1 to 8 here and 9 to 13 further down share this layout. Frame, air gap and
        ''' coating are held as text. The source text for slots 1 to 8 is declared in a separate
        ''' later block, while slots 9 to 13 carry it inline.
        ''' </summary>
        Public WindowType1Construction As String
        Public WindowType1Frame As String
        Public WindowType1AirGap As String
        Public WindowType1Coating As String

        Public WindowType1Area As Double
        ''' <summary>
        ''' The override flag and the U-value are independent fields. Setting one leaves the other
        ''' unchanged, and an unset flag is False.
        ''' </summary>
        Public WindowType1UValueOverride As Boolean
        Public WindowType1UValue As Double
        ''' <summary>
        ''' Defaults to 0, like every Double here, so a factor that is never filled reads as zero
        ''' transmittance.
        ''' </summary>
        Public WindowType1SolarTransmittanceFactor As Double

        Public WindowType2Orientation As String
        Public WindowType2Construction As String
        Public WindowType2Frame As String
        Public WindowType2AirGap As String
        Public WindowType2Coating As String

        Public WindowType2Area As Double
        Public WindowType2UValueOverride As Boolean
        Public WindowType2UValue As Double
        Public WindowType2SolarTransmittanceFactor As Double

        Public WindowType3Orientation As String
        Public WindowType3Construction As String
        Public WindowType3Frame As String
        Public WindowType3AirGap As String
        Public WindowType3Coating As String
        Public WindowType3Area As Double
        Public WindowType3UValueOverride As Boolean
        Public WindowType3SolarTransmittanceFactor As Double
        Public WindowType3UValue As Double

        Public WindowType4Orientation As String
        Public WindowType4Construction As String
        Public WindowType4Frame As String
        Public WindowType4AirGap As String
        Public WindowType4Coating As String

        Public WindowType4Area As Double
        Public WindowType4UValueOverride As Boolean
        Public WindowType4UValue As Double
        Public WindowType4SolarTransmittanceFactor As Double

        Public WindowType5Orientation As String
        Public WindowType5Construction As String
        Public WindowType5Frame As String
        Public WindowType5AirGap As String
        Public WindowType5Coating As String

        Public WindowType5Area As Double
        Public WindowType5UValueOverride As Boolean
        Public WindowType5UValue As Double
        Public WindowType5SolarTransmittanceFactor As Double

        Public WindowType6Orientation As String
        Public WindowType6Construction As String
        Public WindowType6Frame As String
        Public WindowType6AirGap As String
        Public WindowType6Coating As String

        Public WindowType6Area As Double
        Public WindowType6UValueOverride As Boolean
        Public WindowType6UValue As Double
        Public WindowType6SolarTransmittanceFactor As Double

        Public WindowType7Orientation As String
        Public WindowType7Construction As String
        Public WindowType7Frame As String
        Public WindowType7AirGap As String
        Public WindowType7Coating As String

        Public WindowType7Area As Double
        Public WindowType7UValueOverride As Boolean
        Public WindowType7UValue As Double
        Public WindowType7SolarTransmittanceFactor As Double

        Public WindowType8Orientation As String
        Public WindowType8Construction As String
        Public WindowType8Frame As String
        Public WindowType8AirGap As String
        Public WindowType8Coating As String

        Public WindowType8Area As Double
        Public WindowType8UValueOverride As Boolean
        Public WindowType8UValue As Double
        Public WindowType8SolarTransmittanceFactor As Double

        'Roof tags
        Public RoofType1Construction As String
        ''' <summary>
        ''' Roof slots hold construction and finish as text with a Double area and U-value. Slots 1
        ''' to 3 are here, slot 4 and slots 5 to 6 are declared further down, and those later slots
        ''' list U-value before area.
        ''' </summary>
        Public RoofType1Finish As String
        Public RoofType1Area As Double
        Public RoofType1UValue As Double

        Public RoofType2Construction As String
        Public RoofType2Finish As String
        Public RoofType2Area As Double
        Public RoofType2UValue As Double

        Public RoofType3Construction As String
        Public RoofType3Finish As String
        Public RoofType3Area As Double
        Public RoofType3UValue As Double

        'Rooflights tags
        Public RooflightOrientation As String
        ''' <summary>
        ''' Two rooflight slots follow the window layout plus an angle field. The first uses
        ''' unsuffixed names and the second a 2 suffix. Visual Basic identifiers are
        ''' case-insensitive, so RoofLightArea and RooflightArea name the same field, and a new
        ''' field differing only in case would not compile.
        ''' </summary>
        Public RooflightConstruction As String
        Public RooflightFrame As String
        Public RooflightAirGap As String
        Public RooflightCoating As String
        ''' <summary>
        ''' The angle is text, not a number, so any numeric use needs a conversion. CDbl raises
        ''' InvalidCastException on non-numeric text.
        ''' </summary>
        Public RooflightAngle As String

        Public RoofLightArea As Double
        Public RoofLightUValueOverride As Boolean
        Public RoofLightUValue As Double
        Public RooflightSolarTransmittanceFactor As Double

        Public Rooflight2Orientation As String
        Public Rooflight2Construction As String
        Public Rooflight2Frame As String
        Public Rooflight2AirGap As String
        Public Rooflight2Coating As String
        Public Rooflight2Angle As String

        Public Rooflight2Area As Double
        Public RoofLight2UValueOverride As Boolean
        Public Rooflight2UValue As Double
        Public Rooflight2SolarTransmittanceFactor As Double


        'Shading Tags
        Public Shading As String

        'Floor Tags
        Public GroundFloorArea As Double
        ''' <summary>
        ''' Each storey is held as a Double area, a Double height and, for most storeys, a Double
        ''' perimeter. The first to third floor perimeters are declared further down, not beside
        ''' their areas.
        ''' </summary>
        Public GroundFloorHeight As Double
        Public GroundFloorPerimeter As Double
        ''' <summary>
        ''' Insulation thickness is stored as text here, unlike the Double U-value and dimensions
        ''' around it.
        ''' </summary>
        Public GroundFloorInsulationType As String
        Public GroundFloorInsulationThickness As String
        Public GroundFloorUValue As Double
        Public FirstFloorArea As Double
        Public FirstFloorHeight As Double
        Public SecondFloorArea As Double
        Public SecondFloorHeight As Double
        Public ThirdFloorArea As Double
        Public ThirdFloorHeight As Double
        ''' <summary>
        ''' A single Double with no slot number, independent of the per-storey areas. Nothing checks
        ''' it against them.
        ''' </summary>
        Public LivingRoomArea As Double
        Public OtherDescription As String
        Public OtherUValue As Double
        Public OtherArea As Double
        ''' <summary>
        ''' An Integer percentage. Nothing limits it to 0 to 100, and fractional percentages cannot
        ''' be stored.
        ''' </summary>
        Public PercentDraughtStripped As Integer
        Public WoodenFloorPresent As Boolean
        Public WoodenFloorSealed As Boolean
        Public PressureTestPresent As Boolean
        ''' <summary>
        ''' The flag and the rate are separate fields defaulting to False and 0. A second test has
        ''' its own leakage rate, date and presence flag further down.
        ''' </summary>
        Public PressureTestLeakageRate As Double

        'Ventilation Tags
        Public VentilationType As String
        ''' <summary>
        ''' This Known flag plus a separate value recurs through the record (ZLC efficiency,
        ''' collector heat loss, MVHR, storage loss). Since the value reads 0 both when unset and
        ''' when set to zero, only the flag can tell the two apart.
        ''' </summary>
        Public SFPKnown As Boolean
        Public SFPValue As Double

        'Heating Tags
        Public PrimaryHeatingType As String
        Public SmokelessZone As Boolean
        Public PrimaryHeatingFuel As String
        ''' <summary>
        ''' A second fuel text for the primary system, independent of the first. Like every String
        ''' here it is Nothing until assigned.
        ''' </summary>
        Public PrimaryHeatingFuel2 As String

        Public BoilerSelect As String
        Public BoilerDatabaseVersion As String
        ''' <summary>
        ''' Another Object-typed date, needing the same checks before use as SurveyDate.
        ''' </summary>
        Public BoilerDatabaseDate As Object
        ''' <summary>
        ''' A 64-bit Long like the other code fields (PropertyCode, VentilationCode, the heating and
        ''' fuel codes further down).
        ''' </summary>
        Public BoilerCode As Long
        Public BoilerManufacturer As String
        Public BoilerModel As String
        Public BoilerVersion As String
        Public BoilerEfficiency As Double
        Public BoilerType As String
        Public BoilerOptions As String

        Public HetasApproved As Boolean
        ''' <summary>
        ''' An Integer, so a fractional adjustment such as 2.5 rounds half to even to 2 when
        ''' assigned through implicit conversion.
        ''' </summary>
        Public ControlEfficiencyAdjustment As Integer
        Public FanAssistedPresent As Boolean
        Public NoOfFanAssisted As Integer
        ''' <summary>
        ''' These counts start at 0 and accept negative values. The fan-assisted count is separate
        ''' from its presence flag above, so the two can disagree.
        ''' </summary>
        Public NoOfWarmAir As Integer
        Public CompensatorPresent As Boolean
        Public IntegratedThermalStorePresent As Boolean
        Public HotWaterThermalStorePresent As Boolean
        Public UnderfloorHeatingType As String
        Public MainsDistributionType As String
        Public HeatingSystemControlType As String
        Public NoOfPumpsHeated As Integer
        ''' <summary>
        ''' Heated and unheated pump counts are two separate Integers. Any total has to be formed by
        ''' adding them, for example 1 + 2 = 3.
        ''' </summary>
        Public NoOfPumpsUnheated As Integer
        Public OilPumpPresent As Boolean

        'Fuel Tags
        Public SecondaryHeatingType As String

        ''' <summary>
        ''' The gas-fire fields describe one appliance only, with its efficiency held as a Double.
        ''' The body text sits under the boiler body heading further down.
        ''' </summary>
        Public GasFireSelect As String
        Public GasFireManufacturer As String
        Public GasFireModel As String
        Public GasFireTestMethod As String
        Public GasFireEfficiency As Double

        Public SecondaryHeatingSubType As String

        'Water Tags
        Public HotWaterHeatingType As String
        Public StorageCombinationBoilerAge As String
        ''' <summary>
        ''' The volume is text, while OtherHotWaterVolume beside it is a Double. Numeric use of the
        ''' text field needs a conversion, which throws InvalidCastException on non-numeric text.
        ''' </summary>
        Public HotWaterVolume As String
        Public OtherHotWaterVolume As Double
        Public CylinderPresent As Boolean
        Public CylinderStatPresent As Boolean
        Public HotWaterInsulationType As String
        Public HotWaterStorageLossFactor As Double
        ''' <summary>
        ''' Like the volume, the thickness has a text field and a separate Double "Other" field. The
        ''' two are not linked.
        ''' </summary>
        Public HotWaterInsulationThickness As String
        Public OtherHotWaterInsulationThickness As Double
        Public StorageCombinationBoiler As String
        Public ThermalStoreCPSUairingCupboard As Boolean
        Public WinterOperatingTemperature As String
        Public HotWaterSystemType As String
        Public KeepHotFacility As String
        Public KeepHotElectric As Long
        ''' <summary>
        ''' The solar heating group mixes presence and Known flags, Double measurements and text for
        ''' orientation, angle, shading and volume type. Each flag defaults to False independently
        ''' of the values it sits beside.
        ''' </summary>
        Public SolarHeatingPresent As Boolean
        Public SolarHeatingCollectorType As String
        Public SolarHeatingAreaType As String
        Public SolarHeatingArea As Double
        Public SolarHeatingZLCEfficiencyKnown As Boolean
        Public SolarHeatingZLCEfficiency As Double
        Public SolarHeatingCollectorHeatLossKnown As Boolean
        Public SolarHeatingCollectorHeatLoss As Double
        Public SolarHeatingCollectorOrientation As String
        Public SolarHeatingCollectorAngle As String
        Public SolarHeatingShading As String
        Public SolarHeatingStorageVolume As Double
        Public SolarHeatingStorageVolumeType As String
        Public SolarHeatingHeatPumpPresent As Boolean

        ''' <summary>
        ''' Three Doubles with no declared range. Nothing here requires the fraction to lie between
        ''' 0 and 1.
        ''' </summary>
        Public CHPfraction As Double
        Public CHPElectricalEfficiency As Double
        Public CHPHeatEfficiency As Double

        'Lighting Tags
        Public NoOfLights As Integer
        ''' <summary>
        ''' Two independent Integer counts. Nothing requires the low-energy count to stay at or
        ''' below NoOfLights, and a share such as 6 of 8 = 75% is not stored; it must be derived
        ''' from both.
        ''' </summary>
        Public NoOfLowEnergyLights As Integer

        'Renewables Tags
        Public PVPresent As Boolean
        ''' <summary>
        ''' The PV power is a Double, while orientation, angle and shading are text.
        ''' </summary>
        Public PVPower As Double
        Public PVOrientation As String
        Public PVAngle As String
        Public PVShading As String

        'Net Transfer
        Public NTPresent As Boolean
        ''' <summary>
        ''' Energy saved and used are Doubles here, while the matching fuel fields further down are
        ''' text.
        ''' </summary>
        Public NTDescription As String
        Public NTEnergySaved As Double
        Public NTEnergyUsed As Double

        'Internal Temperature Tags
        Public ITWindowOpening1 As String
        ''' <summary>
        ''' Two window-opening texts and a source text with a Double value follow. None of them is
        ''' numbered like the slot series below.
        ''' </summary>
        Public ITWindowOpening2 As String
        Public ITTMPSource As String
        Public ITTMPValue As Double

        ''' <summary>
        ''' Forty-eight separately named Doubles numbered 1 to 48. As with the other numbered
        ''' series, no loop can index them.
        ''' </summary>
        Public ITYValue1 As Double
        Public ITYValue2 As Double
        Public ITYValue3 As Double
        Public ITYValue4 As Double
        Public ITYValue5 As Double
        Public ITYValue6 As Double
        Public ITYValue7 As Double
        Public ITYValue8 As Double
        Public ITYValue9 As Double
        Public ITYValue10 As Double
        Public ITYValue11 As Double
        Public ITYValue12 As Double
        Public ITYValue13 As Double
        Public ITYValue14 As Double
        Public ITYValue15 As Double
        Public ITYValue16 As Double
        Public ITYValue17 As Double
        Public ITYValue18 As Double
        Public ITYValue19 As Double
        Public ITYValue20 As Double
        Public ITYValue21 As Double
        Public ITYValue22 As Double
        Public ITYValue23 As Double
        Public ITYValue24 As Double
        Public ITYValue25 As Double
        Public ITYValue26 As Double
        Public ITYValue27 As Double
        Public ITYValue28 As Double
        Public ITYValue29 As Double
        Public ITYValue30 As Double
        Public ITYValue31 As Double
        Public ITYValue32 As Double
        Public ITYValue33 As Double
        Public ITYValue34 As Double
        Public ITYValue35 As Double
        Public ITYValue36 As Double
        Public ITYValue37 As Double
        Public ITYValue38 As Double
        Public ITYValue39 As Double
        Public ITYValue40 As Double
        Public ITYValue41 As Double
        Public ITYValue42 As Double
        Public ITYValue43 As Double
        Public ITYValue44 As Double
        Public ITYValue45 As Double
        Public ITYValue46 As Double
        Public ITYValue47 As Double
        Public ITYValue48 As Double


        ''' <summary>
        ''' A second series numbered 1 to 48, matching the count of the ITYValue series above.
        ''' </summary>
        Public ITArea1 As Double
        Public ITArea2 As Double
        Public ITArea3 As Double
        Public ITArea4 As Double
        Public ITArea5 As Double
        Public ITArea6 As Double
        Public ITArea7 As Double
        Public ITArea8 As Double
        Public ITArea9 As Double
        Public ITArea10 As Double
        Public ITArea11 As Double
        Public ITArea12 As Double
        Public ITArea13 As Double
        Public ITArea14 As Double
        Public ITArea15 As Double
        Public ITArea16 As Double
        Public ITArea17 As Double
        Public ITArea18 As Double
        Public ITArea19 As Double
        Public ITArea20 As Double
        Public ITArea21 As Double
        Public ITArea22 As Double
        Public ITArea23 As Double
        Public ITArea24 As Double
        Public ITArea25 As Double
        Public ITArea26 As Double
        Public ITArea27 As Double
        Public ITArea28 As Double
        Public ITArea29 As Double
        Public ITArea30 As Double
        Public ITArea31 As Double
        Public ITArea32 As Double
        Public ITArea33 As Double
        Public ITArea34 As Double
        Public ITArea35 As Double
        Public ITArea36 As Double
        Public ITArea37 As Double
        Public ITArea38 As Double
        Public ITArea39 As Double
        Public ITArea40 As Double
        Public ITArea41 As Double
        Public ITArea42 As Double
        Public ITArea43 As Double
        Public ITArea44 As Double
        Public ITArea45 As Double
        Public ITArea46 As Double
        Public ITArea47 As Double
        Public ITArea48 As Double


        ''' <summary>
        ''' Description text exists only for slots 45 to 48 of the series above.
        ''' </summary>
        Public ITDescription45 As String
        Public ITDescription46 As String
        Public ITDescription47 As String
        Public ITDescription48 As String

        Public ITCurtains As String
        ''' <summary>
        ''' An Integer percentage, with the same lack of a 0 to 100 limit as PercentDraughtStripped.
        ''' </summary>
        Public ITPercentage As Integer

        ''' <summary>
        ''' Overhang width and depth come in pairs 1 to 8 plus two pairs with an R suffix, all held
        ''' as text. Numeric use needs conversion.
        ''' </summary>
        Public ITOverhangWidth1 As String
        Public ITOverhangDepth1 As String
        Public ITOverhangWidth2 As String
        Public ITOverhangDepth2 As String
        Public ITOverhangWidth3 As String
        Public ITOverhangDepth3 As String
        Public ITOverhangWidth4 As String
        Public ITOverhangDepth4 As String
        Public ITOverhangWidth5 As String
        Public ITOverhangDepth5 As String
        Public ITOverhangWidth6 As String
        Public ITOverhangDepth6 As String
        Public ITOverhangWidth7 As String
        Public ITOverhangDepth7 As String
        Public ITOverhangWidth8 As String
        Public ITOverhangDepth8 As String
        Public ITOverhangWidth1R As String
        Public ITOverhangDepth1R As String
        Public ITOverhangWidth2R As String
        Public ITOverhangDepth2R As String

        ''' <summary>
        ''' Region and construction are text, the rating is a Double and the band is text. These are
        ''' separate from the SAP and EI result fields near the top.
        ''' </summary>
        Public ITRegion As String
        Public ITConstruction As String
        Public ITRating As Double
        Public ITBand As String

        'Internal Gains
        Public DwellingType As String

        'NEW fields in V9.61
        Public WallType4Construction As String
        ''' <summary>
        ''' Declared with U-value before area, the reverse of slots 1 to 3. Access is by name, so
        ''' the order has no effect on use.
        ''' </summary>
        Public WallType4UValue As Double
        Public WallType4Area As Double
        Public RoofType4Construction As String
        Public RoofType4Finish As String
        Public RoofType4UValue As Double
        Public RoofType4Area As Double

        'Basement details
        Public BasementPresent As Boolean
        ''' <summary>
        ''' Basement floor and wall each get a Double U-value and area. The basement floor's
        ''' insulation fields and perimeter are declared further down.
        ''' </summary>
        Public BasementFloorUValue As Double
        Public BasementFloorArea As Double
        Public BasementFloorHeight As Double
        Public BasementWallUValue As Double
        Public BasementWallArea As Double

        'GroundFloor2 details
        Public GroundFloor2InsulationType As String
        ''' <summary>
        ''' A second ground floor with the same field set as the first: insulation type and
        ''' thickness as text, and U-value, perimeter, area and height as Doubles.
        ''' </summary>
        Public GroundFloor2InsulationThickness As String
        Public GroundFloor2UValue As Double
        Public GroundFloor2Perimeter As Double
        Public GroundFloor2Area As Double
        Public GroundFloor2Height As Double

        'ExposedFloor details
        Public ExposedFloorInsulationType As String
        ''' <summary>
        ''' The exposed floor uses the same six-field layout as the ground floors.
        ''' </summary>
        Public ExposedFloorInsulationThickness As String
        Public ExposedFloorUValue As Double
        Public ExposedFloorPerimeter As Double
        Public ExposedFloorArea As Double
        Public ExposedFloorHeight As Double

        'Pressurisation Testing Details
        Public PressureTestAssumed As Boolean
        ''' <summary>
        ''' The second test's leakage rate sits here, while its date and presence flag are declared
        ''' further down.
        ''' </summary>
        Public PressureTest2LeakageRate As Double

        'Boiler Body Type
        Public BoilerBody As String
        'Boiler case and water heating efficiency 2012
        Public BoilerECase As Double
        ''' <summary>
        ''' Both efficiency fields are Doubles starting at 0.
        ''' </summary>
        Public BoilerEWater As Double
        Public GasFireBody As String

        ''' <summary>
        ''' A separate flag from HetasApproved above. Setting one does not set the other.
        ''' </summary>
        Public SecondaryHeatingHetasApproved As Boolean
        Public SolarHeatingSummerImmersionPresent As Boolean

        Public Competency As String
        ''' <summary>
        ''' An Integer group number, so only whole values can be stored.
        ''' </summary>
        Public PrimaryHeatingGroup As Integer

        'New fields in V 9.70

        Public TBYValue As Double
        ''' <summary>
        ''' Follows the Known-flag pattern used for SFP.
        ''' </summary>
        Public MVHRKnown As Boolean
        Public MVHRValue As Double

        ''' <summary>
        ''' Source text for window slots 1 to 8 and both rooflights. Slots 9 to 13 declare theirs
        ''' next to their other fields.
        ''' </summary>
        Public WindowType1Source As String
        Public WindowType2Source As String
        Public WindowType3Source As String
        Public WindowType4Source As String
        Public WindowType5Source As String
        Public WindowType6Source As String
        Public WindowType7Source As String
        Public WindowType8Source As String
        Public RooflightSource As String
        Public Rooflight2Source As String
        ''' <summary>
        ''' Typed Object like the other date fields, so it accepts any value and needs checking
        ''' before date use.
        ''' </summary>
        Public PressureTest2Date As Object
        ''' <summary>
        ''' Design and assumed leakage rates are extra Doubles, separate from the measured rates of
        ''' the first and second tests.
        ''' </summary>
        Public PressureTestDesignLeakageRate As Double
        Public ITACHSource As String
        Public ITACHValue As Double
        Public TimerPresent As Boolean
        Public HotWaterStorageLossKnown As Boolean
        ''' <summary>
        ''' TER value and rating are both Doubles, like the DER pair near the top.
        ''' </summary>
        Public TERValue As Double
        Public TERRating As Double
        ''' <summary>
        ''' A separate flag from SolarHeatingSummerImmersionPresent above. The two are not linked.
        ''' </summary>
        Public SummerImmersionPresent As Boolean
        Public RadiatorsPresent As Boolean

        ''' <summary>
        ''' Fuel saved and used are text, while the energy saved and used fields above are Doubles.
        ''' </summary>
        Public NTFuelSaved As String
        Public NTFuelUsed As String
        Public OilPumpType As String
        ''' <summary>
        ''' Completes the second-test fields spread across the record: leakage rate above, with this
        ''' flag and the date held separately.
        ''' </summary>
        Public PressureTest2Present As Boolean
        Public PressureTestAssumedLeakageRate As Double
        Public PressureTestPredicted As Boolean
        Public BoilerMainType As String
        ''' <summary>
        ''' The first test's date, typed Object like the other date fields.
        ''' </summary>
        Public PressureTestDate As Object
        ''' <summary>
        ''' Two extra Doubles alongside TBYValue, one for each ground floor extension group below.
        ''' </summary>
        Public TBYValueExtension1 As Double
        Public TBYValueExtension2 As Double

        'Used for first ground floor extension
        Public GroundFloorInsulationTypeExtension As String
        ''' <summary>
        ''' The first extension's ground floor uses the same insulation-text and Double-dimension
        ''' layout as the main ground floor.
        ''' </summary>
        Public GroundFloorInsulationThicknessExtension As String
        Public GroundFloorAreaExtension As Double
        Public GroundFloorHeightExtension As Double
        Public GroundFloorPerimeterExtension As Double
        Public GroundFloorUValueExtension As Double

        'Used for second ground floor extension
        Public GroundFloorInsulationTypeExtension2 As String
        ''' <summary>
        ''' The second extension repeats the first extension's layout with a 2 suffix.
        ''' </summary>
        Public GroundFloorInsulationThicknessExtension2 As String
        Public GroundFloorAreaExtension2 As Double
        Public GroundFloorHeightExtension2 As Double
        Public GroundFloorPerimeterExtension2 As Double
        Public GroundFloorUValueExtension2 As Double

        ''' <summary>
        ''' The conservatory has one glazing flag, a ground floor in the usual layout, and Double
        ''' wall and roof areas and U-values.
        ''' </summary>
        Public ConservatoryDoubleGlazed As Boolean
        Public ConservatoryFloorInsulationType As String
        Public ConservatoryFloorInsulationThickness As String
        Public ConservatoryFloorArea As Double
        Public ConservatoryFloorHeight As Double
        Public ConservatoryFloorPerimeter As Double
        Public ConservatoryFloorUValue As Double
        Public ConservatoryWallArea As Double
        Public ConservatoryWallUValue As Double
        Public ConservatoryRoofArea As Double
        Public ConservatoryRoofUValue As Double
        ''' <summary>
        ''' Perimeters for the first to third floors, declared apart from their areas and heights
        ''' above.
        ''' </summary>
        Public FirstFloorPerimeter As Double
        Public SecondFloorPerimeter As Double
        Public ThirdFloorPerimeter As Double

        ''' <summary>
        ''' Floors four to seven follow the same area, height and perimeter triple.
        ''' </summary>
        Public FourthFloorArea As Double
        Public FourthFloorHeight As Double
        Public FourthFloorPerimeter As Double
        Public FifthFloorArea As Double
        Public FifthFloorHeight As Double
        Public FifthFloorPerimeter As Double
        Public SixthFloorArea As Double
        Public SixthFloorHeight As Double
        Public SixthFloorPerimeter As Double
        Public SeventhFloorArea As Double
        Public SeventhFloorHeight As Double
        Public SeventhFloorPerimeter As Double
        ''' <summary>
        ''' The roof floor has only area and height, with no perimeter field.
        ''' </summary>
        Public RoofFloorArea As Double
        Public RoofFloorHeight As Double

        'Used for first ground floor extension
        Public FirstFloorAreaExtension As Double
        ''' <summary>
        ''' Upper floors one to seven of the first extension, each with an area, height and
        ''' perimeter triple.
        ''' </summary>
        Public FirstFloorHeightExtension As Double
        Public FirstFloorPerimeterExtension As Double
        Public SecondFloorAreaExtension As Double
        Public SecondFloorHeightExtension As Double
        Public SecondFloorPerimeterExtension As Double
        Public ThirdFloorAreaExtension As Double
        Public ThirdFloorHeightExtension As Double
        Public ThirdFloorPerimeterExtension As Double
        Public FourthFloorAreaExtension As Double
        Public FourthFloorHeightExtension As Double
        Public FourthFloorPerimeterExtension As Double
        Public FifthFloorAreaExtension As Double
        Public FifthFloorHeightExtension As Double
        Public FifthFloorPerimeterExtension As Double
        Public SixthFloorAreaExtension As Double
        Public SixthFloorHeightExtension As Double
        Public SixthFloorPerimeterExtension As Double
        Public SeventhFloorAreaExtension As Double
        Public SeventhFloorHeightExtension As Double
        Public SeventhFloorPerimeterExtension As Double

        'Used for second ground floor extension
        Public FirstFloorAreaExtension2 As Double
        ''' <summary>
        ''' Upper floors one to seven of the second extension, each with the same triple.
        ''' </summary>
        Public FirstFloorHeightExtension2 As Double
        Public FirstFloorPerimeterExtension2 As Double
        Public SecondFloorAreaExtension2 As Double
        Public SecondFloorHeightExtension2 As Double
        Public SecondFloorPerimeterExtension2 As Double
        Public ThirdFloorAreaExtension2 As Double
        Public ThirdFloorHeightExtension2 As Double
        Public ThirdFloorPerimeterExtension2 As Double
        Public FourthFloorAreaExtension2 As Double
        Public FourthFloorHeightExtension2 As Double
        Public FourthFloorPerimeterExtension2 As Double
        Public FifthFloorAreaExtension2 As Double
        Public FifthFloorHeightExtension2 As Double
        Public FifthFloorPerimeterExtension2 As Double
        Public SixthFloorAreaExtension2 As Double
        Public SixthFloorHeightExtension2 As Double
        Public SixthFloorPerimeterExtension2 As Double
        Public SeventhFloorAreaExtension2 As Double
        Public SeventhFloorHeightExtension2 As Double
        Public SeventhFloorPerimeterExtension2 As Double

        'Extra Window categories for RdSAP 91
        Public WindowType9Orientation As String
        ''' <summary>
        ''' Window slots 9 to 13 repeat the layout of slots 1 to 8, with their source text declared
        ''' inline.
        ''' </summary>
        Public WindowType9Construction As String
        Public WindowType9Frame As String
        Public WindowType9AirGap As String
        Public WindowType9Coating As String
        Public WindowType9Source As String

        Public WindowType9Area As Double
        Public WindowType9UValueOverride As Boolean
        Public WindowType9UValue As Double
        Public WindowType9SolarTransmittanceFactor As Double

        Public WindowType10Orientation As String
        Public WindowType10Construction As String
        Public WindowType10Frame As String
        Public WindowType10AirGap As String
        Public WindowType10Coating As String
        Public WindowType10Source As String

        Public WindowType10Area As Double
        Public WindowType10UValueOverride As Boolean
        Public WindowType10UValue As Double
        Public WindowType10SolarTransmittanceFactor As Double

        Public WindowType11Orientation As String
        Public WindowType11Construction As String
        Public WindowType11Frame As String
        Public WindowType11AirGap As String
        Public WindowType11Coating As String
        Public WindowType11Source As String

        Public WindowType11Area As Double
        Public WindowType11UValueOverride As Boolean
        Public WindowType11UValue As Double
        Public WindowType11SolarTransmittanceFactor As Double

        Public WindowType12Orientation As String
        Public WindowType12Construction As String
        Public WindowType12Frame As String
        Public WindowType12AirGap As String
        Public WindowType12Coating As String
        Public WindowType12Source As String

        Public WindowType12Area As Double
        Public WindowType12UValueOverride As Boolean
        Public WindowType12UValue As Double
        Public WindowType12SolarTransmittanceFactor As Double

        Public WindowType13Orientation As String
        Public WindowType13Construction As String
        Public WindowType13Frame As String
        Public WindowType13AirGap As String
        Public WindowType13Coating As String
        Public WindowType13Source As String

        Public WindowType13Area As Double
        Public WindowType13UValueOverride As Boolean
        Public WindowType13UValue As Double
        Public WindowType13SolarTransmittanceFactor As Double

        'Extra Roof Categories and Wall Category for RdSAP 91
        Public WallType5Construction As String
        ''' <summary>
        ''' Wall slot 5 lists area before U-value, like slots 1 to 3.
        ''' </summary>
        Public WallType5Area As Double
        Public WallType5UValue As Double

        ''' <summary>
        ''' Insulation fields and perimeter for the basement floor, declared apart from its area and
        ''' height above.
        ''' </summary>
        Public BasementFloorInsulationType As String
        Public BasementFloorInsulationThickness As String
        Public BasementFloorPerimeter As Double

        ''' <summary>
        ''' Roof slots 5 and 6 list U-value before area, like slot 4.
        ''' </summary>
        Public RoofType5Construction As String
        Public RoofType5Finish As String
        Public RoofType5UValue As Double
        Public RoofType5Area As Double

        Public RoofType6Construction As String
        Public RoofType6Finish As String
        Public RoofType6UValue As Double
        Public RoofType6Area As Double


        'New fields 984
        Public RoofFloorAreaExtension As Double
        ''' <summary>
        ''' Roof floor area and height for each extension, matching the main roof floor's two
        ''' fields.
        ''' </summary>
        Public RoofFloorHeightExtension As Double
        Public RoofFloorAreaExtension2 As Double
        Public RoofFloorHeightExtension2 As Double

        'Used in Energy Index calculation
        Public _BasementWallThickness As Double
        ''' <summary>
        ''' Wall thicknesses for each floor group are Doubles. An unset thickness reads as 0.
        ''' </summary>
        Public _GroundFloorWallThickness As Double
        Public _GroundFloor2WallThickness As Double
        Public _ExposedFloorWallThickness As Double
        Public _ConservatoryWallThickness As Double
        Public _GroundFloorExtensionWallThickness As Double
        Public _GroundFloorExtension2WallThickness As Double
        ''' <summary>
        ''' The meter type is text, not a code.
        ''' </summary>
        Public _MeterType As String

        ''' <summary>
        ''' Rooflight flags exist for window slots 1 to 12 only. Each defaults to False.
        ''' </summary>
        Public _WindowType1Rooflight As Boolean
        Public _WindowType2Rooflight As Boolean
        Public _WindowType3Rooflight As Boolean
        Public _WindowType4Rooflight As Boolean
        Public _WindowType5Rooflight As Boolean
        Public _WindowType6Rooflight As Boolean
        Public _WindowType7Rooflight As Boolean
        Public _WindowType8Rooflight As Boolean
        Public _WindowType9Rooflight As Boolean
        Public _WindowType10Rooflight As Boolean
        Public _WindowType11Rooflight As Boolean
        Public _WindowType12Rooflight As Boolean
        ''' <summary>
        ''' The water heating fuel is text, separate from the numeric FuelCodeWater further down.
        ''' </summary>
        Public _WaterHeatingFuel As String

        Public FixedAirConditioningPresent As Boolean
        ''' <summary>
        ''' Two independent presence flags, both False by default.
        ''' </summary>
        Public SeparatedConservatoryPresent As Boolean

        'Micro wind turbines
        Public MWT_Present As Boolean
        ''' <summary>
        ''' A turbine count, rotor diameter and height, with the terrain held as text.
        ''' </summary>
        Public MWT_NoOfTurbines As Integer
        Public MWT_RotorDiameter As Double
        Public MWT_TerrainType As String
        Public MWT_TurbineHeight As Double

        'EnergyPlus Calculations
        Public DwellingType2 As String
        ''' <summary>
        ''' The year is stored as text, so numeric comparisons need a conversion first.
        ''' </summary>
        Public YearOfConstruction As String

        ''' <summary>
        ''' Heating and fuel codes are Longs and default to 0, so an unassigned code reads as 0.
        ''' </summary>
        Public HeatingCodePrimary As Long
        Public FuelCodePrimary As Long
        Public HeatingCodeControls As Long
        Public HeatingCodeSecondary As Long
        Public FuelCodeSecondary As Long
        Public HeatingCodeWater As Long
        Public FuelCodeWater As Long

        'DHW only heating systems
        Public DHWonlyPresent As Boolean
        ''' <summary>
        ''' The DHW-only system has its own type, fuel, CHP efficiencies and distribution text,
        ''' separate from the main heating fields.
        ''' </summary>
        Public DHWonlyType As String

        Public DHWonlyFuel As String
        Public DHWonlyCHPHeatEfficiency As Double
        Public DHWonlyCHPElectricalEfficiency As Double
        Public DHWonlyMainsDistributionType As String

        ''' <summary>
        ''' A single reference text, not numbered like the TB slots.
        ''' </summary>
        Public TBReference As String

        'Community Solar Heating
        Public CommunitySolarHeatingPresent As Boolean
        ''' <summary>
        ''' Floor area, collector area and storage volume for community solar, all Doubles.
        ''' </summary>
        Public CommunityTotalFloorArea As Double
        Public CommunitySolarHeatingArea As Double
        Public CommunitySolarHeatingStorageVolume As Double

        'Home energy report
        Public HEPresent As Boolean
        ''' <summary>
        ''' A presence flag and a Double saving.
        ''' </summary>
        Public HEEnergySaved As Double

        'Community Solar Heating
        Public CSH As Integer

        'Zero Carbon Homes
        Public ZCpresent As Boolean
        ''' <summary>
        ''' A presence flag, a Double electricity value and a pass flag. The pass flag is stored,
        ''' not derived here.
        ''' </summary>
        Public ZCelectricity As Double
        Public ZCpass As Boolean

        'Mechanical Ventilation additional data
        Public VentilationSource As String
        ''' <summary>
        ''' Ventilation product details mirror the boiler product fields: source, manufacturer,
        ''' model and version as text, with a Long code.
        ''' </summary>
        Public VentilationDuctingType As String
        Public VentilationDuctingInsulated As Boolean
        Public VentilationManufacturer As String
        Public VentilationModel As String
        Public VentilationVersion As String
        Public VentilationCode As Long
        Public VentilationDescription As String

        'RdSAP 2010
        Public WelshEPC As Boolean
        Public PEA As Boolean
        ''' <summary>
        ''' Kitchen and other specific fan power values are three numbered Doubles each, with
        ''' matching numbered fan counts further down.
        ''' </summary>
        Public KitchenSFP1 As Double
        Public KitchenSFP2 As Double
        Public KitchenSFP3 As Double
        Public OtherSFP1 As Double
        Public OtherSFP2 As Double
        Public OtherSFP3 As Double
        ''' <summary>
        ''' Orientation is held as text.
        ''' </summary>
        Public ITOrientation As String

        'RdSAP June 2011
        Public NoOfWetRooms As String
        ''' <summary>
        ''' The wet room count is text, while the fan counts beside it are Integers.
        ''' </summary>
        Public KitchenNoOfFans1 As Integer
        Public KitchenNoOfFans2 As Integer
        Public KitchenNoOfFans3 As Integer
        Public OtherNoOfFans1 As Integer
        Public OtherNoOfFans2 As Integer
        Public OtherNoOfFans3 As Integer
        ''' <summary>
        ''' Wall slot 6 lists U-value before area, like slot 4.
        ''' </summary>
        Public WallType6Construction As String
        Public WallType6UValue As Double
        Public WallType6Area As Double

        'June 2013
        Public _SuspendedFloorPresent As Boolean
        ''' <summary>
        ''' Two more underscore-prefixed fields: a flag and a Double loss, defaulting to False and
        ''' 0.
        ''' </summary>
        Public _PrimaryCircuitLoss As Double

        'Comments
        Public Comments As String


    End Structure
End Class
