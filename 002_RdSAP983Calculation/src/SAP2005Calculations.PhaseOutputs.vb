' Declares, inside the partial SAP2005Calculations class, one value type whose public fields carry
' the figures of a calculation run: headline ratings and bands, then location, dimension, fabric,
' ventilation, gain, heating and cost figures, recommendation blocks, cogeneration variants and
' extension areas. The type has no methods or constructor, so every field starts at its default (0
' for numbers, False for Booleans, Nothing for strings) and keeps it until some code assigns it.
' Because it is a Structure, each assignment or ByVal pass copies every field, so code that fills
' an instance must write back to the same variable rather than to a copy. Option Compare Text
' makes string comparisons written in this file case-insensitive.
Option Compare Text


Partial Public Class SAP2005Calculations
    Inherits SQLInterface

#Region "Structures"

    ''' <summary>
    ''' Fields are grouped by #Region blocks, which only fold the editor view and have no effect on
    ''' access. Several region names appear twice (Water Heating, Energy Saving Recommendation 1 and
    ''' 2), so related members can sit far apart, as with dblField101Factor here and
    ''' dblField101PrimaryFactor much further down. With hundreds of Double members, each copy of an
    ''' instance moves a few kilobytes.
    ''' </summary>
    Public Structure PhaseOutputs
#Region "Common Values"
        ''' <summary>
        ''' Both codes are Long, so they hold 64-bit whole numbers; an unfilled instance reads 0
        ''' here, which cannot be told apart from a code that really is 0.
        ''' </summary>
        Public PropertyCode As Long
        Public EnergyCode As Long
        ''' <summary>
        ''' Each headline result comes as a Double value, a rating and a String band; only SAPrating
        ''' and EIRating are Integer, while DERrating, ITRating and TERRating are Double.
        ''' </summary>
        Public SAPValue As Double
        ''' <summary>
        ''' Integer field: if a Double is assigned here with Option Strict Off, VB rounds half to
        ''' even, so 72.5 stores 72 and 73.5 stores 74.
        ''' </summary>
        Public SAPrating As Integer
        ''' <summary>
        ''' Band strings default to Nothing. Under this file's Option Compare Text, SAPBand = "c"
        ''' matches "C", but a file compiled with Option Compare Binary compares the same strings
        ''' case-sensitively.
        ''' </summary>
        Public SAPBand As String
        Public EIValue As Double
        ''' <summary>
        ''' Same Integer rounding rule as SAPrating: 64.5 stores 64, 65.5 stores 66.
        ''' </summary>
        Public EIRating As Integer
        Public EIBand As String
        Public CarbonValue As Double
        Public CarbonIndex As Double
        Public DERValue As Double
        ''' <summary>
        ''' Double, unlike SAPrating and EIRating, so fractions survive; copying this value into one
        ''' of those Integer fields would round it.
        ''' </summary>
        Public DERrating As Double
        Public EnergyCost As Double
        Public PrimaryEnergy As Double
        Public PrimaryEnergyM2 As Double
        Public CO2Emissions As Double
        ''' <summary>
        ''' Boolean, so an instance that is never assigned reads False here.
        ''' </summary>
        Public ElementalCompliance As Boolean
        Public ITRating As Double
        ''' <summary>
        ''' ITBand pairs with the Double ITRating the same way SAPBand pairs with SAPrating.
        ''' </summary>
        Public ITBand As String
#End Region
#Region "Location"
        ''' <summary>
        ''' The a and b series mirror each other: each dblFieldNa has a dblFieldNb counterpart here,
        ''' and the same pairing repeats in the _2 and _3 members under Wall Additional and in the
        ''' _Extension and _Extension2 members further down.
        ''' </summary>
        Public dblField1a As Double
        Public dblField2a As Double
        Public dblField3a As Double
        Public dblField4a As Double
        Public dblField1b As Double
        Public dblField2b As Double
        Public dblField3b As Double
        Public dblField4b As Double
        Public dblField5 As Double
        Public dblField6 As Double
        ''' <summary>
        ''' The int-prefixed members in this numbered series (7, 8, 9, 9a, 11, 16) are Integer, so
        ''' they hold whole numbers only; a fractional Double assigned with Option Strict Off rounds
        ''' half to even.
        ''' </summary>
        Public intField7 As Integer
        Public intField8 As Integer
        Public intField9 As Integer
        Public intField9a As Integer
        Public dblField10a As Double
        Public dblField10 As Double
        Public intField11 As Integer
        Public dblField12 As Double
        Public dblField13 As Double
        Public dblField14 As Double
        Public dblField15 As Double
        Public intField16 As Integer
#End Region
#Region "Dimensions"
        ''' <summary>
        ''' dblField19 to dblField22 are the terms named in the formula noted on dblField30d, so
        ''' changing what they hold changes that derived U-value.
        ''' </summary>
        Public dblField17 As Double
        Public dblField18 As Double
        Public dblField19 As Double
        Public dblField20 As Double
        Public dblField21 As Double
        Public dblField22 As Double
        Public dblField23 As Double
        ''' <summary>
        ''' The 23a and 23b siblings are separate fields; nothing in the type ties their values to
        ''' dblField23.
        ''' </summary>
        Public dblField23a As Double
        Public dblField23b As Double
        Public dblField24 As Double
        Public dblField25 As Double
#End Region
#Region "Openings"
        ''' <summary>
        ''' Named average U-value fields sit beside the numbered fields of the same region;
        ''' dblField28 also has _0, _2, _3 and _Extension variants declared later.
        ''' </summary>
        Public dblDoorsAverageUValue As Double
        Public dblField26 As Double
        Public dblField27 As Double
        Public dblWindowsAverageUValue As Double
        Public dblField27a As Double
        Public dblField27b As Double
        Public dblField28 As Double
        Public dblField29 As Double
#End Region
#Region "Other Fabric"
        Public dblWallsAverageUValue As Double
        ''' <summary>
        ''' dblField29 has lettered siblings spread over three places: 29a here, 29b and 29c under
        ''' Pitched Attic, and 29d and 29e at the end, plus dblField29_0 under Wall Additional.
        ''' </summary>
        Public dblField29a As Double
        ''' <summary>
        ''' dblField30 likewise has 30a here, 30b and 30c under Pitched Attic, 30d and 30e near the
        ''' end, and three conservatory variants in the extension block; a change to its meaning
        ''' should be checked against all of them.
        ''' </summary>
        Public dblField30 As Double
        Public dblRoofsAverageUValue As Double
        Public dblField30a As Double
        Public dblField31 As Double
        Public dblField32 As Double
        Public dblField33 As Double
        Public dblField34 As Double
        Public dblField35 As Double
        Public dblField36 As Double
        Public dblField37 As Double
        Public dblField38 As Double
        Public dblField39 As Double
        Public dblField40 As Double
