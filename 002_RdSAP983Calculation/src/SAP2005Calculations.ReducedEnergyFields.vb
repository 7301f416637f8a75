' Turns one SAP2005DataReduced record into the text of an SQL column-assignment list, the "Column
' = value, Column = value" form that follows SET in an update statement. The single method reads
' the record's properties in a fixed order and appends one assignment per property to a growing
' string. For each field it picks how the value becomes text: sqlText for text fields, sqlTime for
' dates, BooleanToInt for flags, and plain concatenation for everything else. No database is
' touched here, and the returned string holds no table name, SET keyword or WHERE condition, so
' the code that runs it has to supply those around it.
Partial Public Class SAP2005Calculations

    Inherits SQLInterface

#Region "Return SQL to update data to the database"

    ''' <summary>
    ''' Returns one assignment for every column listed below, in the order written. Each column name
    ''' is a literal that is independent of the property it reads. Renaming a property leaves the
    ''' column name unchanged, and the two need not even match in case: SAPrating feeds SAPRating
    ''' and DERrating feeds DERRating. Order matters only for the comma rule described below,
    ''' because every assignment names its own column.
    ''' </summary>
    Public Function FormatReducedEnergyFields(ByVal Energy As SAP2005DataReduced) As String

        ' Starts as Nothing rather than as an empty string. VB string concatenation treats Nothing
        ' as empty, so the first += yields exactly "SAPValue = " plus the value, with nothing in
        ' front of it.
        Dim strSQL As String = Nothing
        'sqlType functions take care of formatting
        strSQL += "SAPValue = " & Energy.SAPValue
        ' Every line after the first starts with ", " and the first line has no separator, so the
        ' result never begins or ends with a comma. For example, if SAPValue were 65 and SAPrating
        ' 70, the string would read "SAPValue = 65, SAPRating = 70" at this point. A new first
        ' entry would need the leading comma moved off the line it displaces.
        strSQL += ", SAPRating = " & Energy.SAPrating
        ' SAPBand goes through sqlText, while the value and rating on either side are appended
        ' bare. The choice of helper is the only formatting a value gets in this method, so a new
        ' field must be matched to the helper used for fields of the same kind.
        strSQL += ", SAPBand = " & sqlText(Energy.SAPBand)
        strSQL += ", EIValue = " & Energy.EIValue
        strSQL += ", EIRating = " & Energy.EIRating
        strSQL += ", EIBand = " & sqlText(Energy.EIBand)
        ' DER and TER follow the same value-and-rating pattern as SAP and EI but have no band
        ' column, so nothing here passes through sqlText.
        strSQL += ", DERValue = " & Energy.DERValue
        strSQL += ", DERRating = " & Energy.DERrating
        strSQL += ", TERValue = " & Energy.TERValue
        strSQL += ", TERRating = " & Energy.TERRating
        strSQL += ", EnergyCost = " & Energy.EnergyCost
        strSQL += ", PrimaryEnergy = " & Energy.PrimaryEnergy
        strSQL += ", PrimaryEnergyM2 = " & Energy.PrimaryEnergyM2
        strSQL += ", CO2emissions = " & Energy.CO2Emissions
        strSQL += ", SAPversion = " & sqlText(Energy.SAPversion)
        strSQL += ", SAPsystem = " & sqlText(Energy.SAPSystem)
        ' SurveyDate is the first of three date fields, with BoilerDatabaseDate and EDDate, and
        ' all three go through sqlTime. A date concatenated directly with & would instead come out
        ' in VB's default date text.
        strSQL += ", SurveyDate = " & sqlTime(Energy.SurveyDate)
        strSQL += ", Competency = " & sqlText(Energy.Competency)
        strSQL += ", DwellingType1 = " & sqlText(Energy.DwellingType1)
        strSQL += ", DwellingType2 = " & sqlText(Energy.DwellingType2)
        strSQL += ", Region = " & sqlText(Energy.Region)
        strSQL += ", AgeBandMain = " & sqlText(Energy.AgeBandMain)
        strSQL += ", AgeBandExtension = " & sqlText(Energy.AgeBandExtension)
        strSQL += ", AgeBandExtension2 = " & sqlText(Energy.AgeBandExtension2)
        strSQL += ", AgeBandRoof = " & sqlText(Energy.AgeBandRoof)
        strSQL += ", NoOfStoreys = " & Energy.NoOfStoreys
        strSQL += ", NoOfOpenChimneys = " & Energy.NoOfOpenChimneys
        strSQL += ", NoOfRooms = " & Energy.NoOfRooms
        strSQL += ", NoOfStoreysExtension = " & Energy.NoOfStoreysExtension
        strSQL += ", NoOfStoreysExtension2 = " & Energy.NoOfStoreysExtension2
        ' Appending a Boolean with & would write the word True or False into the statement, so
        ' every flag column in this list goes through BooleanToInt instead. BasementPresent is the
        ' first of these.
        strSQL += ", BasementPresent = " & BooleanToInt(Energy.BasementPresent)
        strSQL += ", ConservatoryPresent = " & BooleanToInt(Energy.ConservatoryPresent)
        strSQL += ", VentilationType = " & sqlText(Energy.VentilationType)
        strSQL += ", LELPercentage = " & Energy.LELPercentage
        strSQL += ", PVPresent = " & BooleanToInt(Energy.PVPresent)
        strSQL += ", PVPercentage = " & Energy.PVPercentage
        strSQL += ", WallConstructionMain = " & sqlText(Energy.WallConstructionMain)
        strSQL += ", WallInsulationMain = " & sqlText(Energy.WallInsulationMain)
        strSQL += ", WallConstructionExtension = " & sqlText(Energy.WallConstructionExtension)
        strSQL += ", WallInsulationExtension = " & sqlText(Energy.WallInsulationExtension)
        strSQL += ", WallConstructionExtension2 = " & sqlText(Energy.WallConstructionExtension2)
        strSQL += ", WallInsulationExtension2 = " & sqlText(Energy.WallInsulationExtension2)
        strSQL += ", WallLocationAlt = " & sqlText(Energy.WallLocationAlt)
        strSQL += ", WallConstructionAlt = " & sqlText(Energy.WallConstructionAlt)
        strSQL += ", WallInsulationAlt = " & sqlText(Energy.WallInsulationAlt)
        ' WallAreaAlt is the only alternative-wall field appended bare; the location, construction
        ' and insulation before it all go through sqlText.
        strSQL += ", WallAreaAlt = " & Energy.WallAreaAlt
        ' WindowAreaMain goes through sqlText, unlike WindowArea1 to WindowArea12 further down,
        ' which are appended bare. The roof insulation thicknesses, CylinderSize and
        ' ConservatoryHeight are also sent through sqlText even though their names read like
        ' measurements. Moving a field from one group to the other changes the text written for
        ' its column.
        strSQL += ", WindowAreaMain = " & sqlText(Energy.WindowAreaMain)
        strSQL += ", DoubleGlazingPercentageMain = " & Energy.DoubleGlazingPercentageMain
        strSQL += ", DoubleGlazingInstalledMain = " & sqlText(Energy.DoubleGlazingInstalledMain)
        ' The numbered window columns come in four runs of twelve: locations, types, areas, then
        ' rooflight flags. The same suffix ties the four columns of a number together, so adding a
        ' thirteenth number means adding a line to each of the four runs.
        strSQL += ", WindowLocation1 = " & sqlText(Energy.WindowLocation1)
        strSQL += ", WindowLocation2 = " & sqlText(Energy.WindowLocation2)
        strSQL += ", WindowLocation3 = " & sqlText(Energy.WindowLocation3)
        strSQL += ", WindowLocation4 = " & sqlText(Energy.WindowLocation4)
        strSQL += ", WindowLocation5 = " & sqlText(Energy.WindowLocation5)
        strSQL += ", WindowLocation6 = " & sqlText(Energy.WindowLocation6)
        strSQL += ", WindowLocation7 = " & sqlText(Energy.WindowLocation7)
        strSQL += ", WindowLocation8 = " & sqlText(Energy.WindowLocation8)
        strSQL += ", WindowLocation9 = " & sqlText(Energy.WindowLocation9)
        strSQL += ", WindowLocation10 = " & sqlText(Energy.WindowLocation10)
        strSQL += ", WindowLocation11 = " & sqlText(Energy.WindowLocation11)
        strSQL += ", WindowLocation12 = " & sqlText(Energy.WindowLocation12)
        strSQL += ", WindowType1 = " & sqlText(Energy.WindowType1)
        strSQL += ", WindowType2 = " & sqlText(Energy.WindowType2)
        strSQL += ", WindowType3 = " & sqlText(Energy.WindowType3)
        strSQL += ", WindowType4 = " & sqlText(Energy.WindowType4)
        strSQL += ", WindowType5 = " & sqlText(Energy.WindowType5)
        strSQL += ", WindowType6 = " & sqlText(Energy.WindowType6)
        strSQL += ", WindowType7 = " & sqlText(Energy.WindowType7)
        strSQL += ", WindowType8 = " & sqlText(Energy.WindowType8)
        strSQL += ", WindowType9 = " & sqlText(Energy.WindowType9)
        strSQL += ", WindowType10 = " & sqlText(Energy.WindowType10)
        strSQL += ", WindowType11 = " & sqlText(Energy.WindowType11)
        strSQL += ", WindowType12 = " & sqlText(Energy.WindowType12)
        ' The window areas are appended bare, unlike the locations and types just above. Each area
        ' is written as whatever text its value converts to.
        strSQL += ", WindowArea1 = " & Energy.WindowArea1
        strSQL += ", WindowArea2 = " & Energy.WindowArea2
        strSQL += ", WindowArea3 = " & Energy.WindowArea3
        strSQL += ", WindowArea4 = " & Energy.WindowArea4
        strSQL += ", WindowArea5 = " & Energy.WindowArea5
        strSQL += ", WindowArea6 = " & Energy.WindowArea6
        strSQL += ", WindowArea7 = " & Energy.WindowArea7
        strSQL += ", WindowArea8 = " & Energy.WindowArea8
        strSQL += ", WindowArea9 = " & Energy.WindowArea9
        strSQL += ", WindowArea10 = " & Energy.WindowArea10
        strSQL += ", WindowArea11 = " & Energy.WindowArea11
        strSQL += ", WindowArea12 = " & Energy.WindowArea12
        ' The rooflight flags use BooleanToInt, the same as the other flag columns, and stay
        ' numbered in step with the location, type and area runs above.
        strSQL += ", Rooflight1 = " & BooleanToInt(Energy.Rooflight1)
        strSQL += ", Rooflight2 = " & BooleanToInt(Energy.Rooflight2)
        strSQL += ", Rooflight3 = " & BooleanToInt(Energy.Rooflight3)
        strSQL += ", Rooflight4 = " & BooleanToInt(Energy.Rooflight4)
        strSQL += ", Rooflight5 = " & BooleanToInt(Energy.Rooflight5)
        strSQL += ", Rooflight6 = " & BooleanToInt(Energy.Rooflight6)
        strSQL += ", Rooflight7 = " & BooleanToInt(Energy.Rooflight7)
        strSQL += ", Rooflight8 = " & BooleanToInt(Energy.Rooflight8)
        strSQL += ", Rooflight9 = " & BooleanToInt(Energy.Rooflight9)
        strSQL += ", Rooflight10 = " & BooleanToInt(Energy.Rooflight10)
        strSQL += ", Rooflight11 = " & BooleanToInt(Energy.Rooflight11)
        strSQL += ", Rooflight12 = " & BooleanToInt(Energy.Rooflight12)
        ' The roof fields come in construction, insulation type and insulation thickness triples
        ' for the main part, the extension and the second extension. All nine go through sqlText.
        strSQL += ", RoofConstructionMain = " & sqlText(Energy.RoofConstructionMain)
        strSQL += ", RoofInsulationTypeMain = " & sqlText(Energy.RoofInsulationTypeMain)
        strSQL += ", RoofInsulationThicknessMain = " & sqlText(Energy.RoofInsulationThicknessMain)
        strSQL += ", RoofConstructionExtension = " & sqlText(Energy.RoofConstructionExtension)
        strSQL += ", RoofInsulationTypeExtension = " & sqlText(Energy.RoofInsulationTypeExtension)
        strSQL += ", RoofInsulationThicknessExtension = " & sqlText(Energy.RoofInsulationThicknessExtension)
        strSQL += ", RoofConstructionExtension2 = " & sqlText(Energy.RoofConstructionExtension2)
        strSQL += ", RoofInsulationTypeExtension2 = " & sqlText(Energy.RoofInsulationTypeExtension2)
        strSQL += ", RoofInsulationThicknessExtension2 = " & sqlText(Energy.RoofInsulationThicknessExtension2)
        ' DimensionType is written as text ahead of the floor measurements. The measurements
        ' themselves are all appended bare.
        strSQL += ", DimensionType = " & sqlText(Energy.DimensionType)
        ' The main dwelling's floor measurements run basement, ground, then first through seventh,
        ' each storey as area, height, perimeter. That makes nine storeys and twenty-seven lines,
        ' which end with RoofFloorArea.
        strSQL += ", BasementFloorArea = " & Energy.BasementFloorArea
        strSQL += ", BasementFloorHeight = " & Energy.BasementFloorHeight
        strSQL += ", BasementFloorPerimeter = " & Energy.BasementFloorPerimeter
        strSQL += ", GroundFloorArea = " & Energy.GroundFloorArea
        strSQL += ", GroundFloorHeight = " & Energy.GroundFloorHeight
        strSQL += ", GroundFloorPerimeter = " & Energy.GroundFloorPerimeter
        strSQL += ", FirstFloorArea = " & Energy.FirstFloorArea
        strSQL += ", FirstFloorHeight = " & Energy.FirstFloorHeight
        strSQL += ", FirstFloorPerimeter = " & Energy.FirstFloorPerimeter
        strSQL += ", SecondFloorArea = " & Energy.SecondFloorArea
        strSQL += ", SecondFloorHeight = " & Energy.SecondFloorHeight
        strSQL += ", SecondFloorPerimeter = " & Energy.SecondFloorPerimeter
        strSQL += ", ThirdFloorArea = " & Energy.ThirdFloorArea
        strSQL += ", ThirdFloorHeight = " & Energy.ThirdFloorHeight
        strSQL += ", ThirdFloorPerimeter = " & Energy.ThirdFloorPerimeter
        strSQL += ", FourthFloorArea = " & Energy.FourthFloorArea
        strSQL += ", FourthFloorHeight = " & Energy.FourthFloorHeight
        strSQL += ", FourthFloorPerimeter = " & Energy.FourthFloorPerimeter
        strSQL += ", FifthFloorArea = " & Energy.FifthFloorArea
        strSQL += ", FifthFloorHeight = " & Energy.FifthFloorHeight
        strSQL += ", FifthFloorPerimeter = " & Energy.FifthFloorPerimeter
        strSQL += ", SixthFloorArea = " & Energy.SixthFloorArea
        strSQL += ", SixthFloorHeight = " & Energy.SixthFloorHeight
        strSQL += ", SixthFloorPerimeter = " & Energy.SixthFloorPerimeter
        strSQL += ", SeventhFloorArea = " & Energy.SeventhFloorArea
        strSQL += ", SeventhFloorHeight = " & Energy.SeventhFloorHeight
        strSQL += ", SeventhFloorPerimeter = " & Energy.SeventhFloorPerimeter
        ' RoofFloorArea has only an area and no height or perimeter. The matching roof areas for
        ' the extensions are written much later, after NoOfHeatedRooms.
        strSQL += ", RoofFloorArea = " & Energy.RoofFloorArea
        ' The extension block has no basement, only ground through seventh, giving eight storeys
        ' times three fields, or twenty-four lines. The second extension block that follows
        ' repeats the same pattern with the suffix Extension2.
        strSQL += ", GroundFloorAreaExtension = " & Energy.GroundFloorAreaExtension
        strSQL += ", GroundFloorHeightExtension = " & Energy.GroundFloorHeightExtension
        strSQL += ", GroundFloorPerimeterExtension = " & Energy.GroundFloorPerimeterExtension
        strSQL += ", FirstFloorAreaExtension = " & Energy.FirstFloorAreaExtension
        strSQL += ", FirstFloorHeightExtension = " & Energy.FirstFloorHeightExtension
        strSQL += ", FirstFloorPerimeterExtension = " & Energy.FirstFloorPerimeterExtension
        strSQL += ", SecondFloorAreaExtension = " & Energy.SecondFloorAreaExtension
        strSQL += ", SecondFloorHeightExtension = " & Energy.SecondFloorHeightExtension
        strSQL += ", SecondFloorPerimeterExtension = " & Energy.SecondFloorPerimeterExtension
        strSQL += ", ThirdFloorAreaExtension = " & Energy.ThirdFloorAreaExtension
        strSQL += ", ThirdFloorHeightExtension = " & Energy.ThirdFloorHeightExtension
        strSQL += ", ThirdFloorPerimeterExtension = " & Energy.ThirdFloorPerimeterExtension
        strSQL += ", FourthFloorAreaExtension = " & Energy.FourthFloorAreaExtension
        strSQL += ", FourthFloorHeightExtension = " & Energy.FourthFloorHeightExtension
        strSQL += ", FourthFloorPerimeterExtension = " & Energy.FourthFloorPerimeterExtension
        strSQL += ", FifthFloorAreaExtension = " & Energy.FifthFloorAreaExtension
        strSQL += ", FifthFloorHeightExtension = " & Energy.FifthFloorHeightExtension
        strSQL += ", FifthFloorPerimeterExtension = " & Energy.FifthFloorPerimeterExtension
        strSQL += ", SixthFloorAreaExtension = " & Energy.SixthFloorAreaExtension
        strSQL += ", SixthFloorHeightExtension = " & Energy.SixthFloorHeightExtension
        strSQL += ", SixthFloorPerimeterExtension = " & Energy.SixthFloorPerimeterExtension
        strSQL += ", SeventhFloorAreaExtension = " & Energy.SeventhFloorAreaExtension
        strSQL += ", SeventhFloorHeightExtension = " & Energy.SeventhFloorHeightExtension
        strSQL += ", SeventhFloorPerimeterExtension = " & Energy.SeventhFloorPerimeterExtension
        ' The second extension mirrors the extension block line for line. Adding a storey field to
        ' one block needs the same line in the other to keep the column sets parallel.
        strSQL += ", GroundFloorAreaExtension2 = " & Energy.GroundFloorAreaExtension2
        strSQL += ", GroundFloorHeightExtension2 = " & Energy.GroundFloorHeightExtension2
        strSQL += ", GroundFloorPerimeterExtension2 = " & Energy.GroundFloorPerimeterExtension2
        strSQL += ", FirstFloorAreaExtension2 = " & Energy.FirstFloorAreaExtension2
        strSQL += ", FirstFloorHeightExtension2 = " & Energy.FirstFloorHeightExtension2
        strSQL += ", FirstFloorPerimeterExtension2 = " & Energy.FirstFloorPerimeterExtension2
        strSQL += ", SecondFloorAreaExtension2 = " & Energy.SecondFloorAreaExtension2
        strSQL += ", SecondFloorHeightExtension2 = " & Energy.SecondFloorHeightExtension2
        strSQL += ", SecondFloorPerimeterExtension2 = " & Energy.SecondFloorPerimeterExtension2
        strSQL += ", ThirdFloorAreaExtension2 = " & Energy.ThirdFloorAreaExtension2
        strSQL += ", ThirdFloorHeightExtension2 = " & Energy.ThirdFloorHeightExtension2
        strSQL += ", ThirdFloorPerimeterExtension2 = " & Energy.ThirdFloorPerimeterExtension2
        strSQL += ", FourthFloorAreaExtension2 = " & Energy.FourthFloorAreaExtension2
        strSQL += ", FourthFloorHeightExtension2 = " & Energy.FourthFloorHeightExtension2
        strSQL += ", FourthFloorPerimeterExtension2 = " & Energy.FourthFloorPerimeterExtension2
        strSQL += ", FifthFloorAreaExtension2 = " & Energy.FifthFloorAreaExtension2
        strSQL += ", FifthFloorHeightExtension2 = " & Energy.FifthFloorHeightExtension2
        strSQL += ", FifthFloorPerimeterExtension2 = " & Energy.FifthFloorPerimeterExtension2
        strSQL += ", SixthFloorAreaExtension2 = " & Energy.SixthFloorAreaExtension2
        strSQL += ", SixthFloorHeightExtension2 = " & Energy.SixthFloorHeightExtension2
        strSQL += ", SixthFloorPerimeterExtension2 = " & Energy.SixthFloorPerimeterExtension2
        strSQL += ", SeventhFloorAreaExtension2 = " & Energy.SeventhFloorAreaExtension2
        strSQL += ", SeventhFloorHeightExtension2 = " & Energy.SeventhFloorHeightExtension2
        strSQL += ", SeventhFloorPerimeterExtension2 = " & Energy.SeventhFloorPerimeterExtension2
        ' The conservatory fields use three different treatments across four consecutive columns:
        ' area and perimeter bare, height through sqlText, and the double-glazed flag through
        ' BooleanToInt.
        strSQL += ", ConservatoryArea = " & Energy.ConservatoryArea
        strSQL += ", ConservatoryPerimeter = " & Energy.ConservatoryPerimeter
        strSQL += ", ConservatoryHeight = " & sqlText(Energy.ConservatoryHeight)
        strSQL += ", ConservatoryDoubleGlazed = " & BooleanToInt(Energy.ConservatoryDoubleGlazed)
        ' Among the block fields, the corridor type and floor type are text, while the wall
        ' length, floor level and number of storeys are appended bare.
        strSQL += ", BlockCorridorType = " & sqlText(Energy.BlockCorridorType)
        strSQL += ", BlockWallLength = " & Energy.BlockWallLength
        strSQL += ", BlockFloorLevel = " & Energy.BlockFloorLevel
        strSQL += ", BlockNoOfStoreys = " & Energy.BlockNoOfStoreys
        strSQL += ", BlockFloorType = " & sqlText(Energy.BlockFloorType)
        ' The heating descriptions are written as text. BoilerEfficiency, a few lines down, is the
        ' first heating field appended bare.
        strSQL += ", PrimaryHeatingType1 = " & sqlText(Energy.PrimaryHeatingType1)
        strSQL += ", PrimaryHeatingType2 = " & sqlText(Energy.PrimaryHeatingType2)
        strSQL += ", CHPFuel = " & sqlText(Energy.CHPFuel)
        strSQL += ", BoilerSelect = " & sqlText(Energy.BoilerSelect)
        strSQL += ", BoilerManufacturer = " & sqlText(Energy.BoilerManufacturer)
        strSQL += ", BoilerModel = " & sqlText(Energy.BoilerModel)
        strSQL += ", BoilerVersion = " & sqlText(Energy.BoilerVersion)
        strSQL += ", BoilerEfficiency = " & Energy.BoilerEfficiency
        strSQL += ", PrimaryHeatingType3 = " & sqlText(Energy.PrimaryHeatingType3)
        strSQL += ", PrimaryHeatingType4 = " & sqlText(Energy.PrimaryHeatingType4)
        strSQL += ", PrimaryHeatingEmitterType = " & sqlText(Energy.PrimaryHeatingEmitterType)
        strSQL += ", MainsGasAvailable = " & BooleanToInt(Energy.MainsGasAvailable)
        strSQL += ", MainsDistributionType = " & sqlText(Energy.MainsDistributionType)
        ' The CHP fraction and efficiencies are appended bare. They come after
        ' MainsDistributionType, even though CHPFuel was written several lines earlier.
        strSQL += ", CHPfraction = " & Energy.CHPfraction
        strSQL += ", CHPElectricalEfficiency = " & Energy.CHPElectricalEfficiency
        strSQL += ", CHPHeatEfficiency = " & Energy.CHPHeatEfficiency
        strSQL += ", PrimaryHeatingControlType = " & sqlText(Energy.PrimaryHeatingControlType)
        strSQL += ", SecondaryHeatingType1 = " & sqlText(Energy.SecondaryHeatingType1)
        strSQL += ", SecondaryHeatingType2 = " & sqlText(Energy.SecondaryHeatingType2)
        strSQL += ", WaterHeatingType = " & sqlText(Energy.WaterHeatingType)
        strSQL += ", CylinderSize = " & sqlText(Energy.CylinderSize)
        strSQL += ", CylinderInsulationType = " & sqlText(Energy.CylinderInsulationType)
        strSQL += ", CylinderInsulationThickness = " & sqlText(Energy.CylinderInsulationThickness)
        strSQL += ", CylinderStatPresent = " & BooleanToInt(Energy.CylinderStatPresent)
        strSQL += ", SolarHeatingPresent = " & BooleanToInt(Energy.SolarHeatingPresent)
        ' The boiler database is described by three columns, each with a different treatment: the
        ' version through sqlText, the date through sqlTime, and the code bare.
        strSQL += ", BoilerDatabaseVersion = " & sqlText(Energy.BoilerDatabaseVersion)
        strSQL += ", BoilerDatabaseDate = " & sqlTime(Energy.BoilerDatabaseDate)
        strSQL += ", BoilerCode = " & Energy.BoilerCode
        strSQL += ", AutoFanAssisted = " & BooleanToInt(Energy.AutoFanAssisted)
        strSQL += ", NoOfWarmAir = " & Energy.NoOfWarmAir
        strSQL += ", PrimaryHeatingGroup = " & Energy.PrimaryHeatingGroup
        strSQL += ", CondensingBoiler = " & BooleanToInt(Energy.CondensingBoiler)
        ' The primary, secondary and water heating codes are appended bare, each paired with a
        ' fuel code. HeatingCodeControls sits between them with no fuel partner.
        strSQL += ", HeatingCodePrimary = " & Energy.HeatingCodePrimary
        strSQL += ", FuelCodePrimary = " & Energy.FuelCodePrimary
        strSQL += ", HeatingCodeControls = " & Energy.HeatingCodeControls
        strSQL += ", HeatingCodeSecondary = " & Energy.HeatingCodeSecondary
        strSQL += ", FuelCodeSecondary = " & Energy.FuelCodeSecondary
        strSQL += ", HeatingCodeWater = " & Energy.HeatingCodeWater
        strSQL += ", FuelCodeWater = " & Energy.FuelCodeWater
        strSQL += ", WaterHeatingFuel = " & sqlText(Energy.WaterHeatingFuel)
        ' The column names here keep the leading underscore exactly as the properties have it.
        ' _StoreVolume and _StoreInsulationThickness are appended bare, while the other store
        ' fields go through sqlText.
        strSQL += ", _StoreType = " & sqlText(Energy._StoreType)
        strSQL += ", _StoreVolume = " & Energy._StoreVolume
        strSQL += ", _StoreInsulationType = " & sqlText(Energy._StoreInsulationType)
        strSQL += ", _StoreInsulationThickness = " & Energy._StoreInsulationThickness
        strSQL += ", _LastYearOfManufacture = " & sqlText(Energy._LastYearOfManufacture)
        strSQL += ", _MainType = " & sqlText(Energy._MainType)
        ' The three combi flags each go through BooleanToInt into their own column. None of them
        ' is derived from another here.
        strSQL += ", _AutoCombi = " & BooleanToInt(Energy._AutoCombi)
        strSQL += ", _StorageCombi = " & BooleanToInt(Energy._StorageCombi)
        strSQL += ", _Combi = " & BooleanToInt(Energy._Combi)
        strSQL += ", _FlueType = " & sqlText(Energy._FlueType)
        strSQL += ", _FanAssisted = " & BooleanToInt(Energy._FanAssisted)
        ' FlueType and FanAssistedPresent are written in addition to _FlueType and _FanAssisted
        ' just above. Each of the four properties fills its own column.
        strSQL += ", FlueType = " & sqlText(Energy.FlueType)
        strSQL += ", FanAssistedPresent = " & BooleanToInt(Energy.FanAssistedPresent)
        strSQL += ", MeterType = " & sqlText(Energy.MeterType)
        strSQL += ", NoOfHeatedRooms = " & Energy.NoOfHeatedRooms
        ' These roof age bands and roof floor areas for the extensions sit apart from the main
        ' AgeBandRoof and RoofFloorArea written earlier. Their position does not change which
        ' column gets which value, because each assignment names its column. Listing a column
        ' twice, however, would put two assignments to it in one SET clause, which most SQL
        ' databases reject.
        strSQL += ", AgeBandRoofExtension = " & sqlText(Energy.AgeBandRoofExtension)
        strSQL += ", AgeBandRoofExtension2 = " & sqlText(Energy.AgeBandRoofExtension2)
        strSQL += ", RoofFloorAreaExtension = " & Energy.RoofFloorAreaExtension
        strSQL += ", RoofFloorAreaExtension2 = " & Energy.RoofFloorAreaExtension2
        strSQL += ", TransactionType = " & sqlText(Energy.TransactionType)
        strSQL += ", ConservatoryType = " & sqlText(Energy.ConservatoryType)
        strSQL += ", TerrainType = " & sqlText(Energy.TerrainType)
        strSQL += ", WTPresent = " & BooleanToInt(Energy.WTPresent)
        ' All floor insulation and construction fields in this run are text. Only the ground floor
        ' has a construction column for every part of the dwelling.
        strSQL += ", BasementFloorInsulation = " & sqlText(Energy.BasementFloorInsulation)
        strSQL += ", GroundFloorConstruction = " & sqlText(Energy.GroundFloorConstruction)
        strSQL += ", GroundFloorInsulation = " & sqlText(Energy.GroundFloorInsulation)
        strSQL += ", FirstFloorInsulation = " & sqlText(Energy.FirstFloorInsulation)
        strSQL += ", GroundFloorConstructionExtension = " & sqlText(Energy.GroundFloorConstructionExtension)
        strSQL += ", GroundFloorInsulationExtension = " & sqlText(Energy.GroundFloorInsulationExtension)
        strSQL += ", GroundFloorConstructionExtension2 = " & sqlText(Energy.GroundFloorConstructionExtension2)
        strSQL += ", GroundFloorInsulationExtension2 = " & sqlText(Energy.GroundFloorInsulationExtension2)
        strSQL += ", RoomsInRoofInsulationTypeMain = " & sqlText(Energy.RoomsInRoofInsulationTypeMain)
        strSQL += ", RoomsInRoofInsulationThicknessMain = " & sqlText(Energy.RoomsInRoofInsulationThicknessMain)
        strSQL += ", RoomsInRoofInsulationTypeExtension = " & sqlText(Energy.RoomsInRoofInsulationTypeExtension)
        strSQL += ", RoomsInRoofInsulationThicknessExtension = " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension)
        strSQL += ", RoomsInRoofInsulationTypeExtension2 = " & sqlText(Energy.RoomsInRoofInsulationTypeExtension2)
        strSQL += ", RoomsInRoofInsulationThicknessExtension2 = " & sqlText(Energy.RoomsInRoofInsulationThicknessExtension2)
        ' DoubleGlazingTypeMain is text, while DoubleGlazingMultipleMain and the roof access and
        ' extra insulation flags after it go through BooleanToInt.
        strSQL += ", DoubleGlazingTypeMain = " & sqlText(Energy.DoubleGlazingTypeMain)
        strSQL += ", DoubleGlazingMultipleMain = " & BooleanToInt(Energy.DoubleGlazingMultipleMain)
        strSQL += ", RoofAccessMain = " & BooleanToInt(Energy.RoofAccessMain)
        strSQL += ", RoofAccessExtension = " & BooleanToInt(Energy.RoofAccessExtension)
        strSQL += ", RoofAccessExtension2 = " & BooleanToInt(Energy.RoofAccessExtension2)
        strSQL += ", RoofInsulationExtraMain = " & BooleanToInt(Energy.RoofInsulationExtraMain)
        strSQL += ", RoofInsulationExtraExtension = " & BooleanToInt(Energy.RoofInsulationExtraExtension)
        strSQL += ", RoofInsulationExtraExtension2 = " & BooleanToInt(Energy.RoofInsulationExtraExtension2)
        ' The Welsh and Scottish markers are flags and are converted the same way as every other
        ' flag in the list.
        strSQL += ", WelshEPC = " & BooleanToInt(Energy.WelshEPC)
        strSQL += ", ScotlandCR = " & BooleanToInt(Energy.ScotlandCR)
        strSQL += ", ScotlandER = " & BooleanToInt(Energy.ScotlandER)
        ' The RDSAP variants are separate columns from PrimaryHeatingType2 and WaterHeatingType
        ' written earlier. Both pairs are filled from their own properties.
        strSQL += ", PrimaryHeatingType2RDSAP = " & sqlText(Energy.PrimaryHeatingType2RDSAP)
        strSQL += ", WaterHeatingTypeRDSAP = " & sqlText(Energy.WaterHeatingTypeRDSAP)
        ' Every insulation evidence field, for walls, floors, roofs and rooms in roof, is passed
        ' through sqlText.
        strSQL += ", WallInsulationEvidenceMain = " & sqlText(Energy.WallInsulationEvidenceMain)
        strSQL += ", WallInsulationEvidenceExtension = " & sqlText(Energy.WallInsulationEvidenceExtension)
        strSQL += ", WallInsulationEvidenceExtension2 = " & sqlText(Energy.WallInsulationEvidenceExtension2)
        strSQL += ", WallInsulationEvidenceAlt = " & sqlText(Energy.WallInsulationEvidenceAlt)
        strSQL += ", BasementFloorInsulationEvidence = " & sqlText(Energy.BasementFloorInsulationEvidence)
        strSQL += ", GroundFloorInsulationEvidence = " & sqlText(Energy.GroundFloorInsulationEvidence)
        strSQL += ", FirstFloorInsulationEvidence = " & sqlText(Energy.FirstFloorInsulationEvidence)
        strSQL += ", GroundFloorInsulationEvidenceExtension = " & sqlText(Energy.GroundFloorInsulationEvidenceExtension)
        strSQL += ", GroundFloorInsulationEvidenceExtension2 = " & sqlText(Energy.GroundFloorInsulationEvidenceExtension2)
        strSQL += ", RoofInsulationEvidenceMain = " & sqlText(Energy.RoofInsulationEvidenceMain)
        strSQL += ", RoofInsulationEvidenceExtension = " & sqlText(Energy.RoofInsulationEvidenceExtension)
        strSQL += ", RoofInsulationEvidenceExtension2 = " & sqlText(Energy.RoofInsulationEvidenceExtension2)
        strSQL += ", RoomsInRoofInsulationEvidenceMain = " & sqlText(Energy.RoomsInRoofInsulationEvidenceMain)
        strSQL += ", RoomsInRoofInsulationEvidenceExtension = " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension)
        strSQL += ", RoomsInRoofInsulationEvidenceExtension2 = " & sqlText(Energy.RoomsInRoofInsulationEvidenceExtension2)
        ' EDVersion is text and EDDate is a date. They follow the same split as the boiler
        ' database version and date above.
        strSQL += ", EDVersion = " & sqlText(Energy.EDVersion)
        strSQL += ", EDDate = " & sqlTime(Energy.EDDate)
        ' RPD and Addenda1 to Addenda10 are appended bare, so each is written as its value's
        ' default text.
        strSQL += ", RPD = " & Energy.RPD
        strSQL += ", Addenda1 = " & Energy.Addenda1
        strSQL += ", Addenda2 = " & Energy.Addenda2
        strSQL += ", Addenda3 = " & Energy.Addenda3
        strSQL += ", Addenda4 = " & Energy.Addenda4
        strSQL += ", Addenda5 = " & Energy.Addenda5
        strSQL += ", Addenda6 = " & Energy.Addenda6
        strSQL += ", Addenda7 = " & Energy.Addenda7
        strSQL += ", Addenda8 = " & Energy.Addenda8
        strSQL += ", Addenda9 = " & Energy.Addenda9
        strSQL += ", Addenda10 = " & Energy.Addenda10
        ' _BoilerECase and _BoilerEWater are the last two assignments. The final one carries no
        ' trailing comma, so a new column can be added after it as another line that starts with
        ' ", ".
        strSQL += ", _BoilerECase = " & Energy._BoilerECase
        strSQL += ", _BoilerEWater = " & Energy._BoilerEWater
        ' The first append always runs, so the returned string is never Nothing. It starts with
        ' the SAPValue assignment and ends with the _BoilerEWater one.
        Return strSQL

    End Function

#End Region

End Class
