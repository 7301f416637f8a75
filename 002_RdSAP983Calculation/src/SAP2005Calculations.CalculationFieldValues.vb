' Turns one PhaseOutputs result into a single comma-separated line of 631 values, always in the
' same fixed order. FormatCalculationFieldValues reads each member once and appends ", " before
' every value except the first. It returns the accumulated string and changes nothing on the
' object it is given. Band text goes through sqlText and flags go through BooleanToInt, both
' defined outside this file; every other member is concatenated by the language's implicit string
' conversion. No field names are written, so a value's position is its only link to its meaning,
' and a consumer must expect exactly this order and count.
Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' Calculations must not be Nothing, because the first member access would raise a
    ''' NullReferenceException. Nothing is checked, rounded or skipped here, so each value goes out
    ''' as the calculation stored it, apart from its conversion to text. The result always holds 630
    ''' separators, whatever the values are.
    ''' </summary>
    Public Function FormatCalculationFieldValues(ByVal Calculations As PhaseOutputs) As String

        ' Starting from Nothing is enough because VB's & operator treats Nothing as an empty
        ' string. The first append therefore yields only the PropertyCode text, with no leading
        ' separator.
        Dim strFields As String = Nothing

        ' The property code is the only value appended without a leading ", ", so the result
        ' starts with it. For example, with PropertyCode 12 and SAPValue 65.3 the string begins
        ' "12, 65.3". It does not go through sqlText, so its text is written exactly as its
        ' conversion produces it.
        strFields &= Calculations.PropertyCode
        ' Every later line adds ", " and then one value, so the nth value (counting from 1) sits
        ' after n-1 separators. Inserting or removing any line shifts every value after it by one
        ' position in the output.
        strFields &= ", " & Calculations.SAPValue
        strFields &= ", " & Calculations.SAPrating
        ' Only the two band members, this one and EIBand below, go through sqlText. Every other
        ' member, PropertyCode included, is added by plain concatenation.
        strFields &= ", " & sqlText(Calculations.SAPBand)
        ' Numeric members are turned into text by VB's implicit conversion, which follows the
        ' current culture's number format. Under a culture whose decimal mark is a point, 42.5 is
        ' written as "42.5".
        strFields &= ", " & Calculations.EIValue
        strFields &= ", " & Calculations.EIRating
        strFields &= ", " & sqlText(Calculations.EIBand)
        strFields &= ", " & Calculations.CarbonValue
        strFields &= ", " & Calculations.CarbonIndex
        strFields &= ", " & Calculations.DERValue
        strFields &= ", " & Calculations.DERrating
        strFields &= ", " & Calculations.EnergyCost
        strFields &= ", " & Calculations.PrimaryEnergy
        strFields &= ", " & Calculations.PrimaryEnergyM2
        strFields &= ", " & Calculations.CO2Emissions
        ' ElementalCompliance goes through BooleanToInt rather than plain concatenation, which for
        ' a Boolean would write the word True or False. The same call is used only for this member
        ' and the four ZCpass flags near the end.
        strFields &= ", " & BooleanToInt(Calculations.ElementalCompliance)
        ' From here the calculation's numbered field members follow, mostly in number order.
        ' Lettered and suffixed members are placed wherever this list puts them, so a value's
        ' position has to be read from the list rather than worked out from its number.
        strFields &= ", " & Calculations.dblField1a
        strFields &= ", " & Calculations.dblField2a
        strFields &= ", " & Calculations.dblField3a
        strFields &= ", " & Calculations.dblField4a
        strFields &= ", " & Calculations.dblField1b
        strFields &= ", " & Calculations.dblField2b
        strFields &= ", " & Calculations.dblField3b
        strFields &= ", " & Calculations.dblField4b
        strFields &= ", " & Calculations.dblField5
        strFields &= ", " & Calculations.dblField6
        ' The int-prefixed members mixed in here get the same plain concatenation as the
        ' dbl-prefixed ones. The prefix changes nothing about how a value is written or where it
        ' goes.
        strFields &= ", " & Calculations.intField7
        strFields &= ", " & Calculations.intField8
        strFields &= ", " & Calculations.intField9
        strFields &= ", " & Calculations.intField9a
        ' dblField10a is written before dblField10, one of several places where a lettered member
        ' comes ahead of its base. A consumer that matches values by position sees them in this
        ' order.
        strFields &= ", " & Calculations.dblField10a
        strFields &= ", " & Calculations.dblField10
        strFields &= ", " & Calculations.intField11
        strFields &= ", " & Calculations.dblField12
        strFields &= ", " & Calculations.dblField13
        strFields &= ", " & Calculations.dblField14
        strFields &= ", " & Calculations.dblField15
        strFields &= ", " & Calculations.intField16
        strFields &= ", " & Calculations.dblField17
        strFields &= ", " & Calculations.dblField18
        strFields &= ", " & Calculations.dblField19
        strFields &= ", " & Calculations.dblField20
        strFields &= ", " & Calculations.dblField21
        strFields &= ", " & Calculations.dblField22
        strFields &= ", " & Calculations.dblField23
        strFields &= ", " & Calculations.dblField23a
        strFields &= ", " & Calculations.dblField23b
        strFields &= ", " & Calculations.dblField24
        strFields &= ", " & Calculations.dblField25
        ' The four average U-value members (doors here, then windows, walls and roofs below) are
        ' placed among the numbered fields at fixed points rather than grouped together. Each
        ' takes one position like any other value.
        strFields &= ", " & Calculations.dblDoorsAverageUValue
        strFields &= ", " & Calculations.dblField26
        strFields &= ", " & Calculations.dblField27
        strFields &= ", " & Calculations.dblField27a
        strFields &= ", " & Calculations.dblField27b
        strFields &= ", " & Calculations.dblWindowsAverageUValue
        strFields &= ", " & Calculations.dblField28
        strFields &= ", " & Calculations.dblField29
        strFields &= ", " & Calculations.dblField29a
        strFields &= ", " & Calculations.dblField30
        strFields &= ", " & Calculations.dblField30a
        strFields &= ", " & Calculations.dblField31
        strFields &= ", " & Calculations.dblWallsAverageUValue
        strFields &= ", " & Calculations.dblField32
        strFields &= ", " & Calculations.dblField33
        strFields &= ", " & Calculations.dblRoofsAverageUValue
        strFields &= ", " & Calculations.dblField34
        strFields &= ", " & Calculations.dblField35
        strFields &= ", " & Calculations.dblField36
        strFields &= ", " & Calculations.dblField37
        strFields &= ", " & Calculations.dblField38
        strFields &= ", " & Calculations.dblField39
        strFields &= ", " & Calculations.dblField40
        strFields &= ", " & Calculations.dblField41
        strFields &= ", " & Calculations.dblField41a
        strFields &= ", " & Calculations.dblField42
        strFields &= ", " & Calculations.dblField43
        strFields &= ", " & Calculations.dblField44
        strFields &= ", " & Calculations.dblField44a
        strFields &= ", " & Calculations.dblField44b
        strFields &= ", " & Calculations.dblField45
        strFields &= ", " & Calculations.dblField46
        strFields &= ", " & Calculations.dblField47
        strFields &= ", " & Calculations.dblField48
        strFields &= ", " & Calculations.dblField49
        strFields &= ", " & Calculations.dblField50
        strFields &= ", " & Calculations.dblField51
        strFields &= ", " & Calculations.dblField52
        strFields &= ", " & Calculations.dblField53
        strFields &= ", " & Calculations.dblField53a
        strFields &= ", " & Calculations.dblField53b
        strFields &= ", " & Calculations.dblField54
        strFields &= ", " & Calculations.dblField55
        ' From dblField56 to dblField64, each base value is followed by its Factor, Area, Flux, G
        ' and FF members, always in that order. That gives nine groups of six, 54 positions in
        ' all.
        strFields &= ", " & Calculations.dblField56
        strFields &= ", " & Calculations.dblField56Factor
        strFields &= ", " & Calculations.dblField56Area
        strFields &= ", " & Calculations.dblField56Flux
        strFields &= ", " & Calculations.dblField56G
        strFields &= ", " & Calculations.dblField56FF
        strFields &= ", " & Calculations.dblField57
        strFields &= ", " & Calculations.dblField57Factor
        strFields &= ", " & Calculations.dblField57Area
        strFields &= ", " & Calculations.dblField57Flux
        strFields &= ", " & Calculations.dblField57G
        strFields &= ", " & Calculations.dblField57FF
        strFields &= ", " & Calculations.dblField58
        strFields &= ", " & Calculations.dblField58Factor
        strFields &= ", " & Calculations.dblField58Area
        strFields &= ", " & Calculations.dblField58Flux
        strFields &= ", " & Calculations.dblField58G
        strFields &= ", " & Calculations.dblField58FF
        strFields &= ", " & Calculations.dblField59
        strFields &= ", " & Calculations.dblField59Factor
        strFields &= ", " & Calculations.dblField59Area
        strFields &= ", " & Calculations.dblField59Flux
        strFields &= ", " & Calculations.dblField59G
        strFields &= ", " & Calculations.dblField59FF
        strFields &= ", " & Calculations.dblField60
        strFields &= ", " & Calculations.dblField60Factor
        strFields &= ", " & Calculations.dblField60Area
        strFields &= ", " & Calculations.dblField60Flux
        strFields &= ", " & Calculations.dblField60G
        strFields &= ", " & Calculations.dblField60FF
        strFields &= ", " & Calculations.dblField61
        strFields &= ", " & Calculations.dblField61Factor
        strFields &= ", " & Calculations.dblField61Area
        strFields &= ", " & Calculations.dblField61Flux
        strFields &= ", " & Calculations.dblField61G
        strFields &= ", " & Calculations.dblField61FF
        strFields &= ", " & Calculations.dblField62
        strFields &= ", " & Calculations.dblField62Factor
        strFields &= ", " & Calculations.dblField62Area
        strFields &= ", " & Calculations.dblField62Flux
        strFields &= ", " & Calculations.dblField62G
        strFields &= ", " & Calculations.dblField62FF
        strFields &= ", " & Calculations.dblField63
        strFields &= ", " & Calculations.dblField63Factor
        strFields &= ", " & Calculations.dblField63Area
        strFields &= ", " & Calculations.dblField63Flux
        strFields &= ", " & Calculations.dblField63G
        strFields &= ", " & Calculations.dblField63FF
        strFields &= ", " & Calculations.dblField64
        strFields &= ", " & Calculations.dblField64Factor
        strFields &= ", " & Calculations.dblField64Area
        strFields &= ", " & Calculations.dblField64Flux
        strFields &= ", " & Calculations.dblField64G
        strFields &= ", " & Calculations.dblField64FF
        ' dblField64a comes straight after the dblField64 group rather than inside it, so the
        ' six-part pattern ends at dblField64FF.
        strFields &= ", " & Calculations.dblField64a
        strFields &= ", " & Calculations.dblField65
        strFields &= ", " & Calculations.dblField66
        strFields &= ", " & Calculations.dblField67
        strFields &= ", " & Calculations.dblField68
        strFields &= ", " & Calculations.dblField69
        strFields &= ", " & Calculations.dblField70
        strFields &= ", " & Calculations.dblField71
        strFields &= ", " & Calculations.dblField71a
        strFields &= ", " & Calculations.dblField72
        strFields &= ", " & Calculations.dblField73
        strFields &= ", " & Calculations.dblField74
        strFields &= ", " & Calculations.dblField75
        strFields &= ", " & Calculations.dblField76
        strFields &= ", " & Calculations.dblField77
        strFields &= ", " & Calculations.dblField78
        strFields &= ", " & Calculations.dblField79
        strFields &= ", " & Calculations.dblField80
        strFields &= ", " & Calculations.dblField81
        ' The Conventional-prefixed run starts here: eight price members, then the lighting
        ' energy, then the Conventional copies of fields 82 to 100 with their lettered variants.
        ' The run ends at intConventionalField100adjusted.
        strFields &= ", " & Calculations.dblConventionalFuelPrice
        strFields &= ", " & Calculations.dblConventionalSecondaryPrice
        strFields &= ", " & Calculations.dblConventionalOnPeakPrice
        strFields &= ", " & Calculations.dblConventionalOffPeakPrice
        strFields &= ", " & Calculations.dblConventionalWaterPrice
        strFields &= ", " & Calculations.dblConventionalPumpFanPrice
        strFields &= ", " & Calculations.dblConventionalProducedPrice
        strFields &= ", " & Calculations.dblConventionalConsumedPrice
        strFields &= ", " & Calculations.dblConventionalLightingEnergy
        strFields &= ", " & Calculations.dblConventionalField82
        strFields &= ", " & Calculations.dblConventionalField83
        strFields &= ", " & Calculations.intConventionalField84
        strFields &= ", " & Calculations.dblConventionalField85
        strFields &= ", " & Calculations.dblConventionalField85a
        strFields &= ", " & Calculations.dblConventionalField86
        strFields &= ", " & Calculations.dblConventionalField86a
        ' In this run the lettered members 87a to 87f all come before dblConventionalField87, so
        ' the base value is the seventh of these seven positions.
        strFields &= ", " & Calculations.dblConventionalField87a
        strFields &= ", " & Calculations.dblConventionalField87b
        strFields &= ", " & Calculations.dblConventionalField87c
        strFields &= ", " & Calculations.dblConventionalField87d
        strFields &= ", " & Calculations.dblConventionalField87e
        strFields &= ", " & Calculations.dblConventionalField87f
        strFields &= ", " & Calculations.dblConventionalField87
        strFields &= ", " & Calculations.dblConventionalField88
        strFields &= ", " & Calculations.dblConventionalField89
        strFields &= ", " & Calculations.dblConventionalField90
        strFields &= ", " & Calculations.dblConventionalField90a
        strFields &= ", " & Calculations.dblConventionalField91
        strFields &= ", " & Calculations.dblConventionalField91a
        strFields &= ", " & Calculations.dblConventionalField91b
        strFields &= ", " & Calculations.dblConventionalField92
        strFields &= ", " & Calculations.dblConventionalField93
        strFields &= ", " & Calculations.dblConventionalField94
        ' Here dblConventionalField95 comes before 95a, and 96 before 96a. The community run below
        ' reverses this, putting 95a and 96a ahead of their bases.
        strFields &= ", " & Calculations.dblConventionalField95
        strFields &= ", " & Calculations.dblConventionalField95a
        strFields &= ", " & Calculations.dblConventionalField96
        strFields &= ", " & Calculations.dblConventionalField96a
        strFields &= ", " & Calculations.dblConventionalField97
        strFields &= ", " & Calculations.dblConventionalField98
        strFields &= ", " & Calculations.dblConventionalField99
        strFields &= ", " & Calculations.dblConventionalField100
        strFields &= ", " & Calculations.intConventionalField100adjusted
        ' The Community-prefixed run follows the same overall placement as the conventional one
        ' but not the same count. It has nine price members instead of eight and a different set
        ' of lettered variants, so the two runs cannot be lined up position by position.
        strFields &= ", " & Calculations.dblCommunityCHPprice
        strFields &= ", " & Calculations.dblCommunityBoilerPrice
        strFields &= ", " & Calculations.dblCommunityCHPwaterPrice
        strFields &= ", " & Calculations.dblCommunityBoilerWaterPrice
        strFields &= ", " & Calculations.dblCommunityOnPeakPrice
        strFields &= ", " & Calculations.dblCommunityOffPeakPrice
        strFields &= ", " & Calculations.dblCommunityPumpFanPrice
        strFields &= ", " & Calculations.dblCommunityProducedPrice
        strFields &= ", " & Calculations.dblCommunityConsumedPrice
        strFields &= ", " & Calculations.dblCommunityLightingEnergy
        strFields &= ", " & Calculations.dblCommunityField82
        strFields &= ", " & Calculations.dblCommunityField83
        strFields &= ", " & Calculations.dblCommunityField84
        strFields &= ", " & Calculations.dblCommunityField85
        strFields &= ", " & Calculations.dblCommunityField86
        strFields &= ", " & Calculations.dblCommunityField87
        strFields &= ", " & Calculations.dblCommunityField88
        strFields &= ", " & Calculations.dblCommunityField89
        strFields &= ", " & Calculations.dblCommunityField90
        strFields &= ", " & Calculations.dblCommunityField91
        strFields &= ", " & Calculations.dblCommunityField92
        ' The lettered 93 and 94 members come before their base values, and 95a and 96a come
        ' before 95 and 96. The community 87a and 87b members are not in this run at all; they are
        ' written much further down.
        strFields &= ", " & Calculations.dblCommunityField93a
        strFields &= ", " & Calculations.dblCommunityField93b
        strFields &= ", " & Calculations.dblCommunityField93c
        strFields &= ", " & Calculations.dblCommunityField93
        strFields &= ", " & Calculations.dblCommunityField94a
        strFields &= ", " & Calculations.dblCommunityField94b
        strFields &= ", " & Calculations.dblCommunityField94
        strFields &= ", " & Calculations.dblCommunityField95a
        strFields &= ", " & Calculations.dblCommunityField95
        strFields &= ", " & Calculations.dblCommunityField96a
        strFields &= ", " & Calculations.dblCommunityField96
        strFields &= ", " & Calculations.dblCommunityField97
        strFields &= ", " & Calculations.dblCommunityField98
        strFields &= ", " & Calculations.dblCommunityField99
        strFields &= ", " & Calculations.dblCommunityField100
        ' The community run ends with intCommunityField100adjusted, in the same place the
        ' conventional run ends with its own adjusted value.
        strFields &= ", " & Calculations.intCommunityField100adjusted
        ' Fields 101 to 106 each take three positions, in the order Energy, Factor, base.
        ' dblField107 and dblField107Adjusted follow as single values with no Energy or Factor
        ' pair.
        strFields &= ", " & Calculations.dblField101Energy
        strFields &= ", " & Calculations.dblField101Factor
        strFields &= ", " & Calculations.dblField101
        strFields &= ", " & Calculations.dblField102Energy
        strFields &= ", " & Calculations.dblField102Factor
        strFields &= ", " & Calculations.dblField102
        strFields &= ", " & Calculations.dblField103Energy
        strFields &= ", " & Calculations.dblField103Factor
        strFields &= ", " & Calculations.dblField103
        strFields &= ", " & Calculations.dblField104Energy
        strFields &= ", " & Calculations.dblField104Factor
        strFields &= ", " & Calculations.dblField104
        strFields &= ", " & Calculations.dblField105Energy
        strFields &= ", " & Calculations.dblField105Factor
        strFields &= ", " & Calculations.dblField105
        strFields &= ", " & Calculations.dblField106Energy
        strFields &= ", " & Calculations.dblField106Factor
        strFields &= ", " & Calculations.dblField106
        strFields &= ", " & Calculations.dblField107
        strFields &= ", " & Calculations.dblField107Adjusted
        ' The seven CHP members for fields 101 to 107 sit together after field 107 rather than
        ' beside their base fields. They form one block of seven consecutive positions.
        strFields &= ", " & Calculations.dblField101CHP
        strFields &= ", " & Calculations.dblField102CHP
        strFields &= ", " & Calculations.dblField103CHP
        strFields &= ", " & Calculations.dblField104CHP
        strFields &= ", " & Calculations.dblField105CHP
        strFields &= ", " & Calculations.dblField106CHP
        strFields &= ", " & Calculations.dblField107CHP
        ' Fields 108 to 114 and 116 to 118 use the same Energy, Factor, base layout. dblField115,
        ' placed between them, is a single value with no such triple.
        strFields &= ", " & Calculations.dblField108Energy
        strFields &= ", " & Calculations.dblField108Factor
        strFields &= ", " & Calculations.dblField108
        strFields &= ", " & Calculations.dblField109Energy
        strFields &= ", " & Calculations.dblField109Factor
        strFields &= ", " & Calculations.dblField109
        strFields &= ", " & Calculations.dblField110Energy
        strFields &= ", " & Calculations.dblField110Factor
        strFields &= ", " & Calculations.dblField110
        strFields &= ", " & Calculations.dblField111Energy
        strFields &= ", " & Calculations.dblField111Factor
        strFields &= ", " & Calculations.dblField111
        strFields &= ", " & Calculations.dblField112Energy
        strFields &= ", " & Calculations.dblField112Factor
        strFields &= ", " & Calculations.dblField112
        strFields &= ", " & Calculations.dblField113Energy
        strFields &= ", " & Calculations.dblField113Factor
        strFields &= ", " & Calculations.dblField113
        strFields &= ", " & Calculations.dblField114Energy
        strFields &= ", " & Calculations.dblField114Factor
        strFields &= ", " & Calculations.dblField114
        strFields &= ", " & Calculations.dblField115
        strFields &= ", " & Calculations.dblField116Energy
        strFields &= ", " & Calculations.dblField116Factor
        strFields &= ", " & Calculations.dblField116
        strFields &= ", " & Calculations.dblField117Energy
        strFields &= ", " & Calculations.dblField117Factor
        strFields &= ", " & Calculations.dblField117
        strFields &= ", " & Calculations.dblField118Energy
        strFields &= ", " & Calculations.dblField118Factor
        strFields &= ", " & Calculations.dblField118
        ' dblField119 and dblField120 close the numbered run. After them, lower-numbered members
        ' reappear (0a, 0b, and the _2 and _3 variants of 1a, 1b and 28), so number order does not
        ' predict position.
        strFields &= ", " & Calculations.dblField119
        strFields &= ", " & Calculations.dblField120
        strFields &= ", " & Calculations.dblField0a
        strFields &= ", " & Calculations.dblField0b
        strFields &= ", " & Calculations.dblField1a_2
        strFields &= ", " & Calculations.dblField1b_2
        strFields &= ", " & Calculations.dblField1a_3
        strFields &= ", " & Calculations.dblField1b_3
        strFields &= ", " & Calculations.dblField28_2
        strFields &= ", " & Calculations.dblField28_3
        ' FuelFactor is placed between dblField28_3 and dblField28_0, another spot where position
        ' has to be taken from this list.
        strFields &= ", " & Calculations.FuelFactor
        strFields &= ", " & Calculations.dblField28_0
        strFields &= ", " & Calculations.dblField29_0
        strFields &= ", " & Calculations.dblACH
        strFields &= ", " & Calculations.dblP1
        strFields &= ", " & Calculations.dblP2
        strFields &= ", " & Calculations.dblP3
        strFields &= ", " & Calculations.dblP4
        strFields &= ", " & Calculations.dblP5
        strFields &= ", " & Calculations.dblP6
        ' Starting with the overhang members, six families follow: dblZOverhangs, dblZSummer,
        ' dblGSummerSolar, dblS, dblG and dblFF. Each has eight numbered members followed by its
        ' two R members, ten positions per family.
        strFields &= ", " & Calculations.dblZ1
        strFields &= ", " & Calculations.dblZ2
        ' dblZBlinds sits here, but its R counterpart dblZBlindsR is written much further down,
        ' after dblECaseEWater. The two are not adjacent in the output.
        strFields &= ", " & Calculations.dblZBlinds
        strFields &= ", " & Calculations.dblZOverhangs1
        strFields &= ", " & Calculations.dblZOverhangs2
        strFields &= ", " & Calculations.dblZOverhangs3
        strFields &= ", " & Calculations.dblZOverhangs4
        strFields &= ", " & Calculations.dblZOverhangs5
        strFields &= ", " & Calculations.dblZOverhangs6
        strFields &= ", " & Calculations.dblZOverhangs7
        strFields &= ", " & Calculations.dblZOverhangs8
        strFields &= ", " & Calculations.dblZOverhangs1R
        strFields &= ", " & Calculations.dblZOverhangs2R
        strFields &= ", " & Calculations.dblZSummer1
        strFields &= ", " & Calculations.dblZSummer2
        strFields &= ", " & Calculations.dblZSummer3
        strFields &= ", " & Calculations.dblZSummer4
        strFields &= ", " & Calculations.dblZSummer5
        strFields &= ", " & Calculations.dblZSummer6
        strFields &= ", " & Calculations.dblZSummer7
        strFields &= ", " & Calculations.dblZSummer8
        strFields &= ", " & Calculations.dblZSummer1R
        strFields &= ", " & Calculations.dblZSummer2R
        ' dblTESummer is a single value between the ZSummer and GSummerSolar families, which
        ' breaks the run of ten-member groups.
        strFields &= ", " & Calculations.dblTESummer
        strFields &= ", " & Calculations.dblGSummerSolar1
        strFields &= ", " & Calculations.dblGSummerSolar2
        strFields &= ", " & Calculations.dblGSummerSolar3
        strFields &= ", " & Calculations.dblGSummerSolar4
        strFields &= ", " & Calculations.dblGSummerSolar5
        strFields &= ", " & Calculations.dblGSummerSolar6
        strFields &= ", " & Calculations.dblGSummerSolar7
        strFields &= ", " & Calculations.dblGSummerSolar8
        strFields &= ", " & Calculations.dblGSummerSolar1R
        strFields &= ", " & Calculations.dblGSummerSolar2R
        strFields &= ", " & Calculations.dblS1
        strFields &= ", " & Calculations.dblS2
        strFields &= ", " & Calculations.dblS3
        strFields &= ", " & Calculations.dblS4
        strFields &= ", " & Calculations.dblS5
        strFields &= ", " & Calculations.dblS6
        strFields &= ", " & Calculations.dblS7
        strFields &= ", " & Calculations.dblS8
        strFields &= ", " & Calculations.dblS1R
        strFields &= ", " & Calculations.dblS2R
        strFields &= ", " & Calculations.dblG1
        strFields &= ", " & Calculations.dblG2
        strFields &= ", " & Calculations.dblG3
        strFields &= ", " & Calculations.dblG4
        strFields &= ", " & Calculations.dblG5
        strFields &= ", " & Calculations.dblG6
        strFields &= ", " & Calculations.dblG7
        strFields &= ", " & Calculations.dblG8
        strFields &= ", " & Calculations.dblG1R
        strFields &= ", " & Calculations.dblG2R
        strFields &= ", " & Calculations.dblFF1
        strFields &= ", " & Calculations.dblFF2
        strFields &= ", " & Calculations.dblFF3
        strFields &= ", " & Calculations.dblFF4
        strFields &= ", " & Calculations.dblFF5
        strFields &= ", " & Calculations.dblFF6
        strFields &= ", " & Calculations.dblFF7
        strFields &= ", " & Calculations.dblFF8
        strFields &= ", " & Calculations.dblFF1R
        strFields &= ", " & Calculations.dblFF2R
        ' dblTMass follows the last family of ten. The emissions, TER and lettered field members
        ' after it are single values.
        strFields &= ", " & Calculations.dblTMass
        strFields &= ", " & Calculations.EmissionsHeating
        strFields &= ", " & Calculations.EmissionsLighting
        strFields &= ", " & Calculations.TERValue
        strFields &= ", " & Calculations.TERRating
        ' Lettered members 29b, 29c, 30b and 30c are appended here rather than next to dblField29a
        ' and dblField30a. Later still come 30d and 30e, and 29d and 29e at the very end.
        strFields &= ", " & Calculations.dblField29b
        strFields &= ", " & Calculations.dblField29c
        strFields &= ", " & Calculations.dblField30b
        strFields &= ", " & Calculations.dblField30c
        ' dblH1 to dblH17 take seventeen consecutive positions, numbered in order with no lettered
        ' members among them.
        strFields &= ", " & Calculations.dblH1
        strFields &= ", " & Calculations.dblH2
        strFields &= ", " & Calculations.dblH3
        strFields &= ", " & Calculations.dblH4
        strFields &= ", " & Calculations.dblH5
        strFields &= ", " & Calculations.dblH6
        strFields &= ", " & Calculations.dblH7
        strFields &= ", " & Calculations.dblH8
        strFields &= ", " & Calculations.dblH9
        strFields &= ", " & Calculations.dblH10
        strFields &= ", " & Calculations.dblH11
        strFields &= ", " & Calculations.dblH12
        strFields &= ", " & Calculations.dblH13
        strFields &= ", " & Calculations.dblH14
        strFields &= ", " & Calculations.dblH15
        strFields &= ", " & Calculations.dblH16
        strFields &= ", " & Calculations.dblH17
        ' The community 87a and 87b members are placed here, after the H members, not inside the
        ' Community run above. Their _DHW counterparts come at the very end.
        strFields &= ", " & Calculations.dblCommunityField87a
        strFields &= ", " & Calculations.dblCommunityField87b
        strFields &= ", " & Calculations.dblLightingEB
        strFields &= ", " & Calculations.dblLightingC1
        strFields &= ", " & Calculations.dblLightingC2
        strFields &= ", " & Calculations.dblLightingGL
        strFields &= ", " & Calculations.dblLightingEL
        ' The PrimaryFactor run covers fields 101 to 103, 105 to 114 and 116 to 118: sixteen
        ' values, with no entry for 104 or 115. The PrimaryEnergy run that follows has seventeen,
        ' because it adds 115. The two runs therefore do not line up index by index.
        strFields &= ", " & Calculations.dblField101PrimaryFactor
        strFields &= ", " & Calculations.dblField102PrimaryFactor
        strFields &= ", " & Calculations.dblField103PrimaryFactor
        strFields &= ", " & Calculations.dblField105PrimaryFactor
        strFields &= ", " & Calculations.dblField106PrimaryFactor
        strFields &= ", " & Calculations.dblField107PrimaryFactor
        strFields &= ", " & Calculations.dblField108PrimaryFactor
        strFields &= ", " & Calculations.dblField109PrimaryFactor
        strFields &= ", " & Calculations.dblField110PrimaryFactor
        strFields &= ", " & Calculations.dblField111PrimaryFactor
        strFields &= ", " & Calculations.dblField112PrimaryFactor
        strFields &= ", " & Calculations.dblField113PrimaryFactor
        strFields &= ", " & Calculations.dblField114PrimaryFactor
        strFields &= ", " & Calculations.dblField116PrimaryFactor
        strFields &= ", " & Calculations.dblField117PrimaryFactor
        strFields &= ", " & Calculations.dblField118PrimaryFactor
        strFields &= ", " & Calculations.dblField101PrimaryEnergy
        strFields &= ", " & Calculations.dblField102PrimaryEnergy
        strFields &= ", " & Calculations.dblField103PrimaryEnergy
        strFields &= ", " & Calculations.dblField105PrimaryEnergy
        strFields &= ", " & Calculations.dblField106PrimaryEnergy
        strFields &= ", " & Calculations.dblField107PrimaryEnergy
        strFields &= ", " & Calculations.dblField108PrimaryEnergy
        strFields &= ", " & Calculations.dblField109PrimaryEnergy
        strFields &= ", " & Calculations.dblField110PrimaryEnergy
        strFields &= ", " & Calculations.dblField111PrimaryEnergy
        strFields &= ", " & Calculations.dblField112PrimaryEnergy
        strFields &= ", " & Calculations.dblField113PrimaryEnergy
        strFields &= ", " & Calculations.dblField114PrimaryEnergy
        strFields &= ", " & Calculations.dblField115PrimaryEnergy
        strFields &= ", " & Calculations.dblField116PrimaryEnergy
        strFields &= ", " & Calculations.dblField117PrimaryEnergy
        strFields &= ", " & Calculations.dblField118PrimaryEnergy
        ' Only four CHP primary-energy members are written, for fields 103, 104, 105 and 107,
        ' against seven CHP members earlier.
        strFields &= ", " & Calculations.dblField103CHPPrimaryEnergy
        strFields &= ", " & Calculations.dblField104CHPPrimaryEnergy
        strFields &= ", " & Calculations.dblField105CHPPrimaryEnergy
        strFields &= ", " & Calculations.dblField107CHPPrimaryEnergy
        ' Ten Cogen values come first, in this order, followed by the three intCogenDays counts.
        ' dblField48Summer then starts the next group.
        strFields &= ", " & Calculations.dblCogenPower
        strFields &= ", " & Calculations.dblCogenDesignHeatLoss
        strFields &= ", " & Calculations.dblCogenPSR
        strFields &= ", " & Calculations.dblCogenAnnualHeatSpaceHeating
        strFields &= ", " & Calculations.dblCogenAnnualHeatWaterHeating
        strFields &= ", " & Calculations.dblCogenAuxHeat
        strFields &= ", " & Calculations.dblCogenEfficiencyWinter
        strFields &= ", " & Calculations.dblCogenEfficiencySummer
        strFields &= ", " & Calculations.dblCogenElectricityWinter
        strFields &= ", " & Calculations.dblCogenElectricitySummer
        strFields &= ", " & Calculations.intCogenDays16_9
        strFields &= ", " & Calculations.intCogenDays24_9
        strFields &= ", " & Calculations.intCogenDays24_16
        ' Summer and winter variants of several fields are grouped here rather than beside their
        ' base fields, with dblWaterPriceSummer among them.
        strFields &= ", " & Calculations.dblField48Summer
        strFields &= ", " & Calculations.dblField51Summer
        strFields &= ", " & Calculations.dblField51Winter
        strFields &= ", " & Calculations.dblField86Summer
        strFields &= ", " & Calculations.dblField86aSummer
        strFields &= ", " & Calculations.dblWaterPriceSummer
        strFields &= ", " & Calculations.dblField91bSummer
        ' For PV, MC and NT the list first writes the field 95 value of each, then their prices
        ' (two produced, one saved for NT), then their 95a values. The three suffixes are
        ' interleaved by quantity, not grouped by suffix.
        strFields &= ", " & Calculations.dblField95PV
        strFields &= ", " & Calculations.dblField95MC
        strFields &= ", " & Calculations.dblField95NT
        strFields &= ", " & Calculations.dblProducedPricePV
        strFields &= ", " & Calculations.dblProducedPriceMC
        strFields &= ", " & Calculations.dblSavedPriceNT
        strFields &= ", " & Calculations.dblField95aPV
        strFields &= ", " & Calculations.dblField95aMC
        strFields &= ", " & Calculations.dblField95aNT
        ' The summer variant of field 103 takes five positions in Energy, Factor, base,
        ' PrimaryFactor, PrimaryEnergy order. This keeps together what the all-season values
        ' spread over three separate runs.
        strFields &= ", " & Calculations.dblField103EnergySummer
        strFields &= ", " & Calculations.dblField103FactorSummer
        strFields &= ", " & Calculations.dblField103Summer
        strFields &= ", " & Calculations.dblField103PrimaryFactorSummer
        strFields &= ", " & Calculations.dblField103PrimaryEnergySummer
        ' From here the PV, MC and NT values are paired by suffix. Each saved-emissions value is
        ' followed by its dblField110 partner, and then each saved-primary-energy value by its
        ' matching dblField110 primary-energy member.
        strFields &= ", " & Calculations.dblSavedEmissionsPV
        strFields &= ", " & Calculations.dblField110PV
        strFields &= ", " & Calculations.dblSavedEmissionsMC
        strFields &= ", " & Calculations.dblField110MC
        strFields &= ", " & Calculations.dblSavedEmissionsNT
        strFields &= ", " & Calculations.dblField110NT
        strFields &= ", " & Calculations.dblSavedPrimaryEnergyPV
        strFields &= ", " & Calculations.dblField110PVPrimaryEnergy
        strFields &= ", " & Calculations.dblSavedPrimaryEnergyMC
        strFields &= ", " & Calculations.dblField110MCPrimaryEnergy
        strFields &= ", " & Calculations.dblSavedPrimaryEnergyNT
        strFields &= ", " & Calculations.dblField110NTPrimaryEnergy
        strFields &= ", " & Calculations.dblECaseEWater
        strFields &= ", " & Calculations.dblZBlindsR
        ' This used-emissions and used-primary-energy group holds only MC and NT members, with no
        ' PV entry. MC comes before NT within each part of it.
        strFields &= ", " & Calculations.dblField96MC
        strFields &= ", " & Calculations.dblUsedEmissionsMC
        strFields &= ", " & Calculations.dblField111MC
        strFields &= ", " & Calculations.dblField96NT
        strFields &= ", " & Calculations.dblUsedEmissionsNT
        strFields &= ", " & Calculations.dblField111NT
        strFields &= ", " & Calculations.dblUsedPrimaryEnergyMC
        strFields &= ", " & Calculations.dblField111MCPrimaryEnergy
        strFields &= ", " & Calculations.dblUsedPrimaryEnergyNT
        strFields &= ", " & Calculations.dblField111NTPrimaryEnergy
        strFields &= ", " & Calculations.dblField112TER
        ' This block is built from two mirrored halves of 21 positions, one for 4a and one for 4b.
        ' Each half has the _4 to _7 and _R members, followed by an Extension set of eight and an
        ' Extension2 set of eight.
        strFields &= ", " & Calculations.dblField4a_4
        strFields &= ", " & Calculations.dblField4a_5
        strFields &= ", " & Calculations.dblField4a_6
        strFields &= ", " & Calculations.dblField4a_7
        strFields &= ", " & Calculations.dblField4a_R
        strFields &= ", " & Calculations.dblField1a_Extension
        strFields &= ", " & Calculations.dblField2a_Extension
        strFields &= ", " & Calculations.dblField3a_Extension
        strFields &= ", " & Calculations.dblField4a_Extension
        strFields &= ", " & Calculations.dblField4a_4Extension
        strFields &= ", " & Calculations.dblField4a_5Extension
        strFields &= ", " & Calculations.dblField4a_6Extension
        strFields &= ", " & Calculations.dblField4a_7Extension
        strFields &= ", " & Calculations.dblField1a_Extension2
        strFields &= ", " & Calculations.dblField2a_Extension2
        strFields &= ", " & Calculations.dblField3a_Extension2
        strFields &= ", " & Calculations.dblField4a_Extension2
        strFields &= ", " & Calculations.dblField4a_4Extension2
        strFields &= ", " & Calculations.dblField4a_5Extension2
        strFields &= ", " & Calculations.dblField4a_6Extension2
        strFields &= ", " & Calculations.dblField4a_7Extension2
        ' This is the 4b half, with the same member order as the 4a half just above. Position k in
        ' one half corresponds to position k in the other.
        strFields &= ", " & Calculations.dblField4b_4
        strFields &= ", " & Calculations.dblField4b_5
        strFields &= ", " & Calculations.dblField4b_6
        strFields &= ", " & Calculations.dblField4b_7
        strFields &= ", " & Calculations.dblField4b_R
        strFields &= ", " & Calculations.dblField1b_Extension
        strFields &= ", " & Calculations.dblField2b_Extension
        strFields &= ", " & Calculations.dblField3b_Extension
        strFields &= ", " & Calculations.dblField4b_Extension
        strFields &= ", " & Calculations.dblField4b_4Extension
        strFields &= ", " & Calculations.dblField4b_5Extension
        strFields &= ", " & Calculations.dblField4b_6Extension
        strFields &= ", " & Calculations.dblField4b_7Extension
        strFields &= ", " & Calculations.dblField1b_Extension2
        strFields &= ", " & Calculations.dblField2b_Extension2
        strFields &= ", " & Calculations.dblField3b_Extension2
        strFields &= ", " & Calculations.dblField4b_Extension2
        strFields &= ", " & Calculations.dblField4b_4Extension2
        strFields &= ", " & Calculations.dblField4b_5Extension2
        strFields &= ", " & Calculations.dblField4b_6Extension2
        strFields &= ", " & Calculations.dblField4b_7Extension2
        strFields &= ", " & Calculations.dblField28_Extension
        strFields &= ", " & Calculations.dblField28_Extension2
        strFields &= ", " & Calculations.dblField34_2
        strFields &= ", " & Calculations.dblField34_3
        strFields &= ", " & Calculations.dblField30ConservatoryFloor
        strFields &= ", " & Calculations.dblField30ConservatoryWalls
        strFields &= ", " & Calculations.dblField30ConservatoryRoof
        ' dblField64_2 and dblField64_3 reuse the six-part layout of the dblField56 to dblField64
        ' groups: base, then Factor, Area, Flux, G and FF.
        strFields &= ", " & Calculations.dblField64_2
        strFields &= ", " & Calculations.dblField64_2Factor
        strFields &= ", " & Calculations.dblField64_2Area
        strFields &= ", " & Calculations.dblField64_2Flux
        strFields &= ", " & Calculations.dblField64_2G
        strFields &= ", " & Calculations.dblField64_2FF
        strFields &= ", " & Calculations.dblField64_3
        strFields &= ", " & Calculations.dblField64_3Factor
        strFields &= ", " & Calculations.dblField64_3Area
        strFields &= ", " & Calculations.dblField64_3Flux
        strFields &= ", " & Calculations.dblField64_3G
        strFields &= ", " & Calculations.dblField64_3FF
        strFields &= ", " & Calculations.dblField1a_C
        strFields &= ", " & Calculations.dblField1b_C
        ' The _R Extension members for 4a and 4b are written here, after dblField1a_C and
        ' dblField1b_C, rather than inside the mirrored 4a and 4b block above.
        strFields &= ", " & Calculations.dblField4a_RExtension
        strFields &= ", " & Calculations.dblField4a_RExtension2
        strFields &= ", " & Calculations.dblField4b_RExtension
        strFields &= ", " & Calculations.dblField4b_RExtension2
        strFields &= ", " & Calculations.dblField30d
        strFields &= ", " & Calculations.dblField30e
        ' The MWT values are written as one group of seven: field 95, 95a, saved emissions,
        ' dblField110MWT, saved primary energy, its primary-energy partner, and the produced price
        ' last. PV, MC and NT spread the same kinds of value over several groups instead.
        strFields &= ", " & Calculations.dblField95MWT
        strFields &= ", " & Calculations.dblField95aMWT
        strFields &= ", " & Calculations.dblSavedEmissionsMWT
        strFields &= ", " & Calculations.dblField110MWT
        strFields &= ", " & Calculations.dblSavedPrimaryEnergyMWT
        strFields &= ", " & Calculations.dblField110MWTPrimaryEnergy
        strFields &= ", " & Calculations.dblProducedPriceMWT
        strFields &= ", " & Calculations.dblField22a
        strFields &= ", " & Calculations.dblField22b
        ' The HE group holds the same seven kinds of value as MWT but puts the produced price
        ' second rather than last, so the two groups are not laid out alike.
        strFields &= ", " & Calculations.dblField95HE
        strFields &= ", " & Calculations.dblProducedPriceHE
        strFields &= ", " & Calculations.dblField95aHE
        strFields &= ", " & Calculations.dblSavedEmissionsHE
        strFields &= ", " & Calculations.dblField110HE
        strFields &= ", " & Calculations.dblSavedPrimaryEnergyHE
        strFields &= ", " & Calculations.dblField110HEPrimaryEnergy
        strFields &= ", " & Calculations.CO2reduction
        strFields &= ", " & Calculations.CSH
        strFields &= ", " & Calculations.SHcredits
        ' This run has nine positions: ZC1 to ZC6, then ZCfactor, then ZC7 and ZC8. So ZC7 is the
        ' eighth value of the run and ZC8 the ninth.
        strFields &= ", " & Calculations.ZC1
        strFields &= ", " & Calculations.ZC2
        strFields &= ", " & Calculations.ZC3
        strFields &= ", " & Calculations.ZC4
        strFields &= ", " & Calculations.ZC5
        strFields &= ", " & Calculations.ZC6
        strFields &= ", " & Calculations.ZCfactor
        strFields &= ", " & Calculations.ZC7
        strFields &= ", " & Calculations.ZC8
        ' The four ZCpass flags go through BooleanToInt, like ElementalCompliance. ZCpass, written
        ' last, is a separate member, and nothing here derives it from the other three.
        strFields &= ", " & BooleanToInt(Calculations.ZCpassHLP)
        strFields &= ", " & BooleanToInt(Calculations.ZCpassDER)
        strFields &= ", " & BooleanToInt(Calculations.ZCpassCO2)
        strFields &= ", " & BooleanToInt(Calculations.ZCpass)
        ' A second copy of fields 104 to 106 follows with the _2 suffix: dblField104_2 alone, then
        ' 105 and 106 each in Energy, Factor, base, PrimaryFactor, PrimaryEnergy order. That makes
        ' eleven positions in all.
        strFields &= ", " & Calculations.dblField104_2
        strFields &= ", " & Calculations.dblField105Energy_2
        strFields &= ", " & Calculations.dblField105Factor_2
        strFields &= ", " & Calculations.dblField105_2
        strFields &= ", " & Calculations.dblField105PrimaryFactor_2
        strFields &= ", " & Calculations.dblField105PrimaryEnergy_2
        strFields &= ", " & Calculations.dblField106Energy_2
        strFields &= ", " & Calculations.dblField106Factor_2
        strFields &= ", " & Calculations.dblField106_2
        strFields &= ", " & Calculations.dblField106PrimaryFactor_2
        strFields &= ", " & Calculations.dblField106PrimaryEnergy_2
        ' The _DHW community 87a and 87b members and the 29d and 29e field members are the last
        ' four values. The result ends with dblField29e, with no trailing separator.
        strFields &= ", " & Calculations.dblCommunityField87a_DHW
        strFields &= ", " & Calculations.dblCommunityField87b_DHW
        strFields &= ", " & Calculations.dblField29d
        strFields &= ", " & Calculations.dblField29e

        ' The accumulated string is returned as it stands. No parentheses, column names or
        ' terminator are added around the list here.
        Return strFields


    End Function

End Class