#End Region
#Region "Effective Window Area"
        ''' <summary>
        ''' Effective window area is held as 41, 41a and 42 only; the per-orientation solar figures
        ''' live in the Internal Variables sets.
        ''' </summary>
        Public dblField41 As Double
        Public dblField41a As Double
        Public dblField42 As Double
#End Region
#Region "Thermal Mass"
        ''' <summary>
        ''' Thermal mass fields 43 to 44b are separate from dblTMass, which is declared under
        ''' Internal Variables.
        ''' </summary>
        Public dblField43 As Double
        Public dblField44 As Double
        Public dblField44a As Double
        Public dblField44b As Double
#End Region
#Region "Ventilation"
        Public dblField45 As Double
        Public dblField46 As Double
        Public dblField47 As Double
        ''' <summary>
        ''' dblField48 has a seasonal counterpart, dblField48Summer, declared in the Cogeneration
        ''' block.
        ''' </summary>
        Public dblField48 As Double
#End Region

#Region "Ground Floors"

        Public dblField49 As Double
        Public dblField50 As Double
        ''' <summary>
        ''' dblField51 has both dblField51Summer and dblField51Winter counterparts in the
        ''' Cogeneration block, while this field carries no season suffix.
        ''' </summary>
        Public dblField51 As Double

#End Region

#Region "External Conditions"

        ''' <summary>
        ''' External conditions use 52 to 55 with 53a and 53b between them; the lettered fields are
        ''' independent Doubles.
        ''' </summary>
        Public dblField52 As Double
        Public dblField53 As Double
        Public dblField53a As Double
        Public dblField53b As Double
        Public dblField54 As Double
        Public dblField55 As Double
#End Region
#Region "Interal Temp and Gains"
        ''' <summary>
        ''' Each numbered row from 56 to 64 has exactly six members sharing its number: the base
        ''' value and the Factor, Area, Flux, G and FF suffixes. The Chimneys rows 64_2 and 64_3
        ''' repeat the same six-member shape, so code that walks these rows needs all six names for
        ''' each.
        ''' </summary>
        Public dblField56 As Double
        Public dblField56Factor As Double
        Public dblField56Area As Double
        Public dblField56Flux As Double
        Public dblField56G As Double
        Public dblField56FF As Double
        Public dblField57 As Double
        Public dblField57Factor As Double
        Public dblField57Area As Double
        Public dblField57Flux As Double
        Public dblField57G As Double
        Public dblField57FF As Double
        Public dblField58 As Double
        Public dblField58Factor As Double
        Public dblField58Area As Double
        Public dblField58Flux As Double
        Public dblField58G As Double
        Public dblField58FF As Double
        Public dblField59 As Double
        Public dblField59Factor As Double
        Public dblField59Area As Double
        Public dblField59Flux As Double
        Public dblField59G As Double
        Public dblField59FF As Double
        Public dblField60 As Double
        Public dblField60Factor As Double
        Public dblField60Area As Double
        Public dblField60Flux As Double
        Public dblField60G As Double
        Public dblField60FF As Double
        Public dblField61 As Double
        Public dblField61Factor As Double
        Public dblField61Area As Double
        Public dblField61Flux As Double
        Public dblField61G As Double
        Public dblField61FF As Double
        Public dblField62 As Double
        Public dblField62Factor As Double
        Public dblField62Area As Double
        Public dblField62Flux As Double
        Public dblField62G As Double
        Public dblField62FF As Double
        Public dblField63 As Double
        Public dblField63Factor As Double
        Public dblField63Area As Double
        Public dblField63Flux As Double
        Public dblField63G As Double
        Public dblField63FF As Double
        Public dblField64 As Double
        Public dblField64Factor As Double
        Public dblField64Area As Double
        Public dblField64Flux As Double
        Public dblField64G As Double
        Public dblField64FF As Double
        ''' <summary>
        ''' dblField64a is a lone Double outside the six-member pattern of row 64.
        ''' </summary>
        Public dblField64a As Double
#End Region
#Region "Space Heating"
        ''' <summary>
        ''' Space heating covers 65 to 73 with 71a inserted; nothing in the type enforces an order
        ''' between them.
        ''' </summary>
        Public dblField65 As Double
        Public dblField66 As Double
        Public dblField67 As Double
        Public dblField68 As Double
        Public dblField69 As Double
        Public dblField70 As Double
        Public dblField71 As Double
        Public dblField71a As Double
        Public dblField72 As Double
        Public dblField73 As Double
#End Region
#Region "Water Heating"
        ''' <summary>
        ''' A second region with this same name, further down, holds dblH1 to dblH17.
        ''' </summary>
        Public dblField74 As Double
        Public dblField75 As Double
        Public dblField76 As Double
