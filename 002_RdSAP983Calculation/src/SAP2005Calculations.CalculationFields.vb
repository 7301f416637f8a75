' Flattens one PhaseOutputs result into a single comma-separated text of "Name = value" pairs,
' shaped like the assignment list of an SQL UPDATE, always written in the same fixed order. The
' one method reads the members of the object it is given and builds the text in a local variable,
' keeping nothing between calls. Two text members pass through sqlText and five flag members pass
' through BooleanToInt before they are appended. Every other member is appended directly through
' VB's string conversion. The caller must fill the PhaseOutputs first, because the text shows
' whatever the members hold at the moment of the call.
Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' Builds the text by appending one pair per member. The left-hand names are literal strings,
    ''' not derived from member names, so renaming a PhaseOutputs member only needs its right-hand
    ''' side changed, while editing a key string changes the output. If PhaseOutputs is a class and
    ''' Nothing is passed, the first member read throws before any text is produced. The argument is
    ''' only read; the local string is the only thing written.
    ''' </summary>
    Public Function FormatCalculationFields(ByVal Calculations As SAP2005Calculations.PhaseOutputs) As String
        ' Numbers are appended with &, in the current culture; the only caller,
        ' CalculateRDSAP2005_PropertyCode, sets the invariant number format, so they keep a ".".
        ' Starting from Nothing does no harm, because VB treats Nothing as an empty string in &
        ' concatenation. After the first append the text begins with "SAPValue = ".
        Dim tmpText As String = Nothing

        ' This is the only pair written without a leading ", ". Every later pair starts with the
        ' separator, so the finished text has no leading or trailing comma. A new pair added after
        ' this line needs the ", " prefix. A pair placed before it would take over the bare form,
        ' and this line would then need the separator. In a culture that writes a point, a
        ' SAPValue of 75.5 leaves the text as "SAPValue = 75.5" at this step.
        tmpText &= "SAPValue = " & Calculations.SAPValue
        ' VB identifiers are not case-sensitive, so Calculations.SAPrating binds to the member
        ' whatever its declared casing. The key text, however, is copied exactly and appears as
        ' "SAPRating". The same applies to DERrating, which is written under "DERRating". When
        ' matching keys against whatever reads this text, go by the quoted strings, not by the
        ' member spelling.
        tmpText &= ", SAPRating = " & Calculations.SAPrating
        ' SAPBand and EIBand are the only values sent through sqlText. Everything else goes in
        ' exactly as & produces it, with nothing placed around it. A new text-valued member
        ' appended raw would land in the list exactly as its characters stand, so route it through
        ' sqlText like these two to keep it in the same form as them.
        tmpText &= ", SAPBand = " & sqlText(Calculations.SAPBand)
        tmpText &= ", EIValue = " & Calculations.EIValue
        tmpText &= ", EIRating = " & Calculations.EIRating
        tmpText &= ", EIBand = " & sqlText(Calculations.EIBand)
        tmpText &= ", CarbonValue = " & Calculations.CarbonValue
        tmpText &= ", CarbonIndex = " & Calculations.CarbonIndex
        tmpText &= ", DERValue = " & Calculations.DERValue
        tmpText &= ", DERRating = " & Calculations.DERrating
        tmpText &= ", EnergyCost = " & Calculations.EnergyCost
        tmpText &= ", PrimaryEnergy = " & Calculations.PrimaryEnergy
        tmpText &= ", PrimaryEnergyM2 = " & Calculations.PrimaryEnergyM2
        tmpText &= ", CO2emissions = " & Calculations.CO2Emissions
        ' If ElementalCompliance is a Boolean, & alone would write the word True or False, so it
        ' goes through BooleanToInt first. The four ZCpass members near the end use the same call,
        ' and these five are the only members converted this way here. Any flag member added later
        ' needs the same call to come out in that form rather than as a word.
        tmpText &= ", ElementalCompliance = " & BooleanToInt(Calculations.ElementalCompliance)
        ' Members with the dbl prefix are written under keys without it; for example, dblField1a
        ' becomes Field1a. In a culture that writes a point, a value of 12.5 gives ", Field1a =
        ' 12.5". Fields 1 to 4 come as two runs of four: all the a keys first, then all the b
        ' keys.
        tmpText &= ", Field1a = " & Calculations.dblField1a
        tmpText &= ", Field2a = " & Calculations.dblField2a
        tmpText &= ", Field3a = " & Calculations.dblField3a
        tmpText &= ", Field4a = " & Calculations.dblField4a
        tmpText &= ", Field1b = " & Calculations.dblField1b
        tmpText &= ", Field2b = " & Calculations.dblField2b
        tmpText &= ", Field3b = " & Calculations.dblField3b
        tmpText &= ", Field4b = " & Calculations.dblField4b
        tmpText &= ", Field5 = " & Calculations.dblField5
        tmpText &= ", Field6 = " & Calculations.dblField6
        ' Fields 7, 8, 9, 9a, 11 and 16 are read from int-prefixed members, and their keys drop
        ' that prefix just as the dbl keys do. Their text comes from the same & conversion, so
        ' only the member read on the right-hand side differs from the neighbouring lines.
        tmpText &= ", Field7 = " & Calculations.intField7
        tmpText &= ", Field8 = " & Calculations.intField8
        tmpText &= ", Field9 = " & Calculations.intField9
        tmpText &= ", Field9a = " & Calculations.intField9a
        ' Field10a is written before Field10, and the order here does not strictly follow the
        ' field numbers. Each pair stands alone in the text, so a new pair can go anywhere after
        ' the first one. Keeping it next to its numeric neighbours makes the list easier to check
        ' against PhaseOutputs.
        tmpText &= ", Field10a = " & Calculations.dblField10a
        tmpText &= ", Field10 = " & Calculations.dblField10
        tmpText &= ", Field11 = " & Calculations.intField11
        tmpText &= ", Field12 = " & Calculations.dblField12
        tmpText &= ", Field13 = " & Calculations.dblField13
        tmpText &= ", Field14 = " & Calculations.dblField14
        tmpText &= ", Field15 = " & Calculations.dblField15
        tmpText &= ", Field16 = " & Calculations.intField16
        tmpText &= ", Field17 = " & Calculations.dblField17
        tmpText &= ", Field18 = " & Calculations.dblField18
        tmpText &= ", Field19 = " & Calculations.dblField19
        tmpText &= ", Field20 = " & Calculations.dblField20
        tmpText &= ", Field21 = " & Calculations.dblField21
        tmpText &= ", Field22 = " & Calculations.dblField22
        tmpText &= ", Field23 = " & Calculations.dblField23
        tmpText &= ", Field23a = " & Calculations.dblField23a
        tmpText &= ", Field23b = " & Calculations.dblField23b
        tmpText &= ", Field24 = " & Calculations.dblField24
        tmpText &= ", Field25 = " & Calculations.dblField25
        ' The average U-value keys for doors, windows, walls and roofs sit among the numbered
        ' fields. They come after Field25, Field27b, Field31 and Field33 respectively, and are
        ' named from the member minus its dbl prefix like the rest.
        tmpText &= ", DoorsAverageUValue = " & Calculations.dblDoorsAverageUValue
        tmpText &= ", Field26 = " & Calculations.dblField26
        tmpText &= ", Field27 = " & Calculations.dblField27
        tmpText &= ", Field27a = " & Calculations.dblField27a
        tmpText &= ", Field27b = " & Calculations.dblField27b
        tmpText &= ", WindowsAverageUValue = " & Calculations.dblWindowsAverageUValue
        tmpText &= ", Field28 = " & Calculations.dblField28
        tmpText &= ", Field29 = " & Calculations.dblField29
        tmpText &= ", Field29a = " & Calculations.dblField29a
        tmpText &= ", Field30 = " & Calculations.dblField30
        tmpText &= ", Field30a = " & Calculations.dblField30a
        tmpText &= ", Field31 = " & Calculations.dblField31
        tmpText &= ", WallsAverageUValue = " & Calculations.dblWallsAverageUValue
        tmpText &= ", Field32 = " & Calculations.dblField32
        tmpText &= ", Field33 = " & Calculations.dblField33
        tmpText &= ", RoofsAverageUValue = " & Calculations.dblRoofsAverageUValue
        tmpText &= ", Field34 = " & Calculations.dblField34
        tmpText &= ", Field35 = " & Calculations.dblField35
        tmpText &= ", Field36 = " & Calculations.dblField36
        tmpText &= ", Field37 = " & Calculations.dblField37
        tmpText &= ", Field38 = " & Calculations.dblField38
        tmpText &= ", Field39 = " & Calculations.dblField39
        tmpText &= ", Field40 = " & Calculations.dblField40
        tmpText &= ", Field41 = " & Calculations.dblField41
        tmpText &= ", Field41a = " & Calculations.dblField41a
        tmpText &= ", Field42 = " & Calculations.dblField42
        tmpText &= ", Field43 = " & Calculations.dblField43
        tmpText &= ", Field44 = " & Calculations.dblField44
        tmpText &= ", Field44a = " & Calculations.dblField44a
        tmpText &= ", Field44b = " & Calculations.dblField44b
        tmpText &= ", Field45 = " & Calculations.dblField45
        tmpText &= ", Field46 = " & Calculations.dblField46
        tmpText &= ", Field47 = " & Calculations.dblField47
        tmpText &= ", Field48 = " & Calculations.dblField48
        tmpText &= ", Field49 = " & Calculations.dblField49
        tmpText &= ", Field50 = " & Calculations.dblField50
        tmpText &= ", Field51 = " & Calculations.dblField51
        tmpText &= ", Field52 = " & Calculations.dblField52
        tmpText &= ", Field53 = " & Calculations.dblField53
        tmpText &= ", Field53a = " & Calculations.dblField53a
        tmpText &= ", Field53b = " & Calculations.dblField53b
        tmpText &= ", Field54 = " & Calculations.dblField54
        tmpText &= ", Field55 = " & Calculations.dblField55
        tmpText &= ", Field56 = " & Calculations.dblField56
        ' From Field56 to Field64, each numbered value is followed by the same five companions:
        ' Factor, Area, Flux, G and FF. Field60 is the exception and has only Factor, Area and
        ' Flux. When another group like these is added, copy a whole six-line block so the key
        ' suffixes stay matched to the member suffixes. Field64a after the Field64 group has no
        ' companions.
        tmpText &= ", Field56Factor = " & Calculations.dblField56Factor
        tmpText &= ", Field56Area = " & Calculations.dblField56Area
        tmpText &= ", Field56Flux = " & Calculations.dblField56Flux
        tmpText &= ", Field56G = " & Calculations.dblField56G
        tmpText &= ", Field56FF = " & Calculations.dblField56FF
        tmpText &= ", Field57 = " & Calculations.dblField57
        tmpText &= ", Field57Factor = " & Calculations.dblField57Factor
        tmpText &= ", Field57Area = " & Calculations.dblField57Area
        tmpText &= ", Field57Flux = " & Calculations.dblField57Flux
        tmpText &= ", Field57G = " & Calculations.dblField57G
        tmpText &= ", Field57FF = " & Calculations.dblField57FF
        tmpText &= ", Field58 = " & Calculations.dblField58
        tmpText &= ", Field58Factor = " & Calculations.dblField58Factor
        tmpText &= ", Field58Area = " & Calculations.dblField58Area
        tmpText &= ", Field58Flux = " & Calculations.dblField58Flux
        tmpText &= ", Field58G = " & Calculations.dblField58G
        tmpText &= ", Field58FF = " & Calculations.dblField58FF
        tmpText &= ", Field59 = " & Calculations.dblField59
        tmpText &= ", Field59Factor = " & Calculations.dblField59Factor
        tmpText &= ", Field59Area = " & Calculations.dblField59Area
        tmpText &= ", Field59Flux = " & Calculations.dblField59Flux
        tmpText &= ", Field59G = " & Calculations.dblField59G
        tmpText &= ", Field59FF = " & Calculations.dblField59FF
        tmpText &= ", Field60 = " & Calculations.dblField60
        tmpText &= ", Field60Factor = " & Calculations.dblField60Factor
        tmpText &= ", Field60Area = " & Calculations.dblField60Area
        tmpText &= ", Field60Flux = " & Calculations.dblField60Flux
        tmpText &= ", Field61 = " & Calculations.dblField61
        tmpText &= ", Field61Factor = " & Calculations.dblField61Factor
        tmpText &= ", Field61Area = " & Calculations.dblField61Area
        tmpText &= ", Field61Flux = " & Calculations.dblField61Flux
        tmpText &= ", Field61G = " & Calculations.dblField61G
        tmpText &= ", Field61FF = " & Calculations.dblField61FF
        tmpText &= ", Field62 = " & Calculations.dblField62
        tmpText &= ", Field62Factor = " & Calculations.dblField62Factor
        tmpText &= ", Field62Area = " & Calculations.dblField62Area
        tmpText &= ", Field62Flux = " & Calculations.dblField62Flux
        tmpText &= ", Field62G = " & Calculations.dblField62G
        tmpText &= ", Field62FF = " & Calculations.dblField62FF
        tmpText &= ", Field63 = " & Calculations.dblField63
        tmpText &= ", Field63Factor = " & Calculations.dblField63Factor
        tmpText &= ", Field63Area = " & Calculations.dblField63Area
        tmpText &= ", Field63Flux = " & Calculations.dblField63Flux
        tmpText &= ", Field63G = " & Calculations.dblField63G
        tmpText &= ", Field63FF = " & Calculations.dblField63FF
        tmpText &= ", Field64 = " & Calculations.dblField64
        tmpText &= ", Field64Factor = " & Calculations.dblField64Factor
        tmpText &= ", Field64Area = " & Calculations.dblField64Area
        tmpText &= ", Field64Flux = " & Calculations.dblField64Flux
        tmpText &= ", Field64G = " & Calculations.dblField64G
        tmpText &= ", Field64FF = " & Calculations.dblField64FF
        tmpText &= ", Field64a = " & Calculations.dblField64a
        tmpText &= ", Field65 = " & Calculations.dblField65
        tmpText &= ", Field66 = " & Calculations.dblField66
        tmpText &= ", Field67 = " & Calculations.dblField67
        tmpText &= ", Field68 = " & Calculations.dblField68
        tmpText &= ", Field69 = " & Calculations.dblField69
        tmpText &= ", Field70 = " & Calculations.dblField70
        tmpText &= ", Field71 = " & Calculations.dblField71
        tmpText &= ", Field71a = " & Calculations.dblField71a
        tmpText &= ", Field72 = " & Calculations.dblField72
        tmpText &= ", Field73 = " & Calculations.dblField73
        tmpText &= ", Field74 = " & Calculations.dblField74
        tmpText &= ", Field75 = " & Calculations.dblField75
        tmpText &= ", Field76 = " & Calculations.dblField76
        tmpText &= ", Field77 = " & Calculations.dblField77
        tmpText &= ", Field78 = " & Calculations.dblField78
        tmpText &= ", Field79 = " & Calculations.dblField79
        tmpText &= ", Field80 = " & Calculations.dblField80
        tmpText &= ", Field81 = " & Calculations.dblField81
        ' The conventional block starts with eight price values and the lighting energy, then runs
        ' through fields 82 to 100 with lettered sub-fields. Every key keeps the Conventional
        ' prefix of its member, so it never clashes with the same field number in the community
        ' block below. ConventionalField84 and ConventionalField100adjusted are its only
        ' int-prefixed members.
        tmpText &= ", ConventionalFuelPrice = " & Calculations.dblConventionalFuelPrice
        tmpText &= ", ConventionalSecondaryPrice = " & Calculations.dblConventionalSecondaryPrice
        tmpText &= ", ConventionalOnPeakPrice = " & Calculations.dblConventionalOnPeakPrice
        tmpText &= ", ConventionalOffPeakPrice = " & Calculations.dblConventionalOffPeakPrice
        tmpText &= ", ConventionalWaterPrice = " & Calculations.dblConventionalWaterPrice
        tmpText &= ", ConventionalPumpFanPrice = " & Calculations.dblConventionalPumpFanPrice
        tmpText &= ", ConventionalProducedPrice = " & Calculations.dblConventionalProducedPrice
        tmpText &= ", ConventionalConsumedPrice = " & Calculations.dblConventionalConsumedPrice
        tmpText &= ", ConventionalLightingEnergy = " & Calculations.dblConventionalLightingEnergy
        tmpText &= ", ConventionalField82 = " & Calculations.dblConventionalField82
        tmpText &= ", ConventionalField83 = " & Calculations.dblConventionalField83
        tmpText &= ", ConventionalField84 = " & Calculations.intConventionalField84
        tmpText &= ", ConventionalField85 = " & Calculations.dblConventionalField85
        tmpText &= ", ConventionalField85a = " & Calculations.dblConventionalField85a
        tmpText &= ", ConventionalField86 = " & Calculations.dblConventionalField86
        tmpText &= ", ConventionalField86a = " & Calculations.dblConventionalField86a
        tmpText &= ", ConventionalField87a = " & Calculations.dblConventionalField87a
        tmpText &= ", ConventionalField87b = " & Calculations.dblConventionalField87b
        tmpText &= ", ConventionalField87c = " & Calculations.dblConventionalField87c
        tmpText &= ", ConventionalField87d = " & Calculations.dblConventionalField87d
        tmpText &= ", ConventionalField87e = " & Calculations.dblConventionalField87e
        tmpText &= ", ConventionalField87f = " & Calculations.dblConventionalField87f
        tmpText &= ", ConventionalField87 = " & Calculations.dblConventionalField87
        tmpText &= ", ConventionalField88 = " & Calculations.dblConventionalField88
        tmpText &= ", ConventionalField89 = " & Calculations.dblConventionalField89
        tmpText &= ", ConventionalField90 = " & Calculations.dblConventionalField90
        tmpText &= ", ConventionalField90a = " & Calculations.dblConventionalField90a
        tmpText &= ", ConventionalField91 = " & Calculations.dblConventionalField91
        tmpText &= ", ConventionalField91a = " & Calculations.dblConventionalField91a
        tmpText &= ", ConventionalField91b = " & Calculations.dblConventionalField91b
        tmpText &= ", ConventionalField92 = " & Calculations.dblConventionalField92
        tmpText &= ", ConventionalField93 = " & Calculations.dblConventionalField93
        tmpText &= ", ConventionalField94 = " & Calculations.dblConventionalField94
        tmpText &= ", ConventionalField95 = " & Calculations.dblConventionalField95
        tmpText &= ", ConventionalField95a = " & Calculations.dblConventionalField95a
        tmpText &= ", ConventionalField96 = " & Calculations.dblConventionalField96
        tmpText &= ", ConventionalField96a = " & Calculations.dblConventionalField96a
        tmpText &= ", ConventionalField97 = " & Calculations.dblConventionalField97
        tmpText &= ", ConventionalField98 = " & Calculations.dblConventionalField98
        tmpText &= ", ConventionalField99 = " & Calculations.dblConventionalField99
        tmpText &= ", ConventionalField100 = " & Calculations.dblConventionalField100
        tmpText &= ", ConventionalField100adjusted = " & Calculations.intConventionalField100adjusted

        ' Now the community fields
        tmpText &= ", CommunityCHPprice = " & Calculations.dblCommunityCHPprice
        ' The community block has the same overall shape as the conventional block, but uses CHP
        ' and boiler prices and two water prices instead of the fuel, secondary and single water
        ' prices. Its lettered sub-fields also differ. 93a to 93c and 94a to 94b appear only here.
        ' 85a, 86a, 87a to 87f, 90a, 91a and 91b appear only in the conventional block. Both
        ' blocks share 95a and 96a. CommunityField84 is dbl-prefixed, whereas its conventional
        ' counterpart is int-prefixed.
        tmpText &= ", CommunityBoilerPrice = " & Calculations.dblCommunityBoilerPrice
        tmpText &= ", CommunityCHPwaterPrice = " & Calculations.dblCommunityCHPwaterPrice
        tmpText &= ", CommunityBoilerWaterPrice = " & Calculations.dblCommunityBoilerWaterPrice
        tmpText &= ", CommunityOnPeakPrice = " & Calculations.dblCommunityOnPeakPrice
        tmpText &= ", CommunityOffPeakPrice = " & Calculations.dblCommunityOffPeakPrice
        tmpText &= ", CommunityPumpFanPrice = " & Calculations.dblCommunityPumpFanPrice
        tmpText &= ", CommunityProducedPrice = " & Calculations.dblCommunityProducedPrice
        tmpText &= ", CommunityConsumedPrice = " & Calculations.dblCommunityConsumedPrice
        tmpText &= ", CommunityLightingEnergy = " & Calculations.dblCommunityLightingEnergy
        tmpText &= ", CommunityField82 = " & Calculations.dblCommunityField82
        tmpText &= ", CommunityField83 = " & Calculations.dblCommunityField83
        tmpText &= ", CommunityField84 = " & Calculations.dblCommunityField84
        tmpText &= ", CommunityField85 = " & Calculations.dblCommunityField85
        tmpText &= ", CommunityField86 = " & Calculations.dblCommunityField86
        tmpText &= ", CommunityField87 = " & Calculations.dblCommunityField87
        tmpText &= ", CommunityField88 = " & Calculations.dblCommunityField88
        tmpText &= ", CommunityField89 = " & Calculations.dblCommunityField89
        tmpText &= ", CommunityField90 = " & Calculations.dblCommunityField90
        tmpText &= ", CommunityField91 = " & Calculations.dblCommunityField91
        tmpText &= ", CommunityField92 = " & Calculations.dblCommunityField92
        tmpText &= ", CommunityField93a = " & Calculations.dblCommunityField93a
        tmpText &= ", CommunityField93b = " & Calculations.dblCommunityField93b
        tmpText &= ", CommunityField93c = " & Calculations.dblCommunityField93c
        tmpText &= ", CommunityField93 = " & Calculations.dblCommunityField93
        tmpText &= ", CommunityField94a = " & Calculations.dblCommunityField94a
        tmpText &= ", CommunityField94b = " & Calculations.dblCommunityField94b
        tmpText &= ", CommunityField94 = " & Calculations.dblCommunityField94
        tmpText &= ", CommunityField95a = " & Calculations.dblCommunityField95a
        tmpText &= ", CommunityField95 = " & Calculations.dblCommunityField95
        tmpText &= ", CommunityField96a = " & Calculations.dblCommunityField96a
        tmpText &= ", CommunityField96 = " & Calculations.dblCommunityField96
        tmpText &= ", CommunityField97 = " & Calculations.dblCommunityField97
        tmpText &= ", CommunityField98 = " & Calculations.dblCommunityField98
        tmpText &= ", CommunityField99 = " & Calculations.dblCommunityField99
        tmpText &= ", CommunityField100 = " & Calculations.dblCommunityField100
        tmpText &= ", CommunityField100adjusted = " & Calculations.intCommunityField100adjusted

        ' Fields 101 to 106, 108 to 114 and 116 to 118 each come as an Energy, Factor and result
        ' triple. Fields 107, 115, 119 and 120 have only a result; 107 is followed by
        ' Field107Adjusted. The seven CHP values for 101 to 107 sit between Field107Adjusted and
        ' the Field108 triple.
        tmpText &= ", Field101Energy = " & Calculations.dblField101Energy
        tmpText &= ", Field101Factor = " & Calculations.dblField101Factor
        tmpText &= ", Field101 = " & Calculations.dblField101
        tmpText &= ", Field102Energy = " & Calculations.dblField102Energy
        tmpText &= ", Field102Factor = " & Calculations.dblField102Factor
        tmpText &= ", Field102 = " & Calculations.dblField102
        tmpText &= ", Field103Energy = " & Calculations.dblField103Energy
        tmpText &= ", Field103Factor = " & Calculations.dblField103Factor
        tmpText &= ", Field103 = " & Calculations.dblField103
        tmpText &= ", Field104Energy = " & Calculations.dblField104Energy
        tmpText &= ", Field104Factor = " & Calculations.dblField104Factor
        tmpText &= ", Field104 = " & Calculations.dblField104
        tmpText &= ", Field105Energy = " & Calculations.dblField105Energy
        tmpText &= ", Field105Factor = " & Calculations.dblField105Factor
        tmpText &= ", Field105 = " & Calculations.dblField105
        tmpText &= ", Field106Energy = " & Calculations.dblField106Energy
        tmpText &= ", Field106Factor = " & Calculations.dblField106Factor
        tmpText &= ", Field106 = " & Calculations.dblField106
        tmpText &= ", Field107 = " & Calculations.dblField107
        tmpText &= ", Field107Adjusted = " & Calculations.dblField107Adjusted
        tmpText &= ", Field101CHP = " & Calculations.dblField101CHP
        tmpText &= ", Field102CHP = " & Calculations.dblField102CHP
        tmpText &= ", Field103CHP = " & Calculations.dblField103CHP
        tmpText &= ", Field104CHP = " & Calculations.dblField104CHP
        tmpText &= ", Field105CHP = " & Calculations.dblField105CHP
        tmpText &= ", Field106CHP = " & Calculations.dblField106CHP
        tmpText &= ", Field107CHP = " & Calculations.dblField107CHP
        tmpText &= ", Field108Energy = " & Calculations.dblField108Energy
        tmpText &= ", Field108Factor = " & Calculations.dblField108Factor
        tmpText &= ", Field108 = " & Calculations.dblField108
        tmpText &= ", Field109Energy = " & Calculations.dblField109Energy
        tmpText &= ", Field109Factor = " & Calculations.dblField109Factor
        tmpText &= ", Field109 = " & Calculations.dblField109
        tmpText &= ", Field110Energy = " & Calculations.dblField110Energy
        tmpText &= ", Field110Factor = " & Calculations.dblField110Factor
        tmpText &= ", Field110 = " & Calculations.dblField110
        tmpText &= ", Field111Energy = " & Calculations.dblField111Energy
        tmpText &= ", Field111Factor = " & Calculations.dblField111Factor
        tmpText &= ", Field111 = " & Calculations.dblField111
        tmpText &= ", Field112Energy = " & Calculations.dblField112Energy
        tmpText &= ", Field112Factor = " & Calculations.dblField112Factor
        tmpText &= ", Field112 = " & Calculations.dblField112
        tmpText &= ", Field113Energy = " & Calculations.dblField113Energy
        tmpText &= ", Field113Factor = " & Calculations.dblField113Factor
        tmpText &= ", Field113 = " & Calculations.dblField113
        tmpText &= ", Field114Energy = " & Calculations.dblField114Energy
        tmpText &= ", Field114Factor = " & Calculations.dblField114Factor
        tmpText &= ", Field114 = " & Calculations.dblField114
        tmpText &= ", Field115 = " & Calculations.dblField115
        tmpText &= ", Field116Energy = " & Calculations.dblField116Energy
        tmpText &= ", Field116Factor = " & Calculations.dblField116Factor
        tmpText &= ", Field116 = " & Calculations.dblField116
        tmpText &= ", Field117Energy = " & Calculations.dblField117Energy
        tmpText &= ", Field117Factor = " & Calculations.dblField117Factor
        tmpText &= ", Field117 = " & Calculations.dblField117
        tmpText &= ", Field118Energy = " & Calculations.dblField118Energy
        tmpText &= ", Field118Factor = " & Calculations.dblField118Factor
        tmpText &= ", Field118 = " & Calculations.dblField118
        tmpText &= ", Field119 = " & Calculations.dblField119
        tmpText &= ", Field120 = " & Calculations.dblField120

        ' Now the SCREEN FIELDS

        tmpText &= ", Field0a = " & Calculations.dblField0a
        ' The screen-field section opens with Field0a and Field0b, then writes second and third
        ' copies of fields 1a, 1b and 28 under _2 and _3 suffixes. The suffix is part of the key,
        ' so Field1a and Field1a_2 are separate entries fed by separate members. Field28_0 and
        ' Field29_0 come after FuelFactor.
        tmpText &= ", Field0b = " & Calculations.dblField0b
        tmpText &= ", Field1a_2 = " & Calculations.dblField1a_2
        tmpText &= ", Field1b_2 = " & Calculations.dblField1b_2
        tmpText &= ", Field1a_3 = " & Calculations.dblField1a_3
        tmpText &= ", Field1b_3 = " & Calculations.dblField1b_3
        tmpText &= ", Field28_2 = " & Calculations.dblField28_2
        tmpText &= ", Field28_3 = " & Calculations.dblField28_3
        ' FuelFactor has no dbl or int prefix. The same is true of the emission and TER values,
        ' CO2reduction, CSH, SHcredits and the ZC values further down. Each is still turned into
        ' text by the plain & conversion, with the key matching the member name.
        tmpText &= ", FuelFactor = " & Calculations.FuelFactor
        tmpText &= ", Field28_0 = " & Calculations.dblField28_0
        tmpText &= ", Field29_0 = " & Calculations.dblField29_0
        tmpText &= ", ACH = " & Calculations.dblACH
        tmpText &= ", P1 = " & Calculations.dblP1
        tmpText &= ", P2 = " & Calculations.dblP2
        tmpText &= ", P3 = " & Calculations.dblP3
        tmpText &= ", P4 = " & Calculations.dblP4
        tmpText &= ", P5 = " & Calculations.dblP5
        tmpText &= ", P6 = " & Calculations.dblP6
        tmpText &= ", Z1 = " & Calculations.dblZ1
        tmpText &= ", Z2 = " & Calculations.dblZ2

        ' The groups that follow each have ten entries in the same order, 1 to 8 and then 1R and
        ' 2R: ZOverhangs, ZSummer, GSummerSolar, S, G and FF. A new position has to be added to
        ' all six groups to keep them parallel. TESummer sits alone between ZSummer and
        ' GSummerSolar. ZBlinds is a single value here, and its R form, ZBlindsR, is written much
        ' later.
        tmpText &= ", ZBlinds = " & Calculations.dblZBlinds
        tmpText &= ", ZOverhangs1 = " & Calculations.dblZOverhangs1
        tmpText &= ", ZOverhangs2 = " & Calculations.dblZOverhangs2
        tmpText &= ", ZOverhangs3 = " & Calculations.dblZOverhangs3
        tmpText &= ", ZOverhangs4 = " & Calculations.dblZOverhangs4
        tmpText &= ", ZOverhangs5 = " & Calculations.dblZOverhangs5
        tmpText &= ", ZOverhangs6 = " & Calculations.dblZOverhangs6
        tmpText &= ", ZOverhangs7 = " & Calculations.dblZOverhangs7
        tmpText &= ", ZOverhangs8 = " & Calculations.dblZOverhangs8
        tmpText &= ", ZOverhangs1R = " & Calculations.dblZOverhangs1R
        tmpText &= ", ZOverhangs2R = " & Calculations.dblZOverhangs2R
        tmpText &= ", ZSummer1 = " & Calculations.dblZSummer1
        tmpText &= ", ZSummer2 = " & Calculations.dblZSummer2
        tmpText &= ", ZSummer3 = " & Calculations.dblZSummer3
        tmpText &= ", ZSummer4 = " & Calculations.dblZSummer4
        tmpText &= ", ZSummer5 = " & Calculations.dblZSummer5
        tmpText &= ", ZSummer6 = " & Calculations.dblZSummer6
        tmpText &= ", ZSummer7 = " & Calculations.dblZSummer7
        tmpText &= ", ZSummer8 = " & Calculations.dblZSummer8
        tmpText &= ", ZSummer1R = " & Calculations.dblZSummer1R
        tmpText &= ", ZSummer2R = " & Calculations.dblZSummer2R

        tmpText &= ", TESummer = " & Calculations.dblTESummer
        tmpText &= ", GSummerSolar1 = " & Calculations.dblGSummerSolar1
        tmpText &= ", GSummerSolar2 = " & Calculations.dblGSummerSolar2
        tmpText &= ", GSummerSolar3 = " & Calculations.dblGSummerSolar3
        tmpText &= ", GSummerSolar4 = " & Calculations.dblGSummerSolar4
        tmpText &= ", GSummerSolar5 = " & Calculations.dblGSummerSolar5
        tmpText &= ", GSummerSolar6 = " & Calculations.dblGSummerSolar6
        tmpText &= ", GSummerSolar7 = " & Calculations.dblGSummerSolar7
        tmpText &= ", GSummerSolar8 = " & Calculations.dblGSummerSolar8
        tmpText &= ", GSummerSolar1R = " & Calculations.dblGSummerSolar1R
        tmpText &= ", GSummerSolar2R = " & Calculations.dblGSummerSolar2R

        tmpText &= ", S1 = " & Calculations.dblS1
        tmpText &= ", S2 = " & Calculations.dblS2
        tmpText &= ", S3 = " & Calculations.dblS3
        tmpText &= ", S4 = " & Calculations.dblS4
        tmpText &= ", S5 = " & Calculations.dblS5
        tmpText &= ", S6 = " & Calculations.dblS6
        tmpText &= ", S7 = " & Calculations.dblS7
        tmpText &= ", S8 = " & Calculations.dblS8
        tmpText &= ", S1R = " & Calculations.dblS1R
        tmpText &= ", S2R = " & Calculations.dblS2R
        tmpText &= ", G1 = " & Calculations.dblG1
        tmpText &= ", G2 = " & Calculations.dblG2
        tmpText &= ", G3 = " & Calculations.dblG3
        tmpText &= ", G4 = " & Calculations.dblG4
        tmpText &= ", G5 = " & Calculations.dblG5
        tmpText &= ", G6 = " & Calculations.dblG6
        tmpText &= ", G7 = " & Calculations.dblG7
        tmpText &= ", G8 = " & Calculations.dblG8
        tmpText &= ", G1R = " & Calculations.dblG1R
        tmpText &= ", G2R = " & Calculations.dblG2R
        tmpText &= ", FF1 = " & Calculations.dblFF1
        tmpText &= ", FF2 = " & Calculations.dblFF2
        tmpText &= ", FF3 = " & Calculations.dblFF3
        tmpText &= ", FF4 = " & Calculations.dblFF4
        tmpText &= ", FF5 = " & Calculations.dblFF5
        tmpText &= ", FF6 = " & Calculations.dblFF6
        tmpText &= ", FF7 = " & Calculations.dblFF7
        tmpText &= ", FF8 = " & Calculations.dblFF8
        tmpText &= ", FF1R = " & Calculations.dblFF1R
        tmpText &= ", FF2R = " & Calculations.dblFF2R

        ' TMass stands alone between the FF group and the emission totals.
        tmpText &= ", TMass = " & Calculations.dblTMass

        ' TERRating follows TERValue directly, matching the value-then-rating order of the SAP, EI
        ' and DER pairs at the start of the list.
        tmpText &= ", EmissionsHeating = " & Calculations.EmissionsHeating
        tmpText &= ", EmissionsLighting = " & Calculations.EmissionsLighting
        tmpText &= ", TERValue = " & Calculations.TERValue
        tmpText &= ", TERRating = " & Calculations.TERRating

        ' Page 2
        tmpText &= ", Field29b = " & Calculations.dblField29b
        ' Page 2 opens with the lettered forms 29b, 29c, 30b and 30c. Forms 29d, 29e, 30d and 30e
        ' are written in separate places further down. Searching by field number is therefore the
        ' reliable way to find every form of a field.
        tmpText &= ", Field29c = " & Calculations.dblField29c
        tmpText &= ", Field30b = " & Calculations.dblField30b
        tmpText &= ", Field30c = " & Calculations.dblField30c

        ' H1 to H17 are seventeen consecutive keys with no gaps. Each key is its member name
        ' without the dbl prefix.
        tmpText &= ", H1 = " & Calculations.dblH1
        tmpText &= ", H2 = " & Calculations.dblH2
        tmpText &= ", H3 = " & Calculations.dblH3
        tmpText &= ", H4 = " & Calculations.dblH4
        tmpText &= ", H5 = " & Calculations.dblH5
        tmpText &= ", H6 = " & Calculations.dblH6
        tmpText &= ", H7 = " & Calculations.dblH7
        tmpText &= ", H8 = " & Calculations.dblH8
        tmpText &= ", H9 = " & Calculations.dblH9
        tmpText &= ", H10 = " & Calculations.dblH10
        tmpText &= ", H11 = " & Calculations.dblH11
        tmpText &= ", H12 = " & Calculations.dblH12
        tmpText &= ", H13 = " & Calculations.dblH13
        tmpText &= ", H14 = " & Calculations.dblH14
        tmpText &= ", H15 = " & Calculations.dblH15
        tmpText &= ", H16 = " & Calculations.dblH16
        tmpText &= ", H17 = " & Calculations.dblH17

        ' The plain CommunityField87a and 87b keys are written here, away from the rest of the
        ' community block. Their _DHW forms are separate keys near the end.
        tmpText &= ", CommunityField87a = " & Calculations.dblCommunityField87a
        tmpText &= ", CommunityField87b = " & Calculations.dblCommunityField87b

        ' The five lighting keys use letter codes rather than field numbers. Apart from
        ' ConventionalLightingEnergy and CommunityLightingEnergy, they are the only keys starting
        ' with Lighting.
        tmpText &= ", LightingEB = " & Calculations.dblLightingEB
        tmpText &= ", LightingC1 = " & Calculations.dblLightingC1
        tmpText &= ", LightingC2 = " & Calculations.dblLightingC2
        tmpText &= ", LightingGL = " & Calculations.dblLightingGL
        tmpText &= ", LightingEL = " & Calculations.dblLightingEL

        ' The primary-factor list runs 101 to 103, 105 to 114 and 116 to 118, skipping 104 and
        ' 115, which gives sixteen keys. The primary-energy list below runs 101 to 103 and 105 to
        ' 118, skipping only 104, which gives seventeen keys. Because the two lists do not match
        ' one for one, check both when adding a field in this range.
        tmpText &= ", Field101PrimaryFactor = " & Calculations.dblField101PrimaryFactor
        tmpText &= ", Field102PrimaryFactor = " & Calculations.dblField102PrimaryFactor
        tmpText &= ", Field103PrimaryFactor = " & Calculations.dblField103PrimaryFactor
        tmpText &= ", Field105PrimaryFactor = " & Calculations.dblField105PrimaryFactor
        tmpText &= ", Field106PrimaryFactor = " & Calculations.dblField106PrimaryFactor
        tmpText &= ", Field107PrimaryFactor = " & Calculations.dblField107PrimaryFactor
        tmpText &= ", Field108PrimaryFactor = " & Calculations.dblField108PrimaryFactor
        tmpText &= ", Field109PrimaryFactor = " & Calculations.dblField109PrimaryFactor
        tmpText &= ", Field110PrimaryFactor = " & Calculations.dblField110PrimaryFactor
        tmpText &= ", Field111PrimaryFactor = " & Calculations.dblField111PrimaryFactor
        tmpText &= ", Field112PrimaryFactor = " & Calculations.dblField112PrimaryFactor
        tmpText &= ", Field113PrimaryFactor = " & Calculations.dblField113PrimaryFactor
        tmpText &= ", Field114PrimaryFactor = " & Calculations.dblField114PrimaryFactor
        tmpText &= ", Field116PrimaryFactor = " & Calculations.dblField116PrimaryFactor
        tmpText &= ", Field117PrimaryFactor = " & Calculations.dblField117PrimaryFactor
        tmpText &= ", Field118PrimaryFactor = " & Calculations.dblField118PrimaryFactor

        tmpText &= ", Field101PrimaryEnergy = " & Calculations.dblField101PrimaryEnergy
        tmpText &= ", Field102PrimaryEnergy = " & Calculations.dblField102PrimaryEnergy
        tmpText &= ", Field103PrimaryEnergy = " & Calculations.dblField103PrimaryEnergy
        tmpText &= ", Field105PrimaryEnergy = " & Calculations.dblField105PrimaryEnergy
        tmpText &= ", Field106PrimaryEnergy = " & Calculations.dblField106PrimaryEnergy
        tmpText &= ", Field107PrimaryEnergy = " & Calculations.dblField107PrimaryEnergy
        tmpText &= ", Field108PrimaryEnergy = " & Calculations.dblField108PrimaryEnergy
        tmpText &= ", Field109PrimaryEnergy = " & Calculations.dblField109PrimaryEnergy
        tmpText &= ", Field110PrimaryEnergy = " & Calculations.dblField110PrimaryEnergy
        tmpText &= ", Field111PrimaryEnergy = " & Calculations.dblField111PrimaryEnergy
        tmpText &= ", Field112PrimaryEnergy = " & Calculations.dblField112PrimaryEnergy
        tmpText &= ", Field113PrimaryEnergy = " & Calculations.dblField113PrimaryEnergy
        tmpText &= ", Field114PrimaryEnergy = " & Calculations.dblField114PrimaryEnergy
        tmpText &= ", Field115PrimaryEnergy = " & Calculations.dblField115PrimaryEnergy
        tmpText &= ", Field116PrimaryEnergy = " & Calculations.dblField116PrimaryEnergy
        tmpText &= ", Field117PrimaryEnergy = " & Calculations.dblField117PrimaryEnergy
        tmpText &= ", Field118PrimaryEnergy = " & Calculations.dblField118PrimaryEnergy

        'added for Version >= 9.90 
        tmpText &= ", Field103CHPPrimaryEnergy = " & Calculations.dblField103CHPPrimaryEnergy
        ' CHP primary energy is written for fields 103, 104, 105 and 107. That is a narrower set
        ' than the seven CHP values for 101 to 107 written earlier.
        tmpText &= ", Field104CHPPrimaryEnergy = " & Calculations.dblField104CHPPrimaryEnergy
        tmpText &= ", Field105CHPPrimaryEnergy = " & Calculations.dblField105CHPPrimaryEnergy
        tmpText &= ", Field107CHPPrimaryEnergy = " & Calculations.dblField107CHPPrimaryEnergy

        ' The Cogen block holds ten dbl-prefixed values followed by three int-prefixed day counts.
        ' The day-count keys, such as CogenDays16_9, join two numbers with an underscore exactly
        ' as the member names do.
        tmpText &= ", CogenPower = " & Calculations.dblCogenPower
        tmpText &= ", CogenDesignHeatLoss = " & Calculations.dblCogenDesignHeatLoss
        tmpText &= ", CogenPSR = " & Calculations.dblCogenPSR
        tmpText &= ", CogenAnnualHeatSpaceHeating = " & Calculations.dblCogenAnnualHeatSpaceHeating
        tmpText &= ", CogenAnnualHeatWaterHeating = " & Calculations.dblCogenAnnualHeatWaterHeating
        tmpText &= ", CogenAuxHeat = " & Calculations.dblCogenAuxHeat
        tmpText &= ", CogenEfficiencyWinter = " & Calculations.dblCogenEfficiencyWinter
        tmpText &= ", CogenEfficiencySummer = " & Calculations.dblCogenEfficiencySummer
        tmpText &= ", CogenElectricityWinter = " & Calculations.dblCogenElectricityWinter
        tmpText &= ", CogenElectricitySummer = " & Calculations.dblCogenElectricitySummer
        tmpText &= ", CogenDays16_9 = " & Calculations.intCogenDays16_9
        tmpText &= ", CogenDays24_9 = " & Calculations.intCogenDays24_9
        tmpText &= ", CogenDays24_16 = " & Calculations.intCogenDays24_16

        ' These keys repeat field numbers from the main list with a season suffix. Field103
        ' appears here in five forms, Energy, Factor, result, PrimaryFactor and PrimaryEnergy,
        ' each ending in Summer.
        tmpText &= ", Field48Summer = " & Calculations.dblField48Summer
        tmpText &= ", Field51Summer = " & Calculations.dblField51Summer
        tmpText &= ", Field51Winter = " & Calculations.dblField51Winter
        tmpText &= ", Field86Summer = " & Calculations.dblField86Summer
        tmpText &= ", Field86aSummer = " & Calculations.dblField86aSummer
        tmpText &= ", WaterPriceSummer = " & Calculations.dblWaterPriceSummer
        tmpText &= ", Field91bSummer = " & Calculations.dblField91bSummer
        ' The PV, MC and NT suffixes mark parallel series covering field 95, field 95a and a
        ' price. The NT price member is SavedPriceNT, whereas PV and MC use ProducedPrice. The MWT
        ' and HE series later on also use ProducedPrice.
        tmpText &= ", Field95PV = " & Calculations.dblField95PV
        tmpText &= ", Field95MC = " & Calculations.dblField95MC
        tmpText &= ", Field95NT = " & Calculations.dblField95NT
        tmpText &= ", ProducedPricePV = " & Calculations.dblProducedPricePV
        tmpText &= ", ProducedPriceMC = " & Calculations.dblProducedPriceMC
        tmpText &= ", SavedPriceNT = " & Calculations.dblSavedPriceNT
        tmpText &= ", Field95aPV = " & Calculations.dblField95aPV
        tmpText &= ", Field95aMC = " & Calculations.dblField95aMC
        tmpText &= ", Field95aNT = " & Calculations.dblField95aNT
        tmpText &= ", Field103EnergySummer = " & Calculations.dblField103EnergySummer
        tmpText &= ", Field103FactorSummer = " & Calculations.dblField103FactorSummer
        tmpText &= ", Field103Summer = " & Calculations.dblField103Summer
        tmpText &= ", Field103PrimaryFactorSummer = " & Calculations.dblField103PrimaryFactorSummer
        tmpText &= ", Field103PrimaryEnergySummer = " & Calculations.dblField103PrimaryEnergySummer

        ' Each saved value is followed by the field 110 key with the same suffix, so emissions and
        ' primary energy come in pairs. For example, SavedEmissionsPV is followed by Field110PV,
        ' and SavedPrimaryEnergyPV by Field110PVPrimaryEnergy. In the field 110 keys the suffix
        ' comes before PrimaryEnergy, but in the saved keys it comes after it.
        tmpText &= ", SavedEmissionsPV = " & Calculations.dblSavedEmissionsPV
        tmpText &= ", Field110PV = " & Calculations.dblField110PV
        tmpText &= ", SavedEmissionsMC = " & Calculations.dblSavedEmissionsMC
        tmpText &= ", Field110MC = " & Calculations.dblField110MC
        tmpText &= ", SavedEmissionsNT = " & Calculations.dblSavedEmissionsNT
        tmpText &= ", Field110NT = " & Calculations.dblField110NT
        tmpText &= ", SavedPrimaryEnergyPV = " & Calculations.dblSavedPrimaryEnergyPV
        tmpText &= ", Field110PVPrimaryEnergy = " & Calculations.dblField110PVPrimaryEnergy
        tmpText &= ", SavedPrimaryEnergyMC = " & Calculations.dblSavedPrimaryEnergyMC
        tmpText &= ", Field110MCPrimaryEnergy = " & Calculations.dblField110MCPrimaryEnergy
        tmpText &= ", SavedPrimaryEnergyNT = " & Calculations.dblSavedPrimaryEnergyNT
        tmpText &= ", Field110NTPrimaryEnergy = " & Calculations.dblField110NTPrimaryEnergy

        tmpText &= ", ECaseEWater = " & Calculations.dblECaseEWater

        tmpText &= ", ZBlindsR = " & Calculations.dblZBlindsR

        ' The used series exists only for MC and NT, with fields 96 and 111 in place of 95 and
        ' 110. There is no PV or MWT form of these keys.
        tmpText &= ", Field96MC = " & Calculations.dblField96MC
        tmpText &= ", UsedEmissionsMC = " & Calculations.dblUsedEmissionsMC
        tmpText &= ", Field111MC = " & Calculations.dblField111MC
        tmpText &= ", Field96NT = " & Calculations.dblField96NT
        tmpText &= ", UsedEmissionsNT = " & Calculations.dblUsedEmissionsNT
        tmpText &= ", Field111NT = " & Calculations.dblField111NT
        tmpText &= ", UsedPrimaryEnergyMC = " & Calculations.dblUsedPrimaryEnergyMC
        tmpText &= ", Field111MCPrimaryEnergy = " & Calculations.dblField111MCPrimaryEnergy
        tmpText &= ", UsedPrimaryEnergyNT = " & Calculations.dblUsedPrimaryEnergyNT
        tmpText &= ", Field111NTPrimaryEnergy = " & Calculations.dblField111NTPrimaryEnergy

        ' Field112TER is a separate key from the Field112 and Field112PrimaryEnergy entries
        ' written earlier.
        tmpText &= ", Field112TER = " & Calculations.dblField112TER
        ' The a-side keys for bands 4 to 7 and R are written here. Their 4b counterparts come
        ' after the two a-side extension runs, and the R-band extension keys are held back until
        ' after the Field64_3 group.
        tmpText &= ", Field4a_4 = " & Calculations.dblField4a_4                ' Council Tax Band A for PCDF
        tmpText &= ", Field4a_5 = " & Calculations.dblField4a_5                ' Council Tax Band B for PCDF
        tmpText &= ", Field4a_6 = " & Calculations.dblField4a_6                ' Council Tax Band C for PCDF
        tmpText &= ", Field4a_7 = " & Calculations.dblField4a_7                ' Council Tax Band D for PCDF
        tmpText &= ", Field4a_R = " & Calculations.dblField4a_R                ' Council Tax Band R for PCDF

        ' The Extension and Extension2 runs each list fields 1a to 4a and then bands 4 to 7, eight
        ' keys per run. For the bands, the suffix follows the digit with no underscore, as in
        ' Field4a_4Extension. For the plain fields it follows an underscore, as in
        ' Field1a_Extension.
        tmpText &= ", Field1a_Extension = " & Calculations.dblField1a_Extension
        tmpText &= ", Field2a_Extension = " & Calculations.dblField2a_Extension
        tmpText &= ", Field3a_Extension = " & Calculations.dblField3a_Extension
        tmpText &= ", Field4a_Extension = " & Calculations.dblField4a_Extension
        tmpText &= ", Field4a_4Extension = " & Calculations.dblField4a_4Extension
        tmpText &= ", Field4a_5Extension = " & Calculations.dblField4a_5Extension
        tmpText &= ", Field4a_6Extension = " & Calculations.dblField4a_6Extension
        tmpText &= ", Field4a_7Extension = " & Calculations.dblField4a_7Extension

        tmpText &= ", Field1a_Extension2 = " & Calculations.dblField1a_Extension2
        tmpText &= ", Field2a_Extension2 = " & Calculations.dblField2a_Extension2
        tmpText &= ", Field3a_Extension2 = " & Calculations.dblField3a_Extension2
        tmpText &= ", Field4a_Extension2 = " & Calculations.dblField4a_Extension2
        tmpText &= ", Field4a_4Extension2 = " & Calculations.dblField4a_4Extension2
        tmpText &= ", Field4a_5Extension2 = " & Calculations.dblField4a_5Extension2
        tmpText &= ", Field4a_6Extension2 = " & Calculations.dblField4a_6Extension2
        tmpText &= ", Field4a_7Extension2 = " & Calculations.dblField4a_7Extension2

        ' The b side repeats the a-side layout exactly: five band keys, then an Extension run and
        ' an Extension2 run of eight keys each. Nothing in the method ties the two sides together,
        ' so an edit to one side has to be copied to the other by hand.
        tmpText &= ", Field4b_4 = " & Calculations.dblField4b_4                ' Council Tax Band A for PCDF
        tmpText &= ", Field4b_5 = " & Calculations.dblField4b_5                ' Council Tax Band B for PCDF
        tmpText &= ", Field4b_6 = " & Calculations.dblField4b_6                ' Council Tax Band C for PCDF
        tmpText &= ", Field4b_7 = " & Calculations.dblField4b_7                ' Council Tax Band D for PCDF
        tmpText &= ", Field4b_R = " & Calculations.dblField4b_R                ' Council Tax Band R for PCDF

        tmpText &= ", Field1b_Extension = " & Calculations.dblField1b_Extension
        tmpText &= ", Field2b_Extension = " & Calculations.dblField2b_Extension
        tmpText &= ", Field3b_Extension = " & Calculations.dblField3b_Extension
        tmpText &= ", Field4b_Extension = " & Calculations.dblField4b_Extension
        tmpText &= ", Field4b_4Extension = " & Calculations.dblField4b_4Extension
        tmpText &= ", Field4b_5Extension = " & Calculations.dblField4b_5Extension
        tmpText &= ", Field4b_6Extension = " & Calculations.dblField4b_6Extension
        tmpText &= ", Field4b_7Extension = " & Calculations.dblField4b_7Extension

        tmpText &= ", Field1b_Extension2 = " & Calculations.dblField1b_Extension2
        tmpText &= ", Field2b_Extension2 = " & Calculations.dblField2b_Extension2
        tmpText &= ", Field3b_Extension2 = " & Calculations.dblField3b_Extension2
        tmpText &= ", Field4b_Extension2 = " & Calculations.dblField4b_Extension2
        tmpText &= ", Field4b_4Extension2 = " & Calculations.dblField4b_4Extension2
        tmpText &= ", Field4b_5Extension2 = " & Calculations.dblField4b_5Extension2
        tmpText &= ", Field4b_6Extension2 = " & Calculations.dblField4b_6Extension2
        tmpText &= ", Field4b_7Extension2 = " & Calculations.dblField4b_7Extension2

        ' The conservatory floor, walls and roof keys all hang off Field30. Field34_2 and
        ' Field34_3 follow the same _2 and _3 pattern as the screen fields.
        tmpText &= ", Field28_Extension = " & Calculations.dblField28_Extension
        tmpText &= ", Field28_Extension2 = " & Calculations.dblField28_Extension2
        tmpText &= ", Field34_2 = " & Calculations.dblField34_2
        tmpText &= ", Field34_3 = " & Calculations.dblField34_3
        tmpText &= ", Field30ConservatoryFloor = " & Calculations.dblField30ConservatoryFloor
        tmpText &= ", Field30ConservatoryWalls = " & Calculations.dblField30ConservatoryWalls
        tmpText &= ", Field30ConservatoryRoof = " & Calculations.dblField30ConservatoryRoof
        ' Field64_2 and Field64_3 each carry the same Factor, Area, Flux, G and FF companions as
        ' the Field56 to Field64 groups. The companion name is placed after the _2 or _3.
        tmpText &= ", Field64_2 = " & Calculations.dblField64_2
        tmpText &= ", Field64_2Factor = " & Calculations.dblField64_2Factor
        tmpText &= ", Field64_2Area = " & Calculations.dblField64_2Area
        tmpText &= ", Field64_2Flux = " & Calculations.dblField64_2Flux
        tmpText &= ", Field64_2G = " & Calculations.dblField64_2G
        tmpText &= ", Field64_2FF = " & Calculations.dblField64_2FF
        tmpText &= ", Field64_3 = " & Calculations.dblField64_3
        tmpText &= ", Field64_3Factor = " & Calculations.dblField64_3Factor
        tmpText &= ", Field64_3Area = " & Calculations.dblField64_3Area
        tmpText &= ", Field64_3Flux = " & Calculations.dblField64_3Flux
        tmpText &= ", Field64_3G = " & Calculations.dblField64_3G
        tmpText &= ", Field64_3FF = " & Calculations.dblField64_3FF

        ' The C forms of 1a and 1b and the four R-band extension keys complete the extension set.
        ' The R keys read RExtension and RExtension2, with no underscore between R and Extension.
        tmpText &= ", Field1a_C = " & Calculations.dblField1a_C
        tmpText &= ", Field1b_C = " & Calculations.dblField1b_C
        tmpText &= ", Field4a_RExtension = " & Calculations.dblField4a_RExtension
        tmpText &= ", Field4a_RExtension2 = " & Calculations.dblField4a_RExtension2
        tmpText &= ", Field4b_RExtension = " & Calculations.dblField4b_RExtension
        tmpText &= ", Field4b_RExtension2 = " & Calculations.dblField4b_RExtension2

        ' Field30d and Field30e are written here, away from 30b and 30c on page 2.
        tmpText &= ", Field30d = " & Calculations.dblField30d
        tmpText &= ", Field30e = " & Calculations.dblField30e

        ' FDC
        tmpText &= ", Field95MWT = " & Calculations.dblField95MWT
        ' The MWT series follows the PV, MC and NT layout for fields 95, 95a and 110 plus a
        ' produced price. It has seven keys in all, in its own order.
        tmpText &= ", Field95aMWT = " & Calculations.dblField95aMWT
        tmpText &= ", SavedEmissionsMWT = " & Calculations.dblSavedEmissionsMWT
        tmpText &= ", Field110MWT = " & Calculations.dblField110MWT
        tmpText &= ", SavedPrimaryEnergyMWT = " & Calculations.dblSavedPrimaryEnergyMWT
        tmpText &= ", Field110MWTPrimaryEnergy = " & Calculations.dblField110MWTPrimaryEnergy
        tmpText &= ", ProducedPriceMWT = " & Calculations.dblProducedPriceMWT

        ' Field22a and Field22b sit between the MWT and HE series, not beside Field22 in the main
        ' list.
        tmpText &= ", Field22a = " & Calculations.dblField22a
        tmpText &= ", Field22b = " & Calculations.dblField22b

        ' The HE series has the same seven keys as the MWT series, but starts with field 95 and
        ' its produced price before 95a.
        tmpText &= ", Field95HE = " & Calculations.dblField95HE
        tmpText &= ", ProducedPriceHE = " & Calculations.dblProducedPriceHE
        tmpText &= ", Field95aHE = " & Calculations.dblField95aHE
        tmpText &= ", SavedEmissionsHE = " & Calculations.dblSavedEmissionsHE
        tmpText &= ", Field110HE = " & Calculations.dblField110HE
        tmpText &= ", SavedPrimaryEnergyHE = " & Calculations.dblSavedPrimaryEnergyHE
        tmpText &= ", Field110HEPrimaryEnergy = " & Calculations.dblField110HEPrimaryEnergy

        ' End New FDC Rating

        tmpText &= ", CO2reduction = " & Calculations.CO2reduction

        '2009 New fields
        tmpText &= ", CSH = " & Calculations.CSH
        ' SHcredits follows CSH, and both come from members without a prefix. The ZC values come
        ' next.
        tmpText &= ", SHcredits = " & Calculations.SHcredits

        ' ZC1 to ZC8 are appended directly, with ZCfactor placed between ZC6 and ZC7. The four
        ' ZCpass members that follow go through BooleanToInt, like ElementalCompliance.
        tmpText &= ", ZC1 = " & Calculations.ZC1
        tmpText &= ", ZC2 = " & Calculations.ZC2
        tmpText &= ", ZC3 = " & Calculations.ZC3
        tmpText &= ", ZC4 = " & Calculations.ZC4
        tmpText &= ", ZC5 = " & Calculations.ZC5
        tmpText &= ", ZC6 = " & Calculations.ZC6
        tmpText &= ", ZCfactor = " & Calculations.ZCfactor
        tmpText &= ", ZC7 = " & Calculations.ZC7
        tmpText &= ", ZC8 = " & Calculations.ZC8
        ' ZCpassHLP, ZCpassDER, ZCpassCO2 and ZCpass are each converted separately. Nothing here
        ' combines them, so ZCpass is written as its member holds it, not worked out from the
        ' other three.
        tmpText &= ", ZCpassHLP = " & BooleanToInt(Calculations.ZCpassHLP)
        tmpText &= ", ZCpassDER = " & BooleanToInt(Calculations.ZCpassDER)
        tmpText &= ", ZCpassCO2 = " & BooleanToInt(Calculations.ZCpassCO2)
        tmpText &= ", ZCpass = " & BooleanToInt(Calculations.ZCpass)

        ' The _2 forms of fields 105 and 106 each carry Energy, Factor, result, PrimaryFactor and
        ' PrimaryEnergy, while field 104 has only its result in this group.
        tmpText &= ", Field104_2 = " & Calculations.dblField104_2
        tmpText &= ", Field105Energy_2 = " & Calculations.dblField105Energy_2
        tmpText &= ", Field105Factor_2 = " & Calculations.dblField105Factor_2
        tmpText &= ", Field105_2 = " & Calculations.dblField105_2
        tmpText &= ", Field105PrimaryFactor_2 = " & Calculations.dblField105PrimaryFactor_2
        tmpText &= ", Field105PrimaryEnergy_2 = " & Calculations.dblField105PrimaryEnergy_2
        tmpText &= ", Field106Energy_2 = " & Calculations.dblField106Energy_2
        tmpText &= ", Field106Factor_2 = " & Calculations.dblField106Factor_2
        tmpText &= ", Field106_2 = " & Calculations.dblField106_2
        tmpText &= ", Field106PrimaryFactor_2 = " & Calculations.dblField106PrimaryFactor_2
        tmpText &= ", Field106PrimaryEnergy_2 = " & Calculations.dblField106PrimaryEnergy_2

        ' The _DHW forms of CommunityField87a and 87b are separate keys from the plain forms
        ' written after the H values.
        tmpText &= ", CommunityField87a_DHW = " & Calculations.dblCommunityField87a_DHW
        tmpText &= ", CommunityField87b_DHW = " & Calculations.dblCommunityField87b_DHW

        ' Field29d and Field29e close the list, so a Field29e pair is always the last text before
        ' the return.
        tmpText &= ", Field29d = " & Calculations.dblField29d
        tmpText &= ", Field29e = " & Calculations.dblField29e

        ' The returned text starts with the SAPValue pair and ends with the Field29e pair, with
        ' nothing added before or after. Any statement keyword, table name or condition must
        ' therefore come from the caller. The result is never Nothing, because the first append
        ' has already replaced the starting value.
        Return tmpText
    End Function

End Class
