' Holds the shared constants and helper routines for SAP 2009 heating data. These are the labels
' for heating system counts, heat sources and efficiency data sources, some numeric heating codes,
' and a long set of Boolean predicates that sort selection strings (fuels, heat generators,
' emitters, pumps, controls) by exact comparison or through Contains. Option Compare Text makes
' every "=" string comparison in the module ignore letter case, so "gas" and "GAS" both match
' "Gas" in the predicates. InitHeatingValues and InitHeatingControls return freshly cleared
' records. GetProductDatabaseVersion and GetEDVersion each read one version row through
' SAP2009sqlInterface and close the reader whether or not the open succeeded.
Option Compare Text

Partial Public Module SAP2009

	''' <summary>
	''' IsMH_TwoHeatingSystems compares against these labels and treats only the last two as
	''' two-system cases, so changing their text changes what that check accepts.
	''' </summary>
	Public Const HeatingSystem_Single = "One heating system"
	Public Const HeatingSystem_WholeHouse = "Two heating systems (both systems heat the whole dwelling)"
	Public Const HeatingSystem_Separate = "Two heating systems (each system heats different parts of the dwelling)"

	''' <summary>
	''' IsMH_CommunityBoilers, IsMH_CHP and IsMH_CommunityNotHeatPump test against these source
	''' labels; HeatSource_None belongs to none of their sets, so all three return False for it.
	''' </summary>
	Public Const HeatSource_None = "None"
	Public Const HeatSource_CHP = "CHP"
	Public Const HeatSource_Boilers = "Boilers"
	Public Const HeatSource_WasteHeat = "Waste heat"
	Public Const HeatSource_HeatPump = "Heat pump"
	Public Const HeatSource_Geothermal = "Geothermal"

	''' <summary>
	''' IsBoilerEfficiencySourceDatabase, IsBoilerEfficiencySourcePackage and
	''' IsBoilerEfficiencySourceManufacturer group these labels, so a new label is only recognised
	''' once it is added to the matching predicate.
	''' </summary>
	Public Const BOILER_SOURCE_LIST = "SAP 2009 Table 4b"
	Public Const BOILER_SOURCE_DATABASE_GAS = "Product Database (Gas-LPG-Oil)"
	Public Const BOILER_SOURCE_DATABASE_SOLID_FUEL = "Product Database (Solid Fuel)"
	Public Const BOILER_SOURCE_DATABASE_COOKER = "Product Database (Cooker Boilers)"
	Public Const BOILER_SOURCE_DATABASE_COGEN = "Product Database (Micro-Cogeneration)"
	Public Const BOILER_SOURCE_MANUFACTURER = "Manufacturers Data - SEDBUK 2009"
	Public Const BOILER_SOURCE_MANUFACTURER_2005 = "Manufacturers Data - SEDBUK 2005"

	''' <summary>
	''' GASFIRE_SOURCE_NONE has the same text as HeatSource_None, and the two manufacturer labels
	''' equal their boiler counterparts, so comparing strings alone cannot show which group a value
	''' came from.
	''' </summary>
	Public Const GASFIRE_SOURCE_NONE = "None"
	Public Const GASFIRE_SOURCE_LIST = "SAP 2009 Table 4a"
	Public Const GASFIRE_SOURCE_MANUFACTURER = "Manufacturers Data - SEDBUK 2009"
	Public Const GASFIRE_SOURCE_MANUFACTURER_2005 = "Manufacturers Data - SEDBUK 2005"

	Public Const WINDOW_SOURCE_LIST = "SAP 2009 Tables 6b/6c/6e"
	Public Const WINDOW_SOURCE_BFRC = "BFRC Declared Values"
	Public Const WINDOW_SOURCE_MANUFACTURER = "Manufacturers Declared Values"

    ''' <summary>
    ''' Distinct integer codes 1 to 7, one per control category, so each value picks exactly one
    ''' category.
    ''' </summary>
    Public Const ControlTypeBoiler = 1
    Public Const ControlTypeHeatPump = 2
    Public Const ControlTypeCommunity = 3
    Public Const ControlTypeElectricStorage = 4
    Public Const ControlTypeWarmAir = 5
    Public Const ControlTypeRoomHeater = 6
    Public Const ControlTypeOther = 7

    Public Const YearEW = "2002"
    Public Const YearScotland = "2003"
    Public Const YearNI = "2006"

    ''' <summary>
    ''' HeatingCodeNone and FuelCodeNone hold the same number, so the number alone does not show
    ''' whether a heating code or a fuel code is meant.
    ''' </summary>
    Public Const HeatingCodeNone As Long = 699
    Public Const FuelCodeNone As Long = 699
    Public Const HeatingCodeControlsNone As Long = 2699
    Public Const HeatingCodeWaterFromMainSystem As Long = 901

    Public Const HeatingCodeCommunityBoilers As Long = 301
    Public Const HeatingCodeCommunityCHP As Long = 302
    Public Const HeatingCodeCommunityHeatPump As Long = 304

    Public Const dblEfficiencyCommunityBoilers = 80.0#
    Public Const dblEfficiencyCommunityHeatPump = 300.0#

    ''' <summary>
    ''' Builds a HeatingValues whose per-system arrays are sized for intNoOfSystems and filled with
    ''' neutral defaults, and whose single-valued fields are zeroed.
    ''' </summary>
    Public Function InitHeatingValues(ByVal intNoOfSystems As Integer) As HeatingValues
		Dim i As Integer

		InitHeatingValues = New HeatingValues()

		' ReDim with upper bound n gives n+1 slots, 0 to n. The arrays are therefore indexed by
		' system number starting at 1, and slot 0 exists but is unused by the loop below.
		ReDim InitHeatingValues.strBoilerTableName(intNoOfSystems)
		ReDim InitHeatingValues.intPrimaryHeatingGroup(intNoOfSystems)
		ReDim InitHeatingValues.lngBoilerCode(intNoOfSystems)
		ReDim InitHeatingValues.lngHeatingCodePrimary(intNoOfSystems)
		ReDim InitHeatingValues.lngFuelCodePrimary(intNoOfSystems)
		ReDim InitHeatingValues.lngHeatingCodeControls(intNoOfSystems)
		ReDim InitHeatingValues.dblBoilerEfficiency(intNoOfSystems)
		ReDim InitHeatingValues.strLastYearOfManufacture(intNoOfSystems)
		ReDim InitHeatingValues.strMainType(intNoOfSystems)
		ReDim InitHeatingValues.strFlueType(intNoOfSystems)
		ReDim InitHeatingValues.strStoreType(intNoOfSystems)
		ReDim InitHeatingValues.dblStoreVolume(intNoOfSystems)
		ReDim InitHeatingValues.strStoreInsulationType(intNoOfSystems)
		ReDim InitHeatingValues.dblStoreInsulationThickness(intNoOfSystems)
		ReDim InitHeatingValues.fAutoCombi(intNoOfSystems)
		ReDim InitHeatingValues.fStorageCombi(intNoOfSystems)
		ReDim InitHeatingValues.fCombi(intNoOfSystems)
		ReDim InitHeatingValues.fFanAssisted(intNoOfSystems)
		ReDim InitHeatingValues.fAutoFanAssisted(intNoOfSystems)
		ReDim InitHeatingValues.fWarmAir(intNoOfSystems)
		ReDim InitHeatingValues.fCondensing(intNoOfSystems)
		ReDim InitHeatingValues.dblBoilerECase(intNoOfSystems)
		ReDim InitHeatingValues.dblBoilerEWater(intNoOfSystems)
		ReDim InitHeatingValues.strServiceProvision(intNoOfSystems)
		ReDim InitHeatingValues.strHWVessel(intNoOfSystems)

		' Only slots 1 to intNoOfSystems are set. For intNoOfSystems = 2 each array has slots 0, 1
		' and 2, and slot 0 keeps the language default (Nothing, 0 or False). For 0 the loop does
		' not run and each array holds only slot 0.
		For i = 1 To intNoOfSystems
			InitHeatingValues.strBoilerTableName(i) = Nothing
			InitHeatingValues.intPrimaryHeatingGroup(i) = 0
			InitHeatingValues.lngBoilerCode(i) = 0
			InitHeatingValues.lngHeatingCodePrimary(i) = 0
			InitHeatingValues.lngFuelCodePrimary(i) = 0
			InitHeatingValues.lngHeatingCodeControls(i) = 0
			InitHeatingValues.dblBoilerEfficiency(i) = 0
			' Text fields start as "Not Applicable" rather than Nothing, so they hold a comparable
			' label straight away, while numeric fields start at 0 and flags at False.
			InitHeatingValues.strLastYearOfManufacture(i) = "Not Applicable"
			InitHeatingValues.strMainType(i) = "Not Applicable"
			InitHeatingValues.strFlueType(i) = "Not Applicable"
			InitHeatingValues.strStoreType(i) = "Not Applicable"
			InitHeatingValues.dblStoreVolume(i) = 0
			InitHeatingValues.strStoreInsulationType(i) = "Not Applicable"
			InitHeatingValues.dblStoreInsulationThickness(i) = 0
			InitHeatingValues.fAutoCombi(i) = False
			InitHeatingValues.fStorageCombi(i) = False
			InitHeatingValues.fCombi(i) = False
			InitHeatingValues.fFanAssisted(i) = False
			InitHeatingValues.fAutoFanAssisted(i) = False
			InitHeatingValues.fWarmAir(i) = False
			InitHeatingValues.fCondensing(i) = False
			InitHeatingValues.dblBoilerECase(i) = 0
			InitHeatingValues.dblBoilerEWater(i) = 0
			InitHeatingValues.strServiceProvision(i) = "Not Applicable"
			InitHeatingValues.strHWVessel(i) = "Not Applicable"
		Next i

		' These fields are single values for the whole record rather than per-system arrays, so
		' they are cleared once, outside the loop.
		InitHeatingValues.lngHeatingCodeSecondary = 0
		InitHeatingValues.lngFuelCodeSecondary = 0
		InitHeatingValues.lngHeatingCodeWater = 0
		InitHeatingValues.lngFuelCodeWater = 0
        InitHeatingValues.lngDHWOnlyHeatingCode = 0
        InitHeatingValues.lngDHWOnlyFuelCode = 0
		InitHeatingValues.fHeatingSeparate = False
	End Function

    ''' <summary>
    ''' Returns a new HeatingControls with every listed control and label reference set explicitly
    ''' to Nothing, so none of them is attached to a form control until the caller assigns it.
    ''' </summary>
    Public Function InitHeatingControls() As HeatingControls
        InitHeatingControls = New HeatingControls()
		InitHeatingControls.tlpBoilerDatabase = Nothing
		InitHeatingControls.tlpBoilerList = Nothing
		InitHeatingControls.tlpMainHeatingOptions = Nothing
		InitHeatingControls.cbPrimaryHeatingType1 = Nothing
		InitHeatingControls.cbPrimaryHeatingType2 = Nothing
		InitHeatingControls.cbBoilerSelect = Nothing
		InitHeatingControls.cbBoilerManufacturer = Nothing
		InitHeatingControls.cbBoilerModel = Nothing
		InitHeatingControls.cbBoilerVersion = Nothing
		InitHeatingControls.cbPrimaryHeatingType3 = Nothing
		InitHeatingControls.cbPrimaryHeatingType4 = Nothing
		InitHeatingControls.cbPrimaryHeatingControlType = Nothing
		InitHeatingControls.cbFlueType = Nothing
		InitHeatingControls.chkFanAssistedPresent = Nothing
		InitHeatingControls.cbPrimaryHeatingEmitterType = Nothing
		InitHeatingControls.lblPrimaryHeatingType1 = Nothing
		InitHeatingControls.lblPrimaryHeatingType2 = Nothing
		InitHeatingControls.lblBoilerSelect = Nothing
		InitHeatingControls.lblBoilerManufacturer = Nothing
		InitHeatingControls.lblBoilerModel = Nothing
		InitHeatingControls.lblBoilerVersion = Nothing
		InitHeatingControls.lblFlueType = Nothing
		InitHeatingControls.lblFanAssistedPresent = Nothing
		InitHeatingControls.lblPrimaryHeatingEmitterType = Nothing
	End Function

	''' <summary>
	''' Reads the product database version text and date into the ByRef arguments. It returns the
	''' success flag from sqlOpenDR, and on failure it leaves both arguments as the caller passed
	''' them.
	''' </summary>
	Public Function GetProductDatabaseVersion(ByRef strProductDatabaseVersion As String, ByRef objProductDatabaseDate As Object) As Boolean
		Dim drResult As System.Data.SqlClient.SqlDataReader = Nothing
		Dim strSelect As String

		strSelect = "Product_DatabaseVersion"
		' The function result doubles as the success flag, and it gates the column reads below so
		' that a failed open never touches drResult's items.
		GetProductDatabaseVersion = SAP2009sqlInterface.sqlOpenDR(drResult, strSelect, Nothing, Nothing, Nothing, 0)
		If GetProductDatabaseVersion = True Then
			strProductDatabaseVersion = drResult.Item("ProductDatabaseVersion")
			objProductDatabaseDate = drResult.Item("ProductDatabaseDate")
		End If

		' Runs on both the success and the failure path, so the reader is handed back to
		' sqlCloseDR whichever way the open went.
		SAP2009sqlInterface.sqlCloseDR(drResult)

	End Function

	''' <summary>
	''' Follows the same open, read-if-successful, always-close pattern as
	''' GetProductDatabaseVersion, reading the EDVersion and EDDate columns instead.
	''' </summary>
	Public Function GetEDVersion(ByRef strEDVersion As String, ByRef objEDDate As Object) As Boolean
		Dim drResult As System.Data.SqlClient.SqlDataReader = Nothing
		Dim strSelect As String

		strSelect = "ED_DatabaseVersion"
		GetEDVersion = SAP2009sqlInterface.sqlOpenDR(drResult, strSelect, Nothing, Nothing, Nothing, 0)
		If GetEDVersion = True Then
			strEDVersion = drResult.Item("EDVersion")
			objEDDate = drResult.Item("EDDate")
		End If

		SAP2009sqlInterface.sqlCloseDR(drResult)

    End Function

    Public Function IsFlat(ByVal strDwellingType1 As String) As Boolean
        ' Both "Flat" and "Maisonette" count as flats. Because of Option Compare Text, "flat" also
        ' matches.
        Return (strDwellingType1 = "Flat" Or strDwellingType1 = "Maisonette")
    End Function

    Public Function IsPackageHWPresent(ByVal strServiceProvision As String) As Boolean
        ' True for the three service provisions that include water heating, whether all year,
        ' heating season only, or water heating alone.
        Return (strServiceProvision = "Space and water heating all year" Or strServiceProvision = "Space and water heating during heating season only" Or strServiceProvision = "Water heating only")
    End Function

    Public Function IsHeatPumpExhaustAir(ByVal strHeatSource As String) As Boolean
        Return (strHeatSource = "Exhaust air MEV" Or strHeatSource = "Exhaust air MVHR" Or strHeatSource = "Exhaust air mixed")
    End Function

    Public Function IsMH_Individual(ByVal strType As String) As Boolean
        Return (strType = "Individual heating system")
    End Function

    Public Function IsMH_Community(ByVal strType As String) As Boolean
        ' Accepts the five community scheme labels. This set does not overlap IsMH_Individual's
        ' single label, so no string satisfies both.
        Return (strType = "Community scheme - boilers" Or strType = "Community scheme - heat pump" Or strType = "Community scheme - CHP" Or strType = "Community scheme - waste heat" Or strType = "Community scheme - geothermal")
    End Function

    Public Function IsMH_CommunityBoilers(ByVal strSource As String) As Boolean
        ' Accepts Heat pump as well as Boilers, so a heat-pump community source passes this check
        ' too.
        Return (strSource = HeatSource_Boilers Or strSource = HeatSource_HeatPump)
    End Function

    Public Function IsMH_CHP(ByVal strSource As String) As Boolean
        ' The CHP group covers CHP, Waste heat and Geothermal; Boilers and Heat pump fall outside
        ' it.
        Return (strSource = HeatSource_CHP Or strSource = HeatSource_WasteHeat Or strSource = HeatSource_Geothermal)
    End Function

    Public Function IsMH_CommunityNotHeatPump(ByVal strSource As String) As Boolean
        ' Equals the union of IsMH_CHP with Boilers, so it accepts every HeatSource label except
        ' Heat pump and None.
        Return (strSource = HeatSource_CHP Or strSource = HeatSource_Boilers Or strSource = HeatSource_WasteHeat Or strSource = HeatSource_Geothermal)
    End Function

    Public Function IsMH_TwoHeatingSystems(ByVal strNoOfHeatingSystems As String) As Boolean
        Return (strNoOfHeatingSystems = HeatingSystem_WholeHouse Or strNoOfHeatingSystems = HeatingSystem_Separate)
    End Function

    Public Function IsBoilerEfficiencySourceDatabase(ByVal strBoilerSelect As String) As Boolean
        ' Four of these comparisons use labels defined above; the heat-pump database label is
        ' compared the same way, so each database source makes this True.
        Return (strBoilerSelect = SAP2009.BOILER_SOURCE_DATABASE_GAS Or strBoilerSelect = SAP2009.BOILER_SOURCE_DATABASE_SOLID_FUEL Or strBoilerSelect = SAP2009.BOILER_SOURCE_DATABASE_COOKER Or strBoilerSelect = SAP2009.BOILER_SOURCE_DATABASE_COGEN Or strBoilerSelect = SAP2009.BOILER_SOURCE_DATABASE_HEAT_PUMP)
    End Function

    Public Function IsBoilerEfficiencySourcePackage(ByVal strBoilerSelect As String) As Boolean
        ' A subset of IsBoilerEfficiencySourceDatabase, so any value that passes here also passes
        ' the database check.
        Return (strBoilerSelect = SAP2009.BOILER_SOURCE_DATABASE_COGEN Or strBoilerSelect = SAP2009.BOILER_SOURCE_DATABASE_HEAT_PUMP)
    End Function

    Public Function IsBoilerEfficiencySourceManufacturer(ByVal strBoilerSelect As String) As Boolean
        ' Both the SEDBUK 2009 and SEDBUK 2005 manufacturer labels count as manufacturer data.
        Return (strBoilerSelect = SAP2009.BOILER_SOURCE_MANUFACTURER Or strBoilerSelect = SAP2009.BOILER_SOURCE_MANUFACTURER_2005)
    End Function

    Public Function IsCHPFuelInvalid(ByVal strFuel As String) As Boolean
        ' In VB a string compared with "=" to Nothing is treated like an empty string, so Nothing
        ' and "" both count as invalid, alongside "N/A" and "None".
        Return (strFuel = Nothing Or strFuel = "N/A" Or strFuel = "None")
    End Function

    Public Function IsCHPFuelValid(ByVal strFuel As String) As Boolean
        Return (Not IsCHPFuelInvalid(strFuel))
    End Function

    Public Function IsBoilerFuelInvalid(ByVal strFuel As String) As Boolean
        ' Differs from IsCHPFuelInvalid only in that "None" is a valid boiler fuel here.
        Return (strFuel = Nothing Or strFuel = "N/A")
    End Function

    Public Function IsBoilerFuelValid(ByVal strFuel As String) As Boolean
        Return (Not IsBoilerFuelInvalid(strFuel))
    End Function

    Public Function IsMH_Fuel_GasOil(ByVal strFuel As String) As Boolean
        ' The union of the IsMH_Fuel_Gas and IsMH_Fuel_Oil lists. A fuel added to either of those
        ' must also be added here to keep the three in step.
        Return (strFuel = "Gas" Or strFuel = "LPG" Or strFuel = "Bottled LPG" Or strFuel = "LNG" Or strFuel = "LPG (subject to Special Condition 18)" Or strFuel = "Oil" Or strFuel = "Biodiesel from any biomass source" Or strFuel = "Biodiesel from used cooking oil" Or strFuel = "Rapeseed oil" Or strFuel = "Mineral oil or liquid biofuel" Or strFuel = "B30K" Or strFuel = "Bioethanol from any biomass source")
    End Function

    Public Function IsMH_Fuel_Gas(ByVal strFuel As String) As Boolean
        Return (strFuel = "Gas" Or strFuel = "LPG" Or strFuel = "Bottled LPG" Or strFuel = "LNG" Or strFuel = "LPG (subject to Special Condition 18)")
    End Function

    Public Function IsMH_Fuel_LPG(ByVal strFuel As String) As Boolean
        Return (strFuel = "LPG" Or strFuel = "Bottled LPG" Or strFuel = "LPG (subject to Special Condition 18)")
    End Function

    Public Function IsMH_Fuel_Oil(ByVal strFuel As String) As Boolean
        ' The union of IsMH_Fuel_OilNonBio and IsMH_Fuel_OilBio, which split this same list into
        ' two disjoint parts.
        Return (strFuel = "Oil" Or strFuel = "Biodiesel from any biomass source" Or strFuel = "Biodiesel from used cooking oil" Or strFuel = "Rapeseed oil" Or strFuel = "Mineral oil or liquid biofuel" Or strFuel = "B30K" Or strFuel = "Bioethanol from any biomass source")
    End Function

    Public Function IsMH_Fuel_OilNonBio(ByVal strFuel As String) As Boolean
        Return (strFuel = "Oil" Or strFuel = "Mineral oil or liquid biofuel" Or strFuel = "B30K")
    End Function

    Public Function IsMH_Fuel_OilBio(ByVal strFuel As String) As Boolean
        Return (strFuel = "Biodiesel from any biomass source" Or strFuel = "Biodiesel from used cooking oil" Or strFuel = "Rapeseed oil" Or strFuel = "Bioethanol from any biomass source")
	End Function

	Public Function IsMH_Fuel_Solid(ByVal strFuel As String) As Boolean
        ' Covers the IsMH_Fuel_Mineral list, the three wood fuels, and "Dual fuel (mineral and
        ' wood)", which is in neither the mineral nor the wood subset.
        Return (strFuel = "Anthracite grains" Or strFuel = "Anthracite nuts" Or strFuel = "Smokeless fuel" Or strFuel = "House coal" Or strFuel = "Wood logs" Or strFuel = "Wood chips" Or strFuel = "Wood pellets" Or strFuel = "Dual fuel (mineral and wood)")
    End Function

    Public Function IsMH_Fuel_Mineral(ByVal strFuel As String) As Boolean
        Return (strFuel = "Anthracite grains" Or strFuel = "Anthracite nuts" Or strFuel = "Smokeless fuel" Or strFuel = "House coal")
    End Function

    Public Function IsMH_Fuel_Anthracite(ByVal strFuel As String) As Boolean
        ' Uses Contains rather than equality, so both anthracite labels from the mineral list are
        ' covered by a single test.
        Return (Contains(strFuel, "Anthracite"))
    End Function

    Public Function IsMH_Fuel_Wood(ByVal strFuel As String) As Boolean
        ' Logs and chips must match exactly, while the pellets label goes through Contains, so
        ' longer labels built around "Wood pellets" are accepted as well.
        Return (strFuel = "Wood logs" Or Contains(strFuel, "Wood pellets") Or strFuel = "Wood chips")
    End Function

    Public Function IsMH_Fuel_Bio(ByVal strFuel As String) As Boolean
        ' Extends the IsMH_Fuel_BioLiquid list with "Biomass" and "Biogas (landfill or sewage
        ' gas)".
        Return (strFuel = "Biodiesel from any biomass source" Or strFuel = "Biodiesel from used cooking oil" Or strFuel = "Rapeseed oil" Or strFuel = "Bioethanol from any biomass source" Or strFuel = "Biomass" Or strFuel = "Biogas (landfill or sewage gas)")
    End Function

    Public Function IsMH_Fuel_BioLiquid(ByVal strFuel As String) As Boolean
        Return (strFuel = "Biodiesel from any biomass source" Or strFuel = "Biodiesel from used cooking oil" Or strFuel = "Rapeseed oil" Or strFuel = "Bioethanol from any biomass source")
    End Function

	Public Function IsMH_Fuel_Electric(ByVal strFuel As String) As Boolean
        Return Contains(strFuel, "Electricity")
    End Function

	Public Function IsMH_Fuel_ElectricOffPeak(ByVal strTariff As String, ByVal strFuel As String) As Boolean
        ' And does not short-circuit, so Contains runs even when the tariff is not off-peak. The
        ' result is True only when both the tariff and the fuel tests pass.
        Return (IsElectricityTariffOffPeak(strTariff) And Contains(strFuel, "Electricity"))
    End Function

    Public Function IsElectricityTariffOffPeak(ByVal strTariff As String) As Boolean
        ' Only the Tariff_7 and Tariff_10 values count as off-peak.
        Return (strTariff = Tariff_7 Or strTariff = Tariff_10)
    End Function

    Public Function IsMH_HeatPump(ByVal strPrimaryHeatingType3 As String) As Boolean
        ' Goes through Contains, so it covers both the wet ("Heat Pump") and dry ("Warm Air Heat
        ' Pump") cases that the next two predicates match exactly.
        Return (Contains(strPrimaryHeatingType3, "Heat Pump"))
    End Function

    Public Function IsMH_HeatPumpWetSystem(ByVal strPrimaryHeatingType3 As String) As Boolean
        Return (strPrimaryHeatingType3 = "Heat Pump")
    End Function

    Public Function IsMH_HeatPumpDrySystem(ByVal strPrimaryHeatingType3 As String) As Boolean
        Return (strPrimaryHeatingType3 = "Warm Air Heat Pump")
    End Function

    Public Function IsMH_CPSU(ByVal strPrimaryHeatingType3 As String) As Boolean
        Return (strPrimaryHeatingType3 = "Combined primary storage unit")
    End Function

    Public Function IsMH_RangeCooker(ByVal strPrimaryHeatingType3 As String) As Boolean
        Return (Contains(strPrimaryHeatingType3, "range cooker boilers"))
    End Function

    Public Function IsMH_Combi(ByVal strPrimaryHeatingType4 As String) As Boolean
        ' Each of these type-4 checks that go through Contains accepts any heating type label
        ' built around the given phrase rather than one exact value.
        Return (Contains(strPrimaryHeatingType4, "combi"))
    End Function

    Public Function IsMH_ElectricCPSU(ByVal strPrimaryHeatingType4 As String) As Boolean
        Return (Contains(strPrimaryHeatingType4, "Electric CPSU"))
    End Function

    Public Function IsMH_DirectActingElectricBoiler(ByVal strPrimaryHeatingType4 As String) As Boolean
        Return (strPrimaryHeatingType4 = "Direct-acting electric boiler")
    End Function

    Public Function IsMH_Boiler(ByVal strPrimaryHeatingType4 As String) As Boolean
        Return (Contains(strPrimaryHeatingType4, "boiler"))
    End Function

    Public Function IsMH_ElectricUnderfloor(ByVal strPrimaryHeatingType3 As String) As Boolean
        Return (strPrimaryHeatingType3 = "Electric underfloor htg")
    End Function

    Public Function IsMH_ElectricCeiling(ByVal strPrimaryHeatingType4 As String) As Boolean
        Return (strPrimaryHeatingType4 = "Electric ceiling htg")
    End Function

    Public Function IsMH_PermanentPilotLight(ByVal strPrimaryHeatingType4 As String) As Boolean
        Return (Contains(strPrimaryHeatingType4, "permanent pilot light"))
    End Function

    Public Function IsMH_Emitter_Radiators(ByVal strEmitterType As String) As Boolean
		' True for radiators alone or for underfloor heating combined with radiators, but not for
		' underfloor heating alone.
		Return (strEmitterType = "Radiators" Or Contains(strEmitterType, "Underfloor heating and radiators -"))
    End Function

    Public Function IsMH_Emitter_RadiatorsOnly(ByVal strEmitterType As String) As Boolean
        Return (strEmitterType = "Radiators")
    End Function

    Public Function IsMH_PumpPresent(ByVal strPumpType As String) As Boolean
        ' IsMH_PumpPresent and IsMH_OilPumpPresent accept the same two locations, so a pump counts
        ' as present whether it is in heated or unheated space.
        Return (strPumpType = "Heated Space" Or strPumpType = "Unheated Space")
    End Function

    Public Function IsMH_OilPumpPresent(ByVal strOilPumpType As String) As Boolean
        Return (strOilPumpType = "Heated Space" Or strOilPumpType = "Unheated Space")
    End Function

    Public Function IsMH_Emitter_UnderFloor(ByVal strEmitterType As String) As Boolean
        Return (Contains(strEmitterType, "Underfloor heating"))
    End Function

    Public Function IsMH_Emitter_UnderFloorOnly(ByVal strEmitterType As String) As Boolean
        ' The trailing " -" separates underfloor-only labels from "Underfloor heating and
        ' radiators -" ones, which IsMH_Emitter_UnderFloor accepts as well.
        Return (Contains(strEmitterType, "Underfloor heating -"))
    End Function

    Public Function IsMH_Emitter_UnderFloorAndRadiators(ByVal strEmitterType As String) As Boolean
        Return (Contains(strEmitterType, "Underfloor heating and radiators -"))
    End Function

    Public Function IsMH_Emitter_FanCoil(ByVal strEmitterType As String) As Boolean
        Return (strEmitterType = "Warm air via fan coil units")
    End Function

    Public Function IsMH_Emitter_WarmAir(ByVal strEmitterType As String) As Boolean
        Return (strEmitterType = "Warm air system")
    End Function

    Public Function IsMH_Emitter_RadiatorsOrUnderFloor(ByVal strEmitterType As String) As Boolean
        ' Covers any emitter label that passes the underfloor or radiators Contains test, which
        ' includes the combined underfloor-and-radiators labels.
        Return (Contains(strEmitterType, "Underfloor heating") Or Contains(strEmitterType, "Radiators"))
    End Function

    Public Function IsMH_CompensatorPresent(ByVal strCompensatorType As String) As Boolean
        ' Either compensator type counts as present; any other text, including Nothing, returns
        ' False.
        Return (strCompensatorType = "Enhanced load compensator" Or strCompensatorType = "Weather compensator")
    End Function

    Public Function IsMH_ThermalStorePresent(ByVal strThermalStoreType As String) As Boolean
        Return (strThermalStoreType = "Integrated" Or strThermalStoreType = "Hot water only")
    End Function

    Public Function IsMH_Controls_None(ByVal strControlType As String) As Boolean
        ' Both "no control" labels count, whether or not time control is also absent.
        Return (strControlType = "No time or thermostatic control of room temperature" Or strControlType = "No thermostatic control of room temperature")
    End Function

End Module