#End Region
#Region "Solar Gain"
        ''' <summary>
        ''' Solar gain uses 77 to 80; the per-orientation solar Doubles (dblS1 and onward) are
        ''' declared separately under Internal Variables.
        ''' </summary>
        Public dblField77 As Double
        Public dblField78 As Double
        Public dblField79 As Double
        Public dblField80 As Double
#End Region
        ''' <summary>
        ''' dblField81 sits outside any region, between Solar Gain and Conventional Outputs.
        ''' </summary>
        Public dblField81 As Double
#Region "Conventional Outputs"
        ''' <summary>
        ''' Conventional and Community outputs share the numbers 82 to 100 but not the lettered
        ''' variants: only this block has 85a, 86a, 87a to 87f, 90a, 91a and 91b, while only
        ''' Community has 93a to 93c and 94a and 94b. Code handling both blocks cannot pair members
        ''' by name alone.
        ''' </summary>
        Public dblConventionalFuelPrice As Double
        Public dblConventionalSecondaryPrice As Double
        Public dblConventionalOnPeakPrice As Double
        Public dblConventionalOffPeakPrice As Double
        Public dblConventionalWaterPrice As Double
        Public dblConventionalPumpFanPrice As Double
        Public dblConventionalProducedPrice As Double
        Public dblConventionalConsumedPrice As Double
        Public dblConventionalLightingEnergy As Double
        Public dblConventionalField82 As Double
        Public dblConventionalField83 As Double
        ''' <summary>
        ''' Integer here, while dblCommunityField84 is Double, so the same numbered figure is
        ''' whole-number in one case and fractional in the other; copying the community value across
        ''' rounds it.
        ''' </summary>
        Public intConventionalField84 As Integer
        Public dblConventionalField85 As Double
        Public dblConventionalField85a As Double
        Public dblConventionalField86 As Double
        Public dblConventionalField86a As Double
        Public dblConventionalField87a As Double
        Public dblConventionalField87b As Double
        Public dblConventionalField87c As Double
        Public dblConventionalField87d As Double
        Public dblConventionalField87e As Double
        Public dblConventionalField87f As Double
        Public dblConventionalField87 As Double
        Public dblConventionalField88 As Double
        Public dblConventionalField89 As Double
        Public dblConventionalField90 As Double
        Public dblConventionalField90a As Double
        Public dblConventionalField91 As Double
        Public dblConventionalField91a As Double
        Public dblConventionalField91b As Double
        Public dblConventionalField92 As Double
        Public dblConventionalField93 As Double
        Public dblConventionalField94 As Double
        Public dblConventionalField95 As Double
        Public dblConventionalField95a As Double
        Public dblConventionalField96 As Double
        Public dblConventionalField96a As Double
        Public dblConventionalField97 As Double
        Public dblConventionalField98 As Double
        Public dblConventionalField99 As Double
        Public dblConventionalField100 As Double
        ''' <summary>
        ''' Integer beside the Double dblConventionalField100; with Option Strict Off an assigned
        ''' 81.5 stores 82 and 80.5 stores 80 (round half to even).
        ''' </summary>
        Public intConventionalField100adjusted As Integer
#End Region
#Region "Community Outputs"
        ''' <summary>
        ''' Community prices split CHP and boiler for both space and water heating, where
        ''' Conventional has one fuel price plus a secondary price.
        ''' </summary>
        Public dblCommunityCHPprice As Double
        Public dblCommunityBoilerPrice As Double
        Public dblCommunityCHPwaterPrice As Double
        Public dblCommunityBoilerWaterPrice As Double
        Public dblCommunityOnPeakPrice As Double
        Public dblCommunityOffPeakPrice As Double
        Public dblCommunityPumpFanPrice As Double
        Public dblCommunityProducedPrice As Double
        Public dblCommunityConsumedPrice As Double
        Public dblCommunityLightingEnergy As Double
        ''' <summary>
        ''' Community 87a and 87b are not in this block; they are declared under Detailed Lighting
        ''' Calculation, with _DHW twins at the end of the type.
        ''' </summary>
        Public dblCommunityField82 As Double
        Public dblCommunityField83 As Double
        Public dblCommunityField84 As Double
        Public dblCommunityField85 As Double
        Public dblCommunityField86 As Double
        Public dblCommunityField87 As Double
        Public dblCommunityField88 As Double
        Public dblCommunityField89 As Double
        Public dblCommunityField90 As Double
        Public dblCommunityField91 As Double
        Public dblCommunityField92 As Double
        Public dblCommunityField93a As Double
        Public dblCommunityField93b As Double
        Public dblCommunityField93c As Double
        Public dblCommunityField93 As Double
        Public dblCommunityField94a As Double
        Public dblCommunityField94b As Double
        Public dblCommunityField94 As Double
        Public dblCommunityField95 As Double
        Public dblCommunityField95a As Double
        Public dblCommunityField96 As Double
        Public dblCommunityField96a As Double
        Public dblCommunityField97 As Double
        Public dblCommunityField98 As Double
        Public dblCommunityField99 As Double
        Public dblCommunityField100 As Double
        ''' <summary>
        ''' Integer like intConventionalField100adjusted, with the same half-to-even rounding on
        ''' fractional assignment.
        ''' </summary>
        Public intCommunityField100adjusted As Integer
