' Declares the module's data records, which hold values but run no code. One large record carries
' every input, intermediate figure and result for a single dwelling assessment. Four records are
' shaped like rows of fuel-price, manufacturer, boiler and cogeneration tables. One record keeps
' heating codes in arrays, and the last bundles references to form controls. Each is a Structure,
' so assignment copies its fields, but array, Object and control fields still point at the same
' instances after a copy. Option Compare Text makes string comparisons written in this file ignore
' case.
Option Compare Text

Partial Public Module SAP2009

#Region " Enumerations & Structures "

#Region " RdSAP2009Data "

    ''' <summary>
    ''' Holds one dwelling's survey inputs, derived intermediate values (mostly the
    ''' underscore-prefixed fields) and calculated results together. As a value type with several
    ''' hundred fields, passing it ByVal or assigning it copies every field, so edits made to a copy
    ''' never reach the original. A method that must change the caller's record has to take it
    ''' ByRef. In a fresh record, strings and Objects are Nothing, numbers are 0 and Booleans are
    ''' False.
    ''' </summary>
    Public Structure RdSAP2009Data

        ''' <summary>
        ''' Starts False in a new record. Nothing in this structure ever sets it, so it changes only
        ''' when some code assigns it explicitly.
        ''' </summary>
        Public Updated As Boolean
        Public Comments As String
        ''' <summary>
        ''' Any Integer is accepted because no enumeration limits the field. A record that is never
        ''' assigned reads 0 here.
        ''' </summary>
        Public CloneType As Integer
        ''' <summary>
        ''' PropertyCode and EnergyCode are 64-bit Long values that default to 0. The trailing
        ''' numbers on these lines are kept as written and are not enforced by the type.
        ''' </summary>
        Public PropertyCode As Long             ' 5
        Public EnergyCode As Long               ' 20
        Public SAPversion As String             ' 40
        Public SAPSystem As String              ' 120
        ''' <summary>
        ''' Typed As Object, so it can hold a Date, a string or Nothing. Reading it as a Date needs
        ''' a conversion, and that conversion throws when the stored value can't be converted.
        ''' SurveyDate starts as Nothing.
        ''' </summary>
        Public SurveyDate As Object             ' 10
        Public Competency As String             ' 120
        ''' <summary>
        ''' Free text with no validation. An unset value is Nothing. VB's = operator treats Nothing
        ''' as equal to an empty string, but calling a member such as Length on Nothing throws.
        ''' </summary>
        Public DwellingType1 As String          ' 255
        Public DwellingType2 As String          ' 255
        Public Region As String                 ' 255
        Public Region2 As String                ' 255
        ''' <summary>
        ''' Age bands exist for the main building, Extension, Extension2 and the matching roof
        ''' bands. The Extension3 and Extension4 bands are declared much further down, so any code
        ''' that walks every extension must name all of these fields.
        ''' </summary>
        Public AgeBandMain As String            ' 255
        Public AgeBandExtension As String       ' 255
        Public AgeBandExtension2 As String      ' 255
        Public AgeBandRoof As String            ' 255
        Public AgeBandRoofExtension As String   ' 255
        Public AgeBandRoofExtension2 As String  ' 255
        ''' <summary>
        ''' Counts default to 0. NoOfStoreysExtension3 and NoOfStoreysExtension4 sit further down,
        ''' next to the later age bands.
        ''' </summary>
        Public NoOfStoreys As Integer           ' 0
        Public NoOfOpenChimneys As Integer      ' 0
        Public NoOfRooms As Integer             ' 0
        Public NoOfStoreysExtension As Integer      ' 0
        Public NoOfStoreysExtension2 As Integer     ' 0
        ''' <summary>
        ''' These flags are independent of the matching dimensions. The structure does not stop
        ''' BasementPresent being False while BasementFloorArea is non-zero, or the reverse.
        ''' </summary>
        Public BasementPresent As Boolean
        Public ConservatoryPresent As Boolean
        Public VentilationType As String        ' 255
        ''' <summary>
        ''' An Integer, so only whole percentages fit. A Double converted with CInt rounds half to
        ''' even: 62.5 becomes 62 and 63.5 becomes 64.
        ''' </summary>
        Public LELPercentage As Integer         ' 0
        ''' <summary>
        ''' PV information appears in several places: PVPresent and PVPercentage here, _PVPower
        ''' further down, and PVKnown with PVPower and its angle, orientation and shading, plus
        ''' second and third sets. No field is kept in step with another automatically.
        ''' </summary>
        Public PVPresent As Boolean
        Public PVPercentage As Integer          ' 0
        ''' <summary>
        ''' Construction and insulation text for the main, Extension and Extension2 walls and for
        ''' one alternative wall. The Extension3 and Extension4 wall fields, and the per-extension
        ''' alternative walls, appear later in the record.
        ''' </summary>
        Public WallConstructionMain As String           ' 255
        Public WallInsulationMain As String             ' 255
        Public WallConstructionExtension As String      ' 255
        Public WallInsulationExtension As String        ' 255
        Public WallConstructionExtension2 As String     ' 255
        Public WallInsulationExtension2 As String       ' 255
        Public WallLocationAlt As String                ' 255
        Public WallConstructionAlt As String            ' 255
        Public WallInsulationAlt As String              ' 255
        ''' <summary>
        ''' The only alternative-wall area in this early block. Each extension's alternative wall
        ''' has its own WallArea…Alt field later on.
        ''' </summary>
        Public WallAreaAlt As Double                    ' 0
        ''' <summary>
        ''' WindowAreaMain is a String, unlike the numbered WindowArea fields, which are Double. Any
        ''' arithmetic on it needs a conversion first.
        ''' </summary>
        Public WindowAreaMain As String             ' 255
        ''' <summary>
        ''' A whole-number percentage. The underscore-prefixed _DGPercentage further down is a
        ''' Double, so copying that value into this field goes through a narrowing conversion.
        ''' </summary>
        Public DoubleGlazingPercentageMain As Integer    ' 0
        Public DoubleGlazingInstalledMain As String      ' 255
        ''' <summary>
        ''' Twelve numbered slots stand in for an array. Location, type, area, rooflight flag,
        ''' orientation and the per-window glazing fields that share a suffix number together
        ''' describe one window, but only their names tie them together. Code that loops over
        ''' windows has to address each numbered field individually.
        ''' </summary>
        Public WindowLocation1 As String
        Public WindowLocation2 As String
        Public WindowLocation3 As String
        Public WindowLocation4 As String
        Public WindowLocation5 As String
        Public WindowLocation6 As String
        Public WindowLocation7 As String
        Public WindowLocation8 As String
        Public WindowLocation9 As String
        Public WindowLocation10 As String
        Public WindowLocation11 As String
        Public WindowLocation12 As String
        Public WindowType1 As String
        Public WindowType2 As String
        Public WindowType3 As String
        Public WindowType4 As String
        Public WindowType5 As String
        Public WindowType6 As String
        Public WindowType7 As String
        Public WindowType8 As String
        Public WindowType9 As String
        Public WindowType10 As String
        Public WindowType11 As String
        Public WindowType12 As String
        ''' <summary>
        ''' Window areas default to 0, so an unfilled slot adds nothing to any sum taken over all
        ''' twelve.
        ''' </summary>
        Public WindowArea1 As Double
        Public WindowArea2 As Double
        Public WindowArea3 As Double
        Public WindowArea4 As Double
        Public WindowArea5 As Double
        Public WindowArea6 As Double
        Public WindowArea7 As Double
        Public WindowArea8 As Double
        Public WindowArea9 As Double
        Public WindowArea10 As Double
        Public WindowArea11 As Double
        Public WindowArea12 As Double
        Public Rooflight1 As Boolean
        Public Rooflight2 As Boolean
        Public Rooflight3 As Boolean
        Public Rooflight4 As Boolean
        Public Rooflight5 As Boolean
        Public Rooflight6 As Boolean
        Public Rooflight7 As Boolean
        Public Rooflight8 As Boolean
        Public Rooflight9 As Boolean
        Public Rooflight10 As Boolean
        Public Rooflight11 As Boolean
        Public Rooflight12 As Boolean
        ''' <summary>
        ''' Roof construction and insulation values are all strings, including thickness. Turning a
        ''' thickness into a number needs a conversion that fails on text that isn't numeric.
        ''' </summary>
        Public RoofConstructionMain As String
        Public RoofInsulationTypeMain As String
        Public RoofInsulationThicknessMain As String
        Public RoofConstructionExtension As String
        Public RoofInsulationTypeExtension As String
        Public RoofInsulationThicknessExtension As String
        Public RoofConstructionExtension2 As String
        Public RoofInsulationTypeExtension2 As String
        Public RoofInsulationThicknessExtension2 As String
        Public DimensionType As String
        ''' <summary>
        ''' Only the main building has basement fields. Each floor carries area, height and
        ''' perimeter for ground through seventh, which is eight levels, followed by an area-only
        ''' roof level. Dimensions for a ninth storey have nowhere to go.
        ''' </summary>
        Public BasementFloorArea As Double
        Public BasementFloorHeight As Double
        Public BasementFloorPerimeter As Double
        Public GroundFloorArea As Double
        Public GroundFloorHeight As Double
        Public GroundFloorPerimeter As Double
        Public FirstFloorArea As Double
        Public FirstFloorHeight As Double
        Public FirstFloorPerimeter As Double
        Public SecondFloorArea As Double
        Public SecondFloorHeight As Double
        Public SecondFloorPerimeter As Double
        Public ThirdFloorArea As Double
        Public ThirdFloorHeight As Double
        Public ThirdFloorPerimeter As Double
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
        Public RoofFloorArea As Double
        ''' <summary>
        ''' The Extension block repeats the main building's floor pattern without basement fields:
        ''' ground to seventh each have area, height and perimeter, then an area-only roof floor.
        ''' </summary>
        Public GroundFloorAreaExtension As Double
        Public GroundFloorHeightExtension As Double
        Public GroundFloorPerimeterExtension As Double
        Public FirstFloorAreaExtension As Double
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
        Public RoofFloorAreaExtension As Double

        ''' <summary>
        ''' Extension2 uses the same 25-field floor pattern as Extension. Extension3 and Extension4
        ''' repeat it again further down.
        ''' </summary>
        Public GroundFloorAreaExtension2 As Double
        Public GroundFloorHeightExtension2 As Double
        Public GroundFloorPerimeterExtension2 As Double
        Public FirstFloorAreaExtension2 As Double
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
        Public RoofFloorAreaExtension2 As Double
        ''' <summary>
        ''' ConservatoryArea and ConservatoryPerimeter are Double, but ConservatoryHeight is a
        ''' String, so its value must be converted before it can be used in any calculation.
        ''' </summary>
        Public ConservatoryArea As Double
        Public ConservatoryHeight As String         ' 255
        Public ConservatoryPerimeter As Double
        Public ConservatoryDoubleGlazed As Boolean
        ''' <summary>
        ''' The corridor and floor-type values are text, the wall length is a Double, and the floor
        ''' level and storey count are Integers. All default to zero or Nothing.
        ''' </summary>
        Public BlockCorridorType As String      ' 255
        Public BlockWallLength As Double
        Public BlockFloorLevel As Integer
        Public BlockNoOfStoreys As Integer
        Public BlockFloorType As String         ' 255
        ''' <summary>
        ''' Heating type selections for the first heating system. A parallel set with the suffix _2
        ''' further down describes a second system. The two sets are independent copies, not shared
        ''' fields.
        ''' </summary>
        Public PrimaryHeatingType1 As String    ' 255
        Public PrimaryHeatingType2 As String    ' 255
        Public CHPFuel As String                ' 255
        Public BoilerSelect As String           ' 255
        Public BoilerManufacturer As String     ' 255
        Public BoilerModel As String            ' 255
        Public BoilerVersion As String          ' 255
        ''' <summary>
        ''' Starts at 0. The boiler record's Efficiency is also a Double, so it copies across
        ''' without conversion.
        ''' </summary>
        Public BoilerEfficiency As Double
        Public PrimaryHeatingType3 As String    ' 255
        Public PrimaryHeatingType4 As String            ' 255
        Public PrimaryHeatingEmitterType As String      ' 255
        Public MainsGasAvailable As Boolean
        Public MainsDistributionType As String  ' 255
        ''' <summary>
        ''' The CHP fraction and efficiencies default to 0, so a record without a CHP entry reads
        ''' zero for all three.
        ''' </summary>
        Public CHPfraction As Double
        Public CHPElectricalEfficiency As Double
        Public CHPHeatEfficiency As Double
        Public PrimaryHeatingControlType As String       ' 255
        Public SecondaryHeatingType1 As String  ' 255
        Public SecondaryHeatingType2 As String  ' 255
        ''' <summary>
        ''' CylinderSize is text. OtherCylinderSize, near the end of the record, is an Integer.
        ''' </summary>
        Public WaterHeatingType As String       ' 255
        Public CylinderSize As String           ' 255
        Public CylinderInsulationType As String         ' 255
        Public CylinderInsulationThickness As String    ' 255
        Public CylinderStatPresent As Boolean
        Public SolarHeatingPresent As Boolean
        ''' <summary>
        ''' Several flue and fan fields coexist: FlueType and FanAssistedPresent here, _FlueType and
        ''' _FanAssisted among the underscore fields, and FlueType_2 and FanAssistedPresent_2 for
        ''' the second system. Each is set separately.
        ''' </summary>
        Public FlueType As String               ' 255
        Public FanAssistedPresent As Boolean    ' 0
        Public MeterType As String              ' 255
        Public NoOfHeatedRooms As Integer       ' 0
        Public BoilerDatabaseVersion As String
        ''' <summary>
        ''' An Object like SurveyDate, so the same conversion rules apply when reading it as a date.
        ''' </summary>
        Public BoilerDatabaseDate As Object
        Public BoilerCode As Long

        Public AutoFanAssisted As Boolean      ' 0      True if a fan assisted condensing boiler with auto controls
        Public NoOfWarmAir As Integer          ' 0      >0 if a warm air boiler
        ''' <summary>
        ''' The type does not limit the value to the listed rows. Any Integer can be stored, and a
        ''' new record reads 0, which is none of 1, 2 or 5.
        ''' </summary>
        Public PrimaryHeatingGroup As Integer   ' 0      1, 2 or 5 to specify the table row of the boiler

        Public CondensingBoiler As Boolean     ' 0      True if a condensing boiler

        Public HeatingCodePrimary As Long         ' 0     Rd/SAP 2005 Primary Heating Code prior to introduction of floor heating
        Public FuelCodePrimary As Long            ' 0     Rd/SAP 2005 Primary Fuel Code prior to introduction of floor heating
        ''' <summary>
        ''' The controls, secondary and water codes are single Long values here. In HeatingValues
        ''' only the primary-side codes are arrays, and the secondary and water codes stay scalars,
        ''' which matches this record having _2 variants only for primary fields.
        ''' </summary>
        Public HeatingCodeControls As Long        ' 0
        Public HeatingCodeSecondary As Long       ' 0
        Public FuelCodeSecondary As Long          ' 0
        Public HeatingCodeWater As Long           ' 0
        Public FuelCodeWater As Long              ' 0
        Public WaterHeatingFuel As String       ' 255    text string containing water heating fuel type
        ''' <summary>
        ''' _StoreVolume and _StoreInsulationThickness are Doubles. GasBoilerRecord holds
        ''' StoreVolume as a Double but StoreInsulationThickness as an Integer. Copying Integer to
        ''' Double is widening and loses nothing, while the reverse rounds half to even.
        ''' </summary>
        Public _StoreType As String             ' 255
        Public _StoreVolume As Double           ' 255
        Public _StoreInsulationType As String   ' 255
        Public _StoreInsulationThickness As Double
        ''' <summary>
        ''' The year and main type are strings, matching the boiler record. However, _Combi,
        ''' _AutoCombi, _StorageCombi and _FanAssisted are Booleans, while the boiler record keeps
        ''' condensing and fan assistance as text, so these values can't be copied straight across.
        ''' </summary>
        Public _LastYearOfManufacture As String
        Public _MainType As String
        Public _AutoCombi As Boolean
        Public _StorageCombi As Boolean
        Public _Combi As Boolean
        Public _FlueType As String
        Public _FanAssisted As Boolean
        Public ApplySecondaryGlazing As Boolean
        ''' <summary>
        ''' The value fields are Double. SAPrating and EIRating are Integers, but DERrating and
        ''' TERRating are Doubles. Turning 64.5 into an Integer rating with CInt gives 64 because of
        ''' round-half-to-even, whereas the DER and TER ratings keep any fraction.
        ''' </summary>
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
        ''' <summary>
        ''' Cost, primary energy and CO2 totals with their per-square-metre versions. EnergyCostM2
        ''' and CO2EmissionsKG are declared further down among the roof and floor fields, but code
        ''' reaches them by name, so their position has no effect on ordinary use.
        ''' </summary>
        Public EnergyCost As Double
        Public PrimaryEnergy As Double
        Public PrimaryEnergyM2 As Double
        Public CO2Emissions As Double
        Public CO2EmissionsM2 As Double
        ''' <summary>
        ''' The underscore-prefixed percentages are Doubles. The later PercentDraughtStripped
        ''' without an underscore is an Integer, so the two can differ after a fractional value is
        ''' stored in one.
        ''' </summary>
        Public _DGPercentage As Double
        Public _SGPercentage As Double
        Public _PercentDraughtStripped As Double
        Public _AverageWindowUValue As Double
        ' Not in database but in RdSAP paper form
        Public TransactionType As String
        ''' <summary>
        ''' The paper-form fields are plain strings and one Boolean, with no defaults beyond Nothing
        ''' and False.
        ''' </summary>
        Public ConservatoryType As String
        Public TerrainType As String
        Public WTPresent As Boolean
        ''' <summary>
        ''' Floor construction and insulation text for the basement, ground and first floors and for
        ''' ground floors of Extension and Extension2. The Extension3 and Extension4 versions come
        ''' later, next to their evidence fields.
        ''' </summary>
        Public BasementFloorInsulation As String
        Public GroundFloorConstruction As String
        Public GroundFloorInsulation As String
        Public FirstFloorInsulation As String
        Public GroundFloorConstructionExtension As String
        Public GroundFloorInsulationExtension As String
        Public GroundFloorConstructionExtension2 As String
        Public GroundFloorInsulationExtension2 As String
        ' Obsolete
        Public RoomsInRoofInsulationTypeMain As String
        ''' <summary>
        ''' Fields under the Obsolete heading still take part in every copy of the record. Any code
        ''' that names one stops compiling if the field is removed.
        ''' </summary>
        Public RoomsInRoofInsulationThicknessMain As String
        Public RoomsInRoofInsulationTypeExtension As String
        Public RoomsInRoofInsulationThicknessExtension As String
        Public RoomsInRoofInsulationTypeExtension2 As String
        Public RoomsInRoofInsulationThicknessExtension2 As String
        Public DoubleGlazingTypeMain As String
        Public DoubleGlazingMultipleMain As Boolean
        ''' <summary>
        ''' RoofAccess and RoofInsulationExtra flags per section default to False. The Extension3
        ''' and Extension4 flags sit with the other Extension3 and Extension4 roof fields.
        ''' </summary>
        Public RoofAccessMain As Boolean
        Public RoofAccessExtension As Boolean
        Public RoofAccessExtension2 As Boolean
        Public RoofInsulationExtraMain As Boolean
        Public RoofInsulationExtraExtension As Boolean
        Public RoofInsulationExtraExtension2 As Boolean
        ' Added in Feb 2005 update
        Public WelshEPC As Boolean
        ''' <summary>
        ''' The regional flags are separate Booleans that sit alongside WelshEPC. Nothing prevents
        ''' more than one of them being True at once.
        ''' </summary>
        Public ScotlandCR As Boolean
        Public ScotlandER As Boolean
        ' Added in RdSAP2005 v9.90
        Public PrimaryHeatingType2RDSAP As String
        Public WaterHeatingTypeRDSAP As String
        ''' <summary>
        ''' Evidence strings follow the same main, Extension, Extension2 and Alt layout as the
        ''' insulation fields they accompany.
        ''' </summary>
        Public WallInsulationEvidenceMain As String
        Public WallInsulationEvidenceExtension As String
        Public WallInsulationEvidenceExtension2 As String
        Public WallInsulationEvidenceAlt As String
        Public BasementFloorInsulationEvidence As String
        Public GroundFloorInsulationEvidence As String
        Public FirstFloorInsulationEvidence As String
        Public GroundFloorInsulationEvidenceExtension As String
        Public GroundFloorInsulationEvidenceExtension2 As String
        Public RoofInsulationEvidenceMain As String
        Public RoofInsulationEvidenceExtension As String
        Public RoofInsulationEvidenceExtension2 As String
        Public RoomsInRoofInsulationEvidenceMain As String
        Public RoomsInRoofInsulationEvidenceExtension As String
        Public RoomsInRoofInsulationEvidenceExtension2 As String
        ''' <summary>
        ''' _PVPower is separate from the later PVPower. Both are Doubles, and nothing keeps them
        ''' equal.
        ''' </summary>
        Public _PVPower As Double                   ' 0
        ''' <summary>
        ''' The underscore wall U-values are stored results. The later WallUValueMain and related
        ''' fields without underscores are paired with Known flags, so two U-value fields exist for
        ''' each wall section.
        ''' </summary>
        Public _WallUValueMain As Double            ' 0
        Public _WallUValueExtension As Double       ' 0
        Public _WallUValueExtension2 As Double      ' 0
        Public _WallUValueAlt As Double             ' 0
        ''' <summary>
        ''' The three glazing flags are independent Booleans, so the type allows any combination,
        ''' including more than one being True.
        ''' </summary>
        Public _TripleGlazed As Boolean
        Public _DoubleGlazed As Boolean
        Public _SecondaryGlazed As Boolean
        ''' <summary>
        ''' Roof area, roof U-value, roof-wall area, ceiling U-value and roof-wall U-value each come
        ''' in main, Extension and Extension2 forms. The Extension3 and Extension4 versions follow
        ''' the other underscore fields near the end.
        ''' </summary>
        Public _RoofArea As Double                  ' 0
        Public _RoofAreaExtension As Double         ' 0
        Public _RoofAreaExtension2 As Double        ' 0
        Public _RoofUValue As Double                ' 0
        Public _RoofUValueExtension As Double       ' 0
        Public _RoofUValueExtension2 As Double      ' 0
        Public _RoofWallArea As Double              ' 0
        Public _RoofWallAreaExtension As Double     ' 0
        Public _RoofWallAreaExtension2 As Double    ' 0
        Public _RoofCeilingUValue As Double         ' 0
        Public _RoofCeilingUValueExtension As Double        ' 0
        Public _RoofCeilingUValueExtension2 As Double       ' 0
        Public _RoofWallUValue As Double            ' 0
        Public _RoofWallUValueExtension As Double   ' 0
        Public _RoofWallUValueExtension2 As Double  ' 0
        Public EDVersion As String                  ' 0
        ''' <summary>
        ''' An Object, read with the same conversions as the other date-like fields.
        ''' </summary>
        Public EDDate As Object
        Public RPD As Integer                       ' 0      Representative Property Date

        ''' <summary>
        ''' Ten fixed Long slots rather than an array. Code that checks which addenda apply has to
        ''' test each one, and a slot holding 0 counts as empty.
        ''' </summary>
        Public Addenda1 As Long                     ' 0 if no Addendum apply
        Public Addenda2 As Long                     ' 0
        Public Addenda3 As Long                     ' 0
        Public Addenda4 As Long                     ' 0
        Public Addenda5 As Long                     ' 0
        Public Addenda6 As Long                     ' 0
        Public Addenda7 As Long                     ' 0
        Public Addenda8 As Long                     ' 0
        Public Addenda9 As Long                     ' 0
        Public Addenda10 As Long                    ' 0

        ''' <summary>
        ''' These case and water values for the first boiler have _2 counterparts further down for
        ''' the second system.
        ''' </summary>
        Public _BoilerECase As Double
        Public _BoilerEWater As Double
        Public _TimerPresent As Boolean
        ''' <summary>
        ''' RHI space and water heating figures are Doubles that default to 0.
        ''' </summary>
        Public RHISpaceHeating As Double
        Public RHIWaterHeating As Double

        Public ElectricImmersionOffPeak As Boolean
        ''' <summary>
        ''' These Extension3 and Extension4 additions continue the pattern of the earlier age-band
        ''' and storey fields, but in a separate block. A loop over extensions must include both
        ''' places.
        ''' </summary>
        Public AgeBandExtension3 As String          ' 255
        Public AgeBandExtension4 As String          ' 255
        Public AgeBandRoofExtension3 As String      ' 255
        Public AgeBandRoofExtension4 As String      ' 255
        Public NoOfStoreysExtension3 As Integer     ' 0
        Public NoOfStoreysExtension4 As Integer     ' 0

        Public FixedAirConditioningPresent As Boolean
        ''' <summary>
        ''' The light counts are Integers kept separately from LELPercentage. The structure does not
        ''' derive one from the others.
        ''' </summary>
        Public NoOfLights As Integer            ' 0
        Public NoOfLEL As Integer               ' 0
        ''' <summary>
        ''' The first of three PV arrays. PVPower2 and PVPower3, with their angle, orientation and
        ''' shading, appear further down with the same field types.
        ''' </summary>
        Public PVKnown As Boolean
        Public PVPower As Double                ' 0
        Public PVOrientation As String          ' 255
        Public PVAngle As String                ' 255
        Public PVShading As String              ' 255
        ''' <summary>
        ''' Extension3 and Extension4 wall construction, insulation and evidence, matching the
        ''' earlier walls' field types.
        ''' </summary>
        Public WallConstructionExtension3 As String     ' 255
        Public WallInsulationExtension3 As String       ' 255
        Public WallInsulationEvidenceExtension3 As String
        Public WallConstructionExtension4 As String     ' 255
        Public WallInsulationExtension4 As String       ' 255
        Public WallInsulationEvidenceExtension4 As String
        Public GroundFloorConstructionExtension3 As String
        Public GroundFloorInsulationExtension3 As String
        Public GroundFloorInsulationEvidenceExtension3 As String
        Public GroundFloorConstructionExtension4 As String
        Public GroundFloorInsulationExtension4 As String
        Public GroundFloorInsulationEvidenceExtension4 As String
        ''' <summary>
        ''' Extension3 and Extension4 roof fields follow the order construction, access, insulation
        ''' type, thickness, extra and evidence, with Booleans for access and extra.
        ''' </summary>
        Public RoofConstructionExtension3 As String
        Public RoofAccessExtension3 As Boolean
        Public RoofInsulationTypeExtension3 As String
        Public RoofInsulationThicknessExtension3 As String
        Public RoofInsulationExtraExtension3 As Boolean
        Public RoofInsulationEvidenceExtension3 As String
        Public RoofConstructionExtension4 As String
        Public RoofAccessExtension4 As Boolean
        Public RoofInsulationTypeExtension4 As String
        Public RoofInsulationThicknessExtension4 As String
        Public RoofInsulationExtraExtension4 As Boolean
        Public RoofInsulationEvidenceExtension4 As String
        Public RoomsInRoofInsulationTypeExtension3 As String
        Public RoomsInRoofInsulationThicknessExtension3 As String
        Public RoomsInRoofInsulationEvidenceExtension3 As String
        Public RoomsInRoofInsulationTypeExtension4 As String
        Public RoomsInRoofInsulationThicknessExtension4 As String
        Public RoomsInRoofInsulationEvidenceExtension4 As String
        ''' <summary>
        ''' Extension3 floor dimensions use the same 25-field layout as the other extensions: ground
        ''' to seventh with area, height and perimeter, then a roof floor area.
        ''' </summary>
        Public GroundFloorAreaExtension3 As Double
        Public GroundFloorHeightExtension3 As Double
        Public GroundFloorPerimeterExtension3 As Double
        Public FirstFloorAreaExtension3 As Double
        Public FirstFloorHeightExtension3 As Double
        Public FirstFloorPerimeterExtension3 As Double
        Public SecondFloorAreaExtension3 As Double
        Public SecondFloorHeightExtension3 As Double
        Public SecondFloorPerimeterExtension3 As Double
        Public ThirdFloorAreaExtension3 As Double
        Public ThirdFloorHeightExtension3 As Double
        Public ThirdFloorPerimeterExtension3 As Double
        Public FourthFloorAreaExtension3 As Double
        Public FourthFloorHeightExtension3 As Double
        Public FourthFloorPerimeterExtension3 As Double
        Public FifthFloorAreaExtension3 As Double
        Public FifthFloorHeightExtension3 As Double
        Public FifthFloorPerimeterExtension3 As Double
        Public SixthFloorAreaExtension3 As Double
        Public SixthFloorHeightExtension3 As Double
        Public SixthFloorPerimeterExtension3 As Double
        Public SeventhFloorAreaExtension3 As Double
        Public SeventhFloorHeightExtension3 As Double
        Public SeventhFloorPerimeterExtension3 As Double
        Public RoofFloorAreaExtension3 As Double

        ''' <summary>
        ''' Extension4 repeats the identical 25-field floor layout.
        ''' </summary>
        Public GroundFloorAreaExtension4 As Double
        Public GroundFloorHeightExtension4 As Double
        Public GroundFloorPerimeterExtension4 As Double
        Public FirstFloorAreaExtension4 As Double
        Public FirstFloorHeightExtension4 As Double
        Public FirstFloorPerimeterExtension4 As Double
        Public SecondFloorAreaExtension4 As Double
        Public SecondFloorHeightExtension4 As Double
        Public SecondFloorPerimeterExtension4 As Double
        Public ThirdFloorAreaExtension4 As Double
        Public ThirdFloorHeightExtension4 As Double
        Public ThirdFloorPerimeterExtension4 As Double
        Public FourthFloorAreaExtension4 As Double
        Public FourthFloorHeightExtension4 As Double
        Public FourthFloorPerimeterExtension4 As Double
        Public FifthFloorAreaExtension4 As Double
        Public FifthFloorHeightExtension4 As Double
        Public FifthFloorPerimeterExtension4 As Double
        Public SixthFloorAreaExtension4 As Double
        Public SixthFloorHeightExtension4 As Double
        Public SixthFloorPerimeterExtension4 As Double
        Public SeventhFloorAreaExtension4 As Double
        Public SeventhFloorHeightExtension4 As Double
        Public SeventhFloorPerimeterExtension4 As Double
        Public RoofFloorAreaExtension4 As Double
        ''' <summary>
        ''' The _2 fields describe a second primary heating system with the same roles as the
        ''' unsuffixed fields. They are typed identically except where noted, so a value can be
        ''' copied between the two sets field by field.
        ''' </summary>
        Public PrimaryHeatingType1_2 As String          ' 53
        Public PrimaryHeatingType2_2 As String          ' 255
        Public BoilerSelect_2 As String          ' 53
        Public BoilerManufacturer_2 As String    ' 255
        Public BoilerModel_2 As String           ' 255
        Public BoilerVersion_2 As String         ' 255
        Public BoilerEfficiency_2 As Double      ' 0
        Public PrimaryHeatingType3_2 As String   ' 105
        Public PrimaryHeatingType4_2 As String    ' 105 changed from 255
        Public PrimaryHeatingControlType_2 As String     ' 255
        Public PrimaryHeatingEmitterType_2 As String     ' 255
        Public FlueType_2 As String              ' 255
        Public FanAssistedPresent_2 As Boolean   ' 0
        ''' <summary>
        ''' BoilerDHWOnly_2 and BoilerFraction_2 belong only to the second system. HeatingSeparate
        ''' matches fHeatingSeparate in HeatingValues.
        ''' </summary>
        Public BoilerDHWOnly_2 As Boolean
        Public BoilerFraction_2 As Double
        Public HeatingSeparate As Boolean
        ''' <summary>
        ''' Second-system codes are Long and Integer, like the first. They line up with the arrays
        ''' in HeatingValues, where the second element can hold these values.
        ''' </summary>
        Public HeatingCodePrimary_2 As Long
        Public FuelCodePrimary_2 As Long
        Public HeatingCodeControls_2 As Long
        Public BoilerCode_2 As Long
        Public PrimaryHeatingGroup_2 As Integer
        Public AutoFanAssisted_2 As Boolean
        Public NoOfWarmAir_2 As Integer
        Public CondensingBoiler_2 As Boolean
        ''' <summary>
        ''' Second-system store fields, with the same mix of Double volume and Double thickness as
        ''' the first system's store fields.
        ''' </summary>
        Public _StoreType_2 As String            ' 105
        Public _StoreVolume_2 As Double          ' 105
        Public _StoreInsulationType_2 As String  ' 105
        Public _StoreInsulationThickness_2 As Double
        Public _LastYearOfManufacture_2 As String
        Public _MainType_2 As String
        Public _AutoCombi_2 As Boolean
        Public _StorageCombi_2 As Boolean
        Public _Combi_2 As Boolean
        Public _FlueType_2 As String
        Public _FanAssisted_2 As Boolean
        Public _BoilerECase_2 As Double
        Public _BoilerEWater_2 As Double
        ''' <summary>
        ''' Ground floor type text for each section. The underscore-prefixed _FloorTypeExtension
        ''' fields further down are a separate set and are not kept in step with these.
        ''' </summary>
        Public GroundFloorType As String        ' 255
        Public GroundFloorTypeExtension As String       ' 255
        Public GroundFloorTypeExtension2 As String      ' 255
        Public GroundFloorTypeExtension3 As String      ' 255
        Public GroundFloorTypeExtension4 As String      ' 255
        ''' <summary>
        ''' Hot-water-only source details: text for the source, fuel, charging and distribution,
        ''' Doubles for efficiencies and fraction, and Long codes that match lngDHWOnlyHeatingCode
        ''' and lngDHWOnlyFuelCode in HeatingValues.
        ''' </summary>
        Public DHWOnlySource As String
        Public DHWOnlyFuel As String
        Public DHWOnlyHeatEfficiency As Double
        Public DHWOnlyFraction As Double
        Public DHWOnlyElectricalEfficiency As Double
        Public DHWOnlyHeatingCode As Long
        Public DHWOnlyFuelCode As Long
        Public DHWOnlyCharging As String
        Public DHWOnlyMainsDistributionType As String
        Public RoomsInRoofWallInsulationThicknessMain As String
        Public RoomsInRoofWallInsulationThicknessExtension As String
        Public RoomsInRoofWallInsulationThicknessExtension2 As String
        Public RoomsInRoofWallInsulationThicknessExtension3 As String
        Public RoomsInRoofWallInsulationThicknessExtension4 As String
        ''' <summary>
        ''' Service provision and vessel text for each system. HeatingValues holds the same pair as
        ''' strServiceProvision and strHWVessel arrays.
        ''' </summary>
        Public _ServiceProvision As String
        Public _HWVessel As String
        Public _ServiceProvision_2 As String
        Public _HWVessel_2 As String
        ''' <summary>
        ''' These underscore strings have near-twins without the underscore further down, such as
        ''' GroundFloorInsulationThickness. Both sets are Strings with almost the same names, so a
        ''' typo can silently read the wrong one.
        ''' </summary>
        Public _GroundFloorInsulationThickness As String
        Public _GroundFloorInsulationThicknessExtension As String
        Public _GroundFloorInsulationThicknessExtension2 As String
        Public _GroundFloorInsulationThicknessExtension3 As String
        Public _GroundFloorInsulationThicknessExtension4 As String
        ''' <summary>
        ''' Extension3 and Extension4 versions of the underscore U-value and area results declared
        ''' earlier for the other sections.
        ''' </summary>
        Public _WallUValueExtension3 As Double      ' 0
        Public _WallUValueExtension4 As Double      ' 0
        Public _RoofAreaExtension3 As Double        ' 0
        Public _RoofAreaExtension4 As Double        ' 0
        Public _RoofUValueExtension3 As Double      ' 0
        Public _RoofUValueExtension4 As Double      ' 0
        Public _RoofCeilingUValueExtension3 As Double       ' 0
        Public _RoofCeilingUValueExtension4 As Double       ' 0
        Public _RoofWallAreaExtension3 As Double    ' 0
        Public _RoofWallAreaExtension4 As Double    ' 0
        Public _RoofWallUValueExtension3 As Double  ' 0
        Public _RoofWallUValueExtension4 As Double  ' 0
        Public _ConservatoryPercentage As Double    ' 0
        Public _DoorPercentage As Double            ' 0
        ''' <summary>
        ''' _DGPercentage_D and _DGPercentage_O are Doubles kept alongside _DGPercentage, with no
        ''' stated link between them.
        ''' </summary>
        Public _DGPercentage_D As Double            ' 0
        Public _DGPercentage_O As Double            ' 0
        Public _FloorTypeExtension As String    ' 255
        Public _FloorTypeExtension2 As String   ' 255
        Public _FloorTypeExtension3 As String   ' 255
        Public _FloorTypeExtension4 As String   ' 255
        Public ElectricImmersionSeparateCylinder As Boolean
        ''' <summary>
        ''' Heat source text, plus a third dwelling type and the first-floor type, all defaulting to
        ''' Nothing.
        ''' </summary>
        Public _HeatSource As String            ' 255
        Public DwellingType3 As String          ' 255
        Public FirstFloorType As String         ' 255

        ' Members the program (004) reads and writes, with the shape of the 9.91 data.
        Public WallDryLiningPresentMain As Boolean
        ''' <summary>
        ''' Each wall section from here on follows one pattern: a Known flag, a U-value, evidence
        ''' text, insulation thickness text, a thickness-known flag with a thickness, and a
        ''' dry-lining flag. A U-value or thickness of 0 can't show whether the value is unknown or
        ''' truly zero, so the paired Known flag is the only field that tells the two apart.
        ''' </summary>
        Public WallUValueKnownAlt As Boolean
        Public WallUValueAlt As Double
        Public WallUValueEvidenceAlt As String
        Public WallInsulationThicknessAlt As String
        Public WallThicknessKnownAlt As Boolean
        Public WallThicknessAlt As Double
        Public WallDryLiningPresentAlt As Boolean
        Public WallShelteredAlt As Boolean
        ''' <summary>
        ''' The Extension wall uses the same known, value, evidence, thickness and dry-lining
        ''' pattern as the Alt wall.
        ''' </summary>
        Public WallUValueKnownExtension As Boolean
        Public WallUValueExtension As Double
        Public WallUValueEvidenceExtension As String
        Public WallInsulationThicknessExtension As String
        Public WallThicknessKnownExtension As Boolean
        Public WallThicknessExtension As Double
        Public WallDryLiningPresentExtension As Boolean
        ''' <summary>
        ''' Each extension also has its own alternative wall, with construction, insulation, the
        ''' same U-value and thickness group, and its own area field.
        ''' </summary>
        Public WallConstructionExtensionAlt As String
        Public WallInsulationExtensionAlt As String
        Public WallUValueKnownExtensionAlt As Boolean
        Public WallUValueExtensionAlt As Double
        Public WallUValueEvidenceExtensionAlt As String
        Public WallInsulationThicknessExtensionAlt As String
        Public WallInsulationEvidenceExtensionAlt As String
        Public WallThicknessKnownExtensionAlt As Boolean
        Public WallThicknessExtensionAlt As Double
        Public WallAreaExtensionAlt As Double
        Public WallDryLiningPresentExtensionAlt As Boolean
        ''' <summary>
        ''' Extension2 and its alternative wall repeat the pattern. Extension3 and Extension4 follow
        ''' with identical field types.
        ''' </summary>
        Public WallUValueKnownExtension2 As Boolean
        Public WallUValueExtension2 As Double
        Public WallUValueEvidenceExtension2 As String
        Public WallInsulationThicknessExtension2 As String
        Public WallThicknessKnownExtension2 As Boolean
        Public WallThicknessExtension2 As Double
        Public WallDryLiningPresentExtension2 As Boolean
        Public WallConstructionExtension2Alt As String
        Public WallInsulationExtension2Alt As String
        Public WallUValueKnownExtension2Alt As Boolean
        Public WallUValueExtension2Alt As Double
        Public WallUValueEvidenceExtension2Alt As String
        Public WallInsulationThicknessExtension2Alt As String
        Public WallInsulationEvidenceExtension2Alt As String
        Public WallThicknessKnownExtension2Alt As Boolean
        Public WallThicknessExtension2Alt As Double
        Public WallAreaExtension2Alt As Double
        Public WallDryLiningPresentExtension2Alt As Boolean
        Public WallUValueKnownExtension3 As Boolean
        Public WallUValueExtension3 As Double
        Public WallUValueEvidenceExtension3 As String
        Public WallInsulationThicknessExtension3 As String
        Public WallThicknessKnownExtension3 As Boolean
        Public WallThicknessExtension3 As Double
        Public WallDryLiningPresentExtension3 As Boolean
        Public WallConstructionExtension3Alt As String
        Public WallInsulationExtension3Alt As String
        Public WallUValueKnownExtension3Alt As Boolean
        Public WallUValueExtension3Alt As Double
        Public WallUValueEvidenceExtension3Alt As String
        Public WallInsulationThicknessExtension3Alt As String
        Public WallInsulationEvidenceExtension3Alt As String
        Public WallThicknessKnownExtension3Alt As Boolean
        Public WallThicknessExtension3Alt As Double
        Public WallAreaExtension3Alt As Double
        Public WallDryLiningPresentExtension3Alt As Boolean
        Public WallUValueKnownExtension4 As Boolean
        Public WallUValueExtension4 As Double
        Public WallUValueEvidenceExtension4 As String
        Public WallInsulationThicknessExtension4 As String
        Public WallThicknessKnownExtension4 As Boolean
        Public WallThicknessExtension4 As Double
        Public WallDryLiningPresentExtension4 As Boolean
        Public WallConstructionExtension4Alt As String
        Public WallInsulationExtension4Alt As String
        Public WallUValueKnownExtension4Alt As Boolean
        Public WallUValueExtension4Alt As Double
        Public WallUValueEvidenceExtension4Alt As String
        Public WallInsulationThicknessExtension4Alt As String
        Public WallInsulationEvidenceExtension4Alt As String
        Public WallThicknessKnownExtension4Alt As Boolean
        Public WallThicknessExtension4Alt As Double
        Public WallAreaExtension4Alt As Double
        Public WallDryLiningPresentExtension4Alt As Boolean
        ''' <summary>
        ''' Whole-dwelling glazing values with a Known flag, followed by twelve per-window sets
        ''' numbered to match the window slots. Each U-value and g-value defaults to 0, so the
        ''' matching Known flag decides whether a value is meaningful.
        ''' </summary>
        Public DoubleGlazingValuesKnown As Boolean
        Public DoubleGlazingUValue As Double
        Public DoubleGlazingGValue As Double
        Public DoubleGlazingSource As String
        ''' <summary>
        ''' Orientation text for window slots 1 to 12.
        ''' </summary>
        Public WindowOrientation1 As String
        Public WindowOrientation2 As String
        Public WindowOrientation3 As String
        Public WindowOrientation4 As String
        Public WindowOrientation5 As String
        Public WindowOrientation6 As String
        Public WindowOrientation7 As String
        Public WindowOrientation8 As String
        Public WindowOrientation9 As String
        Public WindowOrientation10 As String
        Public WindowOrientation11 As String
        Public WindowOrientation12 As String
        ''' <summary>
        ''' Per-window Known flags. Each one governs the U-value, g-value and source that share its
        ''' suffix number.
        ''' </summary>
        Public DoubleGlazingValuesKnown1 As Boolean
        Public DoubleGlazingValuesKnown2 As Boolean
        Public DoubleGlazingValuesKnown3 As Boolean
        Public DoubleGlazingValuesKnown4 As Boolean
        Public DoubleGlazingValuesKnown5 As Boolean
        Public DoubleGlazingValuesKnown6 As Boolean
        Public DoubleGlazingValuesKnown7 As Boolean
        Public DoubleGlazingValuesKnown8 As Boolean
        Public DoubleGlazingValuesKnown9 As Boolean
        Public DoubleGlazingValuesKnown10 As Boolean
        Public DoubleGlazingValuesKnown11 As Boolean
        Public DoubleGlazingValuesKnown12 As Boolean
        ''' <summary>
        ''' Per-window U-values for slots 1 to 12, defaulting to 0.
        ''' </summary>
        Public DoubleGlazingUValue1 As Double
        Public DoubleGlazingUValue2 As Double
        Public DoubleGlazingUValue3 As Double
        Public DoubleGlazingUValue4 As Double
        Public DoubleGlazingUValue5 As Double
        Public DoubleGlazingUValue6 As Double
        Public DoubleGlazingUValue7 As Double
        Public DoubleGlazingUValue8 As Double
        Public DoubleGlazingUValue9 As Double
        Public DoubleGlazingUValue10 As Double
        Public DoubleGlazingUValue11 As Double
        Public DoubleGlazingUValue12 As Double
        ''' <summary>
        ''' Per-window g-values for slots 1 to 12, defaulting to 0.
        ''' </summary>
        Public DoubleGlazingGValue1 As Double
        Public DoubleGlazingGValue2 As Double
        Public DoubleGlazingGValue3 As Double
        Public DoubleGlazingGValue4 As Double
        Public DoubleGlazingGValue5 As Double
        Public DoubleGlazingGValue6 As Double
        Public DoubleGlazingGValue7 As Double
        Public DoubleGlazingGValue8 As Double
        Public DoubleGlazingGValue9 As Double
        Public DoubleGlazingGValue10 As Double
        Public DoubleGlazingGValue11 As Double
        Public DoubleGlazingGValue12 As Double
        ''' <summary>
        ''' Per-window source text for slots 1 to 12.
        ''' </summary>
        Public DoubleGlazingSource1 As String
        Public DoubleGlazingSource2 As String
        Public DoubleGlazingSource3 As String
        Public DoubleGlazingSource4 As String
        Public DoubleGlazingSource5 As String
        Public DoubleGlazingSource6 As String
        Public DoubleGlazingSource7 As String
        Public DoubleGlazingSource8 As String
        Public DoubleGlazingSource9 As String
        Public DoubleGlazingSource10 As String
        Public DoubleGlazingSource11 As String
        Public DoubleGlazingSource12 As String
        ''' <summary>
        ''' An Integer, unlike _PercentDraughtStripped. A converted 37.5 becomes 38 and 36.5 becomes
        ''' 36, because CInt rounds half to even.
        ''' </summary>
        Public PercentDraughtStripped As Integer
        ''' <summary>
        ''' Door counts and the door U-value are stored independently. The types do not require
        ''' NoOfInsulatedDoors to stay at or below NoOfDoors.
        ''' </summary>
        Public NoOfDoors As Integer
        Public NoOfInsulatedDoors As Integer
        Public DoorsUValue As Double
        Public DoorsInsulationEvidence As String
        ''' <summary>
        ''' Main ground floor U-value group: Known flag, value, evidence and thickness text. The
        ''' exposed-floor fields that follow carry a level, type, insulation, evidence and their own
        ''' Known flag with a value.
        ''' </summary>
        Public GroundFloorUValueKnown As Boolean
        Public GroundFloorUValue As Double
        Public GroundFloorUValueEvidence As String
        Public GroundFloorInsulationThickness As String
        Public ExposedFloorLevel As Integer
        Public ExposedFloorType As String
        Public ExposedFloorInsulation As String
        Public ExposedFloorInsulationEvidence As String
        Public ExposedFloorUValueKnown As Boolean
        Public ExposedFloorUValue As Double
        Public ExposedFloorUValueEvidence As String
        ''' <summary>
        ''' Extension floors repeat the ground and exposed floor group. The same set follows for
        ''' Extension2, Extension3 and Extension4.
        ''' </summary>
        Public GroundFloorUValueKnownExtension As Boolean
        Public GroundFloorUValueExtension As Double
        Public GroundFloorUValueEvidenceExtension As String
        Public GroundFloorInsulationThicknessExtension As String
        Public ExposedFloorLevelExtension As Integer
        Public ExposedFloorTypeExtension As String
        Public ExposedFloorInsulationExtension As String
        Public ExposedFloorInsulationEvidenceExtension As String
        Public ExposedFloorUValueKnownExtension As Boolean
        Public ExposedFloorUValueExtension As Double
        Public ExposedFloorUValueEvidenceExtension As String
        Public GroundFloorUValueKnownExtension2 As Boolean
        Public GroundFloorUValueExtension2 As Double
        Public GroundFloorUValueEvidenceExtension2 As String
        Public GroundFloorInsulationThicknessExtension2 As String
        Public ExposedFloorLevelExtension2 As Integer
        Public ExposedFloorTypeExtension2 As String
        Public ExposedFloorInsulationExtension2 As String
        Public ExposedFloorInsulationEvidenceExtension2 As String
        Public ExposedFloorUValueKnownExtension2 As Boolean
        Public ExposedFloorUValueExtension2 As Double
        Public ExposedFloorUValueEvidenceExtension2 As String
        Public GroundFloorUValueKnownExtension3 As Boolean
        Public GroundFloorUValueExtension3 As Double
        Public GroundFloorUValueEvidenceExtension3 As String
        Public GroundFloorInsulationThicknessExtension3 As String
        Public ExposedFloorLevelExtension3 As Integer
        Public ExposedFloorTypeExtension3 As String
        Public ExposedFloorInsulationExtension3 As String
        Public ExposedFloorInsulationEvidenceExtension3 As String
        Public ExposedFloorUValueKnownExtension3 As Boolean
        Public ExposedFloorUValueExtension3 As Double
        Public ExposedFloorUValueEvidenceExtension3 As String
        Public GroundFloorUValueKnownExtension4 As Boolean
        Public GroundFloorUValueExtension4 As Double
        Public GroundFloorUValueEvidenceExtension4 As String
        Public GroundFloorInsulationThicknessExtension4 As String
        Public ExposedFloorLevelExtension4 As Integer
        Public ExposedFloorTypeExtension4 As String
        Public ExposedFloorInsulationExtension4 As String
        ''' <summary>
        ''' Sits between the Extension4 exposed-floor fields but is a result value. Fields are
        ''' reached by name, so where it is declared does not change how it is read or written.
        ''' </summary>
        Public CO2EmissionsKG As Double
        Public ExposedFloorInsulationEvidenceExtension4 As String
        Public ExposedFloorUValueKnownExtension4 As Boolean
        Public ExposedFloorUValueExtension4 As Double
        Public ExposedFloorUValueEvidenceExtension4 As String
        ''' <summary>
        ''' Roof U-value groups, each with a Known flag, a value and evidence text, run for the main
        ''' building through Extension4. EnergyCostM2 is declared in the middle of them.
        ''' </summary>
        Public RoofUValueKnownMain As Boolean
        Public RoofUValueMain As Double
        Public RoofUValueEvidenceMain As String
        Public RoofUValueKnownExtension As Boolean
        Public RoofUValueExtension As Double
        Public RoofUValueEvidenceExtension As String
        Public EnergyCostM2 As Double
        Public RoofUValueKnownExtension2 As Boolean
        Public RoofUValueExtension2 As Double
        Public RoofUValueEvidenceExtension2 As String
        Public RoofUValueKnownExtension3 As Boolean
        Public RoofUValueExtension3 As Double
        Public RoofUValueEvidenceExtension3 As String
        Public RoofUValueKnownExtension4 As Boolean
        Public RoofUValueExtension4 As Double
        Public RoofUValueEvidenceExtension4 As String
        ''' <summary>
        ''' Rooms-in-roof data for the main building: a connected flag, a Known flag, evidence, then
        ''' ceiling, slope, stud and gable areas in two numbered variants, making eight areas,
        ''' followed by eight U-values in the same order. An area and a U-value sharing element and
        ''' number belong together.
        ''' </summary>
        Public RoomsInRoofConnectedMain As Boolean
        Public RoomsInRoofKnownMain As Boolean
        Public RoomsInRoofUValueEvidenceMain As String
        Public RoomsInRoofCeilingArea1Main As Double
        Public RoomsInRoofCeilingArea2Main As Double
        Public RoomsInRoofSlopeArea1Main As Double
        Public RoomsInRoofSlopeArea2Main As Double
        Public RoomsInRoofStudArea1Main As Double
        Public RoomsInRoofStudArea2Main As Double
        Public RoomsInRoofGableArea1Main As Double
        Public RoomsInRoofGableArea2Main As Double
        Public RoomsInRoofCeilingUValue1Main As Double
        Public RoomsInRoofCeilingUValue2Main As Double
        Public RoomsInRoofSlopeUValue1Main As Double
        Public RoomsInRoofSlopeUValue2Main As Double
        Public RoomsInRoofStudUValue1Main As Double
        Public RoomsInRoofStudUValue2Main As Double
        Public RoomsInRoofGableUValue1Main As Double
        Public RoomsInRoofGableUValue2Main As Double
        ''' <summary>
        ''' The Extension rooms-in-roof group repeats the main layout field for field. Extension2,
        ''' Extension3 and Extension4 follow identically.
        ''' </summary>
        Public RoomsInRoofConnectedExtension As Boolean
        Public RoomsInRoofKnownExtension As Boolean
        Public RoomsInRoofUValueEvidenceExtension As String
        Public RoomsInRoofCeilingArea1Extension As Double
        Public RoomsInRoofCeilingArea2Extension As Double
        Public RoomsInRoofSlopeArea1Extension As Double
        Public RoomsInRoofSlopeArea2Extension As Double
        Public RoomsInRoofStudArea1Extension As Double
        Public RoomsInRoofStudArea2Extension As Double
        Public RoomsInRoofGableArea1Extension As Double
        Public RoomsInRoofGableArea2Extension As Double
        Public RoomsInRoofCeilingUValue1Extension As Double
        Public RoomsInRoofCeilingUValue2Extension As Double
        Public RoomsInRoofSlopeUValue1Extension As Double
        Public RoomsInRoofSlopeUValue2Extension As Double
        Public RoomsInRoofStudUValue1Extension As Double
        Public RoomsInRoofStudUValue2Extension As Double
        Public RoomsInRoofGableUValue1Extension As Double
        Public RoomsInRoofGableUValue2Extension As Double
        Public RoomsInRoofConnectedExtension2 As Boolean
        Public RoomsInRoofKnownExtension2 As Boolean
        Public RoomsInRoofUValueEvidenceExtension2 As String
        Public RoomsInRoofCeilingArea1Extension2 As Double
        Public RoomsInRoofCeilingArea2Extension2 As Double
        Public RoomsInRoofSlopeArea1Extension2 As Double
        Public RoomsInRoofSlopeArea2Extension2 As Double
        Public RoomsInRoofStudArea1Extension2 As Double
        Public RoomsInRoofStudArea2Extension2 As Double
        Public RoomsInRoofGableArea1Extension2 As Double
        Public RoomsInRoofGableArea2Extension2 As Double
        Public RoomsInRoofCeilingUValue1Extension2 As Double
        Public RoomsInRoofCeilingUValue2Extension2 As Double
        Public RoomsInRoofSlopeUValue1Extension2 As Double
        Public RoomsInRoofSlopeUValue2Extension2 As Double
        Public RoomsInRoofStudUValue1Extension2 As Double
        Public RoomsInRoofStudUValue2Extension2 As Double
        Public RoomsInRoofGableUValue1Extension2 As Double
        Public RoomsInRoofGableUValue2Extension2 As Double
        Public RoomsInRoofConnectedExtension3 As Boolean
        Public RoomsInRoofKnownExtension3 As Boolean
        Public RoomsInRoofUValueEvidenceExtension3 As String
        Public RoomsInRoofCeilingArea1Extension3 As Double
        Public RoomsInRoofCeilingArea2Extension3 As Double
        Public RoomsInRoofSlopeArea1Extension3 As Double
        Public RoomsInRoofSlopeArea2Extension3 As Double
        Public RoomsInRoofStudArea1Extension3 As Double
        Public RoomsInRoofStudArea2Extension3 As Double
        Public RoomsInRoofGableArea1Extension3 As Double
        Public RoomsInRoofGableArea2Extension3 As Double
        Public RoomsInRoofCeilingUValue1Extension3 As Double
        Public RoomsInRoofCeilingUValue2Extension3 As Double
        Public RoomsInRoofSlopeUValue1Extension3 As Double
        Public RoomsInRoofSlopeUValue2Extension3 As Double
        Public RoomsInRoofStudUValue1Extension3 As Double
        Public RoomsInRoofStudUValue2Extension3 As Double
        Public RoomsInRoofGableUValue1Extension3 As Double
        Public RoomsInRoofGableUValue2Extension3 As Double
        Public RoomsInRoofConnectedExtension4 As Boolean
        Public RoomsInRoofKnownExtension4 As Boolean
        Public RoomsInRoofUValueEvidenceExtension4 As String
        Public RoomsInRoofCeilingArea1Extension4 As Double
        Public RoomsInRoofCeilingArea2Extension4 As Double
        Public RoomsInRoofSlopeArea1Extension4 As Double
        Public RoomsInRoofSlopeArea2Extension4 As Double
        Public RoomsInRoofStudArea1Extension4 As Double
        Public RoomsInRoofStudArea2Extension4 As Double
        Public RoomsInRoofGableArea1Extension4 As Double
        Public RoomsInRoofGableArea2Extension4 As Double
        Public RoomsInRoofCeilingUValue1Extension4 As Double
        Public RoomsInRoofCeilingUValue2Extension4 As Double
        Public RoomsInRoofSlopeUValue1Extension4 As Double
        Public RoomsInRoofSlopeUValue2Extension4 As Double
        Public RoomsInRoofStudUValue1Extension4 As Double
        Public RoomsInRoofStudUValue2Extension4 As Double
        Public RoomsInRoofGableUValue1Extension4 As Double
        Public RoomsInRoofGableUValue2Extension4 As Double
        ''' <summary>
        ''' Two fixed FGHRS slots. Each has a presence flag, a Long code, manufacturer, model and
        ''' version text, a close-coupled store flag, and its own PV power with angle, orientation
        ''' and shading.
        ''' </summary>
        Public FGHRSPresent1 As Boolean
        Public FGHRSCode1 As Long
        Public FGHRSManufacturer1 As String
        Public FGHRSModel1 As String
        Public FGHRSVersion1 As String
        Public FGHRSCloseCoupledStore1 As Boolean
        Public FGHRSPVPresent1 As Boolean
        Public FGHRSPVPower1 As Double
        Public FGHRSPVAngle1 As String
        Public FGHRSPVOrientation1 As String
        Public FGHRSPVShading1 As String
        Public FGHRSPresent2 As Boolean
        Public FGHRSCode2 As Long
        Public FGHRSManufacturer2 As String
        Public FGHRSModel2 As String
        Public FGHRSVersion2 As String
        Public FGHRSCloseCoupledStore2 As Boolean
        Public FGHRSPVPresent2 As Boolean
        Public FGHRSPVPower2 As Double
        Public FGHRSPVAngle2 As String
        Public FGHRSPVOrientation2 As String
        Public FGHRSPVShading2 As String
        ''' <summary>
        ''' OtherCylinderSize is a whole number, unlike the text CylinderSize field.
        ''' </summary>
        Public OtherCylinderSize As Integer
        ''' <summary>
        ''' The three room counts are Integers stored apart from the two WWHRS slots.
        ''' </summary>
        Public WWHRSRooms As Integer
        Public WWHRSRooms2 As Integer
        Public WWHRSRooms3 As Integer
        ''' <summary>
        ''' Two fixed WWHRS slots, each with a presence flag, a Long code, product text, and Integer
        ''' counts of showers with and without a bath.
        ''' </summary>
        Public WWHRSPresent1 As Boolean
        Public WWHRSCode1 As Long
        Public WWHRSManufacturer1 As String
        Public WWHRSModel1 As String
        Public WWHRSVersion1 As String
        Public WWHRSShowersBath1 As Integer
        Public WWHRSShowersNoBath1 As Integer
        Public WWHRSPresent2 As Boolean
        Public WWHRSCode2 As Long
        Public WWHRSManufacturer2 As String
        Public WWHRSModel2 As String
        Public WWHRSVersion2 As String
        Public WWHRSShowersBath2 As Integer
        Public WWHRSShowersNoBath2 As Integer
        ''' <summary>
        ''' Solar water heating details: Known flag, evidence, collector text, Doubles for area,
        ''' efficiency and heat loss, storage flags with a volume, and pump type text. The numeric
        ''' fields default to 0.
        ''' </summary>
        Public SolarHeatingKnown As Boolean
        Public SolarHeatingEvidence1 As String
        Public SolarHeatingEvidence2 As String
        Public SolarHeatingCollectorSource As String
        Public SolarHeatingCollectorType As String
        Public SolarHeatingCollectorAngle As String
        Public SolarHeatingCollectorOrientation As String
        Public SolarHeatingShading As String
        Public SolarHeatingArea As Double
        Public SolarHeatingZLCEfficiency As Double
        Public SolarHeatingAreaCollectorHeatLoss As Double
        Public SolarHeatingStorageKnown As Boolean
        Public SolarHeatingStorageCombined As Boolean
        Public SolarHeatingStorageVolume As Double
        Public SolarHeatingPumpType As String
        ''' <summary>
        ''' PVEvidence applies alongside the PV arrays. The second and third arrays mirror PVPower
        ''' with a Double power and text angle, orientation and shading.
        ''' </summary>
        Public PVEvidence As String
        Public PVPower2 As Double
        Public PVAngle2 As String
        Public PVOrientation2 As String
        Public PVShading2 As String
        Public PVPower3 As Double
        Public PVAngle3 As String
        Public PVOrientation3 As String
        Public PVShading3 As String
        ''' <summary>
        ''' Wind turbine details: Known flag, evidence, an Integer turbine count, and Double rotor
        ''' diameter and height.
        ''' </summary>
        Public WTKnown As Boolean
        Public WTEvidence As String
        Public WTNoOfTurbines As Integer
        Public WTRotorDiameter As Double
        Public WTTurbineHeight As Double
        ''' <summary>
        ''' These three flags are independent Booleans with no link to the wall fields.
        ''' </summary>
        Public CWAccessIssues As Boolean
        Public CWNarrowCavity As Boolean
        Public CWHighExposure As Boolean
        ''' <summary>
        ''' The main wall's U-value and thickness group is declared last, apart from
        ''' WallDryLiningPresentMain, which sits at the start of the wall block. Code handling the
        ''' main wall must read from both places.
        ''' </summary>
        Public WallUValueKnownMain As Boolean
        Public WallUValueMain As Double
        Public WallUValueEvidenceMain As String
        Public WallInsulationThicknessMain As String
        Public WallThicknessKnownMain As Boolean
        Public WallThicknessMain As Double
    End Structure

#End Region

#Region " FuelPricesRecord "

    ''' <summary>
    ''' Fields declared with Dim inside a Structure are Public, so callers can read and write every
    ''' field directly. DateUpdated is an Object and needs converting before use as a date.
    ''' </summary>
    Public Structure FuelPricesRecord
        Dim FuelCategory As String
        Dim FuelType As String
        ''' <summary>
        ''' Both prices are Doubles defaulting to 0. No unit or currency is recorded in the type.
        ''' </summary>
        Dim AdditionalPrice As Double
        Dim UnitPrice As Double
        Dim DateUpdated As Object
    End Structure

