Imports System.Text.Encoding
Imports Aspose.Pdf.Kit
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Net.Mail


Partial Public Class RdSAP2009Calculations
    Inherits RdSAP2009.SAP2009Outputs

    ''' <summary>
    ''' Builds only the comma-separated "Column = value" list for the SET clause of one dwelling's
    ''' update. The result has no UPDATE keyword, table name or WHERE clause, so the code that runs
    ''' the statement must add those and choose the row. Energy must not be Nothing, because the
    ''' first member access below would throw a NullReferenceException before anything is returned.
    ''' </summary>
    Function FormatReducedEnergyFields(ByVal Energy As RdSAP2009Data) As String
        ' Bare numbers are turned into text by &, which follows the current culture. The list is
        ' built under the invariant culture so the decimal separator is always a point; a value
        ' like 65,4 would split into two items.
        Dim savedCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' Only the current thread's culture is switched, and savedCulture keeps the one that was
        ' there so the Finally block can put it back. Every call made on this thread until then
        ' also runs under the invariant culture. That includes the property getters on Energy and
        ' the helpers sqlText, sqlTime and BooleanToInt, so any culture-dependent formatting
        ' inside them changes for the length of this function. Other threads are not affected.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        ' The Try opens only after the switch, so the Finally block always has a saved culture to
        ' restore. If a property getter or helper throws partway through the list, the half-built
        ' string is dropped and nothing is returned. The exception leaves the function only after
        ' the original culture is back in place.
        Try
        ' Starting from Nothing works because & treats Nothing as an empty string, so the first
        ' append produces "SAPValue = ..." with nothing in front of it.
        Dim SQLCommand As String = Nothing
        ' This is the only assignment without a leading ", ". Every later line adds its own
        ' separator, so any other line can be added, moved or removed without leaving a stray or
        ' missing comma. If this line is removed or moved, the new first line must lose its comma.
        ' For example, SAPValue 70 and SAPRating 70 give "SAPValue = 70, SAPRating = 70" before
        ' the band is appended.
        SQLCommand = SQLCommand & "SAPValue = " & Energy.SAPValue
        ' SAPRating is appended bare, like SAPValue, so both go into the statement as unquoted
        ' numbers. With a SAPValue of 70.5 the list starts "SAPValue = 70.5, SAPRating = " on any
        ' machine, because the invariant culture set above writes the point.
        SQLCommand = SQLCommand & ", SAPRating = " & Energy.SAPRating
        ' Every value takes one of four forms. Text columns go through sqlText, date columns
        ' through sqlTime, flag columns through BooleanToInt, and numeric columns are appended
        ' bare with &. The choice must follow the column's type in the database, not the property
        ' name, because a bare value goes into the statement unquoted.
        SQLCommand = SQLCommand & ", SAPBand = " & sqlText(Energy.SAPBand)
        ' The EI group has the same shape as the SAP group above: value and rating bare, band
        ' through sqlText. Keeping the two groups alike means a change to how one band or rating
        ' is stored has to be made in both places.
        SQLCommand = SQLCommand & ", EIValue = " & Energy.EIValue
        SQLCommand = SQLCommand & ", EIRating = " & Energy.EIRating
        SQLCommand = SQLCommand & ", EIBand = " & sqlText(Energy.EIBand)
        ' DER and TER each come as a value and rating pair, and all four are appended bare. A
        ' DERValue of 45.25 becomes ", DERValue = 45.25". Under a culture with a decimal comma the
        ' same value would put an extra comma into the list and shift every later item.
        SQLCommand = SQLCommand & ", DERValue = " & Energy.DERValue
        SQLCommand = SQLCommand & ", DERRating = " & Energy.DERRating
        SQLCommand = SQLCommand & ", TERValue = " & Energy.TERValue
        SQLCommand = SQLCommand & ", TERRating = " & Energy.TERRating
        ' EnergyCost, the primary energy totals and, below, the CO2 totals and per-square-metre
        ' figures are appended bare. Each is written exactly as & formats the property, and no
        ' rounding happens here, so any rounding has to be done before the value reaches Energy.
        SQLCommand = SQLCommand & ", EnergyCost = " & Energy.EnergyCost
        SQLCommand = SQLCommand & ", PrimaryEnergy = " & Energy.PrimaryEnergy
        SQLCommand = SQLCommand & ", PrimaryEnergyM2 = " & Energy.PrimaryEnergyM2
        ' The column literal is CO2emissions but the property is CO2Emissions. Only the quoted
        ' text on the left reaches the database, so renaming a column means editing the string,
        ' not the property.
        SQLCommand = SQLCommand & ", CO2emissions = " & Energy.CO2Emissions
        SQLCommand = SQLCommand & ", CO2emissionsM2 = " & Energy.CO2EmissionsM2
        ' SAPversion and SAPsystem are both text and go through sqlText. The SAPsystem column
        ' reads the SAPSystem property, so only the quoted literal decides which column is set.
        SQLCommand = SQLCommand & ", SAPversion = " & sqlText(Energy.SAPversion)
        SQLCommand = SQLCommand & ", SAPsystem = " & sqlText(Energy.SAPSystem)
        ' SurveyDate, BoilerDatabaseDate and EDDate are the only values that go through sqlTime.
        ' Any new date column needs the same wrapper, not sqlText and not a bare append.
        SQLCommand = SQLCommand & ", SurveyDate = " & sqlTime(Energy.SurveyDate)
        ' Competency and the dwelling, region and age band descriptors are all text, so each goes
        ' through sqlText. The age bands here cover only the main part, extensions 1 and 2 and the
        ' main roof. The extension roof age bands and the extension 3 and 4 age bands are written
        ' further down, each to its own column.
        SQLCommand = SQLCommand & ", Competency = " & sqlText(Energy.Competency)
        SQLCommand = SQLCommand & ", DwellingType1 = " & sqlText(Energy.DwellingType1)
        SQLCommand = SQLCommand & ", DwellingType2 = " & sqlText(Energy.DwellingType2)
        SQLCommand = SQLCommand & ", Region = " & sqlText(Energy.Region)
        SQLCommand = SQLCommand & ", Region2 = " & sqlText(Energy.Region2)
        SQLCommand = SQLCommand & ", AgeBandMain = " & sqlText(Energy.AgeBandMain)
        SQLCommand = SQLCommand & ", AgeBandExtension = " & sqlText(Energy.AgeBandExtension)
        SQLCommand = SQLCommand & ", AgeBandExtension2 = " & sqlText(Energy.AgeBandExtension2)
        SQLCommand = SQLCommand & ", AgeBandRoof = " & sqlText(Energy.AgeBandRoof)
        ' Storey, chimney and room counts are appended bare. For a dwelling with two storeys and
        ' no open chimneys the items read ", NoOfStoreys = 2, NoOfOpenChimneys = 0". Storey counts
        ' for extensions 3 and 4 are written in the later extension block, not here.
        SQLCommand = SQLCommand & ", NoOfStoreys = " & Energy.NoOfStoreys
        SQLCommand = SQLCommand & ", NoOfOpenChimneys = " & Energy.NoOfOpenChimneys
        SQLCommand = SQLCommand & ", NoOfRooms = " & Energy.NoOfRooms
        SQLCommand = SQLCommand & ", NoOfStoreysExtension = " & Energy.NoOfStoreysExtension
        SQLCommand = SQLCommand & ", NoOfStoreysExtension2 = " & Energy.NoOfStoreysExtension2
        ' Flags go through BooleanToInt rather than straight onto the string, because & on a
        ' Boolean writes the word True or False.
        SQLCommand = SQLCommand & ", BasementPresent = " & BooleanToInt(Energy.BasementPresent)
        ' ConservatoryPresent is only a flag. The conservatory's area, perimeter, height, glazing
        ' and type have their own columns further down and are written whatever this flag holds,
        ' because nothing in this function reads one value to decide on another.
        SQLCommand = SQLCommand & ", ConservatoryPresent = " & BooleanToInt(Energy.ConservatoryPresent)
        SQLCommand = SQLCommand & ", VentilationType = " & sqlText(Energy.VentilationType)
        ' LELPercentage and PVPercentage are appended bare, so each goes in as the property's own
        ' string form with no quoting or scaling.
        SQLCommand = SQLCommand & ", LELPercentage = " & Energy.LELPercentage
        ' PVPresent is a flag and PVPercentage a bare number. PVKnown, PVPower and the
        ' orientation, angle and shading values form a separate group further down, and both
        ' groups are written on every call.
        SQLCommand = SQLCommand & ", PVPresent = " & BooleanToInt(Energy.PVPresent)
        SQLCommand = SQLCommand & ", PVPercentage = " & Energy.PVPercentage
        ' Each wall part gets a construction and an insulation column, all text: main, extension
        ' and extension 2 here, plus the alternative wall, which also has a location. Their
        ' evidence columns are in the evidence block further down. Extension 3 and 4 walls are
        ' written together later, three columns each.
        SQLCommand = SQLCommand & ", WallConstructionMain = " & sqlText(Energy.WallConstructionMain)
        SQLCommand = SQLCommand & ", WallInsulationMain = " & sqlText(Energy.WallInsulationMain)
        SQLCommand = SQLCommand & ", WallConstructionExtension = " & sqlText(Energy.WallConstructionExtension)
        SQLCommand = SQLCommand & ", WallInsulationExtension = " & sqlText(Energy.WallInsulationExtension)
        SQLCommand = SQLCommand & ", WallConstructionExtension2 = " & sqlText(Energy.WallConstructionExtension2)
        SQLCommand = SQLCommand & ", WallInsulationExtension2 = " & sqlText(Energy.WallInsulationExtension2)
        SQLCommand = SQLCommand & ", WallLocationAlt = " & sqlText(Energy.WallLocationAlt)
        SQLCommand = SQLCommand & ", WallConstructionAlt = " & sqlText(Energy.WallConstructionAlt)
        SQLCommand = SQLCommand & ", WallInsulationAlt = " & sqlText(Energy.WallInsulationAlt)
        ' Within the wall group, WallAreaAlt is the only value appended bare. It goes in as an
        ' unquoted number, while every other wall column around it goes through sqlText.
        SQLCommand = SQLCommand & ", WallAreaAlt = " & Energy.WallAreaAlt
        ' WindowAreaMain goes through sqlText, unlike the numbered WindowArea1 to WindowArea12
        ' further down, which are appended bare.
        SQLCommand = SQLCommand & ", WindowAreaMain = " & sqlText(Energy.WindowAreaMain)
        ' The main glazing columns mix forms. The double glazing percentage is bare and the
        ' installation value beside it goes through sqlText. The glazing type and the multiple
        ' flag, written much later, use sqlText and BooleanToInt.
        SQLCommand = SQLCommand & ", DoubleGlazingPercentageMain = " & Energy.DoubleGlazingPercentageMain
        SQLCommand = SQLCommand & ", DoubleGlazingInstalledMain = " & sqlText(Energy.DoubleGlazingInstalledMain)
        ' Windows are held in twelve numbered slots spread over four parallel blocks: location,
        ' type, area and rooflight. Slot n in each block describes the same window. Adding or
        ' removing a slot means touching all four blocks, or the columns will no longer line up by
        ' number.
        SQLCommand = SQLCommand & ", WindowLocation1 = " & sqlText(Energy.WindowLocation1)
        SQLCommand = SQLCommand & ", WindowLocation2 = " & sqlText(Energy.WindowLocation2)
        SQLCommand = SQLCommand & ", WindowLocation3 = " & sqlText(Energy.WindowLocation3)
        SQLCommand = SQLCommand & ", WindowLocation4 = " & sqlText(Energy.WindowLocation4)
        SQLCommand = SQLCommand & ", WindowLocation5 = " & sqlText(Energy.WindowLocation5)
        SQLCommand = SQLCommand & ", WindowLocation6 = " & sqlText(Energy.WindowLocation6)
        SQLCommand = SQLCommand & ", WindowLocation7 = " & sqlText(Energy.WindowLocation7)
        SQLCommand = SQLCommand & ", WindowLocation8 = " & sqlText(Energy.WindowLocation8)
        SQLCommand = SQLCommand & ", WindowLocation9 = " & sqlText(Energy.WindowLocation9)
        SQLCommand = SQLCommand & ", WindowLocation10 = " & sqlText(Energy.WindowLocation10)
        SQLCommand = SQLCommand & ", WindowLocation11 = " & sqlText(Energy.WindowLocation11)
        SQLCommand = SQLCommand & ", WindowLocation12 = " & sqlText(Energy.WindowLocation12)
        SQLCommand = SQLCommand & ", WindowType1 = " & sqlText(Energy.WindowType1)
        SQLCommand = SQLCommand & ", WindowType2 = " & sqlText(Energy.WindowType2)
        SQLCommand = SQLCommand & ", WindowType3 = " & sqlText(Energy.WindowType3)
        SQLCommand = SQLCommand & ", WindowType4 = " & sqlText(Energy.WindowType4)
        SQLCommand = SQLCommand & ", WindowType5 = " & sqlText(Energy.WindowType5)
        SQLCommand = SQLCommand & ", WindowType6 = " & sqlText(Energy.WindowType6)
        SQLCommand = SQLCommand & ", WindowType7 = " & sqlText(Energy.WindowType7)
        SQLCommand = SQLCommand & ", WindowType8 = " & sqlText(Energy.WindowType8)
        SQLCommand = SQLCommand & ", WindowType9 = " & sqlText(Energy.WindowType9)
        SQLCommand = SQLCommand & ", WindowType10 = " & sqlText(Energy.WindowType10)
        SQLCommand = SQLCommand & ", WindowType11 = " & sqlText(Energy.WindowType11)
        SQLCommand = SQLCommand & ", WindowType12 = " & sqlText(Energy.WindowType12)
        SQLCommand = SQLCommand & ", WindowArea1 = " & Energy.WindowArea1
        SQLCommand = SQLCommand & ", WindowArea2 = " & Energy.WindowArea2
        SQLCommand = SQLCommand & ", WindowArea3 = " & Energy.WindowArea3
        SQLCommand = SQLCommand & ", WindowArea4 = " & Energy.WindowArea4
        SQLCommand = SQLCommand & ", WindowArea5 = " & Energy.WindowArea5
        SQLCommand = SQLCommand & ", WindowArea6 = " & Energy.WindowArea6
        SQLCommand = SQLCommand & ", WindowArea7 = " & Energy.WindowArea7
        SQLCommand = SQLCommand & ", WindowArea8 = " & Energy.WindowArea8
        SQLCommand = SQLCommand & ", WindowArea9 = " & Energy.WindowArea9
        SQLCommand = SQLCommand & ", WindowArea10 = " & Energy.WindowArea10
        SQLCommand = SQLCommand & ", WindowArea11 = " & Energy.WindowArea11
        SQLCommand = SQLCommand & ", WindowArea12 = " & Energy.WindowArea12
        ' Every rooflight slot from 1 to 12 is appended unconditionally, like the location, type
        ' and area slots. Each call therefore overwrites all twelve slots in every block, not only
        ' the ones that describe a real window.
        SQLCommand = SQLCommand & ", Rooflight1 = " & BooleanToInt(Energy.Rooflight1)
        SQLCommand = SQLCommand & ", Rooflight2 = " & BooleanToInt(Energy.Rooflight2)
        SQLCommand = SQLCommand & ", Rooflight3 = " & BooleanToInt(Energy.Rooflight3)
        SQLCommand = SQLCommand & ", Rooflight4 = " & BooleanToInt(Energy.Rooflight4)
        SQLCommand = SQLCommand & ", Rooflight5 = " & BooleanToInt(Energy.Rooflight5)
        SQLCommand = SQLCommand & ", Rooflight6 = " & BooleanToInt(Energy.Rooflight6)
        SQLCommand = SQLCommand & ", Rooflight7 = " & BooleanToInt(Energy.Rooflight7)
        SQLCommand = SQLCommand & ", Rooflight8 = " & BooleanToInt(Energy.Rooflight8)
        SQLCommand = SQLCommand & ", Rooflight9 = " & BooleanToInt(Energy.Rooflight9)
        SQLCommand = SQLCommand & ", Rooflight10 = " & BooleanToInt(Energy.Rooflight10)
        SQLCommand = SQLCommand & ", Rooflight11 = " & BooleanToInt(Energy.Rooflight11)
        SQLCommand = SQLCommand & ", Rooflight12 = " & BooleanToInt(Energy.Rooflight12)
        ' Each roof part has construction, insulation type and insulation thickness columns, all
        ' text, for main, extension and extension 2. The access and extra-insulation flags for
        ' these parts, their evidence columns and the extension 3 and 4 roofs are written later.
        SQLCommand = SQLCommand & ", RoofConstructionMain = " & sqlText(Energy.RoofConstructionMain)
        SQLCommand = SQLCommand & ", RoofInsulationTypeMain = " & sqlText(Energy.RoofInsulationTypeMain)
        ' Roof insulation thickness goes through sqlText. _StoreInsulationThickness further down
        ' is appended bare, so the two kinds of thickness columns are not interchangeable.
        SQLCommand = SQLCommand & ", RoofInsulationThicknessMain = " & sqlText(Energy.RoofInsulationThicknessMain)
        SQLCommand = SQLCommand & ", RoofConstructionExtension = " & sqlText(Energy.RoofConstructionExtension)
        SQLCommand = SQLCommand & ", RoofInsulationTypeExtension = " & sqlText(Energy.RoofInsulationTypeExtension)
        SQLCommand = SQLCommand & ", RoofInsulationThicknessExtension = " & sqlText(Energy.RoofInsulationThicknessExtension)
        SQLCommand = SQLCommand & ", RoofConstructionExtension2 = " & sqlText(Energy.RoofConstructionExtension2)
        SQLCommand = SQLCommand & ", RoofInsulationTypeExtension2 = " & sqlText(Energy.RoofInsulationTypeExtension2)
        SQLCommand = SQLCommand & ", RoofInsulationThicknessExtension2 = " & sqlText(Energy.RoofInsulationThicknessExtension2)
        ' DimensionType is a text column written just before the storey measurements. Nothing here
        ' checks it against those measurements; it goes in as the property holds it, like every
        ' other value.
        SQLCommand = SQLCommand & ", DimensionType = " & sqlText(Energy.DimensionType)
        ' Each storey contributes an Area, Height and Perimeter triplet, running from basement to
        ' seventh floor. The roof storey contributes only an area. The same layout from ground to
        ' seventh floor, plus a roof area, repeats for each extension below.
        SQLCommand = SQLCommand & ", BasementFloorArea = " & Energy.BasementFloorArea
        SQLCommand = SQLCommand & ", BasementFloorHeight = " & Energy.BasementFloorHeight
        SQLCommand = SQLCommand & ", BasementFloorPerimeter = " & Energy.BasementFloorPerimeter
        SQLCommand = SQLCommand & ", GroundFloorArea = " & Energy.GroundFloorArea
        SQLCommand = SQLCommand & ", GroundFloorHeight = " & Energy.GroundFloorHeight
        SQLCommand = SQLCommand & ", GroundFloorPerimeter = " & Energy.GroundFloorPerimeter
        SQLCommand = SQLCommand & ", FirstFloorArea = " & Energy.FirstFloorArea
        SQLCommand = SQLCommand & ", FirstFloorHeight = " & Energy.FirstFloorHeight
        SQLCommand = SQLCommand & ", FirstFloorPerimeter = " & Energy.FirstFloorPerimeter
        SQLCommand = SQLCommand & ", SecondFloorArea = " & Energy.SecondFloorArea
        SQLCommand = SQLCommand & ", SecondFloorHeight = " & Energy.SecondFloorHeight
        SQLCommand = SQLCommand & ", SecondFloorPerimeter = " & Energy.SecondFloorPerimeter
        SQLCommand = SQLCommand & ", ThirdFloorArea = " & Energy.ThirdFloorArea
        SQLCommand = SQLCommand & ", ThirdFloorHeight = " & Energy.ThirdFloorHeight
        SQLCommand = SQLCommand & ", ThirdFloorPerimeter = " & Energy.ThirdFloorPerimeter
        SQLCommand = SQLCommand & ", FourthFloorArea = " & Energy.FourthFloorArea
        SQLCommand = SQLCommand & ", FourthFloorHeight = " & Energy.FourthFloorHeight
        SQLCommand = SQLCommand & ", FourthFloorPerimeter = " & Energy.FourthFloorPerimeter
        SQLCommand = SQLCommand & ", FifthFloorArea = " & Energy.FifthFloorArea
        SQLCommand = SQLCommand & ", FifthFloorHeight = " & Energy.FifthFloorHeight
        SQLCommand = SQLCommand & ", FifthFloorPerimeter = " & Energy.FifthFloorPerimeter
        SQLCommand = SQLCommand & ", SixthFloorArea = " & Energy.SixthFloorArea
        SQLCommand = SQLCommand & ", SixthFloorHeight = " & Energy.SixthFloorHeight
        SQLCommand = SQLCommand & ", SixthFloorPerimeter = " & Energy.SixthFloorPerimeter
        SQLCommand = SQLCommand & ", SeventhFloorArea = " & Energy.SeventhFloorArea
        SQLCommand = SQLCommand & ", SeventhFloorHeight = " & Energy.SeventhFloorHeight
        SQLCommand = SQLCommand & ", SeventhFloorPerimeter = " & Energy.SeventhFloorPerimeter
        ' RoofFloorArea carries only an area. The extension roof areas are not in this block.
        ' Extensions 1 and 2 write theirs after the meter and heated-room columns, and extensions
        ' 3 and 4 each write theirs at the end of their own floor block.
        SQLCommand = SQLCommand & ", RoofFloorArea = " & Energy.RoofFloorArea
        ' Only extensions 1 and 2 have their floor columns here. Extensions 3 and 4 have theirs
        ' further down. The order of assignments in a SET list has no effect on the update, so
        ' this grouping only affects readability.
        SQLCommand = SQLCommand & ", GroundFloorAreaExtension = " & Energy.GroundFloorAreaExtension
        SQLCommand = SQLCommand & ", GroundFloorHeightExtension = " & Energy.GroundFloorHeightExtension
        SQLCommand = SQLCommand & ", GroundFloorPerimeterExtension = " & Energy.GroundFloorPerimeterExtension
        SQLCommand = SQLCommand & ", FirstFloorAreaExtension = " & Energy.FirstFloorAreaExtension
        SQLCommand = SQLCommand & ", FirstFloorHeightExtension = " & Energy.FirstFloorHeightExtension
        SQLCommand = SQLCommand & ", FirstFloorPerimeterExtension = " & Energy.FirstFloorPerimeterExtension
        SQLCommand = SQLCommand & ", SecondFloorAreaExtension = " & Energy.SecondFloorAreaExtension
        SQLCommand = SQLCommand & ", SecondFloorHeightExtension = " & Energy.SecondFloorHeightExtension
        SQLCommand = SQLCommand & ", SecondFloorPerimeterExtension = " & Energy.SecondFloorPerimeterExtension
        SQLCommand = SQLCommand & ", ThirdFloorAreaExtension = " & Energy.ThirdFloorAreaExtension
        SQLCommand = SQLCommand & ", ThirdFloorHeightExtension = " & Energy.ThirdFloorHeightExtension
        SQLCommand = SQLCommand & ", ThirdFloorPerimeterExtension = " & Energy.ThirdFloorPerimeterExtension
        SQLCommand = SQLCommand & ", FourthFloorAreaExtension = " & Energy.FourthFloorAreaExtension
        SQLCommand = SQLCommand & ", FourthFloorHeightExtension = " & Energy.FourthFloorHeightExtension
        SQLCommand = SQLCommand & ", FourthFloorPerimeterExtension = " & Energy.FourthFloorPerimeterExtension
        SQLCommand = SQLCommand & ", FifthFloorAreaExtension = " & Energy.FifthFloorAreaExtension
        SQLCommand = SQLCommand & ", FifthFloorHeightExtension = " & Energy.FifthFloorHeightExtension
        SQLCommand = SQLCommand & ", FifthFloorPerimeterExtension = " & Energy.FifthFloorPerimeterExtension
        SQLCommand = SQLCommand & ", SixthFloorAreaExtension = " & Energy.SixthFloorAreaExtension
        SQLCommand = SQLCommand & ", SixthFloorHeightExtension = " & Energy.SixthFloorHeightExtension
        SQLCommand = SQLCommand & ", SixthFloorPerimeterExtension = " & Energy.SixthFloorPerimeterExtension
        SQLCommand = SQLCommand & ", SeventhFloorAreaExtension = " & Energy.SeventhFloorAreaExtension
        SQLCommand = SQLCommand & ", SeventhFloorHeightExtension = " & Energy.SeventhFloorHeightExtension
        SQLCommand = SQLCommand & ", SeventhFloorPerimeterExtension = " & Energy.SeventhFloorPerimeterExtension
        ' Extension 2's floors begin here and follow the same ground-to-seventh-floor order as
        ' extension 1 above. Neither extension has a basement triplet, unlike the main part.
        SQLCommand = SQLCommand & ", GroundFloorAreaExtension2 = " & Energy.GroundFloorAreaExtension2
        SQLCommand = SQLCommand & ", GroundFloorHeightExtension2 = " & Energy.GroundFloorHeightExtension2
        SQLCommand = SQLCommand & ", GroundFloorPerimeterExtension2 = " & Energy.GroundFloorPerimeterExtension2
        SQLCommand = SQLCommand & ", FirstFloorAreaExtension2 = " & Energy.FirstFloorAreaExtension2
        SQLCommand = SQLCommand & ", FirstFloorHeightExtension2 = " & Energy.FirstFloorHeightExtension2
        SQLCommand = SQLCommand & ", FirstFloorPerimeterExtension2 = " & Energy.FirstFloorPerimeterExtension2
        SQLCommand = SQLCommand & ", SecondFloorAreaExtension2 = " & Energy.SecondFloorAreaExtension2
        SQLCommand = SQLCommand & ", SecondFloorHeightExtension2 = " & Energy.SecondFloorHeightExtension2
        SQLCommand = SQLCommand & ", SecondFloorPerimeterExtension2 = " & Energy.SecondFloorPerimeterExtension2
        SQLCommand = SQLCommand & ", ThirdFloorAreaExtension2 = " & Energy.ThirdFloorAreaExtension2
        SQLCommand = SQLCommand & ", ThirdFloorHeightExtension2 = " & Energy.ThirdFloorHeightExtension2
        SQLCommand = SQLCommand & ", ThirdFloorPerimeterExtension2 = " & Energy.ThirdFloorPerimeterExtension2
        SQLCommand = SQLCommand & ", FourthFloorAreaExtension2 = " & Energy.FourthFloorAreaExtension2
        SQLCommand = SQLCommand & ", FourthFloorHeightExtension2 = " & Energy.FourthFloorHeightExtension2
        SQLCommand = SQLCommand & ", FourthFloorPerimeterExtension2 = " & Energy.FourthFloorPerimeterExtension2
        SQLCommand = SQLCommand & ", FifthFloorAreaExtension2 = " & Energy.FifthFloorAreaExtension2
        SQLCommand = SQLCommand & ", FifthFloorHeightExtension2 = " & Energy.FifthFloorHeightExtension2
        SQLCommand = SQLCommand & ", FifthFloorPerimeterExtension2 = " & Energy.FifthFloorPerimeterExtension2
        SQLCommand = SQLCommand & ", SixthFloorAreaExtension2 = " & Energy.SixthFloorAreaExtension2
        SQLCommand = SQLCommand & ", SixthFloorHeightExtension2 = " & Energy.SixthFloorHeightExtension2
        SQLCommand = SQLCommand & ", SixthFloorPerimeterExtension2 = " & Energy.SixthFloorPerimeterExtension2
        SQLCommand = SQLCommand & ", SeventhFloorAreaExtension2 = " & Energy.SeventhFloorAreaExtension2
        SQLCommand = SQLCommand & ", SeventhFloorHeightExtension2 = " & Energy.SeventhFloorHeightExtension2
        SQLCommand = SQLCommand & ", SeventhFloorPerimeterExtension2 = " & Energy.SeventhFloorPerimeterExtension2
        ' Conservatory area and perimeter are appended bare. With an area of 12.5 the item becomes
        ' ", ConservatoryArea = 12.5" under the invariant culture set at the top.
        SQLCommand = SQLCommand & ", ConservatoryArea = " & Energy.ConservatoryArea
        SQLCommand = SQLCommand & ", ConservatoryPerimeter = " & Energy.ConservatoryPerimeter
        ' ConservatoryHeight goes through sqlText, while the conservatory area and perimeter above
        ' are appended bare. If either side's type changes, the wrapper here must change with it.
        SQLCommand = SQLCommand & ", ConservatoryHeight = " & sqlText(Energy.ConservatoryHeight)
        ' ConservatoryDoubleGlazed is a flag, and ConservatoryType is written much further down as
        ' text. The conservatory columns are not all in one place, so a change to how
        ' conservatories are stored has to find each of them.
        SQLCommand = SQLCommand & ", ConservatoryDoubleGlazed = " & BooleanToInt(Energy.ConservatoryDoubleGlazed)
        ' The block columns mix forms: corridor and floor type go through sqlText, while wall
        ' length, floor level and storey count are appended bare.
        SQLCommand = SQLCommand & ", BlockCorridorType = " & sqlText(Energy.BlockCorridorType)
        SQLCommand = SQLCommand & ", BlockWallLength = " & Energy.BlockWallLength
        SQLCommand = SQLCommand & ", BlockFloorLevel = " & Energy.BlockFloorLevel
        SQLCommand = SQLCommand & ", BlockNoOfStoreys = " & Energy.BlockNoOfStoreys
        SQLCommand = SQLCommand & ", BlockFloorType = " & sqlText(Energy.BlockFloorType)
        ' The first heating set starts here. It gives heating types 1 and 2, then the CHP fuel and
        ' boiler identification, then types 3 and 4. The order inside a SET list does not change
        ' what the update does, so this interleaving only affects where a maintainer must look.
        SQLCommand = SQLCommand & ", PrimaryHeatingType1 = " & sqlText(Energy.PrimaryHeatingType1)
        SQLCommand = SQLCommand & ", PrimaryHeatingType2 = " & sqlText(Energy.PrimaryHeatingType2)
        SQLCommand = SQLCommand & ", CHPFuel = " & sqlText(Energy.CHPFuel)
        ' Boiler selection, manufacturer, model and version are text. Only BoilerEfficiency is
        ' bare in this run, so an efficiency of 89.5 lands as ", BoilerEfficiency = 89.5"
        ' unquoted, right after four values that went through sqlText.
        SQLCommand = SQLCommand & ", BoilerSelect = " & sqlText(Energy.BoilerSelect)
        SQLCommand = SQLCommand & ", BoilerManufacturer = " & sqlText(Energy.BoilerManufacturer)
        SQLCommand = SQLCommand & ", BoilerModel = " & sqlText(Energy.BoilerModel)
        SQLCommand = SQLCommand & ", BoilerVersion = " & sqlText(Energy.BoilerVersion)
        SQLCommand = SQLCommand & ", BoilerEfficiency = " & Energy.BoilerEfficiency
        SQLCommand = SQLCommand & ", PrimaryHeatingType3 = " & sqlText(Energy.PrimaryHeatingType3)
        SQLCommand = SQLCommand & ", PrimaryHeatingType4 = " & sqlText(Energy.PrimaryHeatingType4)
        SQLCommand = SQLCommand & ", PrimaryHeatingEmitterType = " & sqlText(Energy.PrimaryHeatingEmitterType)
        ' MainsGasAvailable is a flag and MainsDistributionType is text. The DHW-only group
        ' further down has its own DHWOnlyMainsDistributionType, which is a separate column
        ' written on every call.
        SQLCommand = SQLCommand & ", MainsGasAvailable = " & BooleanToInt(Energy.MainsGasAvailable)
        SQLCommand = SQLCommand & ", MainsDistributionType = " & sqlText(Energy.MainsDistributionType)
        ' The CHP fraction and efficiencies are appended bare, like the DHW-only and _2 fraction
        ' and efficiency values further down.
        SQLCommand = SQLCommand & ", CHPfraction = " & Energy.CHPfraction
        SQLCommand = SQLCommand & ", CHPElectricalEfficiency = " & Energy.CHPElectricalEfficiency
        SQLCommand = SQLCommand & ", CHPHeatEfficiency = " & Energy.CHPHeatEfficiency
        ' Control type, secondary heating types, water heating type and the cylinder description
        ' are all text. CylinderInsulationThickness goes through sqlText, like
        ' RoofInsulationThicknessMain and unlike _StoreInsulationThickness. The cylinder
        ' thermostat and solar flags after it use BooleanToInt.
        SQLCommand = SQLCommand & ", PrimaryHeatingControlType = " & sqlText(Energy.PrimaryHeatingControlType)
        SQLCommand = SQLCommand & ", SecondaryHeatingType1 = " & sqlText(Energy.SecondaryHeatingType1)
        SQLCommand = SQLCommand & ", SecondaryHeatingType2 = " & sqlText(Energy.SecondaryHeatingType2)
        SQLCommand = SQLCommand & ", WaterHeatingType = " & sqlText(Energy.WaterHeatingType)
        SQLCommand = SQLCommand & ", CylinderSize = " & sqlText(Energy.CylinderSize)
        SQLCommand = SQLCommand & ", CylinderInsulationType = " & sqlText(Energy.CylinderInsulationType)
        SQLCommand = SQLCommand & ", CylinderInsulationThickness = " & sqlText(Energy.CylinderInsulationThickness)
        SQLCommand = SQLCommand & ", CylinderStatPresent = " & BooleanToInt(Energy.CylinderStatPresent)
        SQLCommand = SQLCommand & ", SolarHeatingPresent = " & BooleanToInt(Energy.SolarHeatingPresent)
        ' BoilerDatabaseVersion is text and BoilerDatabaseDate is a date, and the same
        ' version-and-date pairing returns later with EDVersion and EDDate. The date's form in the
        ' statement is whatever sqlTime produces, and sqlTime runs under the invariant culture set
        ' at the top.
        SQLCommand = SQLCommand & ", BoilerDatabaseVersion = " & sqlText(Energy.BoilerDatabaseVersion)
        SQLCommand = SQLCommand & ", BoilerDatabaseDate = " & sqlTime(Energy.BoilerDatabaseDate)
        ' BoilerCode and the heating and fuel code columns below are appended bare, so they go
        ' into the statement unquoted, as numbers.
        SQLCommand = SQLCommand & ", BoilerCode = " & Energy.BoilerCode
        ' AutoFanAssisted and CondensingBoiler are flags, while NoOfWarmAir and
        ' PrimaryHeatingGroup are bare numbers. All four have _2 counterparts in the second
        ' heating set that use the same wrappers.
        SQLCommand = SQLCommand & ", AutoFanAssisted = " & BooleanToInt(Energy.AutoFanAssisted)
        SQLCommand = SQLCommand & ", NoOfWarmAir = " & Energy.NoOfWarmAir
        SQLCommand = SQLCommand & ", PrimaryHeatingGroup = " & Energy.PrimaryHeatingGroup
        SQLCommand = SQLCommand & ", CondensingBoiler = " & BooleanToInt(Energy.CondensingBoiler)
        ' Heating and fuel codes come in pairs for primary, secondary and water heating, plus one
        ' controls code. The second heating set has _2 versions only of the primary heating,
        ' primary fuel and controls codes, so no _2 secondary or water code has to be kept in
        ' step.
        SQLCommand = SQLCommand & ", HeatingCodePrimary = " & Energy.HeatingCodePrimary
        SQLCommand = SQLCommand & ", FuelCodePrimary = " & Energy.FuelCodePrimary
        SQLCommand = SQLCommand & ", HeatingCodeControls = " & Energy.HeatingCodeControls
        SQLCommand = SQLCommand & ", HeatingCodeSecondary = " & Energy.HeatingCodeSecondary
        SQLCommand = SQLCommand & ", FuelCodeSecondary = " & Energy.FuelCodeSecondary
        SQLCommand = SQLCommand & ", HeatingCodeWater = " & Energy.HeatingCodeWater
        SQLCommand = SQLCommand & ", FuelCodeWater = " & Energy.FuelCodeWater
        ' WaterHeatingFuel is text, while FuelCodeWater just above is a bare code. They are
        ' separate columns, and each is written from its own property.
        SQLCommand = SQLCommand & ", WaterHeatingFuel = " & sqlText(Energy.WaterHeatingFuel)
        ' The leading underscore is part of the column name. These underscore columns are separate
        ' from FlueType, FanAssistedPresent and AutoFanAssisted elsewhere in the list. Each name
        ' is its own column and keeps its own assignment, even where the names look alike.
        SQLCommand = SQLCommand & ", _StoreType = " & sqlText(Energy._StoreType)
        SQLCommand = SQLCommand & ", _StoreVolume = " & Energy._StoreVolume
        SQLCommand = SQLCommand & ", _StoreInsulationType = " & sqlText(Energy._StoreInsulationType)
        SQLCommand = SQLCommand & ", _StoreInsulationThickness = " & Energy._StoreInsulationThickness
        SQLCommand = SQLCommand & ", _LastYearOfManufacture = " & sqlText(Energy._LastYearOfManufacture)
        SQLCommand = SQLCommand & ", _MainType = " & sqlText(Energy._MainType)
        SQLCommand = SQLCommand & ", _AutoCombi = " & BooleanToInt(Energy._AutoCombi)
        SQLCommand = SQLCommand & ", _StorageCombi = " & BooleanToInt(Energy._StorageCombi)
        SQLCommand = SQLCommand & ", _Combi = " & BooleanToInt(Energy._Combi)
        SQLCommand = SQLCommand & ", _FlueType = " & sqlText(Energy._FlueType)
        SQLCommand = SQLCommand & ", _FanAssisted = " & BooleanToInt(Energy._FanAssisted)
        ' FlueType and FanAssistedPresent are separate from _FlueType and _FanAssisted just above.
        ' Both pairs are written on every call.
        SQLCommand = SQLCommand & ", FlueType = " & sqlText(Energy.FlueType)
        SQLCommand = SQLCommand & ", FanAssistedPresent = " & BooleanToInt(Energy.FanAssistedPresent)
        ' MeterType is text. NoOfHeatedRooms is a bare count in its own column, apart from
        ' NoOfRooms near the top, and both are written on every call.
        SQLCommand = SQLCommand & ", MeterType = " & sqlText(Energy.MeterType)
        SQLCommand = SQLCommand & ", NoOfHeatedRooms = " & Energy.NoOfHeatedRooms
        ' The roof age bands for extensions 1 and 2 sit here, away from AgeBandRoof near the top.
        ' The extension 3 and 4 roof age bands are in the later extension block.
        SQLCommand = SQLCommand & ", AgeBandRoofExtension = " & sqlText(Energy.AgeBandRoofExtension)
        SQLCommand = SQLCommand & ", AgeBandRoofExtension2 = " & sqlText(Energy.AgeBandRoofExtension2)
        ' These are the roof floor areas for extensions 1 and 2, as bare numbers, kept apart from
        ' those extensions' floor triplets. With a value of 0 the item reads ",
        ' RoofFloorAreaExtension = 0".
        SQLCommand = SQLCommand & ", RoofFloorAreaExtension = " & Energy.RoofFloorAreaExtension
        SQLCommand = SQLCommand & ", RoofFloorAreaExtension2 = " & Energy.RoofFloorAreaExtension2
        ' TransactionType, ConservatoryType and TerrainType are text, and WTPresent after them is
        ' a flag.
        SQLCommand = SQLCommand & ", TransactionType = " & sqlText(Energy.TransactionType)
        SQLCommand = SQLCommand & ", ConservatoryType = " & sqlText(Energy.ConservatoryType)
        SQLCommand = SQLCommand & ", TerrainType = " & sqlText(Energy.TerrainType)
        SQLCommand = SQLCommand & ", WTPresent = " & BooleanToInt(Energy.WTPresent)
        ' Floor construction and insulation are text for the basement, ground and first floors and
        ' for the ground floors of extensions 1 and 2. Among the main floors here, only the ground
        ' floor has a construction column; basement and first floor have insulation only.
        SQLCommand = SQLCommand & ", BasementFloorInsulation = " & sqlText(Energy.BasementFloorInsulation)
        SQLCommand = SQLCommand & ", GroundFloorConstruction = " & sqlText(Energy.GroundFloorConstruction)
        SQLCommand = SQLCommand & ", GroundFloorInsulation = " & sqlText(Energy.GroundFloorInsulation)
        SQLCommand = SQLCommand & ", FirstFloorInsulation = " & sqlText(Energy.FirstFloorInsulation)
        SQLCommand = SQLCommand & ", GroundFloorConstructionExtension = " & sqlText(Energy.GroundFloorConstructionExtension)
        SQLCommand = SQLCommand & ", GroundFloorInsulationExtension = " & sqlText(Energy.GroundFloorInsulationExtension)
        SQLCommand = SQLCommand & ", GroundFloorConstructionExtension2 = " & sqlText(Energy.GroundFloorConstructionExtension2)
        SQLCommand = SQLCommand & ", GroundFloorInsulationExtension2 = " & sqlText(Energy.GroundFloorInsulationExtension2)
        ' Rooms-in-roof insulation type and thickness are text for main, extension and extension
        ' 2. The thickness goes through sqlText here as well, like the roof and cylinder
        ' thicknesses.
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationTypeMain = " & sqlText(Energy.RoomsInRoofInsulationTypeMain)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationThicknessMain = " & sqlText(Energy.RoomsInRoofInsulationThicknessMain)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationTypeExtension = " & sqlText(Energy.RoomsInRoofInsulationTypeExtension)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationThicknessExtension = " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationTypeExtension2 = " & sqlText(Energy.RoomsInRoofInsulationTypeExtension2)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationThicknessExtension2 = " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension2)
        SQLCommand = SQLCommand & ", DoubleGlazingTypeMain = " & sqlText(Energy.DoubleGlazingTypeMain)
        SQLCommand = SQLCommand & ", DoubleGlazingMultipleMain = " & BooleanToInt(Energy.DoubleGlazingMultipleMain)
        ' Roof access and extra roof insulation are flags, one each for main, extension and
        ' extension 2. The extension 3 and 4 flags are interleaved with their own roof columns
        ' later, with the same BooleanToInt wrapper.
        SQLCommand = SQLCommand & ", RoofAccessMain = " & BooleanToInt(Energy.RoofAccessMain)
        SQLCommand = SQLCommand & ", RoofAccessExtension = " & BooleanToInt(Energy.RoofAccessExtension)
        SQLCommand = SQLCommand & ", RoofAccessExtension2 = " & BooleanToInt(Energy.RoofAccessExtension2)
        SQLCommand = SQLCommand & ", RoofInsulationExtraMain = " & BooleanToInt(Energy.RoofInsulationExtraMain)
        SQLCommand = SQLCommand & ", RoofInsulationExtraExtension = " & BooleanToInt(Energy.RoofInsulationExtraExtension)
        SQLCommand = SQLCommand & ", RoofInsulationExtraExtension2 = " & BooleanToInt(Energy.RoofInsulationExtraExtension2)
        ' WelshEPC, ScotlandCR and ScotlandER are separate flag columns. Each is written as its
        ' own BooleanToInt value on every call.
        SQLCommand = SQLCommand & ", WelshEPC = " & BooleanToInt(Energy.WelshEPC)
        SQLCommand = SQLCommand & ", ScotlandCR = " & BooleanToInt(Energy.ScotlandCR)
        SQLCommand = SQLCommand & ", ScotlandER = " & BooleanToInt(Energy.ScotlandER)
        ' PrimaryHeatingType2RDSAP and WaterHeatingTypeRDSAP are text columns separate from
        ' PrimaryHeatingType2 and WaterHeatingType. Both versions are written, each from its own
        ' property.
        SQLCommand = SQLCommand & ", PrimaryHeatingType2RDSAP = " & sqlText(Energy.PrimaryHeatingType2RDSAP)
        SQLCommand = SQLCommand & ", WaterHeatingTypeRDSAP = " & sqlText(Energy.WaterHeatingTypeRDSAP)
        ' The evidence columns, all text, cover the walls for main, extensions 1 and 2 and the
        ' alternative wall, then the basement, ground and first floors, the extension ground
        ' floors, the roofs and the rooms in roof. Extension 3 and 4 evidence is written beside
        ' their other columns further down.
        SQLCommand = SQLCommand & ", WallInsulationEvidenceMain = " & sqlText(Energy.WallInsulationEvidenceMain)
        SQLCommand = SQLCommand & ", WallInsulationEvidenceExtension = " & sqlText(Energy.WallInsulationEvidenceExtension)
        SQLCommand = SQLCommand & ", WallInsulationEvidenceExtension2 = " & sqlText(Energy.WallInsulationEvidenceExtension2)
        SQLCommand = SQLCommand & ", WallInsulationEvidenceAlt = " & sqlText(Energy.WallInsulationEvidenceAlt)
        SQLCommand = SQLCommand & ", BasementFloorInsulationEvidence = " & sqlText(Energy.BasementFloorInsulationEvidence)
        SQLCommand = SQLCommand & ", GroundFloorInsulationEvidence = " & sqlText(Energy.GroundFloorInsulationEvidence)
        SQLCommand = SQLCommand & ", FirstFloorInsulationEvidence = " & sqlText(Energy.FirstFloorInsulationEvidence)
        SQLCommand = SQLCommand & ", GroundFloorInsulationEvidenceExtension = " & sqlText(Energy.GroundFloorInsulationEvidenceExtension)
        SQLCommand = SQLCommand & ", GroundFloorInsulationEvidenceExtension2 = " & sqlText(Energy.GroundFloorInsulationEvidenceExtension2)
        SQLCommand = SQLCommand & ", RoofInsulationEvidenceMain = " & sqlText(Energy.RoofInsulationEvidenceMain)
        SQLCommand = SQLCommand & ", RoofInsulationEvidenceExtension = " & sqlText(Energy.RoofInsulationEvidenceExtension)
        SQLCommand = SQLCommand & ", RoofInsulationEvidenceExtension2 = " & sqlText(Energy.RoofInsulationEvidenceExtension2)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationEvidenceMain = " & sqlText(Energy.RoomsInRoofInsulationEvidenceMain)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationEvidenceExtension = " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationEvidenceExtension2 = " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension2)
        ' EDVersion is text and EDDate goes through sqlTime. EDDate is the third and last date
        ' column in the list.
        SQLCommand = SQLCommand & ", EDVersion = " & sqlText(Energy.EDVersion)
        SQLCommand = SQLCommand & ", EDDate = " & sqlTime(Energy.EDDate)
        ' RPD and Addenda1 to Addenda10 are appended bare. The ten Addenda columns are numbered
        ' slots, so adding an eleventh needs a new column and a new line.
        SQLCommand = SQLCommand & ", RPD = " & Energy.RPD
        SQLCommand = SQLCommand & ", Addenda1 = " & Energy.Addenda1
        SQLCommand = SQLCommand & ", Addenda2 = " & Energy.Addenda2
        SQLCommand = SQLCommand & ", Addenda3 = " & Energy.Addenda3
        SQLCommand = SQLCommand & ", Addenda4 = " & Energy.Addenda4
        SQLCommand = SQLCommand & ", Addenda5 = " & Energy.Addenda5
        SQLCommand = SQLCommand & ", Addenda6 = " & Energy.Addenda6
        SQLCommand = SQLCommand & ", Addenda7 = " & Energy.Addenda7
        SQLCommand = SQLCommand & ", Addenda8 = " & Energy.Addenda8
        SQLCommand = SQLCommand & ", Addenda9 = " & Energy.Addenda9
        SQLCommand = SQLCommand & ", Addenda10 = " & Energy.Addenda10
        ' _BoilerECase and _BoilerEWater are bare numeric values. Their _2 counterparts near the
        ' end of the heating block are written the same way.
        SQLCommand = SQLCommand & ", _BoilerECase = " & Energy._BoilerECase
        SQLCommand = SQLCommand & ", _BoilerEWater = " & Energy._BoilerEWater
        ' RHISpaceHeating and RHIWaterHeating are bare numbers, and ElectricImmersionOffPeak is a
        ' flag. ElectricImmersionSeparateCylinder, written near the end, is a separate flag
        ' column.
        SQLCommand = SQLCommand & ", RHISpaceHeating = " & Energy.RHISpaceHeating
        SQLCommand = SQLCommand & ", RHIWaterHeating = " & Energy.RHIWaterHeating
        SQLCommand = SQLCommand & ", ElectricImmersionOffPeak = " & BooleanToInt(Energy.ElectricImmersionOffPeak)
        ' Extension 3 and 4 columns start here, apart from the extension 1 and 2 columns above.
        ' Each kind of extension column (age bands, storeys, walls, floors, roofs, rooms in roof)
        ' appears once for every extension number, 1 to 4.
        SQLCommand = SQLCommand & ", AgeBandExtension3 = " & sqlText(Energy.AgeBandExtension3)
        SQLCommand = SQLCommand & ", AgeBandExtension4 = " & sqlText(Energy.AgeBandExtension4)
        SQLCommand = SQLCommand & ", AgeBandRoofExtension3 = " & sqlText(Energy.AgeBandRoofExtension3)
        SQLCommand = SQLCommand & ", AgeBandRoofExtension4 = " & sqlText(Energy.AgeBandRoofExtension4)
        SQLCommand = SQLCommand & ", NoOfStoreysExtension3 = " & Energy.NoOfStoreysExtension3
        SQLCommand = SQLCommand & ", NoOfStoreysExtension4 = " & Energy.NoOfStoreysExtension4
        ' FixedAirConditioningPresent, the lighting counts and the PV details sit between the
        ' extension 3 and 4 storeys and walls, but they are not extension columns. NoOfLights and
        ' NoOfLEL are bare counts, separate from LELPercentage near the top, which is also written
        ' on every call.
        SQLCommand = SQLCommand & ", FixedAirConditioningPresent = " & BooleanToInt(Energy.FixedAirConditioningPresent)
        SQLCommand = SQLCommand & ", NoOfLights = " & Energy.NoOfLights
        SQLCommand = SQLCommand & ", NoOfLEL = " & Energy.NoOfLEL
        ' PVKnown is a flag and PVPower a bare number. Orientation, angle and shading go through
        ' sqlText, so PVAngle takes the text route rather than the bare one used for PVPower.
        SQLCommand = SQLCommand & ", PVKnown = " & BooleanToInt(Energy.PVKnown)
        SQLCommand = SQLCommand & ", PVPower = " & Energy.PVPower
        SQLCommand = SQLCommand & ", PVOrientation = " & sqlText(Energy.PVOrientation)
        SQLCommand = SQLCommand & ", PVAngle = " & sqlText(Energy.PVAngle)
        SQLCommand = SQLCommand & ", PVShading = " & sqlText(Energy.PVShading)
        ' For extensions 3 and 4 each wall gets construction, insulation and evidence together.
        ' Extensions 1 and 2 have their evidence columns in the separate evidence block instead.
        SQLCommand = SQLCommand & ", WallConstructionExtension3 = " & sqlText(Energy.WallConstructionExtension3)
        SQLCommand = SQLCommand & ", WallInsulationExtension3 = " & sqlText(Energy.WallInsulationExtension3)
        SQLCommand = SQLCommand & ", WallInsulationEvidenceExtension3 = " & sqlText(Energy.WallInsulationEvidenceExtension3)
        SQLCommand = SQLCommand & ", WallConstructionExtension4 = " & sqlText(Energy.WallConstructionExtension4)
        SQLCommand = SQLCommand & ", WallInsulationExtension4 = " & sqlText(Energy.WallInsulationExtension4)
        SQLCommand = SQLCommand & ", WallInsulationEvidenceExtension4 = " & sqlText(Energy.WallInsulationEvidenceExtension4)
        ' These are the ground floor construction, insulation and evidence columns for extensions
        ' 3 and 4, three text columns each. GroundFloorTypeExtension3 and 4 come later with the
        ' other ground floor types.
        SQLCommand = SQLCommand & ", GroundFloorConstructionExtension3 = " & sqlText(Energy.GroundFloorConstructionExtension3)
        SQLCommand = SQLCommand & ", GroundFloorInsulationExtension3 = " & sqlText(Energy.GroundFloorInsulationExtension3)
        SQLCommand = SQLCommand & ", GroundFloorInsulationEvidenceExtension3 = " & sqlText(Energy.GroundFloorInsulationEvidenceExtension3)
        SQLCommand = SQLCommand & ", GroundFloorConstructionExtension4 = " & sqlText(Energy.GroundFloorConstructionExtension4)
        SQLCommand = SQLCommand & ", GroundFloorInsulationExtension4 = " & sqlText(Energy.GroundFloorInsulationExtension4)
        SQLCommand = SQLCommand & ", GroundFloorInsulationEvidenceExtension4 = " & sqlText(Energy.GroundFloorInsulationEvidenceExtension4)
        ' Extensions 3 and 4 each have six roof columns in one run: construction, access flag,
        ' insulation type, thickness, extra-insulation flag and evidence. The two flags go through
        ' BooleanToInt and the rest through sqlText, the same wrappers used for those columns of
        ' main and extensions 1 and 2.
        SQLCommand = SQLCommand & ", RoofConstructionExtension3 = " & sqlText(Energy.RoofConstructionExtension3)
        SQLCommand = SQLCommand & ", RoofAccessExtension3 = " & BooleanToInt(Energy.RoofAccessExtension3)
        SQLCommand = SQLCommand & ", RoofInsulationTypeExtension3 = " & sqlText(Energy.RoofInsulationTypeExtension3)
        SQLCommand = SQLCommand & ", RoofInsulationThicknessExtension3 = " & sqlText(Energy.RoofInsulationThicknessExtension3)
        SQLCommand = SQLCommand & ", RoofInsulationExtraExtension3 = " & BooleanToInt(Energy.RoofInsulationExtraExtension3)
        SQLCommand = SQLCommand & ", RoofInsulationEvidenceExtension3 = " & sqlText(Energy.RoofInsulationEvidenceExtension3)
        SQLCommand = SQLCommand & ", RoofConstructionExtension4 = " & sqlText(Energy.RoofConstructionExtension4)
        SQLCommand = SQLCommand & ", RoofAccessExtension4 = " & BooleanToInt(Energy.RoofAccessExtension4)
        SQLCommand = SQLCommand & ", RoofInsulationTypeExtension4 = " & sqlText(Energy.RoofInsulationTypeExtension4)
        SQLCommand = SQLCommand & ", RoofInsulationThicknessExtension4 = " & sqlText(Energy.RoofInsulationThicknessExtension4)
        SQLCommand = SQLCommand & ", RoofInsulationExtraExtension4 = " & BooleanToInt(Energy.RoofInsulationExtraExtension4)
        SQLCommand = SQLCommand & ", RoofInsulationEvidenceExtension4 = " & sqlText(Energy.RoofInsulationEvidenceExtension4)
        ' Rooms-in-roof type, thickness and evidence for extensions 3 and 4 are all text. Their
        ' rooms-in-roof wall insulation thickness columns are written near the end.
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationTypeExtension3 = " & sqlText(Energy.RoomsInRoofInsulationTypeExtension3)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationThicknessExtension3 = " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension3)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationEvidenceExtension3 = " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension3)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationTypeExtension4 = " & sqlText(Energy.RoomsInRoofInsulationTypeExtension4)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationThicknessExtension4 = " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension4)
        SQLCommand = SQLCommand & ", RoomsInRoofInsulationEvidenceExtension4 = " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension4)
        ' Extension 3's floor block runs from ground to seventh floor with area, height and
        ' perimeter, then ends with its own roof area, all bare. For an extension 3 with a ground
        ' floor of 10.5 the first item reads ", GroundFloorAreaExtension3 = 10.5". The upper
        ' floors go in with whatever their properties hold.
        SQLCommand = SQLCommand & ", GroundFloorAreaExtension3 = " & Energy.GroundFloorAreaExtension3
        SQLCommand = SQLCommand & ", GroundFloorHeightExtension3 = " & Energy.GroundFloorHeightExtension3
        SQLCommand = SQLCommand & ", GroundFloorPerimeterExtension3 = " & Energy.GroundFloorPerimeterExtension3
        SQLCommand = SQLCommand & ", FirstFloorAreaExtension3 = " & Energy.FirstFloorAreaExtension3
        SQLCommand = SQLCommand & ", FirstFloorHeightExtension3 = " & Energy.FirstFloorHeightExtension3
        SQLCommand = SQLCommand & ", FirstFloorPerimeterExtension3 = " & Energy.FirstFloorPerimeterExtension3
        SQLCommand = SQLCommand & ", SecondFloorAreaExtension3 = " & Energy.SecondFloorAreaExtension3
        SQLCommand = SQLCommand & ", SecondFloorHeightExtension3 = " & Energy.SecondFloorHeightExtension3
        SQLCommand = SQLCommand & ", SecondFloorPerimeterExtension3 = " & Energy.SecondFloorPerimeterExtension3
        SQLCommand = SQLCommand & ", ThirdFloorAreaExtension3 = " & Energy.ThirdFloorAreaExtension3
        SQLCommand = SQLCommand & ", ThirdFloorHeightExtension3 = " & Energy.ThirdFloorHeightExtension3
        SQLCommand = SQLCommand & ", ThirdFloorPerimeterExtension3 = " & Energy.ThirdFloorPerimeterExtension3
        SQLCommand = SQLCommand & ", FourthFloorAreaExtension3 = " & Energy.FourthFloorAreaExtension3
        SQLCommand = SQLCommand & ", FourthFloorHeightExtension3 = " & Energy.FourthFloorHeightExtension3
        SQLCommand = SQLCommand & ", FourthFloorPerimeterExtension3 = " & Energy.FourthFloorPerimeterExtension3
        SQLCommand = SQLCommand & ", FifthFloorAreaExtension3 = " & Energy.FifthFloorAreaExtension3
        SQLCommand = SQLCommand & ", FifthFloorHeightExtension3 = " & Energy.FifthFloorHeightExtension3
        SQLCommand = SQLCommand & ", FifthFloorPerimeterExtension3 = " & Energy.FifthFloorPerimeterExtension3
        SQLCommand = SQLCommand & ", SixthFloorAreaExtension3 = " & Energy.SixthFloorAreaExtension3
        SQLCommand = SQLCommand & ", SixthFloorHeightExtension3 = " & Energy.SixthFloorHeightExtension3
        SQLCommand = SQLCommand & ", SixthFloorPerimeterExtension3 = " & Energy.SixthFloorPerimeterExtension3
        SQLCommand = SQLCommand & ", SeventhFloorAreaExtension3 = " & Energy.SeventhFloorAreaExtension3
        SQLCommand = SQLCommand & ", SeventhFloorHeightExtension3 = " & Energy.SeventhFloorHeightExtension3
        SQLCommand = SQLCommand & ", SeventhFloorPerimeterExtension3 = " & Energy.SeventhFloorPerimeterExtension3
        SQLCommand = SQLCommand & ", RoofFloorAreaExtension3 = " & Energy.RoofFloorAreaExtension3
        ' Extension 4 repeats the extension 3 layout exactly, including its own roof area at the
        ' end.
        SQLCommand = SQLCommand & ", GroundFloorAreaExtension4 = " & Energy.GroundFloorAreaExtension4
        SQLCommand = SQLCommand & ", GroundFloorHeightExtension4 = " & Energy.GroundFloorHeightExtension4
        SQLCommand = SQLCommand & ", GroundFloorPerimeterExtension4 = " & Energy.GroundFloorPerimeterExtension4
        SQLCommand = SQLCommand & ", FirstFloorAreaExtension4 = " & Energy.FirstFloorAreaExtension4
        SQLCommand = SQLCommand & ", FirstFloorHeightExtension4 = " & Energy.FirstFloorHeightExtension4
        SQLCommand = SQLCommand & ", FirstFloorPerimeterExtension4 = " & Energy.FirstFloorPerimeterExtension4
        SQLCommand = SQLCommand & ", SecondFloorAreaExtension4 = " & Energy.SecondFloorAreaExtension4
        SQLCommand = SQLCommand & ", SecondFloorHeightExtension4 = " & Energy.SecondFloorHeightExtension4
        SQLCommand = SQLCommand & ", SecondFloorPerimeterExtension4 = " & Energy.SecondFloorPerimeterExtension4
        SQLCommand = SQLCommand & ", ThirdFloorAreaExtension4 = " & Energy.ThirdFloorAreaExtension4
        SQLCommand = SQLCommand & ", ThirdFloorHeightExtension4 = " & Energy.ThirdFloorHeightExtension4
        SQLCommand = SQLCommand & ", ThirdFloorPerimeterExtension4 = " & Energy.ThirdFloorPerimeterExtension4
        SQLCommand = SQLCommand & ", FourthFloorAreaExtension4 = " & Energy.FourthFloorAreaExtension4
        SQLCommand = SQLCommand & ", FourthFloorHeightExtension4 = " & Energy.FourthFloorHeightExtension4
        SQLCommand = SQLCommand & ", FourthFloorPerimeterExtension4 = " & Energy.FourthFloorPerimeterExtension4
        SQLCommand = SQLCommand & ", FifthFloorAreaExtension4 = " & Energy.FifthFloorAreaExtension4
        SQLCommand = SQLCommand & ", FifthFloorHeightExtension4 = " & Energy.FifthFloorHeightExtension4
        SQLCommand = SQLCommand & ", FifthFloorPerimeterExtension4 = " & Energy.FifthFloorPerimeterExtension4
        SQLCommand = SQLCommand & ", SixthFloorAreaExtension4 = " & Energy.SixthFloorAreaExtension4
        SQLCommand = SQLCommand & ", SixthFloorHeightExtension4 = " & Energy.SixthFloorHeightExtension4
        SQLCommand = SQLCommand & ", SixthFloorPerimeterExtension4 = " & Energy.SixthFloorPerimeterExtension4
        SQLCommand = SQLCommand & ", SeventhFloorAreaExtension4 = " & Energy.SeventhFloorAreaExtension4
        SQLCommand = SQLCommand & ", SeventhFloorHeightExtension4 = " & Energy.SeventhFloorHeightExtension4
        SQLCommand = SQLCommand & ", SeventhFloorPerimeterExtension4 = " & Energy.SeventhFloorPerimeterExtension4
        SQLCommand = SQLCommand & ", RoofFloorAreaExtension4 = " & Energy.RoofFloorAreaExtension4
        ' Each column ending in _2 mirrors a column of the first heating set above, with the same
        ' wrapper. Boolean columns use BooleanToInt in both sets, text columns use sqlText, and
        ' numeric columns are bare.
        SQLCommand = SQLCommand & ", PrimaryHeatingType1_2 = " & sqlText(Energy.PrimaryHeatingType1_2)
        SQLCommand = SQLCommand & ", PrimaryHeatingType2_2 = " & sqlText(Energy.PrimaryHeatingType2_2)
        SQLCommand = SQLCommand & ", BoilerSelect_2 = " & sqlText(Energy.BoilerSelect_2)
        SQLCommand = SQLCommand & ", BoilerManufacturer_2 = " & sqlText(Energy.BoilerManufacturer_2)
        SQLCommand = SQLCommand & ", BoilerModel_2 = " & sqlText(Energy.BoilerModel_2)
        SQLCommand = SQLCommand & ", BoilerVersion_2 = " & sqlText(Energy.BoilerVersion_2)
        ' BoilerEfficiency_2 is bare, like BoilerEfficiency. The boiler identification values
        ' before it mirror BoilerSelect through BoilerVersion, all through sqlText.
        SQLCommand = SQLCommand & ", BoilerEfficiency_2 = " & Energy.BoilerEfficiency_2
        SQLCommand = SQLCommand & ", PrimaryHeatingType3_2 = " & sqlText(Energy.PrimaryHeatingType3_2)
        SQLCommand = SQLCommand & ", PrimaryHeatingType4_2 = " & sqlText(Energy.PrimaryHeatingType4_2)
        SQLCommand = SQLCommand & ", PrimaryHeatingControlType_2 = " & sqlText(Energy.PrimaryHeatingControlType_2)
        SQLCommand = SQLCommand & ", PrimaryHeatingEmitterType_2 = " & sqlText(Energy.PrimaryHeatingEmitterType_2)
        ' FlueType_2 and FanAssistedPresent_2 mirror FlueType and FanAssistedPresent, not the
        ' underscore pair. _FlueType_2 and _FanAssisted_2 are written separately below.
        SQLCommand = SQLCommand & ", FlueType_2 = " & sqlText(Energy.FlueType_2)
        SQLCommand = SQLCommand & ", FanAssistedPresent_2 = " & BooleanToInt(Energy.FanAssistedPresent_2)
        ' BoilerDHWOnly_2 and HeatingSeparate are flags without a matching column in the first
        ' heating set. BoilerFraction_2 is a bare number.
        SQLCommand = SQLCommand & ", BoilerDHWOnly_2 = " & BooleanToInt(Energy.BoilerDHWOnly_2)
        SQLCommand = SQLCommand & ", BoilerFraction_2 = " & Energy.BoilerFraction_2
        SQLCommand = SQLCommand & ", HeatingSeparate = " & BooleanToInt(Energy.HeatingSeparate)
        ' Only the primary heating, primary fuel and controls codes, plus BoilerCode_2, have _2
        ' versions, all appended bare like their first-set counterparts.
        SQLCommand = SQLCommand & ", HeatingCodePrimary_2 = " & Energy.HeatingCodePrimary_2
        SQLCommand = SQLCommand & ", FuelCodePrimary_2 = " & Energy.FuelCodePrimary_2
        SQLCommand = SQLCommand & ", HeatingCodeControls_2 = " & Energy.HeatingCodeControls_2
        SQLCommand = SQLCommand & ", BoilerCode_2 = " & Energy.BoilerCode_2
        SQLCommand = SQLCommand & ", PrimaryHeatingGroup_2 = " & Energy.PrimaryHeatingGroup_2
        SQLCommand = SQLCommand & ", AutoFanAssisted_2 = " & BooleanToInt(Energy.AutoFanAssisted_2)
        SQLCommand = SQLCommand & ", NoOfWarmAir_2 = " & Energy.NoOfWarmAir_2
        SQLCommand = SQLCommand & ", CondensingBoiler_2 = " & BooleanToInt(Energy.CondensingBoiler_2)
        ' The _Store columns of the second set use the same wrappers as the first. Type,
        ' insulation type, last year of manufacture and main type go through sqlText, while
        ' _StoreVolume_2 and _StoreInsulationThickness_2 are bare.
        SQLCommand = SQLCommand & ", _StoreType_2 = " & sqlText(Energy._StoreType_2)
        SQLCommand = SQLCommand & ", _StoreVolume_2 = " & Energy._StoreVolume_2
        SQLCommand = SQLCommand & ", _StoreInsulationType_2 = " & sqlText(Energy._StoreInsulationType_2)
        SQLCommand = SQLCommand & ", _StoreInsulationThickness_2 = " & Energy._StoreInsulationThickness_2
        SQLCommand = SQLCommand & ", _LastYearOfManufacture_2 = " & sqlText(Energy._LastYearOfManufacture_2)
        SQLCommand = SQLCommand & ", _MainType_2 = " & sqlText(Energy._MainType_2)
        SQLCommand = SQLCommand & ", _AutoCombi_2 = " & BooleanToInt(Energy._AutoCombi_2)
        SQLCommand = SQLCommand & ", _StorageCombi_2 = " & BooleanToInt(Energy._StorageCombi_2)
        SQLCommand = SQLCommand & ", _Combi_2 = " & BooleanToInt(Energy._Combi_2)
        SQLCommand = SQLCommand & ", _FlueType_2 = " & sqlText(Energy._FlueType_2)
        SQLCommand = SQLCommand & ", _FanAssisted_2 = " & BooleanToInt(Energy._FanAssisted_2)
        SQLCommand = SQLCommand & ", _BoilerECase_2 = " & Energy._BoilerECase_2
        SQLCommand = SQLCommand & ", _BoilerEWater_2 = " & Energy._BoilerEWater_2
        ' Ground floor types for main and extensions 1 to 4 are written together as text, apart
        ' from the ground floor construction and insulation columns written earlier.
        SQLCommand = SQLCommand & ", GroundFloorType = " & sqlText(Energy.GroundFloorType)
        SQLCommand = SQLCommand & ", GroundFloorTypeExtension = " & sqlText(Energy.GroundFloorTypeExtension)
        SQLCommand = SQLCommand & ", GroundFloorTypeExtension2 = " & sqlText(Energy.GroundFloorTypeExtension2)
        SQLCommand = SQLCommand & ", GroundFloorTypeExtension3 = " & sqlText(Energy.GroundFloorTypeExtension3)
        SQLCommand = SQLCommand & ", GroundFloorTypeExtension4 = " & sqlText(Energy.GroundFloorTypeExtension4)
        ' The DHW-only columns form their own group. Source, fuel, charging and distribution type
        ' go through sqlText, while the efficiencies, fraction and codes are appended bare.
        SQLCommand = SQLCommand & ", DHWOnlySource = " & sqlText(Energy.DHWOnlySource)
        SQLCommand = SQLCommand & ", DHWOnlyFuel = " & sqlText(Energy.DHWOnlyFuel)
        SQLCommand = SQLCommand & ", DHWOnlyHeatEfficiency = " & Energy.DHWOnlyHeatEfficiency
        SQLCommand = SQLCommand & ", DHWOnlyFraction = " & Energy.DHWOnlyFraction
        SQLCommand = SQLCommand & ", DHWOnlyElectricalEfficiency = " & Energy.DHWOnlyElectricalEfficiency
        SQLCommand = SQLCommand & ", DHWOnlyHeatingCode = " & Energy.DHWOnlyHeatingCode
        SQLCommand = SQLCommand & ", DHWOnlyFuelCode = " & Energy.DHWOnlyFuelCode
        SQLCommand = SQLCommand & ", DHWOnlyCharging = " & sqlText(Energy.DHWOnlyCharging)
        SQLCommand = SQLCommand & ", DHWOnlyMainsDistributionType = " & sqlText(Energy.DHWOnlyMainsDistributionType)
        ' Rooms-in-roof wall insulation thickness is text for main and extensions 1 to 4, kept in
        ' one run instead of being split by extension.
        SQLCommand = SQLCommand & ", RoomsInRoofWallInsulationThicknessMain = " & sqlText(Energy.RoomsInRoofWallInsulationThicknessMain)
        SQLCommand = SQLCommand & ", RoomsInRoofWallInsulationThicknessExtension = " & sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension)
        SQLCommand = SQLCommand & ", RoomsInRoofWallInsulationThicknessExtension2 = " & sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension2)
        SQLCommand = SQLCommand & ", RoomsInRoofWallInsulationThicknessExtension3 = " & sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension3)
        SQLCommand = SQLCommand & ", RoomsInRoofWallInsulationThicknessExtension4 = " & sqlText(Energy.RoomsInRoofWallInsulationThicknessExtension4)
        ' _ServiceProvision and _HWVessel are text, and their _2 counterparts are written right
        ' after them with the same wrapper.
        SQLCommand = SQLCommand & ", _ServiceProvision = " & sqlText(Energy._ServiceProvision)
        SQLCommand = SQLCommand & ", _HWVessel = " & sqlText(Energy._HWVessel)
        SQLCommand = SQLCommand & ", _ServiceProvision_2 = " & sqlText(Energy._ServiceProvision_2)
        SQLCommand = SQLCommand & ", _HWVessel_2 = " & sqlText(Energy._HWVessel_2)
        SQLCommand = SQLCommand & ", ElectricImmersionSeparateCylinder = " & BooleanToInt(Energy.ElectricImmersionSeparateCylinder)
        ' DwellingType3 is text, separate from DwellingType1 and DwellingType2 near the top.
        ' FirstFloorType is text, like the ground floor types just above.
        SQLCommand = SQLCommand & ", DwellingType3 = " & sqlText(Energy.DwellingType3)
        SQLCommand = SQLCommand & ", FirstFloorType = " & sqlText(Energy.FirstFloorType)
        ' Comments is the one free-text column. Like every text value here, it reaches the
        ' statement only through sqlText, and nothing else in this function changes it.
        SQLCommand = SQLCommand & ", Comments = " & sqlText(Energy.Comments)
        ' CloneType is appended bare, so the property must hold a value whose string form is a
        ' numeric literal.
        SQLCommand = SQLCommand & ", CloneType = " & Energy.CloneType
        ' This is the last assignment, so the string ends with no trailing comma. A column
        ' appended after this one still needs its leading ", ", and a WHERE clause can follow the
        ' returned text directly.
        SQLCommand = SQLCommand & ", Updated = " & BooleanToInt(Energy.Updated)
        ' Return runs inside the Try, so the string is complete before the Finally block restores
        ' the culture, and the caller gets the text with the thread already back on its original
        ' culture. The returned text begins with "SAPValue = " and ends with the Updated item, and
        ' nothing trims it afterwards.
        Return SQLCommand
        Finally
            ' Putting savedCulture back keeps the switch local to this call. Without it the thread
            ' would stay on the invariant culture, and later culture-sensitive formatting or
            ' parsing on this thread, such as how numbers are shown, would change for the rest of
            ' the thread's life.
            System.Threading.Thread.CurrentThread.CurrentCulture = savedCulture
        End Try
    End Function

End Class