#End Region
#Region "Energy Saving Recommendation 1"
        'Space Heating Boiler
        Public dblField101Energy As Double
        ''' <summary>
        ''' Rows 101 to 106 each hold Energy, Factor, the base value and PrimaryEnergy; their
        ''' PrimaryFactor members are declared much later under a second region of the same name.
        ''' </summary>
        Public dblField101Factor As Double
        Public dblField101 As Double
        Public dblField101PrimaryEnergy As Double
        'Water Heating Boiler
        Public dblField102Energy As Double
        Public dblField102Factor As Double
        Public dblField102 As Double
        Public dblField102PrimaryEnergy As Double
        'Pump and Fans
        Public dblField103Energy As Double
        Public dblField103Factor As Double
        Public dblField103 As Double
        Public dblField103PrimaryEnergy As Double
        'Lighting
        Public dblField104Energy As Double
        ''' <summary>
        ''' Lighting carries only Energy, Factor and the base value here, with no PrimaryEnergy or
        ''' PrimaryFactor member, unlike row 111 in Recommendation 2.
        ''' </summary>
        Public dblField104Factor As Double
        Public dblField104 As Double
        'Renewables
        Public dblField105Energy As Double
        Public dblField105Factor As Double
        Public dblField105 As Double
        Public dblField105PrimaryEnergy As Double
        'Total 
        Public dblField106Energy As Double
        Public dblField106Factor As Double
        Public dblField106 As Double
        Public dblField106PrimaryEnergy As Double
        'Thermal Efficiency
        Public dblField107 As Double
        ''' <summary>
        ''' Row 107 has no Energy or Factor member; it holds the base value, PrimaryEnergy and an
        ''' Adjusted variant.
        ''' </summary>
        Public dblField107PrimaryEnergy As Double
        Public dblField107Adjusted As Double

        'CHP
        Public dblField101CHP As Double
        ''' <summary>
        ''' CHP members mirror rows 101 to 107, but only 103 to 107 have a CHPPrimaryEnergy partner;
        ''' 101CHP and 102CHP stand alone.
        ''' </summary>
        Public dblField102CHP As Double
        Public dblField103CHP As Double
        Public dblField103CHPPrimaryEnergy As Double
        Public dblField104CHP As Double
        Public dblField104CHPPrimaryEnergy As Double
        Public dblField105CHP As Double
        Public dblField105CHPPrimaryEnergy As Double
        Public dblField106CHP As Double
        Public dblField106CHPPrimaryEnergy As Double
        Public dblField107CHP As Double
        Public dblField107CHPPrimaryEnergy As Double