#End Region

#Region " ManufacturerRecord "

    ''' <summary>
    ''' ManufacturerCode is a Long, the same type as ManufacturerCode in the boiler and cogeneration
    ''' records, so codes compare and assign across them without conversion. The contact fields are
    ''' all free text.
    ''' </summary>
    Public Structure ManufacturerRecord
        Dim ManufacturerCode As Long
        Dim Manufacturer As String              ' 255 
        Dim Address1 As String                  ' 255 
        Dim Address2 As String                  ' 255 
        Dim Address3 As String                  ' 255 
        Dim Address4 As String                  ' 255 
        Dim Town As String                      ' 255 
        Dim County As String                    ' 255 
        Dim Postcode As String                  ' 255 
        Dim Country As String                   ' 255 
        Dim Telephone As String                 ' 255 
        Dim Internet As String                  ' 255 
        Dim DateUpdated As Object
    End Structure

#End Region

#Region " GasBoilerRecord "

    ''' <summary>
    ''' One boiler table row. Condensing and FanAssistance are stored as text here but as Booleans
    ''' (CondensingBoiler, _FanAssisted) in the dwelling record, so moving values across needs an
    ''' explicit mapping.
    ''' </summary>
    Public Structure GasBoilerRecord

        Dim BoilerCode As Long
        Dim ManufacturerCode As Long
        Dim CurrentManufacturer As String                  ' 255
        Dim OriginalManufacturer As String                 ' 255 
        Dim Brand As String                                ' 255
        Dim Model As String                                ' 255
        Dim Version As String                              ' 255
        Dim ID As String                                   ' 255
        Dim FirstYearOfManufacture As String               ' 255
        Dim LastYearOfManufacture As String                ' 255
        Dim Fuel As String                                 ' 255
        Dim MountingPosition As String                     ' 255
        Dim ExposureRating As String                       ' N/A
        Dim MainType As String                             ' 255
        Dim Condensing As String                           ' 255
        Dim FlueType As String                             ' 255
        Dim FanAssistance As String                        ' 255
        Dim BoilerPowerBottomOfRange As Double             ' btm, Input Power Manufacturers Range - Boiler
        Dim BoilerPowerTopOfRange As Double                ' Top, Input Power Manufacturers Range - Boiler
        Dim EfficiencyBand As String                       ' 255
        Dim EfficiencyClass As String                      ' 255
        ''' <summary>
        ''' Efficiency is a Double, the same type as BoilerEfficiency and dblBoilerEfficiency, so it
        ''' copies across unchanged.
        ''' </summary>
        Dim Efficiency As Double
        Dim EfficiencyCategory As String                   ' 255
        Dim TestGasForLPG As String                        ' 255
        Dim SAPequationUsed As String                      ' 255
        Dim Ignition As String                             ' 255
        Dim BurnerControl As String                        ' 255
        ''' <summary>
        ''' Electrical power figures for firing and not firing are Doubles that default to 0.
        ''' </summary>
        Dim ElectricalPowerBoilerFiring As Double
        Dim ElectricalPowerBoilerNotFiring As Double

        ''' <summary>
        ''' Store fields mirror the dwelling record's underscore store fields, but
        ''' StoreInsulationThickness is an Integer here and a Double there, so copying it across
        ''' widens without loss.
        ''' </summary>
        Dim StoreType As String                            ' 255
        Dim StoreLoss As String                            ' 255
        Dim SeparateStore As String                        ' 255
        Dim StoreVolume As Double
        Dim StoreInsulationThickness As Integer
        Dim StoreInsulationType As String                  ' 255

        ''' <summary>
        ''' StoreTemperature and StoreHeatLoss are whole numbers only. A fractional value converted
        ''' into them is rounded.
        ''' </summary>
        Dim StoreTemperature As Integer
        Dim StoreHeatLoss As Integer

        ''' <summary>
        ''' KeepHotFacility and KeepHotTimer are text, and KeepHotElectric is a Double.
        ''' </summary>
        Dim KeepHotFacility As String
        Dim KeepHotTimer As String
        Dim KeepHotElectric As Double

        Dim DateUpdated As Object

    End Structure

#End Region

#Region " CookerBoilerRecord "

    ''' <summary>
    ''' Shares most field names and types with GasBoilerRecord. It drops the mounting, exposure,
    ''' store and keep-hot fields and adds CaseLoss and OutputPower. Because the two are separate
    ''' types, a value of one can't be assigned to the other even where the fields match.
    ''' </summary>
    Public Structure CookerBoilerRecord

        Dim BoilerCode As Long
        Dim ManufacturerCode As Long
        Dim CurrentManufacturer As String                  ' 255
        Dim OriginalManufacturer As String                 ' 255 
        Dim Brand As String                                ' 255
        Dim Model As String                                ' 255
        Dim Version As String                              ' 255
        Dim ID As String                                   ' 255
        Dim FirstYearOfManufacture As String               ' 255
        Dim LastYearOfManufacture As String                ' 255
        Dim Fuel As String                                 ' 255
        Dim MainType As String                             ' 255
        Dim Condensing As String                           ' 255
        Dim FlueType As String                             ' 255
        Dim FanAssistance As String                        ' 255
        Dim BoilerPowerBottomOfRange As Double             ' btm, Input Power Manufacturers Range - Boiler
        Dim BoilerPowerTopOfRange As Double                ' Top, Input Power Manufacturers Range - Boiler
        ''' <summary>
        ''' CaseLoss and OutputPower are Doubles found only in this record.
        ''' </summary>
        Dim CaseLoss As Double
        Dim OutputPower As Double
        Dim EfficiencyBand As String                       ' 255
        Dim EfficiencyClass As String                      ' 255
        Dim Efficiency As Double
        Dim EfficiencyCategory As String                   ' 255
        Dim TestGasForLPG As String                        ' 255
        Dim SAPequationUsed As String                      ' 255
        Dim Ignition As String                             ' 255
        Dim BurnerControl As String                        ' 255
        Dim ElectricalPowerBoilerFiring As Double
        Dim ElectricalPowerBoilerNotFiring As Double
        Dim DateUpdated As Object

    End Structure

#End Region

#Region " CogenRecord "

    ''' <summary>
    ''' One cogeneration table row. It has a power range instead of boiler power, has no fan field,
    ''' and repeats the same 11-field group four times under the suffixes A, B, C and D.
    ''' </summary>
    Public Structure CogenRecord
        Dim BoilerCode As Long
        Dim ManufacturerCode As Long
        Dim CurrentManufacturer As String               ' 255
        Dim OriginalManufacturer As String
        Dim Brand As String                             ' 255
        Dim Model As String                             ' 255
        Dim Version As String                           ' 255
        Dim ID As String
        Dim FirstYearOfManufacture As String            ' 255
        Dim LastYearOfManufacture As String             ' 255
        Dim Fuel As String                              ' 255
        Dim MainType As String                          ' 255
        Dim Condensing As String                        '255
        Dim FlueType As String                          ' 255
        Dim CogenPowerBottomOfRange As Double           ' 0
        Dim CogenPowerTopOfRange As Double
        Dim EfficiencyBand As String                    ' 255
        Dim EfficiencyClass As String                   ' 255
        ''' <summary>
        ''' The service, store and circulator fields are text.
        ''' </summary>
        Dim DHWService As String                        ' 255
        Dim DHWStore As String                          ' 255
        Dim WaterCirculator As String                   ' 255
        ''' <summary>
        ''' Group A: plant size ratio and seasonal efficiencies and electricity as Doubles, annual
        ''' heat and auxiliary heat as Long whole numbers, and three Integer day counts.
        ''' </summary>
        Dim PlantSizeRatioA As Double                      ' 0
        Dim AnnualHeatSpaceHeatingA As Long
        Dim AnnualHeatWaterHeatingA As Long
        Dim AuxHeatA As Long
        Dim WinterEfficiencyA As Double                    ' 0
        Dim SummerEfficiencyA As Double                    ' 0
        Dim WinterElectricityA As Double                   ' 0
        Dim SummerElectricityA As Double                   ' 0
        Dim Days16_9A As Integer
        Dim Days24_9A As Integer
        Dim Days24_16A As Integer
        ''' <summary>
        ''' Group B has the same 11 fields and types as group A.
        ''' </summary>
        Dim PlantSizeRatioB As Double                      ' 0
        Dim AnnualHeatSpaceHeatingB As Long
        Dim AnnualHeatWaterHeatingB As Long
        Dim AuxHeatB As Long
        Dim WinterEfficiencyB As Double                    ' 0
        Dim SummerEfficiencyB As Double                    ' 0
        Dim WinterElectricityB As Double                   ' 0
        Dim SummerElectricityB As Double                   ' 0
        Dim Days16_9B As Integer
        Dim Days24_9B As Integer
        Dim Days24_16B As Integer

        ''' <summary>
        ''' Group C has the same 11 fields and types as group A.
        ''' </summary>
        Dim PlantSizeRatioC As Double                      ' 0
        Dim AnnualHeatSpaceHeatingC As Long
        Dim AnnualHeatWaterHeatingC As Long
        Dim AuxHeatC As Long
        Dim WinterEfficiencyC As Double                    ' 0
        Dim SummerEfficiencyC As Double                    ' 0
        Dim WinterElectricityC As Double                   ' 0
        Dim SummerElectricityC As Double                   ' 0
        Dim Days16_9C As Integer
        Dim Days24_9C As Integer
        Dim Days24_16C As Integer

        ''' <summary>
        ''' Group D has the same 11 fields and types as group A.
        ''' </summary>
        Dim PlantSizeRatioD As Double
        Dim AnnualHeatSpaceHeatingD As Long
        Dim AnnualHeatWaterHeatingD As Long
        Dim AuxHeatD As Long
        Dim WinterEfficiencyD As Double
        Dim SummerEfficiencyD As Double
        Dim WinterElectricityD As Double
        Dim SummerElectricityD As Double
        Dim Days16_9D As Integer
        Dim Days24_9D As Integer
        Dim Days24_16D As Integer
        ''' <summary>
        ''' An Object like the other DateUpdated fields.
        ''' </summary>
        Dim DateUpdated As Object
    End Structure

