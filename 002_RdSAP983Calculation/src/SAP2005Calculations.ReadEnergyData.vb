Imports System.Data.SqlClient

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' Copies the reader's current row into Energy, one field per column, each column looked up by
    ''' name. The caller must already have called Read and got True. Reading with no current row
    ''' throws InvalidOperationException. The caller also keeps the reader: nothing here advances,
    ''' checks or closes it. A column name missing from the result set throws
    ''' IndexOutOfRangeException, so any column added here must also be added to the query that
    ''' opened the reader. There is no error handling. If any read or conversion throws, the fields
    ''' already assigned keep their new values and the rest keep whatever Energy held before, so the
    ''' caller must not use a partly filled Energy. Energy is passed ByRef, which is what carries
    ''' the changes back if SAP2005Data is a value type.
    ''' </summary>
    Public Sub ReadEnergyData(ByVal drEnergy As SqlDataReader, ByRef Energy As SAP2005Data)

        ' Every line assigns the reader's Object value straight to a typed field, which compiles
        ' only with Option Strict Off. Turning it on makes each line an error until it gets an
        ' explicit conversion. A NULL column arrives as DBNull.Value, which cannot convert to a
        ' String, number, Boolean or Date field and throws InvalidCastException. So every column
        ' read here must be non-NULL in the stored row unless its field is typed Object. A number
        ' narrowed into an Integer field rounds half to even: a stored 2.5 becomes 2 and 3.5
        ' becomes 4. A value outside the field's range throws OverflowException. Text converted
        ' into a number or Date field is parsed with the current culture.
        Energy.SurveyDate = drEnergy("SurveyDate")

        ' The reads jump between groups, and several groups come back much later. Unless the
        ' query's SELECT list follows this exact order with each column read once, the reader
        ' needs random access. A reader opened with CommandBehavior.SequentialAccess throws
        ' InvalidOperationException when asked for a column that comes before the last one read.
        Energy.SAPversion = drEnergy("SAPversion")
        ' Each string index on the reader looks the name up again to find its column ordinal, and
        ' this method makes several hundred such lookups per row. Nothing here caches ordinals, so
        ' a caller that loops over many rows pays for every lookup on every row.
        Energy.SAPSystem = drEnergy("SAPSystem")
        Energy.BRegsRegion = drEnergy("BRegsRegion") ' Welsh or English Building Regulations
        ' SAPValue through ElementalCompliance are results saved by an earlier calculation. They
        ' are loaded exactly as stored; nothing here recomputes them or checks them against the
        ' inputs read below.
        Energy.SAPValue = drEnergy("SAPValue")
        ' SAPrating and SAPBand are separate columns and are not derived from SAPValue here. A
        ' stored band that disagrees with the stored value is passed on as it is. The EI, carbon,
        ' DER and TER groups below work the same way.
        Energy.SAPrating = drEnergy("SAPrating")
        Energy.SAPBand = drEnergy("SAPBand")

        Energy.EIValue = drEnergy("EIValue")
        Energy.EIRating = drEnergy("EIRating")
        Energy.EIBand = drEnergy("EIBand")

        Energy.CarbonValue = drEnergy("CarbonValue")
        Energy.CarbonIndex = drEnergy("CarbonIndex")

        Energy.DERValue = drEnergy("DERValue")
        Energy.DERrating = drEnergy("DERrating")

        Energy.TERValue = drEnergy("TERValue")
        Energy.TERRating = drEnergy("TERRating")

        Energy.EnergyCost = drEnergy("EnergyCost")

        Energy.PrimaryEnergy = drEnergy("PrimaryEnergy")
        Energy.PrimaryEnergyM2 = drEnergy("PrimaryEnergyM2")
        Energy.CO2Emissions = drEnergy("CO2Emissions")

        ' If this field, or any of the Present and Known flags below, is Boolean, a bit column
        ' arrives as a Boolean and is assigned directly. A numeric column converts with zero
        ' giving False and any other value giving True. A text column converts only from True,
        ' False or a numeric string.
        Energy.ElementalCompliance = drEnergy("ElementalCompliance")

        ' The member and the column have different names here, WallStructure and Structure.
        ' Renaming one side does not carry over to the other, and the same holds for
        ' _WaterHeatingFuel further down.
        Energy.WallStructure = drEnergy("Structure")  ' 1=Cavity 2=Solid   <== Screen 1 - Property description (relating to Wall height and Basement description)
        ' NoOfStoreys is copied but does not steer any read. The columns for all seven numbered
        ' floors, the roof floor and their extensions are read for every row, so a dwelling with
        ' fewer storeys still needs non-NULL values in the floor columns it does not use.
        Energy.NoOfStoreys = drEnergy("NoOfStoreys")

        ' The chimney, flue, fan and gas fire counts are copied as stored with no range check
        ' here. A negative or very large count reaches Energy unchanged unless it overflows the
        ' field's type.
        Energy.NoOfChimneys = drEnergy("NoOfChimneys")
        Energy.NoOfFlues = drEnergy("NoOfFlues")
        Energy.NoOfFansVents = drEnergy("NoOfFansVents")
        Energy.NoOfGasFires = drEnergy("NoOfGasFires")
        Energy.DraughtLobbyPresent = drEnergy("DraughtLobbyPresent")

        Energy.NoOfShelteredSides = drEnergy("NoOfShelteredSides")

        ' ------------- note: Wall Type 4 is the basement.
        Energy.WallType1Construction = drEnergy("WallType1Construction")  ' as per Wall description spreadsheet and dev spec
        Energy.WallType1Area = drEnergy("WallType1Area")
        ' Each wall U-value is loaded as stored beside its construction code and area; nothing
        ' here derives one from another.
        Energy.WallType1UValue = drEnergy("WallType1UValue")

        Energy.WallType2Construction = drEnergy("WallType2Construction")
        Energy.WallType2Area = drEnergy("WallType2Area")
        Energy.WallType2UValue = drEnergy("WallType2UValue")

        Energy.WallType3Construction = drEnergy("WallType3Construction")
        Energy.WallType3Area = drEnergy("WallType3Area")
        Energy.WallType3UValue = drEnergy("WallType3UValue")

        ' TBknown is read like any other column and does not gate what follows. All twenty TBvalue
        ' and twenty TBlength columns, plus TBYValue and its two extensions further down, are read
        ' for every row.
        Energy.TBknown = drEnergy("TBknown")
        Energy.TBtype = drEnergy("TBtype")
        Energy.TBvalue1 = drEnergy("TBvalue1")
        Energy.TBvalue2 = drEnergy("TBvalue2")
        Energy.TBvalue3 = drEnergy("TBvalue3")
        Energy.TBvalue4 = drEnergy("TBvalue4")
        Energy.TBvalue5 = drEnergy("TBvalue5")
        Energy.TBvalue6 = drEnergy("TBvalue6")
        Energy.TBvalue7 = drEnergy("TBvalue7")
        Energy.TBvalue8 = drEnergy("TBvalue8")
        Energy.TBvalue9 = drEnergy("TBvalue9")
        Energy.TBvalue10 = drEnergy("TBvalue10")
        Energy.TBvalue11 = drEnergy("TBvalue11")
        Energy.TBvalue12 = drEnergy("TBvalue12")
        Energy.TBvalue13 = drEnergy("TBvalue13")
        Energy.TBvalue14 = drEnergy("TBvalue14")
        Energy.TBvalue15 = drEnergy("TBvalue15")
        Energy.TBvalue16 = drEnergy("TBvalue16")
        Energy.TBvalue17 = drEnergy("TBvalue17")
        Energy.TBvalue18 = drEnergy("TBvalue18")
        Energy.TBvalue19 = drEnergy("TBvalue19")
        Energy.TBvalue20 = drEnergy("TBvalue20")

        ' Length slot n goes with value slot n only through the shared number in the column name.
        ' Renumbering one list without the other breaks that pairing without any error, since each
        ' read stands alone.
        Energy.TBlength1 = drEnergy("TBlength1")
        Energy.TBlength2 = drEnergy("TBlength2")
        Energy.TBlength3 = drEnergy("TBlength3")
        Energy.TBlength4 = drEnergy("TBlength4")
        Energy.TBlength5 = drEnergy("TBlength5")
        Energy.TBlength6 = drEnergy("TBlength6")
        Energy.TBlength7 = drEnergy("TBlength7")
        Energy.TBlength8 = drEnergy("TBlength8")
        Energy.TBlength9 = drEnergy("TBlength9")
        Energy.TBlength10 = drEnergy("TBlength10")
        Energy.TBlength11 = drEnergy("TBlength11")
        Energy.TBlength12 = drEnergy("TBlength12")
        Energy.TBlength13 = drEnergy("TBlength13")
        Energy.TBlength14 = drEnergy("TBlength14")
        Energy.TBlength15 = drEnergy("TBlength15")
        Energy.TBlength16 = drEnergy("TBlength16")
        Energy.TBlength17 = drEnergy("TBlength17")
        Energy.TBlength18 = drEnergy("TBlength18")
        Energy.TBlength19 = drEnergy("TBlength19")
        Energy.TBlength20 = drEnergy("TBlength20")

        ' Only threshold slots 17 to 20 have a description column. TBvalue and TBlength run from 1
        ' to 20, so slots 1 to 16 have no description read here.
        Energy.TBdescription17 = drEnergy("TBdescription17")
        Energy.TBdescription18 = drEnergy("TBdescription18")
        Energy.TBdescription19 = drEnergy("TBdescription19")
        Energy.TBdescription20 = drEnergy("TBdescription20")


        ' -----------
        Energy.DoorType1Construction = drEnergy("DoorType1Construction")
        Energy.DoorType1Frame = drEnergy("DoorType1Frame")
        Energy.DoorType1AirGap = drEnergy("DoorType1AirGap")
        Energy.DoorType1Coating = drEnergy("DoorType1Coating")
        Energy.DoorType1HalfGlazed = drEnergy("DoorType1HalfGlazed")
        Energy.DoorType1Area = drEnergy("DoorType1Area")
        Energy.DoorType1Description = drEnergy("DoorType1Description")
        ' The door U-value is copied as stored; nothing here computes it from the other door
        ' columns.
        Energy.DoorType1UValue = drEnergy("DoorType1UValue")

        Energy.DoorType2Construction = drEnergy("DoorType2Construction")
        Energy.DoorType2Frame = drEnergy("DoorType2Frame")
        Energy.DoorType2AirGap = drEnergy("DoorType2AirGap")
        Energy.DoorType2Coating = drEnergy("DoorType2Coating")
        Energy.DoorType2HalfGlazed = drEnergy("DoorType2HalfGlazed")
        Energy.DoorType2Area = drEnergy("DoorType2Area")
        Energy.DoorType2Description = drEnergy("DoorType2Description")
        Energy.DoorType2UValue = drEnergy("DoorType2UValue")

        Energy.DoorType3Construction = drEnergy("DoorType3Construction")
        Energy.DoorType3Frame = drEnergy("DoorType3Frame")
        Energy.DoorType3AirGap = drEnergy("DoorType3AirGap")
        Energy.DoorType3Coating = drEnergy("DoorType3Coating")
        Energy.DoorType3HalfGlazed = drEnergy("DoorType3HalfGlazed")
        Energy.DoorType3Area = drEnergy("DoorType3Area")
        Energy.DoorType3Description = drEnergy("DoorType3Description")
        Energy.DoorType3UValue = drEnergy("DoorType3UValue")


        ' Window slots 1 to 8 are read here and slots 9 to 12 much further down. All twelve use
        ' the same nine columns per slot, so a new per-window column has to be added in both
        ' places. The order of the columns within a slot varies, which is harmless because every
        ' read is by name.
        Energy.WindowType1Orientation = drEnergy("WindowType1Orientation")
        Energy.WindowType1Construction = drEnergy("WindowType1Construction")
        Energy.WindowType1Frame = drEnergy("WindowType1Frame")
        Energy.WindowType1AirGap = drEnergy("WindowType1AirGap")
        Energy.WindowType1Coating = drEnergy("WindowType1Coating")
        Energy.WindowType1Area = drEnergy("WindowType1Area")
        ' The U-value and solar transmittance factor are both read whatever WindowType1Source
        ' holds. Nothing here picks a table value over an entered one, so either way the stored
        ' numbers are what reach Energy.
        Energy.WindowType1UValue = drEnergy("WindowType1UValue")
        Energy.WindowType1SolarTransmittanceFactor = drEnergy("WindowType1SolarTransmittanceFactor")
        Energy.WindowType1Source = drEnergy("WindowType1Source")  ' 0=table, 1=user entered

        Energy.WindowType2Orientation = drEnergy("WindowType2Orientation")
        Energy.WindowType2Construction = drEnergy("WindowType2Construction")
        Energy.WindowType2Frame = drEnergy("WindowType2Frame")
        Energy.WindowType2AirGap = drEnergy("WindowType2AirGap")
        Energy.WindowType2Coating = drEnergy("WindowType2Coating")
        Energy.WindowType2Area = drEnergy("WindowType2Area")
        Energy.WindowType2Source = drEnergy("WindowType2Source")  ' 0=table, 1=user entered
        Energy.WindowType2UValue = drEnergy("WindowType2UValue")
        Energy.WindowType2SolarTransmittanceFactor = drEnergy("WindowType2SolarTransmittanceFactor")


        Energy.WindowType3Orientation = drEnergy("WindowType3Orientation")
        Energy.WindowType3Construction = drEnergy("WindowType3Construction")
        Energy.WindowType3Frame = drEnergy("WindowType3Frame")
        Energy.WindowType3AirGap = drEnergy("WindowType3AirGap")
        Energy.WindowType3Coating = drEnergy("WindowType3Coating")
        Energy.WindowType3Area = drEnergy("WindowType3Area")
        Energy.WindowType3Source = drEnergy("WindowType3Source")
        Energy.WindowType3UValue = drEnergy("WindowType3UValue")
        Energy.WindowType3SolarTransmittanceFactor = drEnergy("WindowType3SolarTransmittanceFactor")

        Energy.WindowType4Orientation = drEnergy("WindowType4Orientation")
        Energy.WindowType4Construction = drEnergy("WindowType4Construction")
        Energy.WindowType4Frame = drEnergy("WindowType4Frame")
        Energy.WindowType4AirGap = drEnergy("WindowType4AirGap")
        Energy.WindowType4Coating = drEnergy("WindowType4Coating")
        Energy.WindowType4Area = drEnergy("WindowType4Area")
        Energy.WindowType4Source = drEnergy("WindowType4Source")
        Energy.WindowType4UValue = drEnergy("WindowType4UValue")
        Energy.WindowType4SolarTransmittanceFactor = drEnergy("WindowType4SolarTransmittanceFactor")

        Energy.WindowType5Orientation = drEnergy("WindowType5Orientation")
        Energy.WindowType5Construction = drEnergy("WindowType5Construction")
        Energy.WindowType5Frame = drEnergy("WindowType5Frame")
        Energy.WindowType5AirGap = drEnergy("WindowType5AirGap")
        Energy.WindowType5Coating = drEnergy("WindowType5Coating")
        Energy.WindowType5Area = drEnergy("WindowType5Area")
        Energy.WindowType5Source = drEnergy("WindowType5Source")
        Energy.WindowType5UValue = drEnergy("WindowType5UValue")
        Energy.WindowType5SolarTransmittanceFactor = drEnergy("WindowType5SolarTransmittanceFactor")


        Energy.WindowType6Orientation = drEnergy("WindowType6Orientation")
        Energy.WindowType6Construction = drEnergy("WindowType6Construction")
        Energy.WindowType6Frame = drEnergy("WindowType6Frame")
        Energy.WindowType6AirGap = drEnergy("WindowType6AirGap")
        Energy.WindowType6Coating = drEnergy("WindowType6Coating")
        Energy.WindowType6Area = drEnergy("WindowType6Area")
        Energy.WindowType6Source = drEnergy("WindowType6Source")
        Energy.WindowType6UValue = drEnergy("WindowType6UValue")
        Energy.WindowType6SolarTransmittanceFactor = drEnergy("WindowType6SolarTransmittanceFactor")

        Energy.WindowType7Orientation = drEnergy("WindowType7Orientation")
        Energy.WindowType7Construction = drEnergy("WindowType7Construction")
        Energy.WindowType7Frame = drEnergy("WindowType7Frame")
        Energy.WindowType7AirGap = drEnergy("WindowType7AirGap")
        Energy.WindowType7Coating = drEnergy("WindowType7Coating")
        Energy.WindowType7Area = drEnergy("WindowType7Area")
        Energy.WindowType7Source = drEnergy("WindowType7Source")
        Energy.WindowType7UValue = drEnergy("WindowType7UValue")
        Energy.WindowType7SolarTransmittanceFactor = drEnergy("WindowType7SolarTransmittanceFactor")


        ' Slot 8 ends the first run of window slots. The next window read is slot 9, after the
        ' floor extension blocks.
        Energy.WindowType8Orientation = drEnergy("WindowType8Orientation")
        Energy.WindowType8Construction = drEnergy("WindowType8Construction")
        Energy.WindowType8Frame = drEnergy("WindowType8Frame")
        Energy.WindowType8AirGap = drEnergy("WindowType8AirGap")
        Energy.WindowType8Coating = drEnergy("WindowType8Coating")
        Energy.WindowType8Area = drEnergy("WindowType8Area")
        Energy.WindowType8Source = drEnergy("WindowType8Source")
        Energy.WindowType8UValue = drEnergy("WindowType8UValue")
        Energy.WindowType8SolarTransmittanceFactor = drEnergy("WindowType8SolarTransmittanceFactor")

        ' Roof slots 1 to 3 are read here, slot 4 next to wall slot 4, and slots 5 and 6 after
        ' wall slot 5. Each slot has the same four columns.
        Energy.RoofType1Construction = drEnergy("RoofType1Construction")
        Energy.RoofType1Finish = drEnergy("RoofType1Finish")
        Energy.RoofType1Area = drEnergy("RoofType1Area")
        Energy.RoofType1UValue = drEnergy("RoofType1UValue")
        Energy.RoofType2Construction = drEnergy("RoofType2Construction")
        Energy.RoofType2Finish = drEnergy("RoofType2Finish")
        Energy.RoofType2Area = drEnergy("RoofType2Area")
        Energy.RoofType2UValue = drEnergy("RoofType2UValue")
        Energy.RoofType3Construction = drEnergy("RoofType3Construction")
        Energy.RoofType3Finish = drEnergy("RoofType3Finish")
        Energy.RoofType3Area = drEnergy("RoofType3Area")
        Energy.RoofType3UValue = drEnergy("RoofType3UValue")

        ' ----------------------
        Energy.RooflightOrientation = drEnergy("RooflightOrientation")
        Energy.RooflightConstruction = drEnergy("RooflightConstruction")
        Energy.RooflightFrame = drEnergy("RooflightFrame")
        Energy.RooflightAirGap = drEnergy("RooflightAirGap")
        Energy.RooflightCoating = drEnergy("RooflightCoating")
        Energy.RooflightAngle = drEnergy("RooflightAngle")
        ' This string uses RoofLight casing where its neighbours use Rooflight. SqlDataReader
        ' tries an exact name match first and then a case-insensitive one, so either spelling
        ' finds the column. The exact casing would only matter if two columns differed by case
        ' alone.
        Energy.RoofLightArea = drEnergy("RoofLightArea")
        Energy.RooflightSource = drEnergy("RooflightSource")
        ' RoofLightUValue uses the same RoofLight casing, in both the member and the column
        ' string, as RoofLightArea above, so the same case-insensitive fallback applies.
        Energy.RoofLightUValue = drEnergy("RoofLightUValue")
        Energy.RooflightSolarTransmittanceFactor = drEnergy("RooflightSolarTransmittanceFactor")

        ' -------------------------
        Energy.Rooflight2Orientation = drEnergy("Rooflight2Orientation")
        Energy.Rooflight2Construction = drEnergy("Rooflight2Construction")
        Energy.Rooflight2Frame = drEnergy("Rooflight2Frame")
        Energy.Rooflight2AirGap = drEnergy("Rooflight2AirGap")
        Energy.Rooflight2Coating = drEnergy("Rooflight2Coating")
        Energy.Rooflight2Angle = drEnergy("Rooflight2Angle")
        Energy.Rooflight2Area = drEnergy("Rooflight2Area")
        Energy.Rooflight2Source = drEnergy("Rooflight2Source")
        Energy.Rooflight2UValue = drEnergy("Rooflight2UValue")
        Energy.Rooflight2SolarTransmittanceFactor = drEnergy("Rooflight2SolarTransmittanceFactor")

        ' The codes in the trailing note are not checked here. Any stored value is copied,
        ' including one outside 1 to 3.
        Energy.Shading = drEnergy("Shading")                  ' 1=Heavily shaded, 2=Present Shaded  3=not shaded. <==== screen 1 - Property description
        ' The ground floor columns are read as area, height, perimeter, insulation type,
        ' insulation thickness and U-value. GroundFloor2 and the exposed floor read the same six
        ' kinds of column in a different order, and the conservatory floor reads them in this
        ' order.
        Energy.GroundFloorArea = drEnergy("GroundFloorArea")
        Energy.GroundFloorHeight = drEnergy("GroundFloorHeight")
        Energy.GroundFloorPerimeter = drEnergy("GroundFloorPerimeter")       ' Screen 1 - Property Description
        Energy.GroundFloorInsulationType = drEnergy("GroundFloorInsulationType")
        Energy.GroundFloorInsulationThickness = drEnergy("GroundFloorInsulationThickness")
        Energy.GroundFloorUValue = drEnergy("GroundFloorUValue")
        Energy.FirstFloorArea = drEnergy("FirstFloorArea")
        Energy.FirstFloorHeight = drEnergy("FirstFloorHeight")
        Energy.SecondFloorArea = drEnergy("SecondFloorArea")
        Energy.SecondFloorHeight = drEnergy("SecondFloorHeight")
        Energy.ThirdFloorArea = drEnergy("ThirdFloorArea")
        Energy.ThirdFloorHeight = drEnergy("ThirdFloorHeight")
        ' LivingRoomArea is copied without comparing it to GroundFloorArea or any other floor
        ' area. A living room larger than the floors reaches Energy as stored.
        Energy.LivingRoomArea = drEnergy("LivingRoomArea")

        ' OtherDescription, OtherUValue and OtherArea form one extra element with no slot number,
        ' and only this one set is read.
        Energy.OtherDescription = drEnergy("OtherDescription")
        Energy.OtherUValue = drEnergy("OtherUValue")
        Energy.OtherArea = drEnergy("OtherArea")


        ' --------------------------
        Energy.PercentDraughtStripped = drEnergy("PercentDraughtStripped")
        ' WoodenFloorSealed is read even when WoodenFloorPresent records no wooden floor. This
        ' method never skips a column because of the value of another.
        Energy.WoodenFloorPresent = drEnergy("WoodenFloorPresent")
        Energy.WoodenFloorSealed = drEnergy("WoodenFloorSealed")
        ' The pressure test data is scattered. PressureTestPresent and PressureTestLeakageRate are
        ' read here. PressureTestAssumed, the PressureTest2 columns, the design, assumed and
        ' predicted leakage values and PressureTestDate are all read well below. Each must exist
        ' in the result set.
        Energy.PressureTestPresent = drEnergy("PressureTestPresent")
        Energy.PressureTestLeakageRate = drEnergy("PressureTestLeakageRate")

        ' The companion columns of VentilationType sit near the end: VentilationSource, the
        ' ducting type and insulation, and the manufacturer, model, version, code and description
        ' columns.
        Energy.VentilationType = drEnergy("VentilationType")  ' 1=Natural 2=Whole House Extract 3=PIV 4=Balanced  <=== Screen 2 - Ventilation
        ' SFPValue is read whether or not SFPKnown marks it as known. The same holds for MVHRKnown
        ' and MVHRValue below, and for the solar ZLC efficiency and collector heat loss pairs.
        Energy.SFPKnown = drEnergy("SFPKnown")
        Energy.SFPValue = drEnergy("SFPValue")

        ' ---------------------
        Energy.PrimaryHeatingType = drEnergy("PrimaryHeatingType")  ' <=== Screen 3 - main heating
        Energy.PrimaryHeatingFuel = drEnergy("PrimaryHeatingFuel")
        Energy.PrimaryHeatingFuel2 = drEnergy("PrimaryHeatingFuel2")
        Energy.BoilerSelect = drEnergy("BoilerSelect")  ' 0 = Manual entry, 1 = Select from database
        ' Whatever BoilerSelect holds, the database version, date, code, manufacturer, model and
        ' version columns are read, and so are BoilerEfficiency, BoilerType and BoilerOptions. A
        ' row entered either way still needs non-NULL values in all of them.
        Energy.BoilerDatabaseVersion = drEnergy("BoilerDatabaseVersion")
        Energy.BoilerDatabaseDate = drEnergy("BoilerDatabaseDate")
        Energy.BoilerCode = drEnergy("BoilerCode")
        Energy.BoilerManufacturer = drEnergy("BoilerManufacturer")
        Energy.BoilerModel = drEnergy("BoilerModel")
        Energy.BoilerVersion = drEnergy("BoilerVersion")
        ' BoilerEfficiency is copied as stored. Nothing here looks it up from BoilerCode, so the
        ' two stay as the database holds them even when they disagree.
        Energy.BoilerEfficiency = drEnergy("BoilerEfficiency")
        Energy.BoilerType = drEnergy("BoilerType")
        Energy.BoilerOptions = drEnergy("BoilerOptions")
        ' HetasApproved here and SecondaryHeatingHetasApproved, read much later, are separate
        ' columns copied into separate fields.
        Energy.HetasApproved = drEnergy("HetasApproved")

        Energy.ControlEfficiencyAdjustment = drEnergy("ControlEfficiencyAdjustment")

        ' FanAssistedPresent and NoOfFanAssisted are independent reads. A True flag with a zero
        ' count, or the reverse, is copied without complaint.
        Energy.FanAssistedPresent = drEnergy("FanAssistedPresent")
        Energy.NoOfFanAssisted = drEnergy("NoOfFanAssisted")
        Energy.NoOfWarmAir = drEnergy("NoOfWarmAir")
        Energy.CompensatorPresent = drEnergy("CompensatorPresent")
        Energy.IntegratedThermalStorePresent = drEnergy("IntegratedThermalStorePresent")
        Energy.HotWaterThermalStorePresent = drEnergy("HotWaterThermalStorePresent")
        Energy.UnderfloorHeatingType = drEnergy("UnderfloorHeatingType")
        Energy.MainsDistributionType = drEnergy("MainsDistributionType")
        Energy.HeatingSystemControlType = drEnergy("HeatingSystemControlType")
        ' The heated and unheated pump counts come from two columns and are neither summed nor
        ' compared here.
        Energy.NoOfPumpsHeated = drEnergy("NoOfPumpsHeated")
        Energy.NoOfPumpsUnheated = drEnergy("NoOfPumpsUnheated")
        ' The gas fire reads that follow do not depend on SecondaryHeatingType. GasFireBody and
        ' HeatingCodeSecondary, read much later, belong to the same area of data but are separate
        ' columns.
        Energy.SecondaryHeatingType = drEnergy("SecondaryHeatingType")
        Energy.GasFireSelect = drEnergy("GasFireSelect")  ' 0 = manual entry, 1 = select from database
        ' The manufacturer, model, test method and efficiency columns are all read regardless of
        ' GasFireSelect.
        Energy.GasFireManufacturer = drEnergy("GasFireManufacturer")
        Energy.GasFireModel = drEnergy("GasFireModel")
        Energy.GasFireTestMethod = drEnergy("GasFireTestMethod")  ' there are several
        Energy.GasFireEfficiency = drEnergy("GasFireEfficiency")
        Energy.SecondaryHeatingSubType = drEnergy("SecondaryHeatingSubType")  ' 0 = WITHOUT FAN-ASSISTED BALANCED FLUE....Conventional Fan
        ' 1 - Fan Assisted Balanced Flue. 
        ' ------------------ screen 5- Hot water

        Energy.HotWaterHeatingType = drEnergy("HotWaterHeatingType")
        Energy.StorageCombinationBoilerAge = drEnergy("StorageCombinationBoilerAge")  ' = post 2005 or pre 2005
        Energy.HotWaterVolume = drEnergy("HotWaterVolume")  ' 0 = unknown, 1= known,  (NB Point = -1)

        ' OtherHotWaterVolume has its own column beside HotWaterVolume, and both are read every
        ' time, whatever HotWaterVolume holds.
        Energy.OtherHotWaterVolume = drEnergy("OtherHotWaterVolume")

        ' The cylinder details after CylinderPresent are read even when no cylinder is recorded.
        Energy.CylinderPresent = drEnergy("CylinderPresent")
        Energy.CylinderStatPresent = drEnergy("CylinderStatPresent")
        Energy.WinterOperatingTemperature = drEnergy("WinterOperatingTemperature")
        Energy.HotWaterInsulationType = drEnergy("HotWaterInsulationType")
        ' HotWaterStorageLossFactor is read here and HotWaterStorageLossKnown much later. Both are
        ' copied with no link between them in this method.
        Energy.HotWaterStorageLossFactor = drEnergy("HotWaterStorageLossFactor")
        ' Insulation thickness comes from two columns, HotWaterInsulationThickness and
        ' OtherHotWaterInsulationThickness, and each is copied into its own field.
        Energy.HotWaterInsulationThickness = drEnergy("HotWaterInsulationThickness")
        Energy.OtherHotWaterInsulationThickness = drEnergy("OtherHotWaterInsulationThickness")
        Energy.StorageCombinationBoiler = drEnergy("StorageCombinationBoiler")
        Energy.ThermalStoreCPSUairingCupboard = drEnergy("ThermalStoreCPSUairingCupboard")

        ' ---------------------- screen 
        Energy.HotWaterSystemType = drEnergy("HotWaterSystemType")
        Energy.KeepHotFacility = drEnergy("KeepHotFacility")
        Energy.KeepHotElectric = drEnergy("KeepHotElectric")


        ' ----------------------
        Energy.SolarHeatingPresent = drEnergy("SolarHeatingPresent")
        Energy.SolarHeatingCollectorType = drEnergy("SolarHeatingCollectorType")  ' <==== screen 7 - Solar water heating
        Energy.SolarHeatingAreaType = drEnergy("SolarHeatingAreaType")
        Energy.SolarHeatingArea = drEnergy("SolarHeatingArea")
        Energy.SolarHeatingZLCEfficiencyKnown = drEnergy("SolarHeatingZLCEfficiencyKnown")
        Energy.SolarHeatingZLCEfficiency = drEnergy("SolarHeatingZLCEfficiency")
        Energy.SolarHeatingCollectorHeatLossKnown = drEnergy("SolarHeatingCollectorHeatLossKnown")
        Energy.SolarHeatingCollectorHeatLoss = drEnergy("SolarHeatingCollectorHeatLoss")
        Energy.SolarHeatingCollectorOrientation = drEnergy("SolarHeatingCollectorOrientation")
        Energy.SolarHeatingCollectorAngle = drEnergy("SolarHeatingCollectorAngle")
        Energy.SolarHeatingShading = drEnergy("SolarHeatingShading")
        Energy.SolarHeatingStorageVolumeType = drEnergy("SolarHeatingStorageVolumeType")
        Energy.SolarHeatingStorageVolume = drEnergy("SolarHeatingStorageVolume")
        Energy.SolarHeatingHeatPumpPresent = drEnergy("SolarHeatingHeatPumpPresent")

        ' CHPfraction and the two CHP efficiencies are copied as stored. The DHWonly set near the
        ' end has its own pair of CHP efficiencies in separate columns.
        Energy.CHPfraction = drEnergy("CHPfraction")
        Energy.CHPElectricalEfficiency = drEnergy("CHPElectricalEfficiency")
        Energy.CHPHeatEfficiency = drEnergy("CHPHeatEfficiency")

        '----------------------- screen 6
        Energy.NoOfLights = drEnergy("NoOfLights")  ' <==== screen 8 - lighting.  This is screen 6 in the energy assessor.
        Energy.NoOfLowEnergyLights = drEnergy("NoOfLowEnergyLights")

        ' The PV columns after PVPresent are read whatever it holds.
        Energy.PVPresent = drEnergy("PVPresent")  ' <==== screen pv   , screen 8 in energy assessor it is.
        Energy.PVPower = drEnergy("PVPower")
        Energy.PVOrientation = drEnergy("PVOrientation")
        Energy.PVAngle = drEnergy("PVAngle")
        Energy.PVShading = drEnergy("PVShading")
        Energy.SmokelessZone = drEnergy("SmokelessZone")
        ' NTPresent starts a set that continues later with NTFuelSaved and NTFuelUsed. The
        ' description and energy figures are read whatever NTPresent holds.
        Energy.NTPresent = drEnergy("NTPresent")

        Energy.NTDescription = drEnergy("NTDescription")
        Energy.NTEnergySaved = drEnergy("NTEnergySaved")
        Energy.NTEnergyUsed = drEnergy("NTEnergyUsed")
        Energy.ITWindowOpening1 = drEnergy("ITWindowOpening1")
        Energy.ITWindowOpening2 = drEnergy("ITWindowOpening2")
        ' ITTMPSource and ITTMPValue form a source and value pair, like ITACHSource and ITACHValue
        ' further down. Neither source column changes how its value is read.
        Energy.ITTMPSource = drEnergy("ITTMPSource")
        Energy.ITTMPValue = drEnergy("ITTMPValue")
        ' Only IT description slots 45 to 48 are read, while ITYValue and ITArea run from 1 to 48.
        Energy.ITDescription45 = drEnergy("ITDescription45")
        Energy.ITDescription46 = drEnergy("ITDescription46")
        Energy.ITDescription47 = drEnergy("ITDescription47")
        Energy.ITDescription48 = drEnergy("ITDescription48")

        ' ITYValue runs from 1 to 48, one line per column, with no loop. A 49th slot would need a
        ' new field, a new column and a new line here, and ITArea's 48 lines must keep the same
        ' numbering because slot n of each is matched only by name.
        Energy.ITYValue1 = drEnergy("ITYValue1")
        Energy.ITYValue2 = drEnergy("ITYValue2")
        Energy.ITYValue3 = drEnergy("ITYValue3")
        Energy.ITYValue4 = drEnergy("ITYValue4")
        Energy.ITYValue5 = drEnergy("ITYValue5")
        Energy.ITYValue6 = drEnergy("ITYValue6")
        Energy.ITYValue7 = drEnergy("ITYValue7")
        Energy.ITYValue8 = drEnergy("ITYValue8")
        Energy.ITYValue9 = drEnergy("ITYValue9")
        Energy.ITYValue10 = drEnergy("ITYValue10")
        Energy.ITYValue11 = drEnergy("ITYValue11")
        Energy.ITYValue12 = drEnergy("ITYValue12")
        Energy.ITYValue13 = drEnergy("ITYValue13")
        Energy.ITYValue14 = drEnergy("ITYValue14")
        Energy.ITYValue15 = drEnergy("ITYValue15")
        Energy.ITYValue16 = drEnergy("ITYValue16")
        Energy.ITYValue17 = drEnergy("ITYValue17")
        Energy.ITYValue18 = drEnergy("ITYValue18")
        Energy.ITYValue19 = drEnergy("ITYValue19")
        Energy.ITYValue20 = drEnergy("ITYValue20")
        Energy.ITYValue21 = drEnergy("ITYValue21")
        Energy.ITYValue22 = drEnergy("ITYValue22")
        Energy.ITYValue23 = drEnergy("ITYValue23")
        Energy.ITYValue24 = drEnergy("ITYValue24")
        Energy.ITYValue25 = drEnergy("ITYValue25")
        Energy.ITYValue26 = drEnergy("ITYValue26")
        Energy.ITYValue27 = drEnergy("ITYValue27")
        Energy.ITYValue28 = drEnergy("ITYValue28")
        Energy.ITYValue29 = drEnergy("ITYValue29")
        Energy.ITYValue30 = drEnergy("ITYValue30")
        Energy.ITYValue31 = drEnergy("ITYValue31")
        Energy.ITYValue32 = drEnergy("ITYValue32")
        Energy.ITYValue33 = drEnergy("ITYValue33")
        Energy.ITYValue34 = drEnergy("ITYValue34")
        Energy.ITYValue35 = drEnergy("ITYValue35")
        Energy.ITYValue36 = drEnergy("ITYValue36")
        Energy.ITYValue37 = drEnergy("ITYValue37")
        Energy.ITYValue38 = drEnergy("ITYValue38")
        Energy.ITYValue39 = drEnergy("ITYValue39")
        Energy.ITYValue40 = drEnergy("ITYValue40")
        Energy.ITYValue41 = drEnergy("ITYValue41")
        Energy.ITYValue42 = drEnergy("ITYValue42")
        Energy.ITYValue43 = drEnergy("ITYValue43")
        Energy.ITYValue44 = drEnergy("ITYValue44")
        Energy.ITYValue45 = drEnergy("ITYValue45")
        Energy.ITYValue46 = drEnergy("ITYValue46")
        Energy.ITYValue47 = drEnergy("ITYValue47")
        Energy.ITYValue48 = drEnergy("ITYValue48")

        Energy.ITArea1 = drEnergy("ITArea1")
        Energy.ITArea2 = drEnergy("ITArea2")
        Energy.ITArea3 = drEnergy("ITArea3")
        Energy.ITArea4 = drEnergy("ITArea4")
        Energy.ITArea5 = drEnergy("ITArea5")
        Energy.ITArea6 = drEnergy("ITArea6")
        Energy.ITArea7 = drEnergy("ITArea7")
        Energy.ITArea8 = drEnergy("ITArea8")
        Energy.ITArea9 = drEnergy("ITArea9")
        Energy.ITArea10 = drEnergy("ITArea10")
        Energy.ITArea11 = drEnergy("ITArea11")
        Energy.ITArea12 = drEnergy("ITArea12")
        Energy.ITArea13 = drEnergy("ITArea13")
        Energy.ITArea14 = drEnergy("ITArea14")
        Energy.ITArea15 = drEnergy("ITArea15")
        Energy.ITArea16 = drEnergy("ITArea16")
        Energy.ITArea17 = drEnergy("ITArea17")
        Energy.ITArea18 = drEnergy("ITArea18")
        Energy.ITArea19 = drEnergy("ITArea19")
        Energy.ITArea20 = drEnergy("ITArea20")
        Energy.ITArea21 = drEnergy("ITArea21")
        Energy.ITArea22 = drEnergy("ITArea22")
        Energy.ITArea23 = drEnergy("ITArea23")
        Energy.ITArea24 = drEnergy("ITArea24")
        Energy.ITArea25 = drEnergy("ITArea25")
        Energy.ITArea26 = drEnergy("ITArea26")
        Energy.ITArea27 = drEnergy("ITArea27")
        Energy.ITArea28 = drEnergy("ITArea28")
        Energy.ITArea29 = drEnergy("ITArea29")
        Energy.ITArea30 = drEnergy("ITArea30")
        Energy.ITArea31 = drEnergy("ITArea31")
        Energy.ITArea32 = drEnergy("ITArea32")
        Energy.ITArea33 = drEnergy("ITArea33")
        Energy.ITArea34 = drEnergy("ITArea34")
        Energy.ITArea35 = drEnergy("ITArea35")
        Energy.ITArea36 = drEnergy("ITArea36")
        Energy.ITArea37 = drEnergy("ITArea37")
        Energy.ITArea38 = drEnergy("ITArea38")
        Energy.ITArea39 = drEnergy("ITArea39")
        Energy.ITArea40 = drEnergy("ITArea40")
        Energy.ITArea41 = drEnergy("ITArea41")
        Energy.ITArea42 = drEnergy("ITArea42")
        Energy.ITArea43 = drEnergy("ITArea43")
        Energy.ITArea44 = drEnergy("ITArea44")
        Energy.ITArea45 = drEnergy("ITArea45")
        Energy.ITArea46 = drEnergy("ITArea46")
        Energy.ITArea47 = drEnergy("ITArea47")
        Energy.ITArea48 = drEnergy("ITArea48")

        Energy.ITCurtains = drEnergy("ITCurtains")
        Energy.ITPercentage = drEnergy("ITPercentage")
        ' Ten overhang pairs are read, 1 to 8 and then 1R and 2R. Each pair is a width followed by
        ' a depth, twenty columns in all.
        Energy.ITOverhangWidth1 = drEnergy("ITOverhangWidth1")
        Energy.ITOverhangDepth1 = drEnergy("ITOverhangDepth1")
        Energy.ITOverhangWidth2 = drEnergy("ITOverhangWidth2")
        Energy.ITOverhangDepth2 = drEnergy("ITOverhangDepth2")
        Energy.ITOverhangWidth3 = drEnergy("ITOverhangWidth3")
        Energy.ITOverhangDepth3 = drEnergy("ITOverhangDepth3")
        Energy.ITOverhangWidth4 = drEnergy("ITOverhangWidth4")
        Energy.ITOverhangDepth4 = drEnergy("ITOverhangDepth4")
        Energy.ITOverhangWidth5 = drEnergy("ITOverhangWidth5")
        Energy.ITOverhangDepth5 = drEnergy("ITOverhangDepth5")
        Energy.ITOverhangWidth6 = drEnergy("ITOverhangWidth6")
        Energy.ITOverhangDepth6 = drEnergy("ITOverhangDepth6")
        Energy.ITOverhangWidth7 = drEnergy("ITOverhangWidth7")
        Energy.ITOverhangDepth7 = drEnergy("ITOverhangDepth7")
        Energy.ITOverhangWidth8 = drEnergy("ITOverhangWidth8")
        Energy.ITOverhangDepth8 = drEnergy("ITOverhangDepth8")
        Energy.ITOverhangWidth1R = drEnergy("ITOverhangWidth1R")
        Energy.ITOverhangDepth1R = drEnergy("ITOverhangDepth1R")
        Energy.ITOverhangWidth2R = drEnergy("ITOverhangWidth2R")
        Energy.ITOverhangDepth2R = drEnergy("ITOverhangDepth2R")
        Energy.ITRegion = drEnergy("ITRegion")
        Energy.ITConstruction = drEnergy("ITConstruction")
        ' ITRating and ITBand are stored results, copied as they are, like the SAP results at the
        ' top.
        Energy.ITRating = drEnergy("ITRating")
        Energy.ITBand = drEnergy("ITBand")
        ' Comments is free text, assigned with no trimming or length limit here.
        Energy.Comments = drEnergy("Comments")

        ' DwellingType here and DwellingType2 near the end are separate columns and separate
        ' fields, and neither is derived from the other.
        Energy.DwellingType = drEnergy("DwellingType")
        ' Wall slots 4, 5 and 6 are read apart from slots 1 to 3 and list UValue before Area. Each
        ' slot still needs its construction, U-value and area columns present in the result set.
        Energy.WallType4Construction = drEnergy("WallType4Construction")
        Energy.WallType4UValue = drEnergy("WallType4UValue")
        Energy.WallType4Area = drEnergy("WallType4Area")

        ' Roof slot 4 sits between wall slot 4 and the basement columns. Its order, Finish then
        ' UValue then Area, matches roof slots 5 and 6.
        Energy.RoofType4Construction = drEnergy("RoofType4Construction")
        Energy.RoofType4Finish = drEnergy("RoofType4Finish")
        Energy.RoofType4UValue = drEnergy("RoofType4UValue")
        Energy.RoofType4Area = drEnergy("RoofType4Area")

        ' BasementPresent does not gate the basement floor and wall reads after it. It also does
        ' not gate the older basement insulation and perimeter columns read after wall slot 5.
        Energy.BasementPresent = drEnergy("BasementPresent")
        Energy.BasementFloorUValue = drEnergy("BasementFloorUValue")
        Energy.BasementFloorArea = drEnergy("BasementFloorArea")
        Energy.BasementFloorHeight = drEnergy("BasementFloorHeight")

        Energy.BasementWallUValue = drEnergy("BasementWallUValue")
        Energy.BasementWallArea = drEnergy("BasementWallArea")

        ' GroundFloor2 reads the six ground floor kinds of column, with insulation and U-value
        ' first and area and height last. The order is free because every read is by name.
        Energy.GroundFloor2InsulationType = drEnergy("GroundFloor2InsulationType")
        Energy.GroundFloor2InsulationThickness = drEnergy("GroundFloor2InsulationThickness")
        Energy.GroundFloor2UValue = drEnergy("GroundFloor2UValue")
        Energy.GroundFloor2Perimeter = drEnergy("GroundFloor2Perimeter")
        Energy.GroundFloor2Area = drEnergy("GroundFloor2Area")
        Energy.GroundFloor2Height = drEnergy("GroundFloor2Height")

        ' The exposed floor set reads the same six columns in the same order as GroundFloor2.
        Energy.ExposedFloorInsulationType = drEnergy("ExposedFloorInsulationType")
        Energy.ExposedFloorInsulationThickness = drEnergy("ExposedFloorInsulationThickness")
        Energy.ExposedFloorUValue = drEnergy("ExposedFloorUValue")
        Energy.ExposedFloorPerimeter = drEnergy("ExposedFloorPerimeter")
        Energy.ExposedFloorArea = drEnergy("ExposedFloorArea")
        Energy.ExposedFloorHeight = drEnergy("ExposedFloorHeight")

        ' PressureTestAssumed, PressureTest2Present and the assumed, design and predicted leakage
        ' columns are all independent reads. Nothing here picks one leakage figure over another.
        Energy.PressureTestAssumed = drEnergy("PressureTestAssumed")
        Energy.PressureTest2LeakageRate = drEnergy("PressureTest2LeakageRate")

        ' BoilerBody, BoilerECase and BoilerEWater are boiler columns read apart from the main
        ' boiler block near the top. GasFireBody is likewise read apart from the gas fire block.
        Energy.BoilerBody = drEnergy("BoilerBody")
        Energy.BoilerECase = drEnergy("BoilerECase")
        Energy.BoilerEWater = drEnergy("BoilerEWater")
        Energy.GasFireBody = drEnergy("GasFireBody")

        Energy.SecondaryHeatingHetasApproved = drEnergy("SecondaryHeatingHetasApproved")

        ' SolarHeatingSummerImmersionPresent and SummerImmersionPresent, read a few lines later,
        ' are two separate columns and two separate fields.
        Energy.SolarHeatingSummerImmersionPresent = drEnergy("SolarHeatingSummerImmersionPresent")

        Energy.Competency = drEnergy("Competency")
        Energy.PrimaryHeatingGroup = drEnergy("PrimaryHeatingGroup")
        ' TBYValue and its two extension columns further down are read apart from the numbered
        ' TBvalue slots.
        Energy.TBYValue = drEnergy("TBYValue")
        Energy.MVHRKnown = drEnergy("MVHRKnown")

        Energy.MVHRValue = drEnergy("MVHRValue")

        ' If PressureTest2Date and PressureTestDate have Date fields and the columns are SQL date
        ' types, the values convert directly with no culture parsing.
        Energy.PressureTest2Date = drEnergy("PressureTest2Date")

        Energy.PressureTestDesignLeakageRate = drEnergy("PressureTestDesignLeakageRate")


        Energy.ITACHSource = drEnergy("ITACHSource")
        Energy.ITACHValue = drEnergy("ITACHValue")

        Energy.TimerPresent = drEnergy("TimerPresent")
        Energy.HotWaterStorageLossKnown = drEnergy("HotWaterStorageLossKnown")
        Energy.SummerImmersionPresent = drEnergy("SummerImmersionPresent")
        Energy.RadiatorsPresent = drEnergy("RadiatorsPresent")
        Energy.NTFuelSaved = drEnergy("NTFuelSaved")
        Energy.NTFuelUsed = drEnergy("NTFuelUsed")

        Energy.OilPumpType = drEnergy("OilPumpType")

        Energy.PressureTest2Present = drEnergy("PressureTest2Present")

        Energy.PressureTestAssumedLeakageRate = drEnergy("PressureTestAssumedLeakageRate")

        Energy.PressureTestPredicted = drEnergy("PressureTestPredicted")

        Energy.BoilerMainType = drEnergy("BoilerMainType")
        Energy.PressureTestDate = drEnergy("PressureTestDate")
        Energy.TBYValueExtension1 = drEnergy("TBYValueExtension1")
        Energy.TBYValueExtension2 = drEnergy("TBYValueExtension2")

        ' The ground floor has Extension and Extension2 sets that repeat its area, height,
        ' perimeter, insulation type, insulation thickness and U-value. The upper-floor extension
        ' sets below carry only area, height and perimeter.
        Energy.GroundFloorAreaExtension = drEnergy("GroundFloorAreaExtension")
        Energy.GroundFloorHeightExtension = drEnergy("GroundFloorHeightExtension")
        Energy.GroundFloorPerimeterExtension = drEnergy("GroundFloorPerimeterExtension")
        Energy.GroundFloorInsulationTypeExtension = drEnergy("GroundFloorInsulationTypeExtension")
        Energy.GroundFloorInsulationThicknessExtension = drEnergy("GroundFloorInsulationThicknessExtension")
        Energy.GroundFloorUValueExtension = drEnergy("GroundFloorUValueExtension")
        Energy.GroundFloorAreaExtension2 = drEnergy("GroundFloorAreaExtension2")
        Energy.GroundFloorHeightExtension2 = drEnergy("GroundFloorHeightExtension2")
        Energy.GroundFloorPerimeterExtension2 = drEnergy("GroundFloorPerimeterExtension2")
        Energy.GroundFloorInsulationTypeExtension2 = drEnergy("GroundFloorInsulationTypeExtension2")
        Energy.GroundFloorInsulationThicknessExtension2 = drEnergy("GroundFloorInsulationThicknessExtension2")
        Energy.GroundFloorUValueExtension2 = drEnergy("GroundFloorUValueExtension2")

        ' The conservatory set reads a glazing flag, a full floor set of area, height, perimeter,
        ' insulation and U-value, and area and U-value for both wall and roof.
        ' SeparatedConservatoryPresent is read much later as a separate column.
        Energy.ConservatoryDoubleGlazed = drEnergy("ConservatoryDoubleGlazed")
        Energy.ConservatoryFloorArea = drEnergy("ConservatoryFloorArea")
        Energy.ConservatoryFloorHeight = drEnergy("ConservatoryFloorHeight")
        Energy.ConservatoryFloorPerimeter = drEnergy("ConservatoryFloorPerimeter")
        Energy.ConservatoryFloorInsulationType = drEnergy("ConservatoryFloorInsulationType")
        Energy.ConservatoryFloorInsulationThickness = drEnergy("ConservatoryFloorInsulationThickness")
        Energy.ConservatoryFloorUValue = drEnergy("ConservatoryFloorUValue")
        Energy.ConservatoryWallArea = drEnergy("ConservatoryWallArea")
        Energy.ConservatoryWallUValue = drEnergy("ConservatoryWallUValue")
        Energy.ConservatoryRoofArea = drEnergy("ConservatoryRoofArea")
        Energy.ConservatoryRoofUValue = drEnergy("ConservatoryRoofUValue")

        ' Area and height for the first to third floors were read earlier with the ground floor,
        ' so only their perimeters come from here. The fourth to seventh floors get all three
        ' columns in this block.
        Energy.FirstFloorPerimeter = drEnergy("FirstFloorPerimeter")
        Energy.SecondFloorPerimeter = drEnergy("SecondFloorPerimeter")
        Energy.ThirdFloorPerimeter = drEnergy("ThirdFloorPerimeter")
        Energy.FourthFloorArea = drEnergy("FourthFloorArea")
        Energy.FourthFloorHeight = drEnergy("FourthFloorHeight")
        Energy.FourthFloorPerimeter = drEnergy("FourthFloorPerimeter")
        Energy.FifthFloorArea = drEnergy("FifthFloorArea")
        Energy.FifthFloorHeight = drEnergy("FifthFloorHeight")
        Energy.FifthFloorPerimeter = drEnergy("FifthFloorPerimeter")
        Energy.SixthFloorArea = drEnergy("SixthFloorArea")
        Energy.SixthFloorHeight = drEnergy("SixthFloorHeight")
        Energy.SixthFloorPerimeter = drEnergy("SixthFloorPerimeter")
        Energy.SeventhFloorArea = drEnergy("SeventhFloorArea")
        Energy.SeventhFloorHeight = drEnergy("SeventhFloorHeight")
        Energy.SeventhFloorPerimeter = drEnergy("SeventhFloorPerimeter")

        ' The roof floor has area and height only, with no perimeter column.
        Energy.RoofFloorArea = drEnergy("RoofFloorArea")
        Energy.RoofFloorHeight = drEnergy("RoofFloorHeight")

        ' Each upper floor, first to seventh, has an Extension set and an Extension2 set of area,
        ' height and perimeter. That is three columns per floor and twenty-one per set.
        Energy.FirstFloorAreaExtension = drEnergy("FirstFloorAreaExtension")
        Energy.FirstFloorHeightExtension = drEnergy("FirstFloorHeightExtension")
        Energy.FirstFloorPerimeterExtension = drEnergy("FirstFloorPerimeterExtension")
        Energy.SecondFloorAreaExtension = drEnergy("SecondFloorAreaExtension")
        Energy.SecondFloorHeightExtension = drEnergy("SecondFloorHeightExtension")
        Energy.SecondFloorPerimeterExtension = drEnergy("SecondFloorPerimeterExtension")
        Energy.ThirdFloorAreaExtension = drEnergy("ThirdFloorAreaExtension")
        Energy.ThirdFloorHeightExtension = drEnergy("ThirdFloorHeightExtension")
        Energy.ThirdFloorPerimeterExtension = drEnergy("ThirdFloorPerimeterExtension")
        Energy.FourthFloorAreaExtension = drEnergy("FourthFloorAreaExtension")
        Energy.FourthFloorHeightExtension = drEnergy("FourthFloorHeightExtension")
        Energy.FourthFloorPerimeterExtension = drEnergy("FourthFloorPerimeterExtension")
        Energy.FifthFloorAreaExtension = drEnergy("FifthFloorAreaExtension")
        Energy.FifthFloorHeightExtension = drEnergy("FifthFloorHeightExtension")
        Energy.FifthFloorPerimeterExtension = drEnergy("FifthFloorPerimeterExtension")
        Energy.SixthFloorAreaExtension = drEnergy("SixthFloorAreaExtension")
        Energy.SixthFloorHeightExtension = drEnergy("SixthFloorHeightExtension")
        Energy.SixthFloorPerimeterExtension = drEnergy("SixthFloorPerimeterExtension")
        Energy.SeventhFloorAreaExtension = drEnergy("SeventhFloorAreaExtension")
        Energy.SeventhFloorHeightExtension = drEnergy("SeventhFloorHeightExtension")
        Energy.SeventhFloorPerimeterExtension = drEnergy("SeventhFloorPerimeterExtension")

        ' The Extension2 block mirrors the Extension block floor for floor. A new per-floor column
        ' must be added to both blocks, to the base floor reads and to the query.
        Energy.FirstFloorAreaExtension2 = drEnergy("FirstFloorAreaExtension2")
        Energy.FirstFloorHeightExtension2 = drEnergy("FirstFloorHeightExtension2")
        Energy.FirstFloorPerimeterExtension2 = drEnergy("FirstFloorPerimeterExtension2")
        Energy.SecondFloorAreaExtension2 = drEnergy("SecondFloorAreaExtension2")
        Energy.SecondFloorHeightExtension2 = drEnergy("SecondFloorHeightExtension2")
        Energy.SecondFloorPerimeterExtension2 = drEnergy("SecondFloorPerimeterExtension2")
        Energy.ThirdFloorAreaExtension2 = drEnergy("ThirdFloorAreaExtension2")
        Energy.ThirdFloorHeightExtension2 = drEnergy("ThirdFloorHeightExtension2")
        Energy.ThirdFloorPerimeterExtension2 = drEnergy("ThirdFloorPerimeterExtension2")
        Energy.FourthFloorAreaExtension2 = drEnergy("FourthFloorAreaExtension2")
        Energy.FourthFloorHeightExtension2 = drEnergy("FourthFloorHeightExtension2")
        Energy.FourthFloorPerimeterExtension2 = drEnergy("FourthFloorPerimeterExtension2")
        Energy.FifthFloorAreaExtension2 = drEnergy("FifthFloorAreaExtension2")
        Energy.FifthFloorHeightExtension2 = drEnergy("FifthFloorHeightExtension2")
        Energy.FifthFloorPerimeterExtension2 = drEnergy("FifthFloorPerimeterExtension2")
        Energy.SixthFloorAreaExtension2 = drEnergy("SixthFloorAreaExtension2")
        Energy.SixthFloorHeightExtension2 = drEnergy("SixthFloorHeightExtension2")
        Energy.SixthFloorPerimeterExtension2 = drEnergy("SixthFloorPerimeterExtension2")
        Energy.SeventhFloorAreaExtension2 = drEnergy("SeventhFloorAreaExtension2")
        Energy.SeventhFloorHeightExtension2 = drEnergy("SeventhFloorHeightExtension2")
        Energy.SeventhFloorPerimeterExtension2 = drEnergy("SeventhFloorPerimeterExtension2")

        ' Window slots 9 to 12 read the same nine columns in the same order as slots 2 to 8, with
        ' Source before UValue.
        Energy.WindowType9Orientation = drEnergy("WindowType9Orientation")
        Energy.WindowType9Construction = drEnergy("WindowType9Construction")
        Energy.WindowType9Frame = drEnergy("WindowType9Frame")
        Energy.WindowType9AirGap = drEnergy("WindowType9AirGap")
        Energy.WindowType9Coating = drEnergy("WindowType9Coating")
        Energy.WindowType9Area = drEnergy("WindowType9Area")
        Energy.WindowType9Source = drEnergy("WindowType9Source")
        Energy.WindowType9UValue = drEnergy("WindowType9UValue")
        Energy.WindowType9SolarTransmittanceFactor = drEnergy("WindowType9SolarTransmittanceFactor")

        Energy.WindowType10Orientation = drEnergy("WindowType10Orientation")
        Energy.WindowType10Construction = drEnergy("WindowType10Construction")
        Energy.WindowType10Frame = drEnergy("WindowType10Frame")
        Energy.WindowType10AirGap = drEnergy("WindowType10AirGap")
        Energy.WindowType10Coating = drEnergy("WindowType10Coating")
        Energy.WindowType10Area = drEnergy("WindowType10Area")
        Energy.WindowType10Source = drEnergy("WindowType10Source")
        Energy.WindowType10UValue = drEnergy("WindowType10UValue")
        Energy.WindowType10SolarTransmittanceFactor = drEnergy("WindowType10SolarTransmittanceFactor")


        Energy.WindowType11Orientation = drEnergy("WindowType11Orientation")
        Energy.WindowType11Construction = drEnergy("WindowType11Construction")
        Energy.WindowType11Frame = drEnergy("WindowType11Frame")
        Energy.WindowType11AirGap = drEnergy("WindowType11AirGap")
        Energy.WindowType11Coating = drEnergy("WindowType11Coating")
        Energy.WindowType11Area = drEnergy("WindowType11Area")
        Energy.WindowType11Source = drEnergy("WindowType11Source")
        Energy.WindowType11UValue = drEnergy("WindowType11UValue")
        Energy.WindowType11SolarTransmittanceFactor = drEnergy("WindowType11SolarTransmittanceFactor")

        Energy.WindowType12Orientation = drEnergy("WindowType12Orientation")
        Energy.WindowType12Construction = drEnergy("WindowType12Construction")
        Energy.WindowType12Frame = drEnergy("WindowType12Frame")
        Energy.WindowType12AirGap = drEnergy("WindowType12AirGap")
        Energy.WindowType12Coating = drEnergy("WindowType12Coating")
        Energy.WindowType12Area = drEnergy("WindowType12Area")
        Energy.WindowType12Source = drEnergy("WindowType12Source")
        Energy.WindowType12UValue = drEnergy("WindowType12UValue")
        Energy.WindowType12SolarTransmittanceFactor = drEnergy("WindowType12SolarTransmittanceFactor")

        Energy.WallType5Construction = drEnergy("WallType5Construction")
        Energy.WallType5UValue = drEnergy("WallType5UValue")
        Energy.WallType5Area = drEnergy("WallType5Area")

        ' these three are the old basement definition.
        Energy.BasementFloorInsulationType = drEnergy("BasementFloorInsulationType")
        Energy.BasementFloorInsulationThickness = drEnergy("BasementFloorInsulationThickness")
        Energy.BasementFloorPerimeter = drEnergy("BasementFloorPerimeter")
        ' -------------------------------------

        Energy.RoofType5Construction = drEnergy("RoofType5Construction")
        Energy.RoofType5Finish = drEnergy("RoofType5Finish")
        Energy.RoofType5UValue = drEnergy("RoofType5UValue")
        Energy.RoofType5Area = drEnergy("RoofType5Area")

        Energy.RoofType6Construction = drEnergy("RoofType6Construction")
        Energy.RoofType6Finish = drEnergy("RoofType6Finish")
        Energy.RoofType6UValue = drEnergy("RoofType6UValue")
        Energy.RoofType6Area = drEnergy("RoofType6Area")

        ' The roof floor extension sets carry only area and height, matching the base roof floor
        ' read earlier.
        Energy.RoofFloorAreaExtension = drEnergy("RoofFloorAreaExtension")
        Energy.RoofFloorHeightExtension = drEnergy("RoofFloorHeightExtension")
        Energy.RoofFloorAreaExtension2 = drEnergy("RoofFloorAreaExtension2")
        Energy.RoofFloorHeightExtension2 = drEnergy("RoofFloorHeightExtension2")


        ' FixedAirConditioningPresent and SeparatedConservatoryPresent are independent flags, and
        ' neither affects any other read.
        Energy.FixedAirConditioningPresent = drEnergy("FixedAirConditioningPresent")
        Energy.SeparatedConservatoryPresent = drEnergy("SeparatedConservatoryPresent")
        ' MWT_NoOfTurbines, MWT_RotorDiameter, MWT_TerrainType and MWT_TurbineHeight are read
        ' whatever MWT_Present holds.
        Energy.MWT_Present = drEnergy("MWT_Present")
        Energy.MWT_NoOfTurbines = drEnergy("MWT_NoOfTurbines")
        Energy.MWT_RotorDiameter = drEnergy("MWT_RotorDiameter")
        Energy.MWT_TerrainType = drEnergy("MWT_TerrainType")
        Energy.MWT_TurbineHeight = drEnergy("MWT_TurbineHeight")
        Energy.DwellingType2 = drEnergy("DwellingType2")
        Energy.YearOfConstruction = drEnergy("YearOfConstruction")

        ' The heating and fuel code columns, plus WaterHeatingFuel below, are read beside the type
        ' and fuel columns near the top, not in place of them. Nothing here keeps the two
        ' descriptions in step.
        Energy.HeatingCodePrimary = drEnergy("HeatingCodePrimary")
        Energy.FuelCodePrimary = drEnergy("FuelCodePrimary")
        Energy.HeatingCodeControls = drEnergy("HeatingCodeControls")
        Energy.HeatingCodeSecondary = drEnergy("HeatingCodeSecondary")
        Energy.FuelCodeSecondary = drEnergy("FuelCodeSecondary")
        Energy.HeatingCodeWater = drEnergy("HeatingCodeWater")
        Energy.FuelCodeWater = drEnergy("FuelCodeWater")
        ' The target is the underscore member itself, while the column is WaterHeatingFuel without
        ' the underscore. This is the only assignment here written that way.
        Energy._WaterHeatingFuel = drEnergy("WaterHeatingFuel")

        ' separate water heating
        Energy.DHWonlyPresent = drEnergy("DHWonlyPresent")
        Energy.DHWonlyType = drEnergy("DHWonlyType")
        Energy.DHWonlyFuel = drEnergy("DHWonlyFuel")
        Energy.DHWonlyCHPHeatEfficiency = drEnergy("DHWonlyCHPHeatEfficiency")
        Energy.DHWonlyCHPElectricalEfficiency = drEnergy("DHWonlyCHPElectricalEfficiency")
        Energy.DHWonlyMainsDistributionType = drEnergy("DHWonlyMainsDistributionType")
        ' TBReference is a single column, read apart from the numbered TB slots.
        Energy.TBReference = drEnergy("TBReference")
        ' The community solar columns are read alongside the dwelling's own solar set. They do not
        ' depend on CommunitySolarHeatingPresent or SolarHeatingPresent.
        Energy.CommunitySolarHeatingPresent = drEnergy("CommunitySolarHeatingPresent")
        Energy.CommunityTotalFloorArea = drEnergy("CommunityTotalFloorArea")
        Energy.CommunitySolarHeatingArea = drEnergy("CommunitySolarHeatingArea")
        Energy.CommunitySolarHeatingStorageVolume = drEnergy("CommunitySolarHeatingStorageVolume")


        ' HEPresent and HEEnergySaved are a flag and a value, copied as stored with no link
        ' between them here.
        Energy.HEPresent = drEnergy("HEPresent")
        Energy.HEEnergySaved = drEnergy("HEEnergySaved")


        Energy.CSH = drEnergy("CSH")

        ' ZCpresent, ZCelectricity and ZCpass are copied as stored. ZCpass is not recomputed here
        ' from ZCelectricity.
        Energy.ZCpresent = drEnergy("ZCpresent")
        Energy.ZCelectricity = drEnergy("ZCelectricity")
        Energy.ZCpass = drEnergy("ZCpass")

        Energy.VentilationSource = drEnergy("VentilationSource")  ' 1=Property Table, 2=Manufacturers Table, 3=Energy Saving Trust Table
        Energy.VentilationDuctingType = drEnergy("VentilationDuctingType")  ' Vertical or Horizontal 
        Energy.VentilationDuctingInsulated = drEnergy("VentilationDuctingInsulated")  ' Insulated or Non Insulated
        ' The manufacturer, model, version, code and description columns are read whatever
        ' VentilationSource holds. Rows that use the property table still need non-NULL values
        ' here.
        Energy.VentilationManufacturer = drEnergy("VentilationManufacturer")
        Energy.VentilationModel = drEnergy("VentilationModel")
        Energy.VentilationVersion = drEnergy("VentilationVersion")
        Energy.VentilationCode = drEnergy("VentilationCode")
        Energy.VentilationDescription = drEnergy("VentilationDescription")
        ' WelshEPC is a separate column from BRegsRegion, which is read at the top. Nothing here
        ' checks that the two agree.
        Energy.WelshEPC = drEnergy("WelshEPC")
        Energy.PEA = drEnergy("PEA")

        ' The three kitchen and three other SFP values are six plain columns, with no Known flag
        ' of their own read here.
        Energy.KitchenSFP1 = drEnergy("KitchenSFP1")
        Energy.KitchenSFP2 = drEnergy("KitchenSFP2")
        Energy.KitchenSFP3 = drEnergy("KitchenSFP3")
        Energy.OtherSFP1 = drEnergy("OtherSFP1")
        Energy.OtherSFP2 = drEnergy("OtherSFP2")
        Energy.OtherSFP3 = drEnergy("OtherSFP3")

        Energy.ITOrientation = drEnergy("ITOrientation")
        ' NoOfWetRooms is copied with no range check, like the other counts.
        Energy.NoOfWetRooms = drEnergy("NoOfWetRooms")

        Energy.KitchenSFP1 = drEnergy("KitchenSFP1")
        Energy.KitchenSFP2 = drEnergy("KitchenSFP2")
        Energy.KitchenSFP3 = drEnergy("KitchenSFP3")
        Energy.OtherSFP1 = drEnergy("OtherSFP1")
        Energy.OtherSFP2 = drEnergy("OtherSFP2")
        Energy.OtherSFP3 = drEnergy("OtherSFP3")

        ' Wall slot 6 is read last. A missing or NULL column here fails only after every other
        ' field has already been overwritten with this row's values.
        Energy.WallType6Construction = drEnergy("WallType6Construction")
        Energy.WallType6UValue = drEnergy("WallType6UValue")
        Energy.WallType6Area = drEnergy("WallType6Area")

    End Sub

End Class