#End Region
#Region "Energy Saving Recommendation 2"
        'Space Heating Boiler
        Public dblField108Energy As Double
        ''' <summary>
        ''' Rows 108 to 114 each hold Energy, Factor, the base value and PrimaryEnergy;
        ''' PrimaryFactor members for 108 to 113 appear in the later Recommendation 2 region and 114
        ''' under Cogeneration.
        ''' </summary>
        Public dblField108Factor As Double
        Public dblField108 As Double
        Public dblField108PrimaryEnergy As Double
        'Water Heating Boiler
        Public dblField109Energy As Double
        Public dblField109Factor As Double
        Public dblField109 As Double
        Public dblField109PrimaryEnergy As Double
        'Pump and Fans
        Public dblField110Energy As Double
        Public dblField110Factor As Double
        Public dblField110 As Double
        Public dblField110PrimaryEnergy As Double
        'Lighting
        Public dblField111Energy As Double
        Public dblField111Factor As Double
        Public dblField111 As Double
        Public dblField111PrimaryEnergy As Double
        'Renewables
        Public dblField112Energy As Double
        Public dblField112Factor As Double
        Public dblField112 As Double
        Public dblField112PrimaryEnergy As Double
        'Total
        Public dblField113Energy As Double
        Public dblField113Factor As Double
        Public dblField113 As Double
        Public dblField113PrimaryEnergy As Double
        'Thermal Efficiency
        Public dblField114Energy As Double
        Public dblField114Factor As Double
        Public dblField114 As Double
        Public dblField114PrimaryEnergy As Double

        'Conventional Outputs
        Public dblField115 As Double
        ''' <summary>
        ''' Row 115 has only the base value and PrimaryEnergy, and no PrimaryFactor member is
        ''' declared for it anywhere in the type.
        ''' </summary>
        Public dblField115PrimaryEnergy As Double

        'Community Outputs
        Public dblField116Energy As Double
        Public dblField116Factor As Double
        Public dblField116 As Double
        Public dblField116PrimaryEnergy As Double
        ''' <summary>
        ''' 116 is the only row in this block with an Adjusted member besides the four standard
        ''' ones.
        ''' </summary>
        Public dblField116Adjusted As Double

        'Energy Saving Recommendation 2 Heat Pump
        Public dblField117Energy As Double
        ''' <summary>
        ''' Rows 117 and 118 keep the standard four-member shape; their PrimaryFactor members are in
        ''' the Cogeneration region.
        ''' </summary>
        Public dblField117Factor As Double
        Public dblField117 As Double
        Public dblField117PrimaryEnergy As Double

        'Energy Saving Recommendation 2 mini wind generator
        Public dblField118Energy As Double
        Public dblField118Factor As Double
        Public dblField118 As Double
        Public dblField118PrimaryEnergy As Double
#End Region
#Region "Energy Saving Recommendation 3"
        ''' <summary>
        ''' Recommendation 3 is just two bare Doubles with no Energy, Factor or PrimaryEnergy
        ''' siblings.
        ''' </summary>
        Public dblField119 As Double
        Public dblField120 As Double
#End Region

#Region "Wall Additional"
        ''' <summary>
        ''' The _2 and _3 suffixes give additional a/b pairs for fields 1a and 1b, and matching _2
        ''' and _3 copies of dblField28.
        ''' </summary>
        Public dblField0a As Double
        Public dblField0b As Double
        Public dblField1a_2 As Double
        Public dblField1b_2 As Double
        Public dblField1a_3 As Double
        Public dblField1b_3 As Double
        Public dblField28_2 As Double
        Public dblField28_3 As Double
        ''' <summary>
        ''' FuelFactor has no dbl prefix and no number, but it is an ordinary Double; its region has
        ''' no bearing on where it is used.
        ''' </summary>
        Public FuelFactor As Double
        Public dblField28_0 As Double
        Public dblField29_0 As Double
#End Region

#Region "Internal Variables"
        ''' <summary>
        ''' Internal Variables hold intermediate figures inside the output type, so a copied
        ''' instance carries these working values along with the results.
        ''' </summary>
        Public dblACH As Double
        Public dblP1 As Double
        Public dblP2 As Double
        Public dblP3 As Double
        Public dblP4 As Double
        Public dblP5 As Double
        Public dblP6 As Double
        Public dblZ1 As Double
        Public dblZ2 As Double
        ''' <summary>
        ''' dblZBlinds and dblZBlindsR form a pair, matching the R-suffixed members of the sets that
        ''' follow.
        ''' </summary>
        Public dblZBlinds As Double
        Public dblZBlindsR As Double
        ''' <summary>
        ''' The ZOverhangs, ZSummer, GSummerSolar, S, G and FF groups each have exactly ten members,
        ''' indexed 1 to 8 plus 1R and 2R. Adding an index means adding a member to every one of
        ''' these parallel sets.
        ''' </summary>
        Public dblZOverhangs1 As Double
        Public dblZOverhangs2 As Double
        Public dblZOverhangs3 As Double
        Public dblZOverhangs4 As Double
        Public dblZOverhangs5 As Double
        Public dblZOverhangs6 As Double
        Public dblZOverhangs7 As Double
        Public dblZOverhangs8 As Double
        Public dblZOverhangs1R As Double
        Public dblZOverhangs2R As Double
        Public dblZSummer1 As Double
        Public dblZSummer2 As Double
        Public dblZSummer3 As Double
        Public dblZSummer4 As Double
        Public dblZSummer5 As Double
        Public dblZSummer6 As Double
        Public dblZSummer7 As Double
        Public dblZSummer8 As Double
        Public dblZSummer1R As Double
        Public dblZSummer2R As Double
        Public dblTESummer As Double
        Public dblGSummerSolar1 As Double
        Public dblGSummerSolar2 As Double
        Public dblGSummerSolar3 As Double
        Public dblGSummerSolar4 As Double
        Public dblGSummerSolar5 As Double
        Public dblGSummerSolar6 As Double
        Public dblGSummerSolar7 As Double
        Public dblGSummerSolar8 As Double
        Public dblGSummerSolar1R As Double
        Public dblGSummerSolar2R As Double
        Public dblS1 As Double
        Public dblS2 As Double
        Public dblS3 As Double
        Public dblS4 As Double
        Public dblS5 As Double
        Public dblS6 As Double
        Public dblS7 As Double
        Public dblS8 As Double
        Public dblS1R As Double
        Public dblS2R As Double
        Public dblG1 As Double
        Public dblG2 As Double
        Public dblG3 As Double
        Public dblG4 As Double
        Public dblG5 As Double
        Public dblG6 As Double
        Public dblG7 As Double
        Public dblG8 As Double
        Public dblG1R As Double
        Public dblG2R As Double
        Public dblFF1 As Double
        Public dblFF2 As Double
        Public dblFF3 As Double
        Public dblFF4 As Double
        Public dblFF5 As Double
        Public dblFF6 As Double
        Public dblFF7 As Double
        Public dblFF8 As Double
        Public dblFF1R As Double
        Public dblFF2R As Double
        ''' <summary>
        ''' dblTMass stands apart from the Thermal Mass region fields 43 to 44b.
        ''' </summary>
        Public dblTMass As Double
#End Region

#Region "Basic test for completeness"
        Public TERValue As Double
        ''' <summary>
        ''' TERRating is Double, matching DERrating rather than the Integer SAP and EI ratings.
        ''' </summary>
        Public TERRating As Double
        Public EmissionsHeating As Double
        Public EmissionsLighting As Double