#End Region

#Region " HeatingValues "

    ''' <summary>
    ''' The array fields are declared without bounds, so each is Nothing until ReDim'd, and indexing
    ''' one before that throws. Copying this structure copies only the array references. Element
    ''' changes made through either copy are shared, while a ReDim on one copy gives it a new array
    ''' and leaves the other copy's array untouched.
    ''' </summary>
    Public Structure HeatingValues
        ''' <summary>
        ''' Per-system table names, groups and boiler codes, typed to match PrimaryHeatingGroup,
        ''' BoilerCode and their _2 versions in the dwelling record.
        ''' </summary>
        Public strBoilerTableName() As String
        Public intPrimaryHeatingGroup() As Integer
        Public lngBoilerCode() As Long

        ''' <summary>
        ''' Primary heating, fuel and controls codes per system, as Long arrays matching the
        ''' dwelling record's Long code fields.
        ''' </summary>
        Public lngHeatingCodePrimary() As Long
        Public lngFuelCodePrimary() As Long
        Public lngHeatingCodeControls() As Long

        ''' <summary>
        ''' Efficiency, year, main type and flue values per system, with the same element types as
        ''' the dwelling record's matching fields.
        ''' </summary>
        Public dblBoilerEfficiency() As Double
        Public strLastYearOfManufacture() As String
        Public strMainType() As String
        Public strFlueType() As String

        ''' <summary>
        ''' Store details per system. dblStoreInsulationThickness is a Double, the same as
        ''' _StoreInsulationThickness, so values copy without rounding.
        ''' </summary>
        Public strStoreType() As String
        Public dblStoreVolume() As Double
        Public strStoreInsulationType() As String
        Public dblStoreInsulationThickness() As Double

        ''' <summary>
        ''' Boolean flags per system. fWarmAir is a Boolean while NoOfWarmAir is an Integer. CBool
        ''' maps 0 to False and any non-zero count, such as 2, to True.
        ''' </summary>
        Public fAutoCombi() As Boolean
        Public fStorageCombi() As Boolean
        Public fCombi() As Boolean
        Public fFanAssisted() As Boolean
        Public fAutoFanAssisted() As Boolean
        Public fWarmAir() As Boolean
        Public fCondensing() As Boolean
        ''' <summary>
        ''' Case and water values per system, matching _BoilerECase, _BoilerEWater and their _2
        ''' versions.
        ''' </summary>
        Public dblBoilerECase() As Double
        Public dblBoilerEWater() As Double

        ''' <summary>
        ''' Service provision and vessel text per system, matching _ServiceProvision, _HWVessel and
        ''' their _2 versions.
        ''' </summary>
        Public strServiceProvision() As String
        Public strHWVessel() As String

        ''' <summary>
        ''' Single values rather than arrays, because the dwelling record has only one secondary
        ''' heating and one water heating code.
        ''' </summary>
        Public lngHeatingCodeSecondary As Long
        Public lngFuelCodeSecondary As Long
        Public lngHeatingCodeWater As Long
        Public lngFuelCodeWater As Long
        ''' <summary>
        ''' Hot-water-only codes, typed Long to match DHWOnlyHeatingCode and DHWOnlyFuelCode.
        ''' </summary>
        Public lngDHWOnlyHeatingCode As Long
        Public lngDHWOnlyFuelCode As Long

        ''' <summary>
        ''' Matches HeatingSeparate in the dwelling record.
        ''' </summary>
        Public fHeatingSeparate As Boolean
    End Structure

