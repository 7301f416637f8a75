Option Compare Text

Imports Lifespan.Common

Partial Public Module SAP2009

    ''' <summary>
    ''' Builds the "Column = value" list for every stored field of Energy in one fixed order. The
    ''' order of assignments has no effect on the update itself; only the first item's missing comma
    ''' depends on position.
    ''' </summary>
    Public Function FormatReducedEnergyFields(ByVal Energy As RdSAP2009Data) As String
        ' The current culture is read before it is replaced so the Finally block can put back
        ' exactly what the caller had. Without this, every later number formatted on the same
        ' thread would keep the invariant culture after the function returns.
        Dim savedCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' Only CurrentCulture changes and CurrentUICulture is left alone, so resource lookups on
        ' this thread are unaffected. Every & conversion below sees the invariant culture until
        ' the Finally block runs, and so does any culture-dependent formatting inside sqlText,
        ' sqlTime and BooleanToInt.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        ' The Try begins only after the switch, so the Finally block restores a change that has
        ' already happened. If Energy is Nothing, the first property read throws
        ' NullReferenceException, and the Finally block still puts the culture back before the
        ' exception leaves the function.
        Try
        ' Starting from Nothing works because & treats Nothing as an empty string. After the next
        ' line, s holds just "SAPValue = ..." with no separator in front of it.
        Dim s As String = Nothing
        ' This is the only assignment without a leading ", ". Every later line must begin with ",
        ' " or the list ends up with a missing or doubled comma. If another column is moved to the
        ' top, drop its comma and add one to this line.
        s &= "SAPValue = " & Energy.SAPValue
        ' Bare numbers are turned into text by &, which follows the current culture. The function
        ' runs under the invariant culture so the decimal separator is always a point; a value
        ' like 65,4 would split into two items.
        s &= ", SAPRating = " & Energy.SAPrating
        ' Text columns go through sqlText and numeric ones are appended bare. A new column must
        ' follow this split by its column type, not by its name.
        s &= ", SAPBand = " & sqlText(Energy.SAPBand)
        ' The EI trio repeats the shape of the SAP trio above: value and rating are bare numbers,
        ' and the band goes through sqlText. Keeping the same helper for matching columns in both
        ' trios makes a change to one easy to mirror in the other.
        s &= ", EIValue = " & Energy.EIValue
        s &= ", EIRating = " & Energy.EIRating
        s &= ", EIBand = " & sqlText(Energy.EIBand)
        'rdsap
        s &= ", DERValue = " & Energy.DERValue
        ' Visual Basic identifiers are case-insensitive, so Energy.DERrating binds to its property
        ' whatever the casing. Only the quoted column text, here DERRating, reaches the output,
        ' and that text is what has to match the table.
        s &= ", DERRating = " & Energy.DERrating
        ' The DER and TER pairs have no band column, and all four of their values are bare
        ' numbers.
        s &= ", TERValue = " & Energy.TERValue
        s &= ", TERRating = " & Energy.TERRating
        'addEnergy
        s &= ", EnergyCost = " & Energy.EnergyCost
        ' The energy, emission and cost figures are bare numbers. If a property here is a Double,
        ' a very small value is written in exponent form: 0.00001 becomes 1E-05 under the
        ' invariant culture. That text still contains no comma, so it stays one item.
        s &= ", PrimaryEnergy = " & Energy.PrimaryEnergy
        s &= ", PrimaryEnergyM2 = " & Energy.PrimaryEnergyM2
        s &= ", CO2emissions = " & Energy.CO2Emissions
        s &= ", CO2emissionsM2 = " & Energy.CO2EmissionsM2
        '' PartA
        s &= ", SAPversion = " & sqlText(Energy.SAPversion)
        ' SAPversion and SAPSystem go through sqlText, so a version string with several dots is
        ' handled as text instead of being placed in the list as a raw token.
        s &= ", SAPsystem = " & sqlText(Energy.SAPSystem)
        ' Dates go through sqlTime. With & alone, a Date would come out as culture-dependent text
        ' with no quoting.
        s &= ", SurveyDate = " & sqlTime(Energy.SurveyDate)
        ' Competency and the dwelling, region and age-band columns that follow are all text
        ' columns, and all of them use sqlText.
        s &= ", Competency = " & sqlText(Energy.Competency)
        s &= ", DwellingType1 = " & sqlText(Energy.DwellingType1)
        ' DwellingType3 is not next to these two. It is appended near the very end of the list, so
        ' the three dwelling-type columns are not grouped together.
        s &= ", DwellingType2 = " & sqlText(Energy.DwellingType2)
        s &= ", Region = " & sqlText(Energy.Region)
        s &= ", Region2 = " & sqlText(Energy.Region2)
        ' Only the wall age bands for Main, Extension and Extension2, and the main roof age band,
        ' are here. AgeBandRoofExtension and AgeBandRoofExtension2 come later, and the Extension3
        ' and Extension4 age bands later still.
        s &= ", AgeBandMain = " & sqlText(Energy.AgeBandMain)
        s &= ", AgeBandExtension = " & sqlText(Energy.AgeBandExtension)
        s &= ", AgeBandExtension2 = " & sqlText(Energy.AgeBandExtension2)
        s &= ", AgeBandRoof = " & sqlText(Energy.AgeBandRoof)
        ' Storey, chimney and room counts are bare numbers. NoOfStoreysExtension3 and
        ' NoOfStoreysExtension4 are added much further down with the other Extension3 and
        ' Extension4 columns, and NoOfHeatedRooms sits apart from NoOfRooms.
        s &= ", NoOfStoreys = " & Energy.NoOfStoreys
        s &= ", NoOfOpenChimneys = " & Energy.NoOfOpenChimneys
        s &= ", NoOfRooms = " & Energy.NoOfRooms
        s &= ", NoOfStoreysExtension = " & Energy.NoOfStoreysExtension
        s &= ", NoOfStoreysExtension2 = " & Energy.NoOfStoreysExtension2
        ' Flags go through BooleanToInt because & on a Boolean gives the words True or False.
        ' Without it the list would read BasementPresent = True instead of a number.
        s &= ", BasementPresent = " & BooleanToInt(Energy.BasementPresent)
        ' ConservatoryPresent is only a flag. The conservatory's area, perimeter, height and
        ' glazing follow in their own group after the floor dimensions, and ConservatoryType comes
        ' later still. All of them are written whether or not this flag is set, because nothing in
        ' the function is conditional.
        s &= ", ConservatoryPresent = " & BooleanToInt(Energy.ConservatoryPresent)
        s &= ", VentilationType = " & sqlText(Energy.VentilationType)
        ' LELPercentage and PVPercentage are bare numbers. The related NoOfLights, NoOfLEL and the
        ' PV detail columns are appended together near the end, not here.
        s &= ", LELPercentage = " & Energy.LELPercentage
        s &= ", PVPresent = " & BooleanToInt(Energy.PVPresent)
        s &= ", PVPercentage = " & Energy.PVPercentage
        ''Wall
        s &= ", WallConstructionMain = " & sqlText(Energy.WallConstructionMain)
        ' Wall columns go in construction-then-insulation order for Main, Extension and
        ' Extension2. Their evidence columns are added in a later run, and the Extension3 and
        ' Extension4 wall triples later still.
        s &= ", WallInsulationMain = " & sqlText(Energy.WallInsulationMain)
        s &= ", WallConstructionExtension = " & sqlText(Energy.WallConstructionExtension)
        s &= ", WallInsulationExtension = " & sqlText(Energy.WallInsulationExtension)
        s &= ", WallConstructionExtension2 = " & sqlText(Energy.WallConstructionExtension2)
        s &= ", WallInsulationExtension2 = " & sqlText(Energy.WallInsulationExtension2)
        ' The Alt wall adds a location column that the other walls lack. All of its columns are
        ' text except WallAreaAlt, which is the only bare number in the wall group.
        s &= ", WallLocationAlt = " & sqlText(Energy.WallLocationAlt)
        s &= ", WallConstructionAlt = " & sqlText(Energy.WallConstructionAlt)
        s &= ", WallInsulationAlt = " & sqlText(Energy.WallInsulationAlt)
        s &= ", WallAreaAlt = " & Energy.WallAreaAlt
        ''Window
        s &= ", WindowAreaMain = " & sqlText(Energy.WindowAreaMain)
        ' WindowAreaMain above goes through sqlText, while the numbered WindowArea1 to
        ' WindowArea12 below are appended bare. The two kinds of window area take different paths,
        ' so check which one a new area column resembles.
        s &= ", DoubleGlazingPercentageMain = " & Energy.DoubleGlazingPercentageMain
        ' DoubleGlazingTypeMain and DoubleGlazingMultipleMain belong with these main glazing
        ' columns but are appended much later.
        s &= ", DoubleGlazingInstalledMain = " & sqlText(Energy.DoubleGlazingInstalledMain)
        ' WindowLocationN, WindowTypeN, WindowAreaN and RooflightN share the index N from 1 to 12.
        ' Adding another window needs an entry in each of the four runs.
        s &= ", WindowLocation1 = " & sqlText(Energy.WindowLocation1)
        ' The digit in each property name has to match the digit in its column text. Every column
        ' from 1 to 12 exists, so a slip such as reading WindowLocation4 for column
        ' WindowLocation5 still gives a valid list and quietly stores the value under the wrong
        ' window.
        s &= ", WindowLocation2 = " & sqlText(Energy.WindowLocation2)
        s &= ", WindowLocation3 = " & sqlText(Energy.WindowLocation3)
        s &= ", WindowLocation4 = " & sqlText(Energy.WindowLocation4)
        s &= ", WindowLocation5 = " & sqlText(Energy.WindowLocation5)
        s &= ", WindowLocation6 = " & sqlText(Energy.WindowLocation6)
        s &= ", WindowLocation7 = " & sqlText(Energy.WindowLocation7)
        s &= ", WindowLocation8 = " & sqlText(Energy.WindowLocation8)
        s &= ", WindowLocation9 = " & sqlText(Energy.WindowLocation9)
        s &= ", WindowLocation10 = " & sqlText(Energy.WindowLocation10)
        s &= ", WindowLocation11 = " & sqlText(Energy.WindowLocation11)
        s &= ", WindowLocation12 = " & sqlText(Energy.WindowLocation12)
        ' Window types are text like the locations, areas are bare numbers, and rooflights are
        ' flags. The four runs of twelve therefore use three different conversions.
        s &= ", WindowType1 = " & sqlText(Energy.WindowType1)
        s &= ", WindowType2 = " & sqlText(Energy.WindowType2)
        s &= ", WindowType3 = " & sqlText(Energy.WindowType3)
        s &= ", WindowType4 = " & sqlText(Energy.WindowType4)
        s &= ", WindowType5 = " & sqlText(Energy.WindowType5)
        s &= ", WindowType6 = " & sqlText(Energy.WindowType6)
        s &= ", WindowType7 = " & sqlText(Energy.WindowType7)
        s &= ", WindowType8 = " & sqlText(Energy.WindowType8)
        s &= ", WindowType9 = " & sqlText(Energy.WindowType9)
        s &= ", WindowType10 = " & sqlText(Energy.WindowType10)
        s &= ", WindowType11 = " & sqlText(Energy.WindowType11)
        s &= ", WindowType12 = " & sqlText(Energy.WindowType12)
        ' Each window area is appended with & under the invariant culture, so an area of 1.25 is
        ' written as 1.25 whatever the user's culture.
        s &= ", WindowArea1 = " & Energy.WindowArea1
        s &= ", WindowArea2 = " & Energy.WindowArea2
        s &= ", WindowArea3 = " & Energy.WindowArea3
        s &= ", WindowArea4 = " & Energy.WindowArea4
        s &= ", WindowArea5 = " & Energy.WindowArea5
        s &= ", WindowArea6 = " & Energy.WindowArea6
        s &= ", WindowArea7 = " & Energy.WindowArea7
        s &= ", WindowArea8 = " & Energy.WindowArea8
        s &= ", WindowArea9 = " & Energy.WindowArea9
        s &= ", WindowArea10 = " & Energy.WindowArea10
        s &= ", WindowArea11 = " & Energy.WindowArea11
        s &= ", WindowArea12 = " & Energy.WindowArea12
        ' Rooflight flags go through BooleanToInt, one per window. Each one is written whether or
        ' not the matching window has any other data.
        s &= ", Rooflight1 = " & BooleanToInt(Energy.Rooflight1)
        s &= ", Rooflight2 = " & BooleanToInt(Energy.Rooflight2)
        s &= ", Rooflight3 = " & BooleanToInt(Energy.Rooflight3)
        s &= ", Rooflight4 = " & BooleanToInt(Energy.Rooflight4)
        s &= ", Rooflight5 = " & BooleanToInt(Energy.Rooflight5)
        s &= ", Rooflight6 = " & BooleanToInt(Energy.Rooflight6)
        s &= ", Rooflight7 = " & BooleanToInt(Energy.Rooflight7)
        s &= ", Rooflight8 = " & BooleanToInt(Energy.Rooflight8)
        s &= ", Rooflight9 = " & BooleanToInt(Energy.Rooflight9)
        s &= ", Rooflight10 = " & BooleanToInt(Energy.Rooflight10)
        s &= ", Rooflight11 = " & BooleanToInt(Energy.Rooflight11)
        s &= ", Rooflight12 = " & BooleanToInt(Energy.Rooflight12)
        ''Roof
        s &= ", RoofConstructionMain = " & sqlText(Energy.RoofConstructionMain)
        ' The Main, Extension and Extension2 roofs each write construction, insulation type and
        ' thickness here. Their access flags, extra-insulation flags and evidence columns come
        ' later in separate runs, while Extension3 and Extension4 keep all six roof columns
        ' together further down.
        s &= ", RoofInsulationTypeMain = " & sqlText(Energy.RoofInsulationTypeMain)
        ' Roof insulation thicknesses are written through sqlText here, whereas
        ' _StoreInsulationThickness further down is a bare number.
        s &= ", RoofInsulationThicknessMain = " & sqlText(Energy.RoofInsulationThicknessMain)
        s &= ", RoofConstructionExtension = " & sqlText(Energy.RoofConstructionExtension)
        s &= ", RoofInsulationTypeExtension = " & sqlText(Energy.RoofInsulationTypeExtension)
        s &= ", RoofInsulationThicknessExtension = " & sqlText(Energy.RoofInsulationThicknessExtension)
        s &= ", RoofConstructionExtension2 = " & sqlText(Energy.RoofConstructionExtension2)
        s &= ", RoofInsulationTypeExtension2 = " & sqlText(Energy.RoofInsulationTypeExtension2)
        s &= ", RoofInsulationThicknessExtension2 = " & sqlText(Energy.RoofInsulationThicknessExtension2)
        ''Area Method
        s &= ", DimensionType = " & sqlText(Energy.DimensionType)
        ' Each storey is written as an Area, Height and Perimeter triple, from Basement and Ground
        ' up to Seventh, followed by a single RoofFloorArea. Each extension from Extension to
        ' Extension4 repeats the same pattern with its suffix.
        s &= ", BasementFloorArea = " & Energy.BasementFloorArea
        ' Only the main building has Basement columns, and the extension groups start at
        ' GroundFloor. The main block is nine triples, twenty-seven columns, followed by
        ' RoofFloorArea.
        s &= ", BasementFloorHeight = " & Energy.BasementFloorHeight
        s &= ", BasementFloorPerimeter = " & Energy.BasementFloorPerimeter
        ' All floor dimensions are bare numbers. An unused storey is still written, with whatever
        ' value its property holds.
        s &= ", GroundFloorArea = " & Energy.GroundFloorArea
        s &= ", GroundFloorHeight = " & Energy.GroundFloorHeight
        s &= ", GroundFloorPerimeter = " & Energy.GroundFloorPerimeter
        s &= ", FirstFloorArea = " & Energy.FirstFloorArea
        s &= ", FirstFloorHeight = " & Energy.FirstFloorHeight
        s &= ", FirstFloorPerimeter = " & Energy.FirstFloorPerimeter
        s &= ", SecondFloorArea = " & Energy.SecondFloorArea
        s &= ", SecondFloorHeight = " & Energy.SecondFloorHeight
        s &= ", SecondFloorPerimeter = " & Energy.SecondFloorPerimeter
        s &= ", ThirdFloorArea = " & Energy.ThirdFloorArea
        s &= ", ThirdFloorHeight = " & Energy.ThirdFloorHeight
        s &= ", ThirdFloorPerimeter = " & Energy.ThirdFloorPerimeter
        s &= ", FourthFloorArea = " & Energy.FourthFloorArea
        s &= ", FourthFloorHeight = " & Energy.FourthFloorHeight
        s &= ", FourthFloorPerimeter = " & Energy.FourthFloorPerimeter
        s &= ", FifthFloorArea = " & Energy.FifthFloorArea
        s &= ", FifthFloorHeight = " & Energy.FifthFloorHeight
        s &= ", FifthFloorPerimeter = " & Energy.FifthFloorPerimeter
        s &= ", SixthFloorArea = " & Energy.SixthFloorArea
        s &= ", SixthFloorHeight = " & Energy.SixthFloorHeight
        s &= ", SixthFloorPerimeter = " & Energy.SixthFloorPerimeter
        s &= ", SeventhFloorArea = " & Energy.SeventhFloorArea
        s &= ", SeventhFloorHeight = " & Energy.SeventhFloorHeight
        s &= ", SeventhFloorPerimeter = " & Energy.SeventhFloorPerimeter
        ' RoofFloorArea has no height or perimeter partner. Of the groups in this run, only the
        ' main one has its roof area inline; RoofFloorAreaExtension and RoofFloorAreaExtension2
        ' are written much later.
        s &= ", RoofFloorArea = " & Energy.RoofFloorArea
        ' Each extension group has eight triples, from GroundFloor to SeventhFloor, making
        ' twenty-four columns. The suffix goes at the end of each column name, as in
        ' GroundFloorAreaExtension, not in the middle.
        s &= ", GroundFloorAreaExtension = " & Energy.GroundFloorAreaExtension
        s &= ", GroundFloorHeightExtension = " & Energy.GroundFloorHeightExtension
        s &= ", GroundFloorPerimeterExtension = " & Energy.GroundFloorPerimeterExtension
        s &= ", FirstFloorAreaExtension = " & Energy.FirstFloorAreaExtension
        s &= ", FirstFloorHeightExtension = " & Energy.FirstFloorHeightExtension
        s &= ", FirstFloorPerimeterExtension = " & Energy.FirstFloorPerimeterExtension
        s &= ", SecondFloorAreaExtension = " & Energy.SecondFloorAreaExtension
        s &= ", SecondFloorHeightExtension = " & Energy.SecondFloorHeightExtension
        s &= ", SecondFloorPerimeterExtension = " & Energy.SecondFloorPerimeterExtension
        s &= ", ThirdFloorAreaExtension = " & Energy.ThirdFloorAreaExtension
        s &= ", ThirdFloorHeightExtension = " & Energy.ThirdFloorHeightExtension
        s &= ", ThirdFloorPerimeterExtension = " & Energy.ThirdFloorPerimeterExtension
        s &= ", FourthFloorAreaExtension = " & Energy.FourthFloorAreaExtension
        s &= ", FourthFloorHeightExtension = " & Energy.FourthFloorHeightExtension
        s &= ", FourthFloorPerimeterExtension = " & Energy.FourthFloorPerimeterExtension
        s &= ", FifthFloorAreaExtension = " & Energy.FifthFloorAreaExtension
        s &= ", FifthFloorHeightExtension = " & Energy.FifthFloorHeightExtension
        s &= ", FifthFloorPerimeterExtension = " & Energy.FifthFloorPerimeterExtension
        s &= ", SixthFloorAreaExtension = " & Energy.SixthFloorAreaExtension
        s &= ", SixthFloorHeightExtension = " & Energy.SixthFloorHeightExtension
        s &= ", SixthFloorPerimeterExtension = " & Energy.SixthFloorPerimeterExtension
        s &= ", SeventhFloorAreaExtension = " & Energy.SeventhFloorAreaExtension
        s &= ", SeventhFloorHeightExtension = " & Energy.SeventhFloorHeightExtension
        s &= ", SeventhFloorPerimeterExtension = " & Energy.SeventhFloorPerimeterExtension
        ' A text search for AreaExtension also matches AreaExtension2, AreaExtension3 and
        ' AreaExtension4. Check the full name when editing a single group.
        s &= ", GroundFloorAreaExtension2 = " & Energy.GroundFloorAreaExtension2
        s &= ", GroundFloorHeightExtension2 = " & Energy.GroundFloorHeightExtension2
        s &= ", GroundFloorPerimeterExtension2 = " & Energy.GroundFloorPerimeterExtension2
        s &= ", FirstFloorAreaExtension2 = " & Energy.FirstFloorAreaExtension2
        s &= ", FirstFloorHeightExtension2 = " & Energy.FirstFloorHeightExtension2
        s &= ", FirstFloorPerimeterExtension2 = " & Energy.FirstFloorPerimeterExtension2
        s &= ", SecondFloorAreaExtension2 = " & Energy.SecondFloorAreaExtension2
        s &= ", SecondFloorHeightExtension2 = " & Energy.SecondFloorHeightExtension2
        s &= ", SecondFloorPerimeterExtension2 = " & Energy.SecondFloorPerimeterExtension2
        s &= ", ThirdFloorAreaExtension2 = " & Energy.ThirdFloorAreaExtension2
        s &= ", ThirdFloorHeightExtension2 = " & Energy.ThirdFloorHeightExtension2
        s &= ", ThirdFloorPerimeterExtension2 = " & Energy.ThirdFloorPerimeterExtension2
        s &= ", FourthFloorAreaExtension2 = " & Energy.FourthFloorAreaExtension2
        s &= ", FourthFloorHeightExtension2 = " & Energy.FourthFloorHeightExtension2
        s &= ", FourthFloorPerimeterExtension2 = " & Energy.FourthFloorPerimeterExtension2
        s &= ", FifthFloorAreaExtension2 = " & Energy.FifthFloorAreaExtension2
        s &= ", FifthFloorHeightExtension2 = " & Energy.FifthFloorHeightExtension2
        s &= ", FifthFloorPerimeterExtension2 = " & Energy.FifthFloorPerimeterExtension2
        s &= ", SixthFloorAreaExtension2 = " & Energy.SixthFloorAreaExtension2
        s &= ", SixthFloorHeightExtension2 = " & Energy.SixthFloorHeightExtension2
        s &= ", SixthFloorPerimeterExtension2 = " & Energy.SixthFloorPerimeterExtension2
        s &= ", SeventhFloorAreaExtension2 = " & Energy.SeventhFloorAreaExtension2
        s &= ", SeventhFloorHeightExtension2 = " & Energy.SeventhFloorHeightExtension2
        s &= ", SeventhFloorPerimeterExtension2 = " & Energy.SeventhFloorPerimeterExtension2
        'Conservatory
        s &= ", ConservatoryArea = " & Energy.ConservatoryArea
        ' ConservatoryArea and ConservatoryPerimeter are bare numbers, while ConservatoryHeight on
        ' the next line goes through sqlText. The three dimensions do not share one conversion.
        s &= ", ConservatoryPerimeter = " & Energy.ConservatoryPerimeter
        s &= ", ConservatoryHeight = " & sqlText(Energy.ConservatoryHeight)
        s &= ", ConservatoryDoubleGlazed = " & BooleanToInt(Energy.ConservatoryDoubleGlazed)
        'Charactor Method
        'BlockCharacter
        s &= ", BlockCorridorType = " & sqlText(Energy.BlockCorridorType)
        ' The block columns mix both kinds. Corridor type and floor type are text, while wall
        ' length, floor level and storey count are bare numbers.
        s &= ", BlockWallLength = " & Energy.BlockWallLength
        s &= ", BlockFloorLevel = " & Energy.BlockFloorLevel
        s &= ", BlockNoOfStoreys = " & Energy.BlockNoOfStoreys
        s &= ", BlockFloorType = " & sqlText(Energy.BlockFloorType)
        'Heating Sources
        s &= ", PrimaryHeatingType1 = " & sqlText(Energy.PrimaryHeatingType1)
        ' PrimaryHeatingType1 and PrimaryHeatingType2 are followed by the CHP fuel and boiler
        ' fields before PrimaryHeatingType3 and PrimaryHeatingType4, so the four heating-type
        ' columns are not consecutive. Their second-system counterparts carry the _2 suffix later
        ' on.
        s &= ", PrimaryHeatingType2 = " & sqlText(Energy.PrimaryHeatingType2)
        s &= ", CHPFuel = " & sqlText(Energy.CHPFuel)
        s &= ", BoilerSelect = " & sqlText(Energy.BoilerSelect)
        ' Manufacturer, model and version are text. Only BoilerEfficiency in this boiler group is
        ' a bare number.
        s &= ", BoilerManufacturer = " & sqlText(Energy.BoilerManufacturer)
        s &= ", BoilerModel = " & sqlText(Energy.BoilerModel)
        s &= ", BoilerVersion = " & sqlText(Energy.BoilerVersion)
        s &= ", BoilerEfficiency = " & Energy.BoilerEfficiency
        s &= ", PrimaryHeatingType3 = " & sqlText(Energy.PrimaryHeatingType3)
        s &= ", PrimaryHeatingType4 = " & sqlText(Energy.PrimaryHeatingType4)
        s &= ", PrimaryHeatingEmitterType = " & sqlText(Energy.PrimaryHeatingEmitterType)
        ' MainsGasAvailable is a flag, while MainsDistributionType on the next line is text.
        s &= ", MainsGasAvailable = " & BooleanToInt(Energy.MainsGasAvailable)
        s &= ", MainsDistributionType = " & sqlText(Energy.MainsDistributionType)
        ''Cogeneration
        s &= ", CHPfraction = " & Energy.CHPfraction
        ' CHPfraction and the two CHP efficiencies are bare numbers. They are written whatever
        ' CHPFuel holds, since nothing here is conditional.
        s &= ", CHPElectricalEfficiency = " & Energy.CHPElectricalEfficiency
        s &= ", CHPHeatEfficiency = " & Energy.CHPHeatEfficiency
        ''Heating Controls
        s &= ", PrimaryHeatingControlType = " & sqlText(Energy.PrimaryHeatingControlType)
        ' SecondaryHeatingType1 and SecondaryHeatingType2 have no _2 counterparts in the
        ' second-system run further down.
        s &= ", SecondaryHeatingType1 = " & sqlText(Energy.SecondaryHeatingType1)
        s &= ", SecondaryHeatingType2 = " & sqlText(Energy.SecondaryHeatingType2)
        ' WaterHeatingType has a separate WaterHeatingTypeRDSAP column added later, and each is
        ' written from its own property.
        s &= ", WaterHeatingType = " & sqlText(Energy.WaterHeatingType)
        'Hot Water Cylinders
        s &= ", CylinderSize = " & sqlText(Energy.CylinderSize)
        ' Cylinder insulation type and thickness are text columns. By contrast, _StoreVolume and
        ' _StoreInsulationThickness further down are bare numbers.
        s &= ", CylinderInsulationType = " & sqlText(Energy.CylinderInsulationType)
        s &= ", CylinderInsulationThickness = " & sqlText(Energy.CylinderInsulationThickness)
        s &= ", CylinderStatPresent = " & BooleanToInt(Energy.CylinderStatPresent)
        'Renewables
        s &= ", SolarHeatingPresent = " & BooleanToInt(Energy.SolarHeatingPresent)
        '' PartD
        s &= ", BoilerDatabaseVersion = " & sqlText(Energy.BoilerDatabaseVersion)
        ' SurveyDate, BoilerDatabaseDate and EDDate are the only columns sent through sqlTime.
        s &= ", BoilerDatabaseDate = " & sqlTime(Energy.BoilerDatabaseDate)
        ' BoilerCode, NoOfWarmAir and PrimaryHeatingGroup are bare numbers, even though
        ' BoilerDatabaseVersion beside them is text.
        s &= ", BoilerCode = " & Energy.BoilerCode
        s &= ", AutoFanAssisted = " & BooleanToInt(Energy.AutoFanAssisted)
        s &= ", NoOfWarmAir = " & Energy.NoOfWarmAir
        s &= ", PrimaryHeatingGroup = " & Energy.PrimaryHeatingGroup

        ' CondensingBoiler is a flag. Its second-system twin, CondensingBoiler_2, is written with
        ' the other _2 heating codes.
        s &= ", CondensingBoiler = " & BooleanToInt(Energy.CondensingBoiler)
        ' Primary, secondary and water each have a heating code and a fuel code, but controls have
        ' only a heating code. All seven are bare numbers.
        s &= ", HeatingCodePrimary = " & Energy.HeatingCodePrimary
        s &= ", FuelCodePrimary = " & Energy.FuelCodePrimary
        s &= ", HeatingCodeControls = " & Energy.HeatingCodeControls
        s &= ", HeatingCodeSecondary = " & Energy.HeatingCodeSecondary
        s &= ", FuelCodeSecondary = " & Energy.FuelCodeSecondary
        s &= ", HeatingCodeWater = " & Energy.HeatingCodeWater
        s &= ", FuelCodeWater = " & Energy.FuelCodeWater
        ' WaterHeatingFuel is text, while FuelCodeWater just above is a bare number. The two are
        ' written side by side from separate properties.
        s &= ", WaterHeatingFuel = " & sqlText(Energy.WaterHeatingFuel)
        ' The text before " = " must match the table column exactly, including the leading
        ' underscore on these names.
        s &= ", _StoreType = " & sqlText(Energy._StoreType)
        ' In this store group, volume and insulation thickness are bare numbers, and the rest are
        ' text or flags.
        s &= ", _StoreVolume = " & Energy._StoreVolume
        s &= ", _StoreInsulationType = " & sqlText(Energy._StoreInsulationType)
        s &= ", _StoreInsulationThickness = " & Energy._StoreInsulationThickness
        ' _LastYearOfManufacture goes through sqlText, so the year is handled as text here rather
        ' than as a number.
        s &= ", _LastYearOfManufacture = " & sqlText(Energy._LastYearOfManufacture)
        s &= ", _MainType = " & sqlText(Energy._MainType)
        ' _AutoCombi, _StorageCombi and _Combi are three independent flags. Nothing here stops
        ' more than one from being set, and each is written as given.
        s &= ", _AutoCombi = " & BooleanToInt(Energy._AutoCombi)
        s &= ", _StorageCombi = " & BooleanToInt(Energy._StorageCombi)
        s &= ", _Combi = " & BooleanToInt(Energy._Combi)
        s &= ", _FlueType = " & sqlText(Energy._FlueType)
        s &= ", _FanAssisted = " & BooleanToInt(Energy._FanAssisted)
        ' FlueType and _FlueType are separate columns fed from separate properties, and so are
        ' FanAssistedPresent and _FanAssisted.
        s &= ", FlueType = " & sqlText(Energy.FlueType)
        s &= ", FanAssistedPresent = " & BooleanToInt(Energy.FanAssistedPresent)
        s &= ", MeterType = " & sqlText(Energy.MeterType)
        ' NoOfHeatedRooms is written here, far from NoOfRooms near the top.
        s &= ", NoOfHeatedRooms = " & Energy.NoOfHeatedRooms
        s &= ", AgeBandRoofExtension = " & sqlText(Energy.AgeBandRoofExtension)
        s &= ", AgeBandRoofExtension2 = " & sqlText(Energy.AgeBandRoofExtension2)
        ' RoofFloorAreaExtension and RoofFloorAreaExtension2 are written here, away from their
        ' extension area groups. The Extension3 and Extension4 roof areas, by contrast, sit inside
        ' their own groups.
        s &= ", RoofFloorAreaExtension = " & Energy.RoofFloorAreaExtension
        s &= ", RoofFloorAreaExtension2 = " & Energy.RoofFloorAreaExtension2
        s &= ", TransactionType = " & sqlText(Energy.TransactionType)
        s &= ", ConservatoryType = " & sqlText(Energy.ConservatoryType)
        s &= ", TerrainType = " & sqlText(Energy.TerrainType)
        s &= ", WTPresent = " & BooleanToInt(Energy.WTPresent)
        ' Basement has an insulation column but no construction column. GroundFloor has both, and
        ' FirstFloor has only insulation. Extensions get construction and insulation for their
        ' ground floor only.
        s &= ", BasementFloorInsulation = " & sqlText(Energy.BasementFloorInsulation)
        s &= ", GroundFloorConstruction = " & sqlText(Energy.GroundFloorConstruction)
        s &= ", GroundFloorInsulation = " & sqlText(Energy.GroundFloorInsulation)
        s &= ", FirstFloorInsulation = " & sqlText(Energy.FirstFloorInsulation)
        s &= ", GroundFloorConstructionExtension = " & sqlText(Energy.GroundFloorConstructionExtension)
        s &= ", GroundFloorInsulationExtension = " & sqlText(Energy.GroundFloorInsulationExtension)
        s &= ", GroundFloorConstructionExtension2 = " & sqlText(Energy.GroundFloorConstructionExtension2)
        s &= ", GroundFloorInsulationExtension2 = " & sqlText(Energy.GroundFloorInsulationExtension2)
        ' The RoomsInRoof columns come as type-and-thickness pairs per building part. The
        ' thicknesses go through sqlText, like the roof insulation thicknesses above.
        s &= ", RoomsInRoofInsulationTypeMain = " & sqlText(Energy.RoomsInRoofInsulationTypeMain)
        s &= ", RoomsInRoofInsulationThicknessMain = " & sqlText(Energy.RoomsInRoofInsulationThicknessMain)
        s &= ", RoomsInRoofInsulationTypeExtension = " & sqlText(Energy.RoomsInRoofInsulationTypeExtension)
        s &= ", RoomsInRoofInsulationThicknessExtension = " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension)
        s &= ", RoomsInRoofInsulationTypeExtension2 = " & sqlText(Energy.RoomsInRoofInsulationTypeExtension2)
        s &= ", RoomsInRoofInsulationThicknessExtension2 = " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension2)
        s &= ", DoubleGlazingTypeMain = " & sqlText(Energy.DoubleGlazingTypeMain)
        s &= ", DoubleGlazingMultipleMain = " & BooleanToInt(Energy.DoubleGlazingMultipleMain)
        ' The RoofAccess and RoofInsulationExtra flags for Main, Extension and Extension2 run here
        ' as two groups of three. For Extension3 and Extension4 they are interleaved with the
        ' other roof columns instead.
        s &= ", RoofAccessMain = " & BooleanToInt(Energy.RoofAccessMain)
        s &= ", RoofAccessExtension = " & BooleanToInt(Energy.RoofAccessExtension)
        s &= ", RoofAccessExtension2 = " & BooleanToInt(Energy.RoofAccessExtension2)
        s &= ", RoofInsulationExtraMain = " & BooleanToInt(Energy.RoofInsulationExtraMain)
        s &= ", RoofInsulationExtraExtension = " & BooleanToInt(Energy.RoofInsulationExtraExtension)
        s &= ", RoofInsulationExtraExtension2 = " & BooleanToInt(Energy.RoofInsulationExtraExtension2)
        ' WelshEPC, ScotlandCR and ScotlandER are independent flags, each converted separately.
        s &= ", WelshEPC = " & BooleanToInt(Energy.WelshEPC)
        s &= ", ScotlandCR = " & BooleanToInt(Energy.ScotlandCR)
        s &= ", ScotlandER = " & BooleanToInt(Energy.ScotlandER)
        ' PrimaryHeatingType2RDSAP and WaterHeatingTypeRDSAP are separate columns from
        ' PrimaryHeatingType2 and WaterHeatingType, and each is read from its own property.
        s &= ", PrimaryHeatingType2RDSAP = " & sqlText(Energy.PrimaryHeatingType2RDSAP)
        s &= ", WaterHeatingTypeRDSAP = " & sqlText(Energy.WaterHeatingTypeRDSAP)
        ' The evidence columns follow a fixed part order: walls (Main, Extension, Extension2,
        ' Alt), then floors, then roofs, then RoomsInRoof. All of them are text.
        s &= ", WallInsulationEvidenceMain = " & sqlText(Energy.WallInsulationEvidenceMain)
        s &= ", WallInsulationEvidenceExtension = " & sqlText(Energy.WallInsulationEvidenceExtension)
        s &= ", WallInsulationEvidenceExtension2 = " & sqlText(Energy.WallInsulationEvidenceExtension2)
        s &= ", WallInsulationEvidenceAlt = " & sqlText(Energy.WallInsulationEvidenceAlt)
        s &= ", BasementFloorInsulationEvidence = " & sqlText(Energy.BasementFloorInsulationEvidence)
        s &= ", GroundFloorInsulationEvidence = " & sqlText(Energy.GroundFloorInsulationEvidence)
        s &= ", FirstFloorInsulationEvidence = " & sqlText(Energy.FirstFloorInsulationEvidence)
        s &= ", GroundFloorInsulationEvidenceExtension = " & sqlText(Energy.GroundFloorInsulationEvidenceExtension)
        s &= ", GroundFloorInsulationEvidenceExtension2 = " & sqlText(Energy.GroundFloorInsulationEvidenceExtension2)
        s &= ", RoofInsulationEvidenceMain = " & sqlText(Energy.RoofInsulationEvidenceMain)
        s &= ", RoofInsulationEvidenceExtension = " & sqlText(Energy.RoofInsulationEvidenceExtension)
        s &= ", RoofInsulationEvidenceExtension2 = " & sqlText(Energy.RoofInsulationEvidenceExtension2)
        s &= ", RoomsInRoofInsulationEvidenceMain = " & sqlText(Energy.RoomsInRoofInsulationEvidenceMain)
        s &= ", RoomsInRoofInsulationEvidenceExtension = " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension)
        s &= ", RoomsInRoofInsulationEvidenceExtension2 = " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension2)
        ' EDVersion is text and EDDate goes through sqlTime, the same split as SAPversion and
        ' SurveyDate.
        s &= ", EDVersion = " & sqlText(Energy.EDVersion)
        s &= ", EDDate = " & sqlTime(Energy.EDDate)
        ' RPD and Addenda1 to Addenda10 are appended with no helper. The text that & makes from
        ' each of these properties must therefore already be a value its column accepts.
        s &= ", RPD = " & Energy.RPD
        s &= ", Addenda1 = " & Energy.Addenda1
        s &= ", Addenda2 = " & Energy.Addenda2
        s &= ", Addenda3 = " & Energy.Addenda3
        s &= ", Addenda4 = " & Energy.Addenda4
        s &= ", Addenda5 = " & Energy.Addenda5
        s &= ", Addenda6 = " & Energy.Addenda6
        s &= ", Addenda7 = " & Energy.Addenda7
        s &= ", Addenda8 = " & Energy.Addenda8
        s &= ", Addenda9 = " & Energy.Addenda9
        s &= ", Addenda10 = " & Energy.Addenda10
        ' _BoilerECase and _BoilerEWater are bare numbers. Their _2 versions close the
        ' second-system boiler group.
        s &= ", _BoilerECase = " & Energy._BoilerECase
        s &= ", _BoilerEWater = " & Energy._BoilerEWater
        s &= ", RHISpaceHeating = " & Energy.RHISpaceHeating
        s &= ", RHIWaterHeating = " & Energy.RHIWaterHeating
        s &= ", ElectricImmersionOffPeak = " & BooleanToInt(Energy.ElectricImmersionOffPeak)
        ' The Extension3 and Extension4 columns are added in their own groups after the Extension
        ' and Extension2 ones, so one extension's columns are spread across the list. Search the
        ' whole function before adding a column, since each column may appear only once in an
        ' assignment list.
        s &= ", AgeBandExtension3 = " & sqlText(Energy.AgeBandExtension3)
        s &= ", AgeBandExtension4 = " & sqlText(Energy.AgeBandExtension4)
        s &= ", AgeBandRoofExtension3 = " & sqlText(Energy.AgeBandRoofExtension3)
        s &= ", AgeBandRoofExtension4 = " & sqlText(Energy.AgeBandRoofExtension4)
        ' The Extension3 and Extension4 storey counts are bare numbers, like NoOfStoreysExtension
        ' and NoOfStoreysExtension2 near the top.
        s &= ", NoOfStoreysExtension3 = " & Energy.NoOfStoreysExtension3
        s &= ", NoOfStoreysExtension4 = " & Energy.NoOfStoreysExtension4
        s &= ", FixedAirConditioningPresent = " & BooleanToInt(Energy.FixedAirConditioningPresent)
        ' NoOfLights and NoOfLEL are bare counts. LELPercentage near the top is a separate column,
        ' and nothing here ties the three together.
        s &= ", NoOfLights = " & Energy.NoOfLights
        s &= ", NoOfLEL = " & Energy.NoOfLEL
        ' PVKnown is a flag and PVPower is a bare number, but orientation, angle and shading go
        ' through sqlText. PVAngle is therefore handled as text.
        s &= ", PVKnown = " & BooleanToInt(Energy.PVKnown)
        s &= ", PVPower = " & Energy.PVPower
        s &= ", PVOrientation = " & sqlText(Energy.PVOrientation)
        s &= ", PVAngle = " & sqlText(Energy.PVAngle)
        s &= ", PVShading = " & sqlText(Energy.PVShading)
        ''RdSAP Wall
        s &= ", WallConstructionExtension3 = " & sqlText(Energy.WallConstructionExtension3)
        ' Extension3 and Extension4 each write their wall construction, insulation and evidence
        ' together. The earlier parts, by contrast, have their evidence columns in a separate run.
        s &= ", WallInsulationExtension3 = " & sqlText(Energy.WallInsulationExtension3)
        s &= ", WallInsulationEvidenceExtension3 = " & sqlText(Energy.WallInsulationEvidenceExtension3)
        s &= ", WallConstructionExtension4 = " & sqlText(Energy.WallConstructionExtension4)
        s &= ", WallInsulationExtension4 = " & sqlText(Energy.WallInsulationExtension4)
        s &= ", WallInsulationEvidenceExtension4 = " & sqlText(Energy.WallInsulationEvidenceExtension4)
        ''RdSAP Floor
        s &= ", GroundFloorConstructionExtension3 = " & sqlText(Energy.GroundFloorConstructionExtension3)
        ' The floor triples for Extension3 and Extension4 keep construction, insulation and
        ' evidence together. Their GroundFloorType columns are added later with the other ground
        ' floor types.
        s &= ", GroundFloorInsulationExtension3 = " & sqlText(Energy.GroundFloorInsulationExtension3)
        s &= ", GroundFloorInsulationEvidenceExtension3 = " & sqlText(Energy.GroundFloorInsulationEvidenceExtension3)
        s &= ", GroundFloorConstructionExtension4 = " & sqlText(Energy.GroundFloorConstructionExtension4)
        s &= ", GroundFloorInsulationExtension4 = " & sqlText(Energy.GroundFloorInsulationExtension4)
        s &= ", GroundFloorInsulationEvidenceExtension4 = " & sqlText(Energy.GroundFloorInsulationEvidenceExtension4)
        ' RdSAP Roof
        s &= ", RoofConstructionExtension3 = " & sqlText(Energy.RoofConstructionExtension3)
        ' For each of Extension3 and Extension4, the six roof columns run construction, access,
        ' type, thickness, extra, evidence. Access and extra are flags, and the rest are text.
        s &= ", RoofAccessExtension3 = " & BooleanToInt(Energy.RoofAccessExtension3)
        s &= ", RoofInsulationTypeExtension3 = " & sqlText(Energy.RoofInsulationTypeExtension3)
        s &= ", RoofInsulationThicknessExtension3 = " & sqlText(Energy.RoofInsulationThicknessExtension3)
        s &= ", RoofInsulationExtraExtension3 = " & BooleanToInt(Energy.RoofInsulationExtraExtension3)
        s &= ", RoofInsulationEvidenceExtension3 = " & sqlText(Energy.RoofInsulationEvidenceExtension3)
        s &= ", RoofConstructionExtension4 = " & sqlText(Energy.RoofConstructionExtension4)
        s &= ", RoofAccessExtension4 = " & BooleanToInt(Energy.RoofAccessExtension4)
        s &= ", RoofInsulationTypeExtension4 = " & sqlText(Energy.RoofInsulationTypeExtension4)
        s &= ", RoofInsulationThicknessExtension4 = " & sqlText(Energy.RoofInsulationThicknessExtension4)
        s &= ", RoofInsulationExtraExtension4 = " & BooleanToInt(Energy.RoofInsulationExtraExtension4)
        s &= ", RoofInsulationEvidenceExtension4 = " & sqlText(Energy.RoofInsulationEvidenceExtension4)
        ' The RoomsInRoof columns for Extension3 and Extension4 run type, thickness, evidence.
        ' Their RoomsInRoofWall thicknesses come near the end of the list.
        s &= ", RoomsInRoofInsulationTypeExtension3 = " & sqlText(Energy.RoomsInRoofInsulationTypeExtension3)
        s &= ", RoomsInRoofInsulationThicknessExtension3 = " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension3)
        s &= ", RoomsInRoofInsulationEvidenceExtension3 = " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension3)
        s &= ", RoomsInRoofInsulationTypeExtension4 = " & sqlText(Energy.RoomsInRoofInsulationTypeExtension4)
        s &= ", RoomsInRoofInsulationThicknessExtension4 = " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension4)
        s &= ", RoomsInRoofInsulationEvidenceExtension4 = " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension4)
        ''Areas
        s &= ", GroundFloorAreaExtension3 = " & Energy.GroundFloorAreaExtension3
        ' The Extension3 group has the same twenty-four columns as the Extension group and then
        ' adds its own roof area at the end, which Extension and Extension2 do not.
        s &= ", GroundFloorHeightExtension3 = " & Energy.GroundFloorHeightExtension3
        s &= ", GroundFloorPerimeterExtension3 = " & Energy.GroundFloorPerimeterExtension3
        s &= ", FirstFloorAreaExtension3 = " & Energy.FirstFloorAreaExtension3
        s &= ", FirstFloorHeightExtension3 = " & Energy.FirstFloorHeightExtension3
        s &= ", FirstFloorPerimeterExtension3 = " & Energy.FirstFloorPerimeterExtension3
        s &= ", SecondFloorAreaExtension3 = " & Energy.SecondFloorAreaExtension3
        s &= ", SecondFloorHeightExtension3 = " & Energy.SecondFloorHeightExtension3
        s &= ", SecondFloorPerimeterExtension3 = " & Energy.SecondFloorPerimeterExtension3
        s &= ", ThirdFloorAreaExtension3 = " & Energy.ThirdFloorAreaExtension3
        s &= ", ThirdFloorHeightExtension3 = " & Energy.ThirdFloorHeightExtension3
        s &= ", ThirdFloorPerimeterExtension3 = " & Energy.ThirdFloorPerimeterExtension3
        s &= ", FourthFloorAreaExtension3 = " & Energy.FourthFloorAreaExtension3
        s &= ", FourthFloorHeightExtension3 = " & Energy.FourthFloorHeightExtension3
        s &= ", FourthFloorPerimeterExtension3 = " & Energy.FourthFloorPerimeterExtension3
        s &= ", FifthFloorAreaExtension3 = " & Energy.FifthFloorAreaExtension3
        s &= ", FifthFloorHeightExtension3 = " & Energy.FifthFloorHeightExtension3
        s &= ", FifthFloorPerimeterExtension3 = " & Energy.FifthFloorPerimeterExtension3
        s &= ", SixthFloorAreaExtension3 = " & Energy.SixthFloorAreaExtension3
        s &= ", SixthFloorHeightExtension3 = " & Energy.SixthFloorHeightExtension3
        s &= ", SixthFloorPerimeterExtension3 = " & Energy.SixthFloorPerimeterExtension3
        s &= ", SeventhFloorAreaExtension3 = " & Energy.SeventhFloorAreaExtension3
        s &= ", SeventhFloorHeightExtension3 = " & Energy.SeventhFloorHeightExtension3
        s &= ", SeventhFloorPerimeterExtension3 = " & Energy.SeventhFloorPerimeterExtension3
        s &= ", RoofFloorAreaExtension3 = " & Energy.RoofFloorAreaExtension3
        ' Extension4 repeats the Extension3 pattern. If all four extensions are meant to stay
        ' alike, a column added to one group needs a matching line in each of the other three
        ' groups.
        s &= ", GroundFloorAreaExtension4 = " & Energy.GroundFloorAreaExtension4
        s &= ", GroundFloorHeightExtension4 = " & Energy.GroundFloorHeightExtension4
        s &= ", GroundFloorPerimeterExtension4 = " & Energy.GroundFloorPerimeterExtension4
        s &= ", FirstFloorAreaExtension4 = " & Energy.FirstFloorAreaExtension4
        s &= ", FirstFloorHeightExtension4 = " & Energy.FirstFloorHeightExtension4
        s &= ", FirstFloorPerimeterExtension4 = " & Energy.FirstFloorPerimeterExtension4
        s &= ", SecondFloorAreaExtension4 = " & Energy.SecondFloorAreaExtension4
        s &= ", SecondFloorHeightExtension4 = " & Energy.SecondFloorHeightExtension4
        s &= ", SecondFloorPerimeterExtension4 = " & Energy.SecondFloorPerimeterExtension4
        s &= ", ThirdFloorAreaExtension4 = " & Energy.ThirdFloorAreaExtension4
        s &= ", ThirdFloorHeightExtension4 = " & Energy.ThirdFloorHeightExtension4
        s &= ", ThirdFloorPerimeterExtension4 = " & Energy.ThirdFloorPerimeterExtension4
        s &= ", FourthFloorAreaExtension4 = " & Energy.FourthFloorAreaExtension4
        s &= ", FourthFloorHeightExtension4 = " & Energy.FourthFloorHeightExtension4
        s &= ", FourthFloorPerimeterExtension4 = " & Energy.FourthFloorPerimeterExtension4
        s &= ", FifthFloorAreaExtension4 = " & Energy.FifthFloorAreaExtension4
        s &= ", FifthFloorHeightExtension4 = " & Energy.FifthFloorHeightExtension4
        s &= ", FifthFloorPerimeterExtension4 = " & Energy.FifthFloorPerimeterExtension4
        s &= ", SixthFloorAreaExtension4 = " & Energy.SixthFloorAreaExtension4
        s &= ", SixthFloorHeightExtension4 = " & Energy.SixthFloorHeightExtension4
        s &= ", SixthFloorPerimeterExtension4 = " & Energy.SixthFloorPerimeterExtension4
        s &= ", SeventhFloorAreaExtension4 = " & Energy.SeventhFloorAreaExtension4
        s &= ", SeventhFloorHeightExtension4 = " & Energy.SeventhFloorHeightExtension4
        s &= ", SeventhFloorPerimeterExtension4 = " & Energy.SeventhFloorPerimeterExtension4
        s &= ", RoofFloorAreaExtension4 = " & Energy.RoofFloorAreaExtension4
        ''Heating Type 2
        s &= ", PrimaryHeatingType1_2 = " & sqlText(Energy.PrimaryHeatingType1_2)
        ' The second heating system uses the same conversions as the first: types and boiler text
        ' through sqlText, BoilerEfficiency_2 bare, and FanAssistedPresent_2 through BooleanToInt.
        ' A new _2 column should use the same conversion as its unsuffixed partner.
        s &= ", PrimaryHeatingType2_2 = " & sqlText(Energy.PrimaryHeatingType2_2)
        s &= ", BoilerSelect_2 = " & sqlText(Energy.BoilerSelect_2)
        s &= ", BoilerManufacturer_2 = " & sqlText(Energy.BoilerManufacturer_2)
        s &= ", BoilerModel_2 = " & sqlText(Energy.BoilerModel_2)
        s &= ", BoilerVersion_2 = " & sqlText(Energy.BoilerVersion_2)
        s &= ", BoilerEfficiency_2 = " & Energy.BoilerEfficiency_2
        s &= ", PrimaryHeatingType3_2 = " & sqlText(Energy.PrimaryHeatingType3_2)
        s &= ", PrimaryHeatingType4_2 = " & sqlText(Energy.PrimaryHeatingType4_2)
        s &= ", PrimaryHeatingControlType_2 = " & sqlText(Energy.PrimaryHeatingControlType_2)
        s &= ", PrimaryHeatingEmitterType_2 = " & sqlText(Energy.PrimaryHeatingEmitterType_2)
        s &= ", FlueType_2 = " & sqlText(Energy.FlueType_2)
        s &= ", FanAssistedPresent_2 = " & BooleanToInt(Energy.FanAssistedPresent_2)
        ' BoilerDHWOnly_2 and BoilerFraction_2 have no unsuffixed partner in this list.
        ' HeatingSeparate has no suffix at all, though it sits inside the second-system run.
        s &= ", BoilerDHWOnly_2 = " & BooleanToInt(Energy.BoilerDHWOnly_2)
        s &= ", BoilerFraction_2 = " & Energy.BoilerFraction_2
        s &= ", HeatingSeparate = " & BooleanToInt(Energy.HeatingSeparate)
        ''Heating Code
        s &= ", HeatingCodePrimary_2 = " & Energy.HeatingCodePrimary_2
        ' The second system writes heating, fuel and controls codes but no secondary or water
        ' codes. All of them are bare numbers.
        s &= ", FuelCodePrimary_2 = " & Energy.FuelCodePrimary_2
        s &= ", HeatingCodeControls_2 = " & Energy.HeatingCodeControls_2
        s &= ", BoilerCode_2 = " & Energy.BoilerCode_2
        s &= ", PrimaryHeatingGroup_2 = " & Energy.PrimaryHeatingGroup_2
        s &= ", AutoFanAssisted_2 = " & BooleanToInt(Energy.AutoFanAssisted_2)
        s &= ", NoOfWarmAir_2 = " & Energy.NoOfWarmAir_2
        s &= ", CondensingBoiler_2 = " & BooleanToInt(Energy.CondensingBoiler_2)
        ''Boiler
        s &= ", _StoreType_2 = " & sqlText(Energy._StoreType_2)
        ' The _2 store and boiler columns repeat the first system's order, including the leading
        ' underscore. They end with _BoilerECase_2 and _BoilerEWater_2, which in the first system
        ' appear apart from the store group.
        s &= ", _StoreVolume_2 = " & Energy._StoreVolume_2
        s &= ", _StoreInsulationType_2 = " & sqlText(Energy._StoreInsulationType_2)
        s &= ", _StoreInsulationThickness_2 = " & Energy._StoreInsulationThickness_2
        s &= ", _LastYearOfManufacture_2 = " & sqlText(Energy._LastYearOfManufacture_2)
        s &= ", _MainType_2 = " & sqlText(Energy._MainType_2)
        s &= ", _AutoCombi_2 = " & BooleanToInt(Energy._AutoCombi_2)
        s &= ", _StorageCombi_2 = " & BooleanToInt(Energy._StorageCombi_2)
        s &= ", _Combi_2 = " & BooleanToInt(Energy._Combi_2)
        s &= ", _FlueType_2 = " & sqlText(Energy._FlueType_2)
        s &= ", _FanAssisted_2 = " & BooleanToInt(Energy._FanAssisted_2)
        s &= ", _BoilerECase_2 = " & Energy._BoilerECase_2
        s &= ", _BoilerEWater_2 = " & Energy._BoilerEWater_2
        ' GroundFloorType for the main building and all four extensions is written together here,
        ' unlike most per-extension columns.
        s &= ", GroundFloorType = " & sqlText(Energy.GroundFloorType)
        s &= ", GroundFloorTypeExtension = " & sqlText(Energy.GroundFloorTypeExtension)
        s &= ", GroundFloorTypeExtension2 = " & sqlText(Energy.GroundFloorTypeExtension2)
        s &= ", GroundFloorTypeExtension3 = " & sqlText(Energy.GroundFloorTypeExtension3)
        s &= ", GroundFloorTypeExtension4 = " & sqlText(Energy.GroundFloorTypeExtension4)
        ' In the DHWOnly group, source, fuel, charging and mains distribution are text. The
        ' efficiencies, the fraction and the two codes are bare numbers.
        s &= ", DHWOnlySource = " & sqlText(Energy.DHWOnlySource)
        s &= ", DHWOnlyFuel = " & sqlText(Energy.DHWOnlyFuel)
        s &= ", DHWOnlyHeatEfficiency = " & Energy.DHWOnlyHeatEfficiency
        s &= ", DHWOnlyFraction = " & Energy.DHWOnlyFraction
        s &= ", DHWOnlyElectricalEfficiency = " & Energy.DHWOnlyElectricalEfficiency
        s &= ", DHWOnlyHeatingCode = " & Energy.DHWOnlyHeatingCode
        s &= ", DHWOnlyFuelCode = " & Energy.DHWOnlyFuelCode
        s &= ", DHWOnlyCharging = " & sqlText(Energy.DHWOnlyCharging)
        s &= ", DHWOnlyMainsDistributionType = " & sqlText(Energy.DHWOnlyMainsDistributionType)
        ' The five RoomsInRoofWall thicknesses run Main, then Extension to Extension4. They go
        ' through sqlText like the roof insulation thicknesses.
        s &= ", RoomsInRoofWallInsulationThicknessMain = " & sqlText(Energy.RoomsInRoofWallInsulationThicknessMain)
        s &= ", RoomsInRoofWallInsulationThicknessExtension = " & sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension)
        s &= ", RoomsInRoofWallInsulationThicknessExtension2 = " & sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension2)
        s &= ", RoomsInRoofWallInsulationThicknessExtension3 = " & sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension3)
        s &= ", RoomsInRoofWallInsulationThicknessExtension4 = " & sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension4)
        ' _ServiceProvision and _HWVessel are written for the first system, then their _2
        ' versions, and all four are text.
        s &= ", _ServiceProvision = " & sqlText(Energy._ServiceProvision)
        s &= ", _HWVessel = " & sqlText(Energy._HWVessel)
        s &= ", _ServiceProvision_2 = " & sqlText(Energy._ServiceProvision_2)
        s &= ", _HWVessel_2 = " & sqlText(Energy._HWVessel_2)
        s &= ", ElectricImmersionSeparateCylinder = " & BooleanToInt(Energy.ElectricImmersionSeparateCylinder)
        s &= ", DwellingType3 = " & sqlText(Energy.DwellingType3)
        ' FirstFloorType is the final item. Because each line carries its own leading comma, a new
        ' column added after it needs only its own ", " prefix and no change to this line.
        s &= ", FirstFloorType = " & sqlText(Energy.FirstFloorType)
        ' The result has no leading or trailing comma and names no key column. It can follow SET
        ' directly, but the row to update has to be selected elsewhere.
        Return s
        Finally
            ' The value to return is fixed before Finally runs, so restoring the culture here does
            ' not alter s. This line runs both on a normal return and when a property getter or
            ' helper throws.
            System.Threading.Thread.CurrentThread.CurrentCulture = savedCulture
        End Try
    End Function

End Module