#End Region

#Region "Pitched Attic"
        ''' <summary>
        ''' Pitched Attic adds the b and c variants of fields 29 and 30; their d and e variants are
        ''' declared elsewhere.
        ''' </summary>
        Public dblField29b As Double
        Public dblField29c As Double
        Public dblField30b As Double
        Public dblField30c As Double
#End Region
#Region "Water Heating"
        ''' <summary>
        ''' dblH1 to dblH17 run without gaps, so the count is 17.
        ''' </summary>
        Public dblH1 As Double
        Public dblH2 As Double
        Public dblH3 As Double
        Public dblH4 As Double
        Public dblH5 As Double
        Public dblH6 As Double
        Public dblH7 As Double
        Public dblH8 As Double
        Public dblH9 As Double
        Public dblH10 As Double
        Public dblH11 As Double
        Public dblH12 As Double
        Public dblH13 As Double
        Public dblH14 As Double
        Public dblH15 As Double
        Public dblH16 As Double
        Public dblH17 As Double
#End Region

#Region "Detailed Lighting Calculation"
        ''' <summary>
        ''' The community 87a and 87b fields live here rather than under Community Outputs;
        ''' dblCommunityField87a_DHW and dblCommunityField87b_DHW near the end form a parallel pair.
        ''' </summary>
        Public dblCommunityField87a As Double
        Public dblCommunityField87b As Double
        Public dblLightingEB As Double
        Public dblLightingC1 As Double
        Public dblLightingC2 As Double
        Public dblLightingGL As Double
        Public dblLightingEL As Double
#End Region

#Region "Energy Saving Recommendation 1"
        ''' <summary>
        ''' Primary factors exist for rows 101, 102, 103, 105, 106 and 107, but not for 104.
        ''' </summary>
        Public dblField101PrimaryFactor As Double
        Public dblField102PrimaryFactor As Double
        Public dblField103PrimaryFactor As Double
        Public dblField105PrimaryFactor As Double
        Public dblField106PrimaryFactor As Double
        'Energy Saving Recommendation 1 CHP
        Public dblField107PrimaryFactor As Double
#End Region
#Region "Energy Saving Recommendation 2"
        ''' <summary>
        ''' Primary factors for 108 to 113; the factor for 114 is declared in the Cogeneration
        ''' region.
        ''' </summary>
        Public dblField108PrimaryFactor As Double
        Public dblField109PrimaryFactor As Double
        Public dblField110PrimaryFactor As Double
        Public dblField111PrimaryFactor As Double
        Public dblField112PrimaryFactor As Double
        'Energy Saving Recommendation 2
        Public dblField113PrimaryFactor As Double