#End Region

#Region " HeatingControls "

    ''' <summary>
    ''' Holds references to Windows Forms controls, not the controls themselves. A copy of this
    ''' structure still points at the same controls, so a change made through either copy shows on
    ''' screen. Every field starts as Nothing and must be assigned before use.
    ''' </summary>
    Public Structure HeatingControls
        ''' <summary>
        ''' Three Panel references, each Nothing until assigned.
        ''' </summary>
        Public tlpBoilerDatabase As Panel
        Public tlpBoilerList As Panel
        Public tlpMainHeatingOptions As Panel

        ''' <summary>
        ''' The heating-type combo boxes pair with the lblPrimaryHeatingType labels declared below.
        ''' </summary>
        Public cbPrimaryHeatingType1 As ComboBox
        Public cbPrimaryHeatingType2 As ComboBox

        ''' <summary>
        ''' The boiler selection, manufacturer, model and version combo boxes pair with the four
        ''' boiler labels below.
        ''' </summary>
        Public cbBoilerSelect As ComboBox
        Public cbBoilerManufacturer As ComboBox
        Public cbBoilerModel As ComboBox
        Public cbBoilerVersion As ComboBox

        Public cbPrimaryHeatingType3 As ComboBox
        Public cbPrimaryHeatingType4 As ComboBox
        Public cbPrimaryHeatingControlType As ComboBox
        Public cbFlueType As ComboBox
        ''' <summary>
        ''' A CheckBox whose Checked value is a Boolean, the same type as FanAssistedPresent, so the
        ''' two assign directly.
        ''' </summary>
        Public chkFanAssistedPresent As CheckBox
        Public cbPrimaryHeatingEmitterType As ComboBox

        ''' <summary>
        ''' Labels for the two heating-type combo boxes.
        ''' </summary>
        Public lblPrimaryHeatingType1 As Label
        Public lblPrimaryHeatingType2 As Label

        ''' <summary>
        ''' Labels for the four boiler combo boxes.
        ''' </summary>
        Public lblBoilerSelect As Label
        Public lblBoilerManufacturer As Label
        Public lblBoilerModel As Label
        Public lblBoilerVersion As Label

        ''' <summary>
        ''' Labels for the flue type and fan-assisted controls. There are no label fields for
        ''' cbPrimaryHeatingType3, cbPrimaryHeatingType4 or the control-type combo box.
        ''' </summary>
        Public lblFlueType As Label
        Public lblFanAssistedPresent As Label

        ''' <summary>
        ''' Label for the emitter type combo box.
        ''' </summary>
        Public lblPrimaryHeatingEmitterType As Label

    End Structure

#End Region

#End Region

End Module