#End Region
#Region "Cogeneration"
        ''' <summary>
        ''' Holds primary factors 114, 116, 117 and 118 alongside the cogeneration figures; row 115
        ''' gets none.
        ''' </summary>
        Public dblField114PrimaryFactor As Double
        Public dblField116PrimaryFactor As Double
        Public dblField117PrimaryFactor As Double
        Public dblField118PrimaryFactor As Double
        Public dblCogenPower As Double
        Public dblCogenDesignHeatLoss As Double
        Public dblCogenPSR As Double
        Public dblCogenAnnualHeatSpaceHeating As Double
        Public dblCogenAnnualHeatWaterHeating As Double
        Public dblCogenAuxHeat As Double
        Public dblCogenEfficiencyWinter As Double
        Public dblCogenEfficiencySummer As Double
        Public dblCogenElectricityWinter As Double
        Public dblCogenElectricitySummer As Double
        ''' <summary>
        ''' Integer day counts that default to 0 in a new instance.
        ''' </summary>
        Public intCogenDays16_9 As Integer
        Public intCogenDays24_9 As Integer
        Public intCogenDays24_16 As Integer
        ''' <summary>
        ''' Seasonal variants of earlier fields (48, 51, 86, 86a, 91b and the water price) are kept
        ''' separately, so the unsuffixed originals are not overwritten by these.
        ''' </summary>
        Public dblField48Summer As Double
        Public dblField51Summer As Double
        Public dblField51Winter As Double
        Public dblField86Summer As Double
        Public dblField86aSummer As Double
        Public dblWaterPriceSummer As Double
        Public dblField91bSummer As Double
        ''' <summary>
        ''' Saved-side figures repeat for the PV, MC, NT, MWT and HE variants: each has dblField95
        ''' and dblField95a members, a price, SavedEmissions, dblField110, SavedPrimaryEnergy and
        ''' dblField110 PrimaryEnergy, seven members per variant.
        ''' </summary>
        Public dblField95PV As Double
        Public dblField95MC As Double ' Added to store for Saved Community
        Public dblField95NT As Double
        Public dblProducedPricePV As Double
        Public dblProducedPriceMC As Double ' Added to calc price 
        ''' <summary>
        ''' The NT variant names its price SavedPriceNT, where PV, MC, MWT and HE use ProducedPrice.
        ''' </summary>
        Public dblSavedPriceNT As Double
        Public dblField95aPV As Double
        Public dblField95aMC As Double
        Public dblField95aNT As Double ' Cogeneration cost - List price of fuel required for NT savings
        ''' <summary>
        ''' These five summer fields mirror row 103's Energy, Factor, base value, PrimaryFactor and
        ''' PrimaryEnergy members.
        ''' </summary>
        Public dblField103EnergySummer As Double ' Pump energy summer
        Public dblField103FactorSummer As Double ' Pump energy tariff summer
        Public dblField103Summer As Double ' Pump energy cost summer
        Public dblField103PrimaryFactorSummer As Double ' PE factor summer (1.76)
        Public dblField103PrimaryEnergySummer As Double ' Pump and fans primary energy summer
        Public dblSavedEmissionsPV As Double
        Public dblField110PV As Double
        Public dblSavedEmissionsMC As Double
        Public dblField110MC As Double
        Public dblSavedEmissionsNT As Double
        Public dblField110NT As Double
        Public dblSavedPrimaryEnergyPV As Double
        Public dblField110PVPrimaryEnergy As Double
        Public dblSavedPrimaryEnergyMC As Double
        Public dblField110MCPrimaryEnergy As Double
        Public dblSavedPrimaryEnergyNT As Double
        Public dblField110NTPrimaryEnergy As Double
        Public dblECaseEWater As Double ' reqd for SAP (moved from waterheat as no point calcing in 2 places)
        ''' <summary>
        ''' Used-side members (dblField96, UsedEmissions, dblField111 and the UsedPrimaryEnergy
        ''' pair) exist only for the MC and NT variants.
        ''' </summary>
        Public dblField96MC As Double ' Added to store for Used Community - yes reqd in Water Heating section too
        Public dblUsedEmissionsMC As Double ' yes used in E7
        Public dblField111MC As Double 'yes used in next Doc line
        Public dblField96NT As Double ' added for calc of used Na and SPA (not reqd in code - but easier to get it by duplicating line)
        Public dblUsedEmissionsNT As Double 'used in calcs and SAP REP condition
        Public dblField111NT As Double 'yes used in next Doc line
        Public dblUsedPrimaryEnergyMC As Double 'Added to get SAP rating Green Deal condition
        Public dblField111MCPrimaryEnergy As Double ' Added to get SAP rating Green Deal condition
        Public dblUsedPrimaryEnergyNT As Double
        Public dblField111NTPrimaryEnergy As Double
        ''' <summary>
        ''' dblField112TER stands alone beside the row 112 members declared in the recommendation
        ''' blocks.
        ''' </summary>
        Public dblField112TER As Double
#End Region

        'Extension
        Public dblField4a_4 As Double
        ''' <summary>
        ''' Extension fields mirror the a and b series: each of 1 to 4 plus 4_4 to 4_7 has
        ''' _Extension and _Extension2 forms on both sides, and 4a_R and 4b_R have separate
        ''' RExtension forms below.
        ''' </summary>
        Public dblField4a_5 As Double
        Public dblField4a_6 As Double
        Public dblField4a_7 As Double
        Public dblField4a_R As Double
        Public dblField1a_Extension As Double
        Public dblField2a_Extension As Double
        Public dblField3a_Extension As Double
        Public dblField4a_Extension As Double
        Public dblField4a_4Extension As Double
        Public dblField4a_5Extension As Double
        Public dblField4a_6Extension As Double
        Public dblField4a_7Extension As Double
        Public dblField1a_Extension2 As Double
        Public dblField2a_Extension2 As Double
        Public dblField3a_Extension2 As Double
        Public dblField4a_Extension2 As Double
        Public dblField4a_4Extension2 As Double
        Public dblField4a_5Extension2 As Double
        Public dblField4a_6Extension2 As Double
        Public dblField4a_7Extension2 As Double
        Public dblField4b_4 As Double
        Public dblField4b_5 As Double
        Public dblField4b_6 As Double
        Public dblField4b_7 As Double
        Public dblField4b_R As Double
        Public dblField1b_Extension As Double
        Public dblField2b_Extension As Double
        Public dblField3b_Extension As Double
        Public dblField4b_Extension As Double
        Public dblField4b_4Extension As Double
        Public dblField4b_5Extension As Double
        Public dblField4b_6Extension As Double
        Public dblField4b_7Extension As Double
        Public dblField1b_Extension2 As Double
        Public dblField2b_Extension2 As Double
        Public dblField3b_Extension2 As Double
        Public dblField4b_Extension2 As Double
        Public dblField4b_4Extension2 As Double
        Public dblField4b_5Extension2 As Double
        Public dblField4b_6Extension2 As Double
        Public dblField4b_7Extension2 As Double
        Public dblField28_Extension As Double
        Public dblField28_Extension2 As Double
        Public dblField34_2 As Double
        Public dblField34_3 As Double
        ''' <summary>
        ''' Three conservatory variants of dblField30 are kept apart from its lettered siblings.
        ''' </summary>
        Public dblField30ConservatoryFloor As Double
        Public dblField30ConservatoryWalls As Double
        Public dblField30ConservatoryRoof As Double

        'Chimneys
        Public dblField64_2 As Double
        ''' <summary>
        ''' Chimney rows 64_2 and 64_3 repeat the six-member Factor, Area, Flux, G and FF shape of
        ''' rows 56 to 64.
        ''' </summary>
        Public dblField64_2Factor As Double
        Public dblField64_2Area As Double
        Public dblField64_2Flux As Double
        Public dblField64_2G As Double
        Public dblField64_2FF As Double
        Public dblField64_3 As Double
        Public dblField64_3Factor As Double
        Public dblField64_3Area As Double
        Public dblField64_3Flux As Double
        Public dblField64_3G As Double
        Public dblField64_3FF As Double

        'RdSAP 9.83
        Public dblField1a_C As Double 'Floor perimeter without the VLP
        Public dblField1b_C As Double 'Floor perimeter without the VLP
        ''' <summary>
        ''' The roof extension fields complete the _Extension set for 4a and 4b, which otherwise
        ''' covers only 4_4 to 4_7 and 1 to 4.
        ''' </summary>
        Public dblField4a_RExtension As Double 'Extension roof, SAP 2012
        Public dblField4a_RExtension2 As Double 'Extension roof 2 SAP 2012
        Public dblField4b_RExtension As Double 'Extension roof, SAP 2012
        Public dblField4b_RExtension2 As Double 'Extension roof 2 SAP 2012
        Public dblField30d As Double 'Whole dwelling U-value. Calculated from dblField30 * dblField21 / (Field19 + Field20 + Field21 + Field22) plus 0.05
        ''' <summary>
        ''' dblField30e is a second whole-dwelling figure kept beside dblField30d, so both can be
        ''' held at once.
        ''' </summary>
        Public dblField30e As Double 'Whole dwelling U-value, RdSAP 9.83

        ''' <summary>
        ''' Despite the leading underscore, this is a Public field like the rest, and it defaults to
        ''' 0.
        ''' </summary>
        Public _dblWaterHeatingEfficiencyAdjustment As Double

        ''' <summary>
        ''' The MWT variant has the same seven saved-side members as PV, MC, NT and HE, but declared
        ''' here rather than in the Cogeneration region.
        ''' </summary>
        Public dblField95MWT As Double ' Added for SAP version 2012 to store Multiple Community Boiler
        Public dblField95aMWT As Double ' Added for SAP version 2012 to store Multiple Community Boiler
        Public dblSavedEmissionsMWT As Double ' Emissions saved for Multiple Community Boilers
        Public dblField110MWT As Double ' Used Emissions for Multiple Community Boilers
        Public dblSavedPrimaryEnergyMWT As Double ' Primary Energy from Multiple Community Boilers A un to be zero
        Public dblField110MWTPrimaryEnergy As Double ' Used Primary Energy from Multiple Community Boilers - A un to be zero
        Public dblProducedPriceMWT As Double ' Produced Energy Price for Multiple Community Boilers
        ''' <summary>
        ''' dblField22a and dblField22b are declared here rather than in Dimensions beside
        ''' dblField22.
        ''' </summary>
        Public dblField22a As Double ' For Extension Roof 2 Area
        Public dblField22b As Double ' For Extension Roof Area
        ''' <summary>
        ''' The HE variant follows the same seven-member saved-side pattern as the other variants.
        ''' </summary>
        Public dblField95HE As Double ' Added for Heat Exchanger Calcs
        Public dblProducedPriceHE As Double ' To store costs of Heat Exchanger
        Public dblField95aHE As Double ' Dplaces double Counting of Cogen cost and is hence not required.
        Public dblSavedEmissionsHE As Double ' Emissions savings
        Public dblField110HE As Double ' Used Emisions 
        Public dblSavedPrimaryEnergyHE As Double ' Saved P Energy 
        Public dblField110HEPrimaryEnergy As Double ' Used P Energy 

        ''' <summary>
        ''' These three are Integer, so fractional values assigned with Option Strict Off round half
        ''' to even.
        ''' </summary>
        Public CO2reduction As Integer
        Public CSH As Integer
        Public SHcredits As Integer
        Public ZC1 As Double
        Public ZC2 As Double
        Public ZC3 As Double
        Public ZC4 As Double
        Public ZC5 As Double
        Public ZC6 As Double
        Public ZCfactor As Double
        Public ZC7 As Double
        Public ZC8 As Double
        ''' <summary>
        ''' All four Booleans default to False until assigned.
        ''' </summary>
        Public ZCpassHLP As Boolean
        Public ZCpassDER As Boolean
        Public ZCpassCO2 As Boolean
        Public ZCpass As Boolean

        ''' <summary>
        ''' The _2 members form a second set for rows 105 and 106 (Energy, Factor, base value,
        ''' PrimaryFactor, PrimaryEnergy), with dblField104_2 as a lone partner of 104.
        ''' </summary>
        Public dblField104_2 As Double
        Public dblField105Energy_2 As Double
        Public dblField105Factor_2 As Double
        Public dblField105_2 As Double
        Public dblField105PrimaryFactor_2 As Double
        Public dblField105PrimaryEnergy_2 As Double

        Public dblField106Energy_2 As Double
        Public dblField106Factor_2 As Double
        Public dblField106_2 As Double
        Public dblField106PrimaryFactor_2 As Double
        Public dblField106PrimaryEnergy_2 As Double

        ''' <summary>
        ''' These _DHW fields parallel dblCommunityField87a and dblCommunityField87b under Detailed
        ''' Lighting Calculation.
        ''' </summary>
        Public dblCommunityField87a_DHW As Double
        Public dblCommunityField87b_DHW As Double

        ''' <summary>
        ''' dblField29d and dblField29e complete the lettered series for 29 begun by 29a and by 29b
        ''' and 29c under Pitched Attic.
        ''' </summary>
        Public dblField29d As Double
        Public dblField29e As Double
    End Structure

#End Region

End Class
