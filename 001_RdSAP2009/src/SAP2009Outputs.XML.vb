' Produces the XML lodgement request for a reduced-data energy certificate in one method that runs
' in two guarded phases. The first phase runs with the database connection open and turns survey
' text and lookup rows into integer codes and flags. Its Finally closes dr and the connection, so
' every lookup must happen before the writer exists. The second phase streams the request through
' an XmlWriter: the identification header, the certificate content, the SAP data, insurance
' details and a Base64 copy of the PDF from SaveEPC. Option Compare Text makes every string =, <>
' and Select Case test case-insensitive.
Option Compare Text

Imports System.Xml
Imports System.IO

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations
#Region "XML EPC"

    ''' <summary>
    ''' Writes the request to strFileName. objData, objCalc and objRdData feed the derived codes and
    ''' the SAP data. objBanding, objIM, objEnergyUse, objRHI and objRec supply the ratings, costs,
    ''' heat demand and recommendations copied into the report, and objSD and objUD fill the scheme
    ''' and assessor blocks. RPDText and AddendaItems are only handed on to SaveEPC. All the other
    ''' parameters except the file name are passed to SaveEPC as well, so the embedded PDF is built
    ''' from the same inputs as the XML. Exceptions from either phase propagate to the caller.
    ''' </summary>
    Public Sub SaveXMLRDSAP(ByVal strFileName As String, ByVal objProject As SAP2009Calculations.SAP2009Project, ByVal objData As SAP2009Calculations.SAP2009Data, ByVal objCalc As SAP2009Calculations.SAP2009Calc, ByVal objBanding As SAP2009Calculations.SAP2009EnergyBanding, ByVal objEnergyUse As SAP2009Calculations.SAP2009EnergyUse, ByVal objIM As SAP2009Calculations.SAP2009Improvements, ByVal objRHI As SAP2009Calculations.SAP2009HeatDemand, ByVal objRdData As RdSAP2009Data, ByVal objRec As SAP2009Outputs.SAP2009Recommendations, ByVal objSD As SAP2009General.SchemeDetails, ByVal objUD As SAP2009General.UserDetails, ByVal RPDText As String, ByVal AddendaItems() As String)
        ' Receives 0 to 3 from the Select Case on objRdData.DwellingType1. A value matching none
        ' of the four cases leaves the Integer default 0, which is the same code as House. This
        ' number is written twice, as Property-Type in the report header and again in
        ' SAP-Property-Details.
        Dim DwellingType As Integer
        Dim iLanguageCode As Integer, iLZCIndex As Integer
        Dim bCommunityBiomass As Boolean
        Dim dblCO2Emissions As Double, dblCO2PerFloorArea As Double
        ' Holds the BurnerControl text read from a product table, used first for the primary
        ' system and then overwritten for the second system.
        Dim strBurnerControl As String

        'Set a variable for PDF Byte Array binary data.
        Dim PDFByteArray As MemoryStream

        ' Created only after the database phase has finished. XmlWriter.Create sits just before
        ' the second Try, so the writer is never Nothing whenever that Try's Catch runs and closes
        ' it.
        Dim objXmlWriter As XmlWriter

        Dim strRevisionNumber As String               'Internal Reference Database revision number which is current at the time the software is compiled
        Dim strEDRevisionNumber As String             'As above but for the set of External Definitions used.

        Dim strRRN As String
        ' Built before the old file is deleted and before the connection opens, so a SurveyDate
        ' text that CDate cannot convert throws InvalidCastException and leaves any existing file
        ' untouched. The same RRN is written in the Report-Header and passed to SaveEPC, so the
        ' XML and the embedded PDF share one reference. This date comes from objRdData.SurveyDate,
        ' while the header dates use objData.SurveyDate.
        strRRN = RdSAP2009EPCHelper.ConstructRRN.Generate(objProject.UPRN, CDate(objRdData.SurveyDate), RdSAP2009EPCHelper.ConstructRRN.ReportTypes.EnergyPerformanceCertificate)

        '"Types_and_Domains" constants
        Dim RegionCode As Integer = 0
        Dim CountryCode As String = Nothing
        Dim RelatedPartyDisclosureNumber As Integer = 0
        ' Stays Nothing until the first low or zero carbon source is found, and iLZCIndex, which
        ' starts at -1, always holds its last index. The writer checks iLZCIndex >= 0 before its
        ' For Each, because a For Each over a Nothing array throws NullReferenceException.
        Dim LZCSources() As Integer = Nothing
        Dim bHeatPumpGround As Boolean = False
        Dim bHeatPumpWater As Boolean = False
        Dim bHeatPumpAir As Boolean = False
        Dim bExhaustAirMEV As Boolean = False
        Dim strDwellingType As String = Nothing
        Dim dblFloorArea As Double = 0
        Dim iAssessmentType As Integer = 0
        Dim iBuiltForm As Integer = 0
        Dim iOrientation As Integer = 0
        Dim strSecondaryFlueType, strSecondaryHeatingType As String
        Dim iOvershading As Integer = 0
        Dim iAirPermeabilitySource As Integer = 0
        Dim dblPressureTestValue As Double = 0
        Dim iVentilationDataSource As Integer = 0
        Dim iDuctingType As Integer = 0
        Dim iDuctingInsulation As Integer = 0
        Dim iThermalBridging As Integer = 0
        Dim iMainHeatingCategory As Integer = 0
        Dim iMainHeatingCategory2 As Integer = 0
        Dim iMainHeatingDataSource As Integer = 0
        Dim iMainHeatingDataSource2 As Integer = 0
        Dim strBoilerIndex As String = Nothing
        Dim strBoilerIndex2 As String = Nothing
        Dim iBoilerDataSource As Integer = 0
        Dim iBoilerDataSource2 As Integer = 0
        Dim iBoilerType As Integer = 0
        Dim iBoilerType2 As Integer = 0
        Dim bCombi As Boolean = False
        Dim bCombi2 As Boolean = False
        Dim iCombiType As Integer = 0
        Dim iCombiType2 As Integer = 0
        Dim iBurnerControl As Integer = 0
        Dim iBurnerControl2 As Integer = 0
        Dim iEmitterType As Integer = 0
        Dim iEmitterType2 As Integer = 0
        Dim iUnderfloorType As Integer = 0
        Dim iUnderfloorType2 As Integer = 0
        Dim strFlueType As String = Nothing
        Dim iFlueType As Integer = 0
        Dim iFlueType2 As Integer = 0
        Dim bPumpInHeatedSpace As Boolean = False
        Dim bPumpInHeatedSpace2 As Boolean = False
        Dim bOilPumpHeated As Boolean = False
        Dim bOilPumpHeated2 As Boolean = False
        Dim bDelayedStart As Boolean = False
        Dim bDelayedStart2 As Boolean = False
        Dim iCompensator As Integer = 0
        Dim iCompensator2 As Integer = 0
        Dim iSecondSystemArea As Integer = 0
        Dim iSecondaryHeatingCategory As Integer = 0
        Dim iSecondaryDataSource As Integer = 0
        Dim iSecondaryFuel As Integer = 0
        strSecondaryFlueType = Nothing
        Dim iSecondaryFlueType As Integer = 0
        strSecondaryHeatingType = Nothing
        Dim iWaterHeatingFuel As Integer = 0
        Dim bCylinderPresent As Boolean = False
        Dim iImmersionType As Integer = 0
        Dim iThermalStore As Integer = 0
        Dim dblHotWaterVolume As Double = 0
        Dim iStorageLossSource As Integer = 0
        Dim iCylinderInsulationType As Integer = 0
        Dim dblCylinderInsulationThickness As Double = 0
        Dim strHWVessel As String = Nothing
        Dim iSolarCollectorType As Integer = 0
        Dim iSolarDataSource As Integer = 0
        Dim strSolarOrientation As String = Nothing
        Dim iSolarTilt As Integer = 0
        Dim iSolarShading As Integer = 0
        Dim bSolarNoHeatPump As Boolean = False
        Dim bSolarCombinedCylinder As Boolean = False
        Dim iCommunityHeatingUse As Integer = 0
        Dim iDistributionLoss As Integer = 0
        Dim bCommunityCylinder As Boolean = True
        Dim bCommunityChargingLinked As Boolean = False
        Dim iCommunityDHWUse As Integer = 0
        Dim iDHWDistributionLoss As Integer = 0
        Dim bDHWOnlyCylinder As Boolean = True
        Dim bDHWOnlyChargingLinked As Boolean = False
        Dim iACDataSource As Integer = 0
        Dim iACSystemType As Integer = 0
        Dim strACClass As String = Nothing
        Dim iACControl As Integer = 0
        Dim strPVOrientation As String = Nothing
        Dim iPVPitch As Integer = 0
        Dim iPVPitch2 As Integer = 0
        Dim iPVOvershading As Integer = 0
        Dim iTerrainType As Integer = 0
        Dim iTariff As Integer = 0
        Dim iFGHRSPVOrientation As Integer = 0
        Dim iFGHRSPVOvershading As Integer = 0
        Dim iFGHRSPVPitch As Integer = 0
        Dim bHETAS As Boolean = False
        Dim bHETAS2 As Boolean = False
        ' These defaults survive when the main-heating lookup finds no row, or when the branch
        ' taken does not set them. In that case the system reads as wet, flued, fan-assisted, gas
        ' or oil, and with delayed start available, while condensing, electric and HETAS start
        ' False.
        Dim bWetSystem As Boolean = True
        Dim bWetSystem2 As Boolean = True
        Dim bCondensing2 As Boolean = False
        Dim bCondensing As Boolean = False
        Dim bBoilerGroup As Boolean = False
        Dim bBoilerGroup2 As Boolean = False
        Dim bFlued As Boolean = True
        Dim bFlued2 As Boolean = True
        Dim bFanAssisted As Boolean = True
        Dim bFanAssisted2 As Boolean = True
        Dim bDelayedStartAvailable As Boolean = True
        Dim bDelayedStartAvailable2 As Boolean = True
        Dim bGasOil As Boolean = True
        Dim bGasOil2 As Boolean = True
        Dim bElectric As Boolean = False
        Dim bElectric2 As Boolean = False

        ' Filled with the encoding, declaration and indent options just before the writer is
        ' created, after the database phase.
        Dim objXmlWriterSettings As XmlWriterSettings = New XmlWriterSettings

        'Delete an existing file.
        DeleteFile(strFileName)

        'Create a report date for the Common Group.
        Dim strReportDateTime As String = FormatCurrentTimeXML()

        'Open Database.
        sqlOpenConnection()
        ' Everything up to Finally is the lookup phase. The Finally closes dr and the connection
        ' even when a query or a conversion throws. The exception then propagates with any earlier
        ' file already deleted and no new file written.
        Try

        'Find the revision number of the version of the reference data used by this code.
        strRevisionNumber = GetCurrentProductDatabaseVersion()
        ' Both revision strings are read while the connection is open but written much later:
        ' BEDF-Revision-Number near the top of EPC-Data, and ExternalDefinitions-Revision-Number
        ' after the insurance block.
        strEDRevisionNumber = GetCurrentEDVersion()

        'Language code
        If objRdData.WelshEPC Then
            ' Written as Language-Code. This test reads objRdData.WelshEPC, whereas the dwelling
            ' description further down is translated according to objData.WelshEPC.
            iLanguageCode = 2
        Else
            iLanguageCode = 1
        End If

        ' Under Option Compare Text, flat written in any letter case also gives 2. Property-Type
        ' carries this integer, not the text, in both places it is written.
        Select Case objRdData.DwellingType1
            Case "House"
                DwellingType = 0
            Case "Bungalow"
                DwellingType = 1
            Case "Flat"
                DwellingType = 2
            Case "Maisonette"
                DwellingType = 3
        End Select

        'Select Region Type.
        strTableName = "SAP_MET"
        strFieldName = "RdRegionCode"
        ' The region text selects a row of SAP_MET, and its RdRegionCode becomes Region-Code; when
        ' no row matches, RegionCode keeps its initial 0. Each lookup in this method sets
        ' strTableName, strFieldName and strCriteria immediately before calling sqlFindField,
        ' because these shared members are overwritten from one lookup to the next.
        strCriteria = "Region = " & sqlText(objData.ITRegion)
        If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then
            RegionCode = NullToInt(objResult, 0)
        End If

        ' Compares objRdData.Region, whereas the XML root and its namespaces are chosen from
        ' objData.Region. A region matching none of the three leaves CountryCode as Nothing, and
        ' Nothing is what reaches the Country-Code element.
        If objRdData.Region = "England and Wales" Then
            CountryCode = ("EAW")
        ElseIf objRdData.Region = "Scotland" Then
            CountryCode = ("SCT")
        ElseIf objRdData.Region = "Northern Ireland" Then
            CountryCode = ("NIR")
        End If

        'Find the RPD text to get the index number.
        strTableName = "ED_RPD"
        strFieldName = "Code"
        ' The field read back is the same Code used in the criteria, so the lookup only confirms
        ' that the RPD exists in ED_RPD. An RPD of 3 with a matching row yields 3, while an
        ' unmatched RPD leaves RelatedPartyDisclosureNumber at 0.
        strCriteria = "Code = " & objData.RPD
        If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then
            RelatedPartyDisclosureNumber = NullToInt(objResult, 0)
        End If

        '----------------------------------------------------------------------------------------------------
        ' Low and zero carbon energy sources
        '----------------------------------------------------------------------------------------------------
        iLZCIndex = -1

        'Biomass or wood main heating
        If IsMH_Individual(objData.PrimaryHeatingType) Then
            ' Each low or zero carbon check below appends one code with ReDim Preserve. The checks
            ' run in ascending code order from 1 to 16, so the written list is ascending and no
            ' code appears twice. Here it is enough for either fuel of the individual main systems
            ' to be biomass or wood. VB's Or evaluates all four helper calls without
            ' short-circuiting.
            If IsMH_Fuel_Bio(objData.PrimaryHeatingFuel) Or IsMH_Fuel_Bio(objData.PrimaryHeatingFuel2) Or IsMH_Fuel_Wood(objData.PrimaryHeatingFuel) Or IsMH_Fuel_Wood(objData.PrimaryHeatingFuel2) Then
                iLZCIndex = iLZCIndex + 1
                ReDim Preserve LZCSources(iLZCIndex)
                LZCSources(iLZCIndex) = 1
            End If
        End If

        'Community heating
        If IsMH_Community(objData.PrimaryHeatingType) Then
            ' Starts True and is cleared at the first used community source whose fuel is not
            ' biomass. Each ElseIf is reached only when the tests before it were False, and a
            ' source named None makes its own test False, so the chain amounts to requiring every
            ' used source to burn biomass. Example: fuel 1 is biomass, source 2 is None and source
            ' 3 burns gas. Tests 1 and 2 are False, test 3 clears the flag, and code 2 is not
            ' added.
            bCommunityBiomass = True
            If Not IsMH_Fuel_Bio(objData.CommunityHeatingFuel1) Then
                bCommunityBiomass = False
            ElseIf objData.CommunityHeatingSource2 <> "None" And Not IsMH_Fuel_Bio(objData.CommunityHeatingFuel2) Then
                bCommunityBiomass = False
            ElseIf objData.CommunityHeatingSource3 <> "None" And Not IsMH_Fuel_Bio(objData.CommunityHeatingFuel3) Then
                bCommunityBiomass = False
            ElseIf objData.CommunityHeatingSource4 <> "None" And Not IsMH_Fuel_Bio(objData.CommunityHeatingFuel4) Then
                bCommunityBiomass = False
            ElseIf objData.CommunityHeatingSource5 <> "None" And Not IsMH_Fuel_Bio(objData.CommunityHeatingFuel5) Then
                bCommunityBiomass = False
            End If

            If bCommunityBiomass Then
                iLZCIndex = iLZCIndex + 1
                ReDim Preserve LZCSources(iLZCIndex)
                LZCSources(iLZCIndex) = 2
            End If

            ' Code 3 needs only one biomass fuel among the five fuel fields. It checks them
            ' without the None filter used above, so an all-biomass scheme reports both code 2 and
            ' code 3.
            If IsMH_Fuel_Bio(objData.CommunityHeatingFuel1) Or IsMH_Fuel_Bio(objData.CommunityHeatingFuel2) Or IsMH_Fuel_Bio(objData.CommunityHeatingFuel3) Or IsMH_Fuel_Bio(objData.CommunityHeatingFuel4) Or IsMH_Fuel_Bio(objData.CommunityHeatingFuel5) Then
                iLZCIndex = iLZCIndex + 1
                ReDim Preserve LZCSources(iLZCIndex)
                LZCSources(iLZCIndex) = 3
            End If
        End If

        'Biomass or wood secondary heating
        If IsMH_Fuel_Bio(objData.SecondaryHeatingType) And objData.SecondaryHeatingType <> "Bioethanol from any biomass source" Or IsMH_Fuel_Wood(objData.SecondaryHeatingType) Then
            ' Reached when the secondary heating type passes the biomass test and is not the
            ' bioethanol entry, or when it passes the wood test. And binds tighter than Or in VB,
            ' so the bioethanol exclusion applies to the biomass test alone. The helpers receive
            ' SecondaryHeatingType, the same text that is later compared with None and
            ' Electricity.
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 4
        End If

        'Geothermal
        If objData.CommunityHeatingSource1 = HeatSource_Geothermal Or objData.CommunityHeatingSource2 = HeatSource_Geothermal Or objData.CommunityHeatingSource3 = HeatSource_Geothermal Or objData.CommunityHeatingSource4 = HeatSource_Geothermal Or objData.CommunityHeatingSource5 = HeatSource_Geothermal Or objData.DHWonlySource = HeatSource_Geothermal Or objData.DHWonlySource2 = HeatSource_Geothermal Then
            ' Any of the five community sources or the two DHW-only sources matching
            ' HeatSource_Geothermal adds code 5 once. All seven comparisons sit in one condition,
            ' however many of them match.
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 5
        End If

        'CHP
        If objData.CommunityHeatingSource1 = HeatSource_CHP Or objData.CommunityHeatingSource2 = HeatSource_CHP Or objData.CommunityHeatingSource3 = HeatSource_CHP Or objData.CommunityHeatingSource4 = HeatSource_CHP Or objData.CommunityHeatingSource5 = HeatSource_CHP Or objData.DHWonlySource = HeatSource_CHP Or objData.DHWonlySource2 = HeatSource_CHP Then
            ' As with geothermal, several CHP sources still produce a single code 6. The community
            ' heat pump check for code 13 scans the same seven fields in the same way.
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 6
        End If

        'Heat pump source
        If objData.BoilerSelect = BOILER_SOURCE_DATABASE_HEAT_PUMP Then
            ' With a database heat pump, the source text comes from objCalc._strHeatSource and at
            ' most one of the four flags is set. Exhaust air MEV sets a separate flag that yields
            ' code 16 further down, not one of codes 7 to 9.
            If objCalc._strHeatSource = "Ground" Then
                bHeatPumpGround = True
            ElseIf objCalc._strHeatSource = "Water" Then
                bHeatPumpWater = True
            ElseIf objCalc._strHeatSource = "Air" Then
                bHeatPumpAir = True
            ElseIf objCalc._strHeatSource = "Exhaust air MEV" Then
                bExhaustAirMEV = True
            End If
        Else
            ' Other database selections set no heat pump flag at all. For non-database selections
            ' the BoilerOptions text decides. Ground matches either the exact gas-fired text or
            ' either ground heat pump phrase found as a substring, while water and air need exact
            ' text matches.
            If Not IsBoilerEfficiencySourceDatabase(objData.BoilerSelect) Then
                If objData.BoilerOptions = "Gas fired, ground source" Or Contains(objData.BoilerOptions, "Ground-to-water heat pump") Or Contains(objData.BoilerOptions, "Ground-to-air heat pump") Then
                    bHeatPumpGround = True
                ElseIf objData.BoilerOptions = "Gas fired, water source" Or objData.BoilerOptions = "Water-to-water heat pump" Or objData.BoilerOptions = "Water-to-air heat pump" Then
                    bHeatPumpWater = True
                ElseIf objData.BoilerOptions = "Gas fired, air source" Or objData.BoilerOptions = "Air-to-water heat pump" Or objData.BoilerOptions = "Air-to-air heat pump" Then
                    bHeatPumpAir = True
                End If
            End If
        End If

        ' Both branches above use If/ElseIf chains, so at most one of the ground, water and air
        ' flags is True and at most one of codes 7, 8 and 9 is written.
        If bHeatPumpGround Then
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 7
        End If

        If bHeatPumpWater Then
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 8
        End If

        If bHeatPumpAir Then
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 9
        End If

        'Solar water heating
        If objData.SolarHeatingPresent Then
            ' Driven by objData.SolarHeatingPresent, whereas the Solar-Water-Heating element later
            ' uses objRdData.SolarHeatingPresent.
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 10
        End If

        'Photovoltaics
        If objData.PVPresent Or objData.PVPresent2 Then
            ' Either PV array being present gives one code 11, so a dwelling with two arrays does
            ' not get the code twice.
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 11
        End If

        'Wind turbines
        If objData.MWT_Present Then
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 12
        End If

        'Community heat pump
        If objData.CommunityHeatingSource1 = HeatSource_HeatPump Or objData.CommunityHeatingSource2 = HeatSource_HeatPump Or objData.CommunityHeatingSource3 = HeatSource_HeatPump Or objData.CommunityHeatingSource4 = HeatSource_HeatPump Or objData.CommunityHeatingSource5 = HeatSource_HeatPump Or objData.DHWonlySource = HeatSource_HeatPump Or objData.DHWonlySource2 = HeatSource_HeatPump Then
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 13
        End If

        'Hydro electric
        If objData.HEPresent Then
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 14
        End If

        'Micro-cogeneration
        If objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN Then
            ' Only the primary system's BoilerSelect is tested, so micro-cogeneration as the
            ' second main system adds no code 15.
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 15
        End If

        'Exhaust air heat pump
        If bExhaustAirMEV Then
            ' The flag is set only in the database heat pump branch above, from the Exhaust air
            ' MEV source text.
            iLZCIndex = iLZCIndex + 1
            ReDim Preserve LZCSources(iLZCIndex)
            LZCSources(iLZCIndex) = 16
        End If

        '----------------------------------------------------------------------------------------------------
        ' Dwelling description
        '----------------------------------------------------------------------------------------------------
        If objData.DwellingType1 = "House" Or objData.DwellingType1 = "Bungalow" Then
            ' Houses and bungalows combine built form and type: Mid-Terrace plus House gives
            ' Mid-Terrace House. Flats and maisonettes use objRdData.DwellingType3 instead, the
            ' same field that FlatLevelCode and the Top-Floor test read later. The string is then
            ' proper-cased and passed through TranslateText for the Welsh case before it becomes
            ' Dwelling-Type.
            strDwellingType = objData.DwellingType2 & " " & objData.DwellingType1
        Else
            strDwellingType = objRdData.DwellingType3 & " " & objData.DwellingType1
        End If
        strDwellingType = ProperCase(strDwellingType)
        strDwellingType = TranslateText(objData.WelshEPC, "Dwelling Type", strDwellingType)

        ' dblFloorArea is the divisor for CO2 per floor area, and it is also written as
        ' Total-Floor-Area through Convert.ToInt32. That conversion rounds half to even, so 85.5
        ' is written as 86 but 84.5 as 84.
        dblFloorArea = objCalc.dblField4

        ' New designed gives 1 and new built gives 2. Every other SAPSystem value, existing
        ' dwellings included, gives 5.
        If objData.SAPSystem = SAP_SYSTEM_NEW_DESIGNED Then
            iAssessmentType = 1
        ElseIf objData.SAPSystem = SAP_SYSTEM_NEW_BUILT Then
            iAssessmentType = 2
        Else
            iAssessmentType = 5
        End If

        ' The match is case-insensitive under Option Compare Text. Any other DwellingType2 text
        ' leaves iBuiltForm at 0, and that 0 is what Built-Form receives.
        Select Case objData.DwellingType2
            Case "Detached"
                iBuiltForm = 1
            Case "Semi-Detached"
                iBuiltForm = 2
            Case "End-Terrace"
                iBuiltForm = 3
            Case "Mid-Terrace"
                iBuiltForm = 4
            Case "Enclosed End-Terrace"
                iBuiltForm = 5
            Case "Enclosed Mid-Terrace"
                iBuiltForm = 6
        End Select

        'Orientation
        strTableName = "SAP_Orientation"
        strFieldName = "OrientationCode"
        strCriteria = "Orientation = " & sqlText(objData.ITOrientation)
        ' The table code is shifted down by one, so a code of 3 becomes 2. With no matching row
        ' iOrientation keeps 0, the same value a table code of 1 produces, so the two cases look
        ' alike afterwards.
        If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then iOrientation = NullToInt(objResult, 0) - 1

        'Overshading
        strTableName = "SAP_SolarAccessFactors"
        strFieldName = "ShadingCode"
        strCriteria = "Shading = " & sqlText(objData.Shading)
        ' Unlike orientation, the shading code is used unshifted. No matching row leaves 0.
        If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then iOvershading = NullToInt(objResult, 0)

        ' Always 2, with no input consulted.
        iAirPermeabilitySource = 2

        'Pressure test
        If objData.PressureTestValue < 1 Then
            ' Values below 1 keep two decimals and larger ones keep one, both through RoundUp:
            ' 0.456 is rounded at the second decimal place and 5.43 at the first.
            dblPressureTestValue = RoundUp(objData.PressureTestValue, 2)
        Else
            dblPressureTestValue = RoundUp(objData.PressureTestValue, 1)
        End If

        'Mechanical ventilation
        If objData.VentilationSource = "Product Database" Then
            ' Product Database gives 1 and the manufacturer source gives 2. Any other text, an
            ' empty one included, gives 3.
            iVentilationDataSource = 1
        ElseIf objData.VentilationSource = VENTILATION_SOURCE_MANUFACTURER Then
            iVentilationDataSource = 2
        Else
            iVentilationDataSource = 3
        End If

        ' Ducting type stays 0 when the text is neither Flexible nor Rigid. Ducting insulation
        ' always gets 1 or 2 from its Boolean.
        If objData.VentilationDuctingType = "Flexible" Then
            iDuctingType = 1
        ElseIf objData.VentilationDuctingType = "Rigid" Then
            iDuctingType = 2
        End If

        If objData.VentilationDuctingInsulated Then
            iDuctingInsulation = 2
        Else
            iDuctingInsulation = 1
        End If

        'Thermal bridging
        If objData.TBknown Then
            ' A known thermal bridging value takes precedence over TBtype. The calculated case
            ' compares with the shared DistributionLossSource_Calculated constant, and a TBtype
            ' matching none of the texts leaves 0.
            iThermalBridging = 5
        ElseIf objData.TBtype = "Default Value" Then
            iThermalBridging = 1
        ElseIf objData.TBtype = "New dwelling (Accredited Construction Details)" Then
            iThermalBridging = 3
        ElseIf objData.TBtype = DistributionLossSource_Calculated Then
            iThermalBridging = 4
        End If

        'Main heating category
        If IsMH_Community(objData.PrimaryHeatingType) Then
            ' Community heating is tested first and takes precedence over the group. Otherwise
            ' group 1 gives 3 for a database micro-cogeneration unit and 2 for anything else.
            ' Group 5 gives 5 for a database heat pump or a dry system and 9 otherwise, and group
            ' 7 gives 8 for electric underfloor and 11 otherwise. Groups 2, 4 and 6 map directly,
            ' and any other group leaves 0.
            iMainHeatingCategory = 6
        ElseIf objData.PrimaryHeatingGroup = 1 Then
            If objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN Then
                iMainHeatingCategory = 3
            Else
                iMainHeatingCategory = 2
            End If
        ElseIf objData.PrimaryHeatingGroup = 2 Then
            iMainHeatingCategory = 4
        ElseIf objData.PrimaryHeatingGroup = 5 Then
            If objData.BoilerSelect = BOILER_SOURCE_DATABASE_HEAT_PUMP Or IsMH_HeatPumpDrySystem(objData.BoilerType) Then
                iMainHeatingCategory = 5
            Else
                iMainHeatingCategory = 9
            End If
        ElseIf objData.PrimaryHeatingGroup = 4 Then
            iMainHeatingCategory = 7
        ElseIf objData.PrimaryHeatingGroup = 7 Then
            If IsMH_ElectricUnderfloor(objData.BoilerType) Then
                iMainHeatingCategory = 8
            Else
                iMainHeatingCategory = 11
            End If
        ElseIf objData.PrimaryHeatingGroup = 6 Then
            iMainHeatingCategory = 10
        End If

        ' The second system is coded only for individual heating with two systems; otherwise
        ' iMainHeatingCategory2 stays 0. In this chain a database heat pump outside groups 1 and 2
        ' enters the heat pump branch, and there the dry-system helper alone decides between 5 and
        ' 9.
        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            If objData.PrimaryHeatingGroup2 = 1 Then
                If objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_COGEN Then
                    iMainHeatingCategory2 = 3
                Else
                    iMainHeatingCategory2 = 2
                End If
            ElseIf objData.PrimaryHeatingGroup2 = 2 Then
                iMainHeatingCategory2 = 4
            ElseIf objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_HEAT_PUMP Or objData.PrimaryHeatingGroup2 = 5 Then
                If IsMH_HeatPumpDrySystem(objData.BoilerType2) Then
                    iMainHeatingCategory2 = 5
                Else
                    iMainHeatingCategory2 = 9
                End If
            ElseIf objData.PrimaryHeatingGroup2 = 4 Then
                iMainHeatingCategory2 = 7
            ElseIf objData.PrimaryHeatingGroup2 = 7 Then
                If IsMH_ElectricUnderfloor(objData.BoilerType2) Then
                    iMainHeatingCategory2 = 8
                Else
                    iMainHeatingCategory2 = 11
                End If
            ElseIf objData.PrimaryHeatingGroup2 = 6 Then
                iMainHeatingCategory2 = 10
            End If
        End If

        'Main heating data source
        If IsMH_Individual(objData.PrimaryHeatingType) Then
            ' For individual systems the efficiency source gives 1 for database, 2 for
            ' manufacturer and 3 for anything else. For community heating, any one of the five
            ' known-efficiency flags gives 2, and none of them gives 3.
            If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect) Then
                iMainHeatingDataSource = 1
            ElseIf IsBoilerEfficiencySourceManufacturer(objData.BoilerSelect) Then
                iMainHeatingDataSource = 2
            Else
                iMainHeatingDataSource = 3
            End If
        Else
            If objData.CommunityHeatingEfficiencyKnown1 Or objData.CommunityHeatingEfficiencyKnown2 Or objData.CommunityHeatingEfficiencyKnown3 Or objData.CommunityHeatingEfficiencyKnown4 Or objData.CommunityHeatingEfficiencyKnown5 Then
                iMainHeatingDataSource = 2
            Else
                iMainHeatingDataSource = 3
            End If
        End If

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect2) Then
                iMainHeatingDataSource2 = 1
            ElseIf IsBoilerEfficiencySourceManufacturer(objData.BoilerSelect2) Then
                iMainHeatingDataSource2 = 2
            Else
                iMainHeatingDataSource2 = 3
            End If
        End If

        'Boiler index number
        If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect) Then
            ' Str puts a leading space before a non-negative number, and Trim removes it. StrDup
            ' then left-pads with zeros to six characters, so 1234 becomes 001234. A code longer
            ' than six digits makes the count negative, and StrDup then throws ArgumentException
            ' inside the lookup Try.
            strBoilerIndex = Trim(Str(objData.BoilerCode))
            strBoilerIndex = StrDup(6 - Len(strBoilerIndex), "0") & strBoilerIndex
        End If

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect2) Then
                strBoilerIndex2 = Trim(Str(objData.BoilerCode2))
                strBoilerIndex2 = StrDup(6 - Len(strBoilerIndex2), "0") & strBoilerIndex2
            End If
        End If

        'Boiler data source
        If objData.BoilerSelect = BOILER_SOURCE_DATABASE_SOLID_FUEL Or objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN Or objData.BoilerSelect = BOILER_SOURCE_DATABASE_HEAT_PUMP Then
            ' Database solid fuel, micro-cogeneration and heat pump give 1. The two
            ' manufacturer-data strings give 2 and 3, and database gas and cooker give 4. Any
            ' other selection leaves 0.
            iBoilerDataSource = 1
        ElseIf objData.BoilerSelect = "Manufacturers Data - SEDBUK 2005" Then
            iBoilerDataSource = 2
        ElseIf objData.BoilerSelect = "Manufacturers Data - SEDBUK 2009" Then
            iBoilerDataSource = 3
        ElseIf objData.BoilerSelect = BOILER_SOURCE_DATABASE_GAS Or objData.BoilerSelect = BOILER_SOURCE_DATABASE_COOKER Then
            iBoilerDataSource = 4
        End If

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            If objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_SOLID_FUEL Or objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_COGEN Or objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_HEAT_PUMP Then
                iBoilerDataSource2 = 1
            ElseIf objData.BoilerSelect2 = "Manufacturers Data - SEDBUK 2005" Then
                iBoilerDataSource2 = 2
            ElseIf objData.BoilerSelect2 = "Manufacturers Data - SEDBUK 2009" Then
                iBoilerDataSource2 = 3
            ElseIf objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_GAS Or objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_COOKER Then
                iBoilerDataSource2 = 4
            End If
        End If

        'Boiler type
        If objCalc._fGasOilBoiler Then
            ' Coded only when objCalc._fGasOilBoiler is set; otherwise it stays 0. For database
            ' boilers the cooker selection is checked before BoilerMainType. For other sources,
            ' CPSU wins over range cooker, range cooker wins over combi, and anything else counts
            ' as regular (1). bCombi is set only together with type 2, and it gates the combi type
            ' block below.
            If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect) Then
                If objData.BoilerSelect = BOILER_SOURCE_DATABASE_COOKER Then
                    iBoilerType = 4
                ElseIf objData.BoilerMainType = "Regular" Then
                    iBoilerType = 1
                ElseIf objData.BoilerMainType = "Combi" Then
                    bCombi = True
                    iBoilerType = 2
                ElseIf objData.BoilerMainType = "CPSU" Then
                    iBoilerType = 3
                End If
            Else
                If IsMH_CPSU(objData.BoilerType) Then
                    iBoilerType = 3
                ElseIf IsMH_RangeCooker(objData.BoilerType) Then
                    iBoilerType = 4
                ElseIf IsMH_Combi(objData.BoilerOptions) Then
                    bCombi = True
                    iBoilerType = 2
                Else
                    iBoilerType = 1
                End If
            End If
        End If

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            ' Repeats the primary logic with the second-system fields and objCalc._fGasOilBoiler2,
            ' and only when there are two individual systems.
            If objCalc._fGasOilBoiler2 Then
                If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect2) Then
                    If objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_COOKER Then
                        iBoilerType2 = 4
                    ElseIf objData.BoilerMainType2 = "Regular" Then
                        iBoilerType2 = 1
                    ElseIf objData.BoilerMainType2 = "Combi" Then
                        bCombi2 = True
                        iBoilerType2 = 2
                    ElseIf objData.BoilerMainType2 = "CPSU" Then
                        iBoilerType2 = 3
                    End If
                Else
                    If IsMH_CPSU(objData.BoilerType2) Then
                        iBoilerType2 = 3
                    ElseIf IsMH_RangeCooker(objData.BoilerType2) Then
                        iBoilerType2 = 4
                    ElseIf IsMH_Combi(objData.BoilerOptions2) Then
                        bCombi2 = True
                        iBoilerType2 = 2
                    Else
                        iBoilerType2 = 1
                    End If
                End If
            End If
        End If

        'Combi boiler type
        If bCombi Then
            ' Combi type depends on how hot water is produced. From the combi, the keep-hot
            ' facility text picks 1 or one of 5 to 8. From a CPSU it is 4. From a storage combi,
            ' the store type picks 2, 3 or 4, so Direct from store shares 4 with the CPSU case. A
            ' keep-hot or store text that is not listed leaves 0.
            If IsWH_FromCombi(objData.HotWaterHeatingType) Then
                If objData.KeepHotFacility = "None" Then
                    iCombiType = 1
                ElseIf objData.KeepHotFacility = "No time switch control, gas" Then
                    iCombiType = 5
                ElseIf objData.KeepHotFacility = "Time switch control, gas" Then
                    iCombiType = 6
                ElseIf objData.KeepHotFacility = "No time switch control, electricity" Then
                    iCombiType = 7
                ElseIf objData.KeepHotFacility = "Time switch control, electricity" Then
                    iCombiType = 8
                End If
            ElseIf IsWH_FromCPSU(objData.HotWaterHeatingType) Then
                iCombiType = 4
            ElseIf IsWH_FromStorageCombi(objData.HotWaterHeatingType) Then
                If objData.StorageCombinationBoiler = "Primary store" Then
                    iCombiType = 2
                ElseIf objData.StorageCombinationBoiler = "Secondary store" Then
                    iCombiType = 3
                ElseIf objData.StorageCombinationBoiler = "Direct from store" Then
                    iCombiType = 4
                End If
            End If
        End If

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            If bCombi2 Then
                ' The second combi type reads the same HotWaterHeatingType, KeepHotFacility and
                ' StorageCombinationBoiler fields as the primary. Only bCombi2 differs, so when
                ' both systems are combis the two codes come out equal.
                If IsWH_FromCombi(objData.HotWaterHeatingType) Then
                    If objData.KeepHotFacility = "None" Then
                        iCombiType2 = 1
                    ElseIf objData.KeepHotFacility = "No time switch control, gas" Then
                        iCombiType2 = 5
                    ElseIf objData.KeepHotFacility = "Time switch control, gas" Then
                        iCombiType2 = 6
                    ElseIf objData.KeepHotFacility = "No time switch control, electricity" Then
                        iCombiType2 = 7
                    ElseIf objData.KeepHotFacility = "Time switch control, electricity" Then
                        iCombiType2 = 8
                    End If
                ElseIf IsWH_FromCPSU(objData.HotWaterHeatingType) Then
                    iCombiType2 = 4
                ElseIf IsWH_FromStorageCombi(objData.HotWaterHeatingType) Then
                    If objData.StorageCombinationBoiler = "Primary store" Then
                        iCombiType2 = 2
                    ElseIf objData.StorageCombinationBoiler = "Secondary store" Then
                        iCombiType2 = 3
                    ElseIf objData.StorageCombinationBoiler = "Direct from store" Then
                        iCombiType2 = 4
                    End If
                End If
            End If
        End If

        'Burner control
        If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect) Then
            ' Database boilers read BurnerControl from the product table that matches the
            ' selection. Micro-cogeneration and heat pump selections have no table here and leave
            ' 0. The product text On/Off and the survey text On/off differ only in case, which
            ' Option Compare Text ignores.
            If objData.BoilerSelect = BOILER_SOURCE_DATABASE_GAS Then
                strTableName = "Product_MH_GasOil"
            ElseIf objData.BoilerSelect = BOILER_SOURCE_DATABASE_COOKER Then
                strTableName = "Product_MH_Cooker"
            ElseIf objData.BoilerSelect = BOILER_SOURCE_DATABASE_SOLID_FUEL Then
                strTableName = "Product_MH_SolidFuel"
            Else
                strTableName = Nothing
            End If
            strFieldName = "BurnerControl"
            strCriteria = "BoilerCode = " & objData.BoilerCode
            ' In VB a string compared with Nothing is treated as empty, so this test skips both a
            ' Nothing and an empty table name.
            If strTableName <> Nothing Then
                If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then
                    strBurnerControl = NullToZLS(objResult, Nothing)
                    If strBurnerControl = DistributionLossSource_Unknown Then
                        iBurnerControl = 1
                    ElseIf strBurnerControl = "On/Off" Then
                        iBurnerControl = 2
                    ElseIf strBurnerControl = "Variable (Stepped or Modulating)" Then
                        iBurnerControl = 3
                    End If
                End If
            End If
        Else
            ' Without a database product, the surveyed BurnerControl text is mapped directly:
            ' DistributionLossSource_Unknown gives 1, On/off gives 2, Modulating gives 3, and
            ' anything else gives 0.
            If objData.BurnerControl = DistributionLossSource_Unknown Then
                iBurnerControl = 1
            ElseIf objData.BurnerControl = "On/off" Then
                iBurnerControl = 2
            ElseIf objData.BurnerControl = "Modulating" Then
                iBurnerControl = 3
            End If
        End If

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            ' The same lookup for the second system, keyed by BoilerCode2 and run only when there
            ' are two individual systems. strBurnerControl is overwritten with the second
            ' product's text.
            If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect2) Then
                If objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_GAS Then
                    strTableName = "Product_MH_GasOil"
                ElseIf objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_COOKER Then
                    strTableName = "Product_MH_Cooker"
                ElseIf objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_SOLID_FUEL Then
                    strTableName = "Product_MH_SolidFuel"
                Else
                    strTableName = Nothing
                End If
                strFieldName = "BurnerControl"
                strCriteria = "BoilerCode = " & objData.BoilerCode2
                If strTableName <> Nothing Then
                    If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then
                        strBurnerControl = NullToZLS(objResult, Nothing)
                        If strBurnerControl = DistributionLossSource_Unknown Then
                            iBurnerControl2 = 1
                        ElseIf strBurnerControl = "On/Off" Then
                            iBurnerControl2 = 2
                        ElseIf strBurnerControl = "Variable (Stepped or Modulating)" Then
                            iBurnerControl2 = 3
                        End If
                    End If
                End If
            Else
                If objData.BurnerControl2 = DistributionLossSource_Unknown Then
                    iBurnerControl2 = 1
                ElseIf objData.BurnerControl2 = "On/off" Then
                    iBurnerControl2 = 2
                ElseIf objData.BurnerControl2 = "Modulating" Then
                    iBurnerControl2 = 3
                End If
            End If
        End If

        'Heat emitter type
        If IsMH_Emitter_RadiatorsOnly(objData.EmitterType) Then
            ' The emitter helpers are tested in order: radiators, underfloor, both, then fan coil.
            ' An emitter type that none of them accepts leaves 0.
            iEmitterType = 1
        ElseIf IsMH_Emitter_UnderFloorOnly(objData.EmitterType) Then
            iEmitterType = 2
        ElseIf IsMH_Emitter_UnderFloorAndRadiators(objData.EmitterType) Then
            iEmitterType = 3
        ElseIf IsMH_Emitter_FanCoil(objData.EmitterType) Then
            iEmitterType = 4
        End If

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            If IsMH_Emitter_RadiatorsOnly(objData.EmitterType2) Then
                iEmitterType2 = 1
            ElseIf IsMH_Emitter_UnderFloorOnly(objData.EmitterType2) Then
                iEmitterType2 = 2
            ElseIf IsMH_Emitter_UnderFloorAndRadiators(objData.EmitterType2) Then
                iEmitterType2 = 3
            ElseIf IsMH_Emitter_FanCoil(objData.EmitterType2) Then
                iEmitterType2 = 4
            End If
        End If

        'Underfloor heating type
        If Contains(objData.EmitterType, "pipes in concrete slab") Then
            ' Underfloor construction comes from substrings of the emitter text, and the first
            ' phrase found wins. Emitter text containing none of the three phrases leaves 0.
            iUnderfloorType = 1
        ElseIf Contains(objData.EmitterType, "pipes in screed above insulation") Then
            iUnderfloorType = 2
        ElseIf Contains(objData.EmitterType, "pipes in insulated timber floor") Then
            iUnderfloorType = 3
        End If

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            If Contains(objData.EmitterType2, "pipes in concrete slab") Then
                iUnderfloorType2 = 1
            ElseIf Contains(objData.EmitterType2, "pipes in screed above insulation") Then
                iUnderfloorType2 = 2
            ElseIf Contains(objData.EmitterType2, "pipes in insulated timber floor") Then
                iUnderfloorType2 = 3
            End If
        End If

        'Flue type
        If objData.FlueType = Nothing And Not IsBoilerEfficiencySourceDatabase(objData.BoilerSelect) Then
            ' When no flue type was entered and the system is not a database product, the flue
            ' type from the heating code's row is read into strFlueType. VB treats Nothing and an
            ' empty string alike in this test. Otherwise strFlueType copies the entered value.
            strTableName = "SAP_HeatingSystems"
            strFieldName = "FlueType"
            strCriteria = "HeatingCode = " & objData.HeatingCodePrimary
            If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then strFlueType = NullToZLS(objResult, Nothing)
        Else
            strFlueType = objData.FlueType
        End If

        ' The code is taken from objData.FlueType, and strFlueType is consulted only in the fifth
        ' test. Room sealed and Balanced share 2, and None and s_NA share 4. Every other value,
        ' empty included, ends at 5 through one of the last two branches.
        If objData.FlueType = "Open" Then
            iFlueType = 1
        ElseIf objData.FlueType = "Room sealed" Or objData.FlueType = "Balanced" Then
            iFlueType = 2
        ElseIf objData.FlueType = "Chimney" Then
            iFlueType = 3
        ElseIf objData.FlueType = "None" Or objData.FlueType = s_NA Then
            iFlueType = 4
        ElseIf objData.FlueType = DistributionLossSource_Unknown Or strFlueType = Nothing Then
            iFlueType = 5
        Else
            iFlueType = 5
        End If

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            ' The second-system flue follows the primary pattern with FlueType2 and
            ' HeatingCodePrimary2, reusing strFlueType.
            If objData.FlueType2 = Nothing And Not IsBoilerEfficiencySourceDatabase(objData.BoilerSelect2) Then
                strTableName = "SAP_HeatingSystems"
                strFieldName = "FlueType"
                strCriteria = "HeatingCode = " & objData.HeatingCodePrimary2
                If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then strFlueType = NullToZLS(objResult, Nothing)
            Else
                strFlueType = objData.FlueType2
            End If

            If objData.FlueType2 = "Open" Then
                iFlueType2 = 1
            ElseIf objData.FlueType2 = "Room sealed" Or objData.FlueType2 = "Balanced" Then
                iFlueType2 = 2
            ElseIf objData.FlueType2 = "Chimney" Then
                iFlueType2 = 3
            ElseIf objData.FlueType2 = "None" Or objData.FlueType2 = s_NA Then
                iFlueType2 = 4
            ElseIf objData.FlueType2 = DistributionLossSource_Unknown Or strFlueType = Nothing Then
                iFlueType2 = 5
            Else
                iFlueType2 = 5
            End If
        End If

        'Pumps and delayed start
        If objData.PrimaryHeatingGroup = 2 Then
            ' Group 2 systems always count as having the pump in heated space; other groups take
            ' it from PumpType. Oil pump location and delayed start are read whatever the group.
            bPumpInHeatedSpace = True
        Else
            bPumpInHeatedSpace = objData.PumpType = "Heated Space"
        End If
        bOilPumpHeated = objData.OilPumpType = "Heated Space"
        ' Delayed start is detected by the (delayed start) marker inside the control type text.
        ' The availability test further down relies on the same marker.
        bDelayedStart = Contains(objData.HeatingSystemControlType, "(delayed start)")

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            If objData.PrimaryHeatingGroup2 = 2 Then
                bPumpInHeatedSpace2 = True
            Else
                bPumpInHeatedSpace2 = objData.PumpType2 = "Heated Space"
            End If
            bOilPumpHeated2 = objData.OilPumpType2 = "Heated Space"
            bDelayedStart2 = Contains(objData.HeatingSystemControlType2, "(delayed start)")
        End If

        'Compensator
        If objData.CompensatorType = "Load compensator" Then
            ' Only the three named compensator texts give 1 to 3. Anything else, including no
            ' compensator, is explicitly 0.
            iCompensator = 1
        ElseIf objData.CompensatorType = "Weather compensator" Then
            iCompensator = 2
        ElseIf objData.CompensatorType = "Enhanced load compensator" Then
            iCompensator = 3
        Else
            iCompensator = 0
        End If

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            If objData.CompensatorType2 = "Load compensator" Then
                iCompensator2 = 1
            ElseIf objData.CompensatorType2 = "Weather compensator" Then
                iCompensator2 = 2
            ElseIf objData.CompensatorType2 = "Enhanced load compensator" Then
                iCompensator2 = 3
            Else
                iCompensator2 = 0
            End If
        End If

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            ' Set only for two individual systems. HeatingSystem_WholeHouse gives 1, and any other
            ' two-system arrangement gives 2.
            If objData.NoOfHeatingSystems = HeatingSystem_WholeHouse Then
                iSecondSystemArea = 1
            Else
                iSecondSystemArea = 2
            End If
        End If

        'Secondary heating
        If objData.SecondaryHeatingType = "None" Then
            ' Any secondary heating other than None counts as category 10.
            iSecondaryHeatingCategory = 1
        Else
            iSecondaryHeatingCategory = 10
        End If

        ' Computed even when there is no secondary heating. The table selection gives 3, and any
        ' other source gives 2.
        If objData.GasFireSelect = "SAP 2009 Table 4a" Then
            iSecondaryDataSource = 3
        Else
            iSecondaryDataSource = 2
        End If

        If objData.SecondaryHeatingType = "Electricity" Then
            ' Electric secondary heating gets fuel 39, the same value used for electric water
            ' heating below. Other types take FuelCodeSecondary through CInt.
            iSecondaryFuel = 39
        Else
            iSecondaryFuel = CInt(objData.FuelCodeSecondary)
        End If

        If objData.SecondaryHeatingType <> "None" Then
            ' The heating type is normalised by ChangeFuelToGasOrLPG_Secondary and, together with
            ' the sub-type, selects one SAP_SecondaryHeating row. In this mapping only Balanced
            ' gives 2, and the list has no Room sealed entry. A row with any other flue text gives
            ' 5, and when no row matches iSecondaryFlueType stays 0.
            strSecondaryHeatingType = ChangeFuelToGasOrLPG_Secondary(objData.SecondaryHeatingType)
            strTableName = "SAP_SecondaryHeating"
            strFieldName = "FlueType"
            strCriteria = "HeatingType1 = " & sqlText(strSecondaryHeatingType) & " AND HeatingType2 = " & sqlText(objData.SecondaryHeatingSubType)
            If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then
                strSecondaryFlueType = NullToZLS(objResult, Nothing)
                If strSecondaryFlueType = "Open" Then
                    iSecondaryFlueType = 1
                ElseIf strSecondaryFlueType = "Balanced" Then
                    iSecondaryFlueType = 2
                ElseIf strSecondaryFlueType = "Chimney" Then
                    iSecondaryFlueType = 3
                ElseIf strSecondaryFlueType = "None" Or strSecondaryFlueType = s_NA Then
                    iSecondaryFlueType = 4
                Else
                    iSecondaryFlueType = 5
                End If
            End If
        End If

        'Water heating
        If Contains(objData.WaterHeatingFuel, "Electricity") Then
            ' Any water heating fuel text containing Electricity maps to 39, whereas the secondary
            ' test above needs the exact word.
            iWaterHeatingFuel = 39
        Else
            iWaterHeatingFuel = CInt(objData.FuelCodeWater)
        End If

        ' Combi, CPSU, electric CPSU, thermal store and storage combi water heating never report a
        ' cylinder. Community schemes take the surveyed CylinderPresent, and everything else uses
        ' objCalc._fStoragePresent from the calculation.
        If IsWH_FromCPSU(objData.HotWaterHeatingType) Or IsWH_FromElectricCPSU(objData.HotWaterHeatingType) Or IsMH_ThermalStorePresent(objData.ThermalStoreType) Or IsWH_FromCombi(objData.HotWaterHeatingType) Then
            bCylinderPresent = False
        ElseIf IsWH_FromStorageCombi(objData.HotWaterHeatingType) Then
            bCylinderPresent = False
        ElseIf IsWH_FromCommunityScheme(objData.HotWaterHeatingType) Then
            bCylinderPresent = objData.CylinderPresent
        Else
            bCylinderPresent = objCalc._fStoragePresent
        End If

        ' A thermal store text not listed, none included, gives 1.
        If objData.ThermalStoreType = "Hot water only" Then
            iThermalStore = 2
        ElseIf objData.ThermalStoreType = "Integrated" Then
            iThermalStore = 3
        Else
            iThermalStore = 1
        End If

        ' A summer immersion is coded by its own type. Otherwise only the Electric dual immersion
        ' water heating type gives 1, so code 2 results even when there is no immersion at all.
        If objData.SummerImmersionPresent Then
            If objData.SummerImmersionType = "Dual" Then
                iImmersionType = 1
            Else
                iImmersionType = 2
            End If
        Else
            If objData.HotWaterHeatingType = "Electric dual immersion" Then
                iImmersionType = 1
            Else
                iImmersionType = 2
            End If
        End If

        ' TB_SOURCE_OTHER marks a value typed into the other field. Any other entry is parsed with
        ' Val, which reads leading digits, skips spaces and stops at the first character that
        ' cannot be part of a number. So 110 litres gives 110, and an empty string gives 0.
        If objData.HotWaterVolume = TB_SOURCE_OTHER Then
            dblHotWaterVolume = objData.OtherHotWaterVolume
        Else
            dblHotWaterVolume = Val(objData.HotWaterVolume)
        End If

        ' A known storage loss gives 2 and skips the insulation fields, leaving both the type and
        ' the thickness at 0. An unknown storage loss gives 3 and fills them.
        If objData.HotWaterStorageLossKnown Then
            iStorageLossSource = 2
        Else
            iStorageLossSource = 3
        End If

        If Not objData.HotWaterStorageLossKnown Then
            If objData.HotWaterInsulationType = "Factory insulated" Then
                iCylinderInsulationType = 1
            ElseIf objData.HotWaterInsulationType = "Loose jacket" Then
                iCylinderInsulationType = 2
            End If

            ' Thickness uses the same TB_SOURCE_OTHER marker and Val parsing as the cylinder
            ' volume.
            If objData.HotWaterInsulationThickness = TB_SOURCE_OTHER Then
                dblCylinderInsulationThickness = objData.OtherHotWaterInsulationThickness
            Else
                dblCylinderInsulationThickness = Val(objData.HotWaterInsulationThickness)
            End If
        End If

        'Solar water heating
        If objData.SolarHeatingPresent Then
            ' The solar collector codes are derived only when solar water heating is present;
            ' otherwise they stay 0 or Nothing.
            If objData.SolarHeatingCollectorType = "Unglazed" Then
                iSolarCollectorType = 1
            ElseIf objData.SolarHeatingCollectorType = "Flat plate - glazed" Then
                iSolarCollectorType = 2
            ElseIf objData.SolarHeatingCollectorType = "Evacuated tube" Then
                iSolarCollectorType = 3
            End If

            ' Either a known zero-loss efficiency or a known heat loss coefficient marks the data
            ' as 2. Default data gives 1.
            If objData.SolarHeatingZLCEfficiencyKnown Or objData.SolarHeatingCollectorHeatLossKnown Then
                iSolarDataSource = 2
            Else
                iSolarDataSource = 1
            End If

            ' A horizontal collector has no orientation and gets ND. Otherwise the orientation
            ' code minus one is turned into text, with Trim removing the space that Str adds, so
            ' table code 5 gives 4. No matching row leaves strSolarOrientation as Nothing.
            If objData.SolarHeatingCollectorAngle = "Horizontal" Then
                strSolarOrientation = "ND"
            Else
                strTableName = "SAP_Orientation"
                strFieldName = "OrientationCode"
                strCriteria = "Orientation = " & sqlText(objData.SolarHeatingCollectorOrientation)
                If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then strSolarOrientation = Trim(Str(NullToInt(objResult, 0) - 1))
            End If

            ' The collector angle text also drives tilt 1 to 5, from horizontal to vertical. Any
            ' other angle leaves 0.
            If objData.SolarHeatingCollectorAngle = "Horizontal" Then
                iSolarTilt = 1
            ElseIf objData.SolarHeatingCollectorAngle = "30 degrees" Then
                iSolarTilt = 2
            ElseIf objData.SolarHeatingCollectorAngle = "45 degrees" Then
                iSolarTilt = 3
            ElseIf objData.SolarHeatingCollectorAngle = "60 degrees" Then
                iSolarTilt = 4
            ElseIf objData.SolarHeatingCollectorAngle = "Vertical" Then
                iSolarTilt = 5
            End If

            If objData.SolarHeatingShading = "None or very little" Then
                iSolarShading = 1
            ElseIf objData.SolarHeatingShading = "Modest" Then
                iSolarShading = 2
            ElseIf objData.SolarHeatingShading = "Significant" Then
                iSolarShading = 3
            ElseIf objData.SolarHeatingShading = "Heavy" Then
                iSolarShading = 4
            End If

            ' Inverted: True means no heat pump is linked to the solar system.
            bSolarNoHeatPump = Not objData.SolarHeatingHeatPumpPresent
            bSolarCombinedCylinder = objData.SolarHeatingStorageVolumeType = "Combined cylinder"
        End If

        'Air conditioning control
        If objData.ACControlType = "On/off control" Then
            ' Only two AC control texts are recognised; any other text leaves 0.
            iACControl = 1
        ElseIf objData.ACControlType = "Variable speed compressor" Then
            iACControl = 2
        End If

        'Community heating
        If IsMH_Community(objData.PrimaryHeatingType) Then
            ' Community heating that also supplies hot water gives 3, and heating only gives 1. A
            ' DHW-only community scheme separately sets iCommunityDHWUse to 2.
            If IsWH_FromCommunityScheme(objData.HotWaterHeatingType) Then
                iCommunityHeatingUse = 3
            Else
                iCommunityHeatingUse = 1
            End If
        End If

        If IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then iCommunityDHWUse = 2

        If IsMH_Community(objData.PrimaryHeatingType) Then
            ' Calculated gives 5 and DistributionLossSource_Unknown gives 6. The list option
            ' matches the full description text of the four piping systems, so wording that
            ' differs from these strings leaves 0. The DHW-only mapping below uses a known flag
            ' for 5 and has no 6.
            If objData.MainsDistributionLossFactorSource = DistributionLossSource_Calculated Then
                iDistributionLoss = 5
            ElseIf objData.MainsDistributionLossFactorSource = DistributionLossSource_Unknown Then
                iDistributionLoss = 6
            ElseIf objData.MainsDistributionLossFactorSource = DistributionLossSource_List Then
                If objData.MainsDistributionType = "Mains piping system installed in 1990 or earlier, not pre-insulated medium or high temperature distribution (120-140C), full flow system" Then
                    iDistributionLoss = 1
                ElseIf objData.MainsDistributionType = "Pre-insulated mains piping system installed in 1990 or earlier, low temperature distribution (100C or below), full flow system" Then
                    iDistributionLoss = 2
                ElseIf objData.MainsDistributionType = "Modern higher temperature system (up to 120C), using pre-insulated mains installed in 1991 or later, variable flow system" Then
                    iDistributionLoss = 3
                ElseIf objData.MainsDistributionType = "Modern pre-insulated piping system operating at 100C or below, full control system installed in 1991 or later, variable flow system" Then
                    iDistributionLoss = 4
                End If
            End If
        End If

        If IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
            If objData.DHWonlyMainsDistributionLossFactorKnown Then
                iDHWDistributionLoss = 5
            ElseIf objData.DHWonlyMainsDistributionType = "Mains piping system installed in 1990 or earlier, not pre-insulated medium or high temperature distribution (120-140C), full flow system" Then
                iDHWDistributionLoss = 1
            ElseIf objData.DHWonlyMainsDistributionType = "Pre-insulated mains piping system installed in 1990 or earlier, low temperature distribution (100C or below), full flow system" Then
                iDHWDistributionLoss = 2
            ElseIf objData.DHWonlyMainsDistributionType = "Modern higher temperature system (up to 120C), using pre-insulated mains installed in 1991 or later, variable flow system" Then
                iDHWDistributionLoss = 3
            ElseIf objData.DHWonlyMainsDistributionType = "Modern pre-insulated piping system operating at 100C or below, full control system installed in 1991 or later, variable flow system" Then
                iDHWDistributionLoss = 4
            End If
        End If

        ' DHW-only schemes take the surveyed cylinder flag for the DHW-only part and clear the
        ' community one. Community heating without DHW-only hot water does the reverse. When
        ' neither applies, both flags keep their True defaults.
        If IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
            bCommunityCylinder = False
            bDHWOnlyCylinder = objData.CylinderPresent
        ElseIf IsMH_Community(objData.PrimaryHeatingType) Then
            bCommunityCylinder = objData.CylinderPresent
            bDHWOnlyCylinder = False
        End If

        ' Charging linkage is read from a phrase inside the community control text, but from an
        ' exact DHWOnlyCharging value for DHW-only schemes.
        If IsMH_Community(objData.PrimaryHeatingType) Then bCommunityChargingLinked = Contains(objData.CommunityHeatingControlType, "Charging system linked to use of community heating")
        If IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then bDHWOnlyChargingLinked = objData.DHWOnlyCharging = "Charging linked to use"

        'Air conditioning
        If objData.ACEERKnown Then
            ' A known EER gives 2, and otherwise the source is 3. The cooling block later writes
            ' either the EER or the class, never both.
            iACDataSource = 2
        Else
            iACDataSource = 3
        End If

        ' An unknown label class becomes ND, and any other class text is written unchanged.
        If objData.ACEnergyLabelClass = DistributionLossSource_Unknown Then
            strACClass = "ND"
        Else
            strACClass = objData.ACEnergyLabelClass
        End If

        ' Split and multi-split both give 1, packaged gives 2, and any other system type gives 0.
        If objData.ACSystemType = "Split system" Or objData.ACSystemType = "Multi-split system" Then
            iACSystemType = 1
        ElseIf objData.ACSystemType = "Packaged system" Then
            iACSystemType = 2
        End If

        'Photovoltaics
        If objRdData.PVPresent Then
            ' Orientation comes from objRdData's PV fields. It follows the same horizontal ND rule
            ' and the same shift by one as the solar collector.
            If objRdData.PVAngle = "Horizontal" Then
                strPVOrientation = "ND"
            Else
                strTableName = "SAP_Orientation"
                strFieldName = "OrientationCode"
                strCriteria = "Orientation = " & sqlText(objRdData.PVOrientation)
                If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then strPVOrientation = Trim(Str(NullToInt(objResult, 0) - 1))
            End If
        End If

        ' The FGHRS PV orientation is kept as an Integer, also shifted by one. It stays 0 when the
        ' array is absent or no row matches.
        If objData.FGHRSPVPresent1 Then
            strTableName = "SAP_Orientation"
            strFieldName = "OrientationCode"
            strCriteria = "Orientation = " & sqlText(objData.FGHRSPVOrientation1)
            If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then iFGHRSPVOrientation = NullToInt(objResult, 0) - 1
        End If

        ' Pitch uses the same five angle texts as the solar tilt. The first array reads objRdData,
        ' while the second reads objData.PVAngle2.
        If objRdData.PVPresent Then
            If objRdData.PVAngle = "Horizontal" Then
                iPVPitch = 1
            ElseIf objRdData.PVAngle = "30 degrees" Then
                iPVPitch = 2
            ElseIf objRdData.PVAngle = "45 degrees" Then
                iPVPitch = 3
            ElseIf objRdData.PVAngle = "60 degrees" Then
                iPVPitch = 4
            ElseIf objRdData.PVAngle = "Vertical" Then
                iPVPitch = 5
            End If
        End If

        If objData.PVPresent2 Then
            If objData.PVAngle2 = "Horizontal" Then
                iPVPitch2 = 1
            ElseIf objData.PVAngle2 = "30 degrees" Then
                iPVPitch2 = 2
            ElseIf objData.PVAngle2 = "45 degrees" Then
                iPVPitch2 = 3
            ElseIf objData.PVAngle2 = "60 degrees" Then
                iPVPitch2 = 4
            ElseIf objData.PVAngle2 = "Vertical" Then
                iPVPitch2 = 5
            End If
        End If

        ' The same five-step angle mapping applies to the FGHRS PV array.
        If objData.FGHRSPVPresent1 Then
            If objData.FGHRSPVAngle1 = "Horizontal" Then
                iFGHRSPVPitch = 1
            ElseIf objData.FGHRSPVAngle1 = "30 degrees" Then
                iFGHRSPVPitch = 2
            ElseIf objData.FGHRSPVAngle1 = "45 degrees" Then
                iFGHRSPVPitch = 3
            ElseIf objData.FGHRSPVAngle1 = "60 degrees" Then
                iFGHRSPVPitch = 4
            ElseIf objData.FGHRSPVAngle1 = "Vertical" Then
                iFGHRSPVPitch = 5
            End If
        End If

        ' Shading texts map to 1 to 4, from None or very little to Heavy, as for solar shading.
        ' Any other text leaves 0.
        If objRdData.PVPresent Then
            If objRdData.PVShading = "None or very little" Then
                iPVOvershading = 1
            ElseIf objRdData.PVShading = "Modest" Then
                iPVOvershading = 2
            ElseIf objRdData.PVShading = "Significant" Then
                iPVOvershading = 3
            ElseIf objRdData.PVShading = "Heavy" Then
                iPVOvershading = 4
            End If
        End If

        If objData.FGHRSPVPresent1 Then
            If objData.FGHRSPVShading1 = "None or very little" Then
                iFGHRSPVOvershading = 1
            ElseIf objData.FGHRSPVShading1 = "Modest" Then
                iFGHRSPVOvershading = 2
            ElseIf objData.FGHRSPVShading1 = "Significant" Then
                iFGHRSPVOvershading = 3
            ElseIf objData.FGHRSPVShading1 = "Heavy" Then
                iFGHRSPVOvershading = 4
            End If
        End If

        'Wind turbine terrain
        If objData.MWT_TerrainType = "Dense Urban" Then
            ' Terrain is mapped whether or not turbines are present, and it is written as
            ' Wind-Turbines-Terrain-Type either way.
            iTerrainType = 1
        ElseIf objData.MWT_TerrainType = "Low Rise Urban/Suburban" Then
            iTerrainType = 2
        ElseIf objData.MWT_TerrainType = "Rural" Then
            iTerrainType = 3
        End If

        'Electricity tariff
        If objData.ElectricityTariff = Tariff_Standard Then
            ' Tariff_Standard gives 1, and the three hour-based tariffs give 2 to 4. Any other
            ' value leaves 0.
            iTariff = 1
        ElseIf objData.ElectricityTariff = "7-Hour" Then
            iTariff = 2
        ElseIf objData.ElectricityTariff = "10-Hour" Then
            iTariff = 3
        ElseIf objData.ElectricityTariff = "24-Hour" Then
            iTariff = 4
        End If

        'CO2 emissions per floor area
        If IsMH_Individual(objData.PrimaryHeatingType) Then
            dblCO2Emissions = objCalc.dblField272
        Else
            dblCO2Emissions = objCalc.dblField383
        End If
        ' Individual heating takes its emissions from dblField272 and community heating from
        ' dblField383. The value is divided by the floor area and rounded by RoundUp to a whole
        ' number: 2500 over 85 is about 29.4 before rounding. With a floor area of 0, the Double
        ' division yields Infinity or NaN rather than throwing.
        dblCO2PerFloorArea = RoundUp(dblCO2Emissions / dblFloorArea, 0)

        'Main heating system properties
        If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect) Then
            ' For database products the row is only checked for existence; the flags then follow
            ' the selection alone. Only the heat pump branch reads dr("HWVessel"). That branch
            ' also clears flue and fan assistance and derives wet operation from the emitter text.
            ' With no row, every default above stays.
            strTableName = GetBoilerDatabaseTableName(objData.BoilerSelect)
            strCriteria = "BoilerCode = " & objData.BoilerCode
            If sqlOpenDR(dr, strTableName, Nothing, strCriteria, Nothing, 0, 1) Then
                If objData.BoilerSelect = BOILER_SOURCE_DATABASE_GAS Then
                    bGasOil = True
                    bCondensing = True
                ElseIf objData.BoilerSelect = BOILER_SOURCE_DATABASE_COOKER Then
                    bGasOil = True
                    bCondensing = True
                ElseIf objData.BoilerSelect = BOILER_SOURCE_DATABASE_SOLID_FUEL Then
                    bGasOil = False
                    bCondensing = True
                ElseIf objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN Then
                    bGasOil = False
                    bCondensing = True
                ElseIf objData.BoilerSelect = BOILER_SOURCE_DATABASE_HEAT_PUMP Then
                    bGasOil = False
                    bCondensing = False
                    bFlued = False
                    bFanAssisted = False
                    strHWVessel = CStr(dr("HWVessel"))
                    bWetSystem = objData.EmitterType <> "Warm air system"
                End If
                sqlCloseDR(dr)
            End If
        Else
            strTableName = "SAP_HeatingSystems"
            strCriteria = "HeatingCode = " & objData.HeatingCodePrimary
            ' For non-database systems, the SAP_HeatingSystems row for the heating code supplies
            ' the flags directly. The EmitterType column goes through CBool to become the
            ' wet-system flag.
            If sqlOpenDR(dr, strTableName, Nothing, strCriteria, Nothing, 0, 1) Then
                bElectric = CBool(dr("ElectricBoiler"))
                bHETAS = dr("HETASEfficiency") > 0
                bWetSystem = CBool(dr("EmitterType"))
                ' Condensing is a broad flag here. It is True for condensing, electric or solid
                ' fuel boilers and for range cookers. On the next line, group 2 is forced to True
                ' whichever row was read.
                bCondensing = CBool(dr("Condensing") Or dr("ElectricBoiler") Or dr("SolidFuelBoiler") Or IsMH_RangeCooker(CStr(dr("BoilerType"))))
                bFlued = CBool(dr("Flue"))
                bFanAssisted = CBool(dr("AutoFanAssisted") Or dr("FanAssisted"))
                bGasOil = CBool(dr("GasOilBoiler"))
                sqlCloseDR(dr)
            End If
            If Not bCondensing And objData.PrimaryHeatingGroup = 2 Then bCondensing = True
        End If

        ' Groups 1 and 2 count as boiler groups, whichever source the data came from.
        bBoilerGroup = objData.PrimaryHeatingGroup = 1 Or objData.PrimaryHeatingGroup = 2

        If Contains(objData.HeatingSystemControlType, "(delayed start)") Then
            bDelayedStartAvailable = True
        Else
            strTableName = "SAP_HeatingSystemControls"
            ' A control already marked delayed start is available by definition. Otherwise the
            ' code asks whether SAP_HeatingSystemControls holds the same control text with
            ' (delayed start) appended, in the same group. For example, a control X in group 1
            ' looks for X (delayed start) with Group 1.
            strCriteria = "ControlType = " & sqlText(objData.HeatingSystemControlType & " (delayed start)") & " AND [Group] = " & objData.PrimaryHeatingGroup
            bDelayedStartAvailable = sqlHasRecords(strTableName, strCriteria)
        End If

        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            ' The second system repeats the property lookup with the second-system fields. This
            ' table choice also covers the micro-cogeneration and heat pump tables, unlike the
            ' burner control lookup. Its heat pump branch clears the flue and fan flags but reads
            ' no column.
            If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect2) Then
                If objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_GAS Then
                    strTableName = "Product_MH_GasOil"
                ElseIf objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_SOLID_FUEL Then
                    strTableName = "Product_MH_SolidFuel"
                ElseIf objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_COOKER Then
                    strTableName = "Product_MH_Cooker"
                ElseIf objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_COGEN Then
                    strTableName = "Product_MH_Cogen"
                ElseIf objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_HEAT_PUMP Then
                    strTableName = "Product_MH_HeatPump"
                End If
                strCriteria = "BoilerCode = " & objData.BoilerCode2
                If sqlOpenDR(dr, strTableName, Nothing, strCriteria, Nothing, 0, 1) Then
                    If objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_GAS Then
                        bGasOil2 = True
                        bCondensing2 = True
                    ElseIf objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_COOKER Then
                        bGasOil2 = True
                        bCondensing2 = True
                    ElseIf objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_SOLID_FUEL Then
                        bGasOil2 = False
                        bCondensing2 = True
                    ElseIf objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_COGEN Then
                        bGasOil2 = False
                        bCondensing2 = True
                    ElseIf objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_HEAT_PUMP Then
                        bGasOil2 = False
                        bCondensing2 = False
                        bFlued2 = False
                        bFanAssisted2 = False
                    End If
                    sqlCloseDR(dr)
                End If
            Else
                strTableName = "SAP_HeatingSystems"
                strCriteria = "HeatingCode = " & objData.HeatingCodePrimary2
                If sqlOpenDR(dr, strTableName, Nothing, strCriteria, Nothing, 0, 1) Then
                    bElectric2 = CBool(dr("ElectricBoiler"))
                    bHETAS2 = dr("HETASEfficiency") > 0
                    bWetSystem2 = CBool(dr("EmitterType"))
                    bCondensing2 = CBool(dr("Condensing") Or dr("ElectricBoiler") Or dr("SolidFuelBoiler") Or IsMH_RangeCooker(CStr(dr("BoilerType"))))
                    bFlued2 = CBool(dr("Flue"))
                    bFanAssisted2 = CBool(dr("AutoFanAssisted") Or dr("FanAssisted"))
                    bGasOil2 = CBool(dr("GasOilBoiler"))
                    sqlCloseDR(dr)
                End If
                ' Group 2 forces condensing for the second system, as it does for the first.
                If Not bCondensing2 And objData.PrimaryHeatingGroup2 = 2 Then bCondensing2 = True
            End If

            bBoilerGroup2 = objData.PrimaryHeatingGroup2 = 1 Or objData.PrimaryHeatingGroup2 = 2

            If Contains(objData.HeatingSystemControlType2, "(delayed start)") Then
                bDelayedStartAvailable2 = True
            Else
                strTableName = "SAP_HeatingSystemControls"
                strCriteria = "ControlType = " & sqlText(objData.HeatingSystemControlType2 & " (delayed start)") & " AND [Group] = " & objData.PrimaryHeatingGroup2
                bDelayedStartAvailable2 = sqlHasRecords(strTableName, strCriteria)
            End If
        End If

        Finally
            ' AndAlso stops before IsClosed when dr is Nothing. This closes dr if an exception
            ' struck between sqlOpenDR and sqlCloseDR, before the connection itself is closed
            ' below.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then sqlCloseDR(dr)
            'Close Database.
            sqlCloseConnection()
        End Try

        '----------------------------------------------------------------------------------------------------
        ' Section 1 - Common Group 
        '----------------------------------------------------------------------------------------------------
        'This element stores all data to identify the software developers, software used, transaction details and other
        'required administrative information.
        'Ensure encoding is UTF8.
        objXmlWriterSettings.Encoding = System.Text.Encoding.UTF8
        ' OmitXmlDeclaration False writes the XML declaration naming UTF-8, and Indent puts each
        ' element on its own line.
        objXmlWriterSettings.OmitXmlDeclaration = False
        objXmlWriterSettings.Indent = True

        ' XmlWriter.Create opens strFileName for writing. It sits outside the Try below, so a
        ' failure here throws without the Catch deleting anything.
        objXmlWriter = Xml.XmlWriter.Create(strFileName, objXmlWriterSettings)
        ' From here on, any exception, including one from SaveEPC, closes the writer, deletes the
        ' partial file and rethrows.
        Try
        ' The UPRN goes in as an XML comment ahead of the root element. XmlWriter rejects comment
        ' text that contains -- or ends in - with an ArgumentException.
        objXmlWriter.WriteComment(objProject.UPRN)

        Dim strNS As String
        Dim strPrefix As String

        If objData.Region = "England and Wales" Then
            ' The root element and its namespace declarations depend on objData.Region, and the
            ' prefixes declared here as xmlns attributes are what the later LookupPrefix calls
            ' find. England and Wales and Northern Ireland declare the same HIP, SAP and CS
            ' prefixes, while Scotland declares its own set.
            objXmlWriter.WriteStartElement(Nothing, "ConditionReportCreateRequest_1", "http://www.hcrregister.com")
            objXmlWriter.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
            objXmlWriter.WriteAttributeString("xsi", "schemaLocation", Nothing, "http://www.hcrregister.com https://www.hcrregister.com/RequestServices/xsd/Messages/ConditionReportCreateRequest_1.xsd")
            objXmlWriter.WriteAttributeString("xmlns", "HIP", Nothing, "DCLG-HIP")
            objXmlWriter.WriteAttributeString("xmlns", "SAP", Nothing, "DCLG-SAP09")
            objXmlWriter.WriteAttributeString("xmlns", "CS", Nothing, "DCLG-HIP/CommonStructures")
            strNS = "http://www.hcrregister.com"
            ' Identification is in the root's default namespace, so it is written without a
            ' prefix.
            objXmlWriter.WriteStartElement("Identification", strNS)
        ElseIf objData.Region = "Scotland" Then
            objXmlWriter.WriteStartElement(Nothing, "ConditionReportCreateRequest_1", "http://www.est.org.uk/epc/lodgement")
            objXmlWriter.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
            objXmlWriter.WriteAttributeString("xsi", "schemaLocation", Nothing, "http://www.est.org.uk/epc/lodgement http://epcuat.est.org.uk:8081/epc/schemas/ScotlandEPC/v15/Messages/ConditionReportCreateRequest_1.xsd")
            objXmlWriter.WriteAttributeString("xmlns", "HIP", Nothing, "http://www.est.org.uk/epc/lodgement/estV20/DCLG-HIP")
            objXmlWriter.WriteAttributeString("xmlns", "pfdt", Nothing, "http://www.est.org.uk/epc/lodgement/estV20/DCLG-HIP/BaseDataTypes")
            objXmlWriter.WriteAttributeString("xmlns", "CS", Nothing, "http://www.est.org.uk/epc/lodgement/estV20/DCLG-HIP/CommonStructures")
            objXmlWriter.WriteAttributeString("xmlns", "ERR", Nothing, "http://www.est.org.uk/epc/lodgement/estV20/DCLG-HIP/Exceptions")
            objXmlWriter.WriteAttributeString("xmlns", "SAP05", Nothing, "http://www.est.org.uk/epc/lodgement/estV20/DCLG-SAP05")
            objXmlWriter.WriteAttributeString("xmlns", "bdt", Nothing, "http://www.est.org.uk/epc/lodgement/estV20/DCLG-SAP05/BaseDataTypes")
            strNS = "http://www.est.org.uk/epc/lodgement"
            objXmlWriter.WriteStartElement("Identification", strNS)
        ElseIf objData.Region = "Northern Ireland" Then
            objXmlWriter.WriteStartElement(Nothing, "ConditionReportCreateRequest_1", "http://www.epbniregister.com")
            objXmlWriter.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
            objXmlWriter.WriteAttributeString("xsi", "schemaLocation", Nothing, "http://www.epbniregister.com https://www.epbniregister.com/RequestServices/xsd/Messages/ConditionReportCreateRequest_1.xsd")
            objXmlWriter.WriteAttributeString("xmlns", "HIP", Nothing, "DCLG-HIP")
            objXmlWriter.WriteAttributeString("xmlns", "SAP", Nothing, "DCLG-SAP09")
            objXmlWriter.WriteAttributeString("xmlns", "CS", Nothing, "DCLG-HIP/CommonStructures")
            strNS = "http://www.epbniregister.com"
            objXmlWriter.WriteStartElement("Identification", strNS)
        End If

        If objData.Region = "Scotland" Then
            ' The CS namespace URI differs for Scotland. LookupPrefix then finds the prefix bound
            ' to that URI on the root, or returns Nothing if no such declaration is in scope.
            strNS = "http://www.est.org.uk/epc/lodgement/estV20/DCLG-HIP/CommonStructures"
        Else
            strNS = "DCLG-HIP/CommonStructures"
        End If

        ' Every simple element in this block goes through WriteStartElementString with this prefix
        ' and namespace. For that reason the code refreshes strPrefix each time strNS changes.
        strPrefix = objXmlWriter.LookupPrefix(strNS)

        'ServiceName
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "ServiceName", "CreateReport")

        'Operation
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Operation", "Create")

        'TransactionDetails
        objXmlWriter.WriteStartElement("TransactionDetails", strNS)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "OriginatingID", "Example Energy Co")
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "RecipientID", "Landmark")
        ' The timestamp was taken once, before the database work began.
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Timestamp", strReportDateTime)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "TransactionID", "string")
        objXmlWriter.WriteEndElement()

        'TermsAndConditions 
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "TermsAndConditions", "Y")

        ' Closes Identification. Each WriteStartElement in this method is paired with a
        ' WriteEndElement in the same branch.
        objXmlWriter.WriteEndElement()

        ' With strNS as Nothing, Configuration is written without a namespace of its own, so
        ' XmlWriter resolves it from the declarations in scope on the root.
        strNS = Nothing

        'Configuration
        objXmlWriter.WriteStartElement("Configuration", strNS)
        If objData.Region = "Scotland" Then
            strNS = "http://www.est.org.uk/epc/lodgement/estV20/DCLG-HIP/CommonStructures"
        Else
            strNS = "DCLG-HIP/CommonStructures"
        End If

        strPrefix = objXmlWriter.LookupPrefix(strNS)

        'StopOnFirstError
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "StopOnFirstError", "No")

        'ReasonForChange
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "ReasonForChange", "N/A")

        objXmlWriter.WriteEndElement()

        'Content
        If objData.Region = "Scotland" Then
            ' Here an unmatched region falls through to the England and Wales namespace, unlike
            ' the root choice above.
            strNS = "http://www.est.org.uk/epc/lodgement"
        ElseIf objData.Region = "Northern Ireland" Then
            strNS = "http://www.epbniregister.com"
        Else
            strNS = "http://www.hcrregister.com"
        End If

        ' Content wraps EPC-Data and, after it, the PDF element.
        objXmlWriter.WriteStartElement("Content", strNS)

        '----------------------------------------------------------------------------------------------------
        ' Section 2 - EPC data 
        '----------------------------------------------------------------------------------------------------

        'EPC-Data
        objXmlWriter.WriteStartElement("EPC-Data", strNS)
        ' EPC-Data is in the root namespace. Its children use the HIP namespace, which is
        ' region-specific for Scotland and whose prefix is looked up next.
        If objData.Region = "Scotland" Then
            strNS = "http://www.est.org.uk/epc/lodgement/estV20/DCLG-HIP"
        Else
            strNS = "DCLG-HIP"
        End If

        strPrefix = objXmlWriter.LookupPrefix(strNS)

        'SAP-Version
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "SAP-Version", "9.90")
        'BEDF-Revision-Number
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "BEDF-Revision-Number", strRevisionNumber)
        'Calculation-Software-Name
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Calculation-Software-Name", "Lifespan SAP 2009")
        'Calculation-Software-Version
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Calculation-Software-Version", "9.90")

        'Report-Header
        objXmlWriter.WriteStartElement("Report-Header", strNS)

        ' The RRN built at the start. The three dates that follow all come from
        ' objData.SurveyDate.
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "RRN", strRRN)
        'Inspection-Date
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Inspection-Date", FormatDateXML(objData.SurveyDate))
        'Report-Type
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Report-Type", 2)
        'Completion-Date
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Completion-Date", FormatDateXML(objData.SurveyDate))
        'Registration-Date
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Registration-Date", FormatDateXML(objData.SurveyDate))
        'Status
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Status", "entered")
        'Language-Code
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Language-Code", iLanguageCode)
        'Restricted-Access
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Restricted-Access", "0")
        'Transaction-Type
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Transaction-Type", TransactionType(objRdData.TransactionType))
        'Seller-Commission-Report
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Seller-Commission-Report", "Y")
        'Property-Type
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Property-Type", DwellingType)

        'Home-Inspector
        objXmlWriter.WriteStartElement("Home-Inspector", strNS)

        'Certification-Scheme
        objXmlWriter.WriteStartElement("Certification-Scheme", strNS)
        ' The scheme name, both addresses and the contact fields below all come from objSD, in
        ' this fixed element order.
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Scheme-Name", objSD.SchemeName)

        'Complaints-Address
        objXmlWriter.WriteStartElement("Complaints-Address", strNS)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Address-Line-1", objSD.Complaints_Address1)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Address-Line-2", objSD.Complaints_Address2)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Address-Line-3", objSD.Complaints_Address3)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Post-Town", objSD.Complaints_Town)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Postcode", objSD.Complaints_Postcode)

        objXmlWriter.WriteEndElement()

        'Contact-Address
        objXmlWriter.WriteStartElement("Contact-Address", strNS)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Address-Line-1", objSD.Contact_Address1)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Address-Line-2", objSD.Contact_Address2)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Address-Line-3", objSD.Contact_Address3)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Post-Town", objSD.Contact_Town)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Postcode", objSD.Contact_Postcode)

        objXmlWriter.WriteEndElement()

        'Web-site
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Web-Site", objSD.Website)
        'E-Mail
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "E-Mail", objSD.Email)
        'Fax
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Fax", objSD.Fax)
        'Telephone
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Telephone", objSD.Telephone)
        'Registered-Name
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Registered-Name", objSD.RegisteredName)
        objXmlWriter.WriteEndElement() 'Certification_Scheme

        'Identification-Number
        objXmlWriter.WriteStartElement("Identification-Number", strNS)
        ' Scottish requests carry the Scotland membership number, and others carry the certificate
        ' number, each under its own element name.
        If objData.Region = "Scotland" Then
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Membership-Number", objUD.CertificateNumberScotland)
        Else
            'CertificateNumber
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Certificate-Number", objUD.CertificateNumber)
        End If
        objXmlWriter.WriteEndElement()

        'Name
        objXmlWriter.WriteStartElement("Name", strNS)
        'Prefix
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Prefix", Nothing)
        'FirstName
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "First-Name", objUD.FirstName)
        'LastName
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Surname", objUD.LastName)
        'Suffix
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Suffix", Nothing)
        ' Closes Name, whose Prefix and Suffix children are passed Nothing in every case; only the
        ' first name and surname come from objUD.
        objXmlWriter.WriteEndElement()

        'Certification-Date
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Certification-Date", FormatDateXML(#1/1/2000#))

        'Status
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Status", "Registered")
        'Notify-Lodgement
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Notify-Lodgement", "Y")

        'Contact-Address
        objXmlWriter.WriteStartElement("Contact-Address", strNS)
        ' The assessor's contact address has two lines and no third, unlike the scheme addresses.
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Address-Line-1", objUD.Address1)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Address-Line-2", objUD.Address2)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Post-Town", objUD.Town)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Postcode", objUD.Postcode)

        objXmlWriter.WriteEndElement() ' Contact_Address

        'Web-site
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Web-Site", objUD.Website)
        'E-Mail
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "E-Mail", objUD.Email)
        'Fax
        If Not String.IsNullOrEmpty(objUD.Fax) Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Fax", objUD.Fax)
        'Telephone
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Telephone", objUD.Telephone)
        'Qualifications
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Qualifications", objUD.Qualifications)
        'Specialisms
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Specialisms", objUD.Specialisms)
        'CompanyName
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Company-Name", objUD.CompanyName)

        'Inspector-Report-Types
        objXmlWriter.WriteStartElement("Inspector-Report-Types", strNS)
        'Report-Type1
        If objUD.ReportType1 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Report-Type", "1")
        'Report-Type2
        If objUD.ReportType2 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Report-Type", "2")
        'Report-Type3
        If objUD.ReportType3 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Report-Type", "3")
        'Report-Type4
        If objUD.ReportType4 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Report-Type", "4")

        ' Closes Inspector-Report-Types, which holds one Report-Type child for each of the four
        ' objUD flags that is set, so anywhere from none to four.
        objXmlWriter.WriteEndElement()

        objXmlWriter.WriteEndElement() 'Home_Inspector

        'Property
        objXmlWriter.WriteStartElement("Property", strNS)

        'Address
        objXmlWriter.WriteStartElement("Address", strNS)
        ' The project address, with objProject.County filling the third address line.
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Address-Line-1", objProject.Address1)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Address-Line-2", objProject.Address2)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Address-Line-3", objProject.County)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Post-Town", objProject.Town)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Postcode", objProject.PostCode)
        objXmlWriter.WriteEndElement() ' Address
        ' UPRN follows the Address inside Property.
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "UPRN", objProject.UPRN)

        objXmlWriter.WriteEndElement() 'Property

        'Region-Code
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Region-Code", RegionCode)
        'Country-Code
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Country-Code", CountryCode)
        'Related-Party-Disclosure
        objXmlWriter.WriteStartElement("Related-Party-Disclosure", strNS)
        'Related-Party-Disclosure-Number 
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Related-Party-Disclosure-Number", RelatedPartyDisclosureNumber)
        ' The disclosure number is 0 when the RPD lookup matched nothing.
        objXmlWriter.WriteEndElement()

        objXmlWriter.WriteEndElement() 'Report-Header

        'Energy Assessment
        objXmlWriter.WriteStartElement("Energy-Assessment", strNS)
        objXmlWriter.WriteStartElement("Property-Summary", strNS)

        'Wall
        For i = 0 To objBanding.RdWallsDescription.Length - 1
            ' Walls and roofs loop over their description arrays without a null check, so
            ' objBanding must supply those arrays, even if empty. The cost and CO2 rating arrays
            ' are indexed with the same i and must be at least as long. Floors go through IsNull
            ' first.
            objXmlWriter.WriteStartElement("Wall", strNS)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Description", objBanding.RdWallsDescription(i))
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Efficiency-Rating", objBanding.RdWallsCostRating(i))
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Efficiency-Rating", objBanding.RdWallsCO2Rating(i))
            objXmlWriter.WriteEndElement()
        Next

        'Roof 
        For i = 0 To objBanding.RdRoofDescription.Length - 1
            objXmlWriter.WriteStartElement("Roof", strNS)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Description", objBanding.RdRoofDescription(i))
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Efficiency-Rating", objBanding.RdRoofCostRating(i))
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Efficiency-Rating", objBanding.RdRoofCO2Rating(i))
            objXmlWriter.WriteEndElement()
        Next

        'Floor 
        If Not IsNull(objBanding.RdFloorDescription) Then
            For i = 0 To objBanding.RdFloorDescription.Length - 1
                objXmlWriter.WriteStartElement("Floor", strNS)
                WriteStartElementString(objXmlWriter, strPrefix, strNS, "Description", objBanding.RdFloorDescription(i))
                WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Efficiency-Rating", objBanding.RdFloorCostRating(i))
                WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Efficiency-Rating", objBanding.RdFloorCO2Rating(i))
                objXmlWriter.WriteEndElement()
            Next
        End If

        'Window
        If objBanding.WindowsDescription <> Nothing Then
            ' Window, heating, hot water, lighting and secondary heating are single elements,
            ' written only when their description is not empty; <> Nothing is also False for an
            ' empty string.
            objXmlWriter.WriteStartElement("Window", strNS)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Description", objBanding.WindowsDescription)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Efficiency-Rating", objBanding.WindowsCostRating)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Efficiency-Rating", objBanding.WindowsCO2Rating)
            objXmlWriter.WriteEndElement()
        End If

        'Main-Heating
        If objBanding.MHDescription <> Nothing Then
            objXmlWriter.WriteStartElement("Main-Heating", strNS)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Description", objBanding.MHDescription)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Efficiency-Rating", objBanding.MHCostRating)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Efficiency-Rating", objBanding.MHCO2Rating)
            objXmlWriter.WriteEndElement()
        End If

        'Main-Heating 2nd
        If objBanding.MHDescription2 <> Nothing Then
            ' A second Main-Heating element, with the same name, carries the second system's
            ' description.
            objXmlWriter.WriteStartElement("Main-Heating", strNS)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Description", objBanding.MHDescription2)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Efficiency-Rating", objBanding.MHCostRating2)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Efficiency-Rating", objBanding.MHCO2Rating2)
            objXmlWriter.WriteEndElement()
        End If

        'Main-Heating-Controls
        If objBanding.MHControlsDescription <> Nothing And objBanding.MHControlsDescription <> "Not relevant (supplies DHW only)" And objBanding.MHControlsDescription <> "**Welsh Text**" Then
            ' The controls element is left out when its text is empty, is the DHW-only text, or
            ' still holds the Welsh placeholder.
            objXmlWriter.WriteStartElement("Main-Heating-Controls", strNS)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Description", objBanding.MHControlsDescription)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Efficiency-Rating", objBanding.MHControlsCostRating)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Efficiency-Rating", objBanding.MHControlsCO2Rating)
            objXmlWriter.WriteEndElement()
        End If

        'Main-Heating-Controls 2nd
        If objBanding.MHControlsDescription2 <> Nothing And objBanding.MHControlsDescription2 <> "Not relevant (supplies DHW only)" And objBanding.MHControlsDescription2 <> objBanding.MHControlsDescription And objBanding.MHControlsDescription2 <> "**Welsh Text**" Then
            ' The second controls element is also left out when its text equals the first,
            ' compared case-insensitively, so identical controls appear only once.
            objXmlWriter.WriteStartElement("Main-Heating-Controls", strNS)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Description", objBanding.MHControlsDescription2)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Efficiency-Rating", objBanding.MHControlsCostRating2)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Efficiency-Rating", objBanding.MHControlsCO2Rating2)
            objXmlWriter.WriteEndElement()
        End If

        'Hot-Water
        If objBanding.HWDescription <> Nothing Then
            objXmlWriter.WriteStartElement("Hot-Water", strNS)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Description", objBanding.HWDescription)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Efficiency-Rating", objBanding.HWCostRating)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Efficiency-Rating", objBanding.HWCO2Rating)
            objXmlWriter.WriteEndElement()
        End If

        'Lighting
        If objBanding.LightingDescription <> Nothing Then
            objXmlWriter.WriteStartElement("Lighting", strNS)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Description", objBanding.LightingDescription)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Efficiency-Rating", objBanding.LightingCostRating)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Efficiency-Rating", objBanding.LightingCO2Rating)
            objXmlWriter.WriteEndElement()
        End If

        'Secondary-Heating
        If objBanding.SHDescription <> Nothing Then
            objXmlWriter.WriteStartElement("Secondary-Heating", strNS)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Description", objBanding.SHDescription)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Efficiency-Rating", objBanding.SHCostRating)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Efficiency-Rating", objBanding.SHCO2Rating)
            objXmlWriter.WriteEndElement()
        End If

        'Has-Hot-Water-Cylinder
        If objRdData.CylinderSize <> s_NA And objRdData.WaterHeatingType <> "None" Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Has-Hot-Water-Cylinder", BooleanToTrueFalse(True))

        'Has-Heated-Separate-Conservatory
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Has-Heated-Separate-Conservatory", BooleanToTrueFalse(objRdData.ConservatoryType = "Separated, Fixed Heaters"))

        'Dwelling-Type 
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Dwelling-Type", strDwellingType)
        'Total-Floor-Area
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Total-Floor-Area", Convert.ToInt32(dblFloorArea))

        'Has-Fixed-Air-Conditioning 
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Has-Fixed-Air-Conditioning", BooleanToTrueFalse(objRdData.FixedAirConditioningPresent))

        objXmlWriter.WriteEndElement() 'Property-Summary

        'Energy-Use
        objXmlWriter.WriteStartElement("Energy-Use", strNS)
        'Energy-Rating-Current
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Rating-Current", objIM.Current_SAPrating)
        'Energy-Rating-Potential
        If objData.Region = "Scotland" Then
            ' Scotland takes the potential ratings from objIM's S_ fields. The current ratings are
            ' shared by all regions.
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Rating-Potential", objIM.S_Potential_SAPrating)
        Else
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Rating-Potential", objIM.Potential_SAPrating)
        End If
        'Environmental-Impact-Current
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Impact-Current", objIM.Current_EIrating)

        'Environmental-Impact-Potential
        If objData.Region = "Scotland" Then
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Impact-Potential", objIM.S_Potential_EIrating)
        Else
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Environmental-Impact-Potential", objIM.Potential_EIrating)
        End If

        'Energy-Consumption-Current
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Consumption-Current", objEnergyUse.Current_EnergyUse)
        'Energy-Consumption-Potential 
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Energy-Consumption-Potential", objEnergyUse.Potential_EnergyUse)
        'CO2-Emissions-Current 
        If objEnergyUse.Current_CO2Emissions < 1.0# Then
            ' The format depends on size. Below 1, the 0.0 pattern keeps a leading zero, so 0.46
            ' becomes 0.5. From 1 to under 10, #.0 gives one decimal, so 4.27 becomes 4.3. From 10
            ' up, a fractional part gives one decimal (12.04 becomes 12.0) and a whole value gives
            ' none (15 stays 15). Negative values fall into the first branch.
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "CO2-Emissions-Current", objEnergyUse.Current_CO2Emissions.ToString("0.0"))
        ElseIf objEnergyUse.Current_CO2Emissions < 10.0# Then
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "CO2-Emissions-Current", objEnergyUse.Current_CO2Emissions.ToString("#.0"))
        Else
            If (objEnergyUse.Current_CO2Emissions - Int(objEnergyUse.Current_CO2Emissions)) > 0 Then
                WriteStartElementString(objXmlWriter, strPrefix, strNS, "CO2-Emissions-Current", objEnergyUse.Current_CO2Emissions.ToString("#.0"))
            Else
                WriteStartElementString(objXmlWriter, strPrefix, strNS, "CO2-Emissions-Current", objEnergyUse.Current_CO2Emissions.ToString("#"))
            End If
        End If

        'CO2-Emissions-Potential
        If objEnergyUse.Potential_CO2Emissions < 1.0# Then
            ' Potential emissions use the same three-way formatting.
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "CO2-Emissions-Potential", objEnergyUse.Potential_CO2Emissions.ToString("0.0"))
        ElseIf objEnergyUse.Potential_CO2Emissions < 10.0# Then
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "CO2-Emissions-Potential", objEnergyUse.Potential_CO2Emissions.ToString("#.0"))
        Else
            If (objEnergyUse.Potential_CO2Emissions - Int(objEnergyUse.Potential_CO2Emissions)) > 0 Then
                WriteStartElementString(objXmlWriter, strPrefix, strNS, "CO2-Emissions-Potential", objEnergyUse.Potential_CO2Emissions.ToString("#.0"))
            Else
                WriteStartElementString(objXmlWriter, strPrefix, strNS, "CO2-Emissions-Potential", objEnergyUse.Potential_CO2Emissions.ToString("#"))
            End If
        End If

        'CO2-Emissions-Current-Per-Floor-Area
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "CO2-Emissions-Current-Per-Floor-Area", dblCO2PerFloorArea)
        'Lighting-Cost-Current
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Lighting-Cost-Current", objEnergyUse.Current_LightingCost)
        'Lighting-Cost-Potential
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Lighting-Cost-Potential", objEnergyUse.Potential_LightingCost)
        'Heating-Cost-Current
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Heating-Cost-Current", objEnergyUse.Current_HeatingCost)
        'Heating-Cost-Potential
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Heating-Cost-Potential", objEnergyUse.Potential_HeatingCost)
        'Hot-Water-Cost-Current 
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Hot-Water-Cost-Current", objEnergyUse.Current_HWCost)
        'Hot-Water-Cost-Potential
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Hot-Water-Cost-Potential", objEnergyUse.Potential_HWCost)

        objXmlWriter.WriteEndElement() 'Energy-Use

        '----------------------------------------------------------------------------------------------------
        ' Section 3 - Recommendations
        '----------------------------------------------------------------------------------------------------

        'Suggested-Improvements
        If objRec.StatusCount(s_R) > 0 Then
            ' Written only when at least one recommendation has status s_R. iItemNumber starts at
            ' 1 and is passed to WriteImprovementMeasure with each matching record, in list order.
            objXmlWriter.WriteStartElement("Suggested-Improvements", strNS)

            Dim record As SAP2009Outputs.CalcRecommendations, iItemNumber As Integer = 1

            For Each record In objRec.Recommendations
                If record.Status = s_R Then
                    WriteImprovementMeasure(objXmlWriter, strPrefix, strNS, record.Status, iItemNumber, record.CostLevel, record.Letter, record.RecNumber, record.CostSaving, record.IndicativeCost, record.SAPrating, record.EIrating)
                End If
            Next

            objXmlWriter.WriteEndElement()
        End If

        'LZC-Energy-Sources
        If iLZCIndex >= 0 Then
            ' Guarded by iLZCIndex, which is -1 exactly when LZCSources is still Nothing.
            objXmlWriter.WriteStartElement("LZC-Energy-Sources", strNS)
            For Each iSource As Integer In LZCSources
                WriteStartElementString(objXmlWriter, strPrefix, strNS, "LZC-Energy-Source", iSource)
            Next

            objXmlWriter.WriteEndElement()
        End If

        '----------------------------------------------------------------------------------------------------
        ' Section 4 - Renewable Heat Incentive
        '----------------------------------------------------------------------------------------------------
        If Not objRdData.Region = "Northern Ireland" Then

            'Renewable-Heat-Incentive
            objXmlWriter.WriteStartElement("Renewable-Heat-Incentive", strNS)

            ' The empty Then leaves existing dwellings without an RHI-New-Dwelling wrapper. The
            ' same comparison further down closes the wrapper only when it was opened, which keeps
            ' the starts and ends paired. The element choice in between uses IsProjectTypeExisting
            ' instead.
            If objData.SAPSystem = SAP_SYSTEM_EXISTING Then
            Else
                'RHI-New-Dwelling
                objXmlWriter.WriteStartElement("RHI-New-Dwelling", strNS)
            End If

            If IsProjectTypeExisting(objData.SAPSystem) Then
                WriteStartElementString(objXmlWriter, strPrefix, strNS, "Space-Heating-Existing-Dwelling", objRHI.RHISpaceHeating)

                ' Loft-only and cavity-only figures appear only when non-zero. The combined
                ' element is always written, falling back from the combined figure to cavity, then
                ' loft, then the plain figure: loft 0, cavity 8000 and combined 0 writes 8000. A
                ' negative cavity value is written above but skipped as a fallback, since the
                ' fallback needs > 0.
                If objRHI.RHISpaceHeating_LoftOnly <> 0 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Space-Heating-With-Loft-Insulation", objRHI.RHISpaceHeating_LoftOnly)
                If objRHI.RHISpaceHeating_CavityOnly <> 0 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Space-Heating-With-Cavity-Insulation", objRHI.RHISpaceHeating_CavityOnly)
                If objRHI.RHISpaceHeating_LoftAndCavity <> 0 Then
                    WriteStartElementString(objXmlWriter, strPrefix, strNS, "Space-Heating-With-Loft-And-Cavity-Insulation", objRHI.RHISpaceHeating_LoftAndCavity)
                ElseIf objRHI.RHISpaceHeating_CavityOnly > 0 Then
                    WriteStartElementString(objXmlWriter, strPrefix, strNS, "Space-Heating-With-Loft-And-Cavity-Insulation", objRHI.RHISpaceHeating_CavityOnly)
                ElseIf objRHI.RHISpaceHeating_LoftOnly > 0 Then
                    WriteStartElementString(objXmlWriter, strPrefix, strNS, "Space-Heating-With-Loft-And-Cavity-Insulation", objRHI.RHISpaceHeating_LoftOnly)
                Else
                    WriteStartElementString(objXmlWriter, strPrefix, strNS, "Space-Heating-With-Loft-And-Cavity-Insulation", objRHI.RHISpaceHeating)
                End If
            Else
                ' New dwellings get a single Space-Heating value.
                WriteStartElementString(objXmlWriter, strPrefix, strNS, "Space-Heating", objRHI.RHISpaceHeating)
            End If

            'Water-Heating
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Water-Heating", objRHI.RHIWaterHeating)

            If objData.SAPSystem = SAP_SYSTEM_EXISTING Then
            Else
                objXmlWriter.WriteEndElement()
            End If

            ' Closes Renewable-Heat-Incentive. Northern Ireland requests, identified by
            ' objRdData.Region, have no such section.
            objXmlWriter.WriteEndElement()

        End If

        '----------------------------------------------------------------------------------------------------
        ' Section 5 - Addendum
        '----------------------------------------------------------------------------------------------------
        objXmlWriter.WriteStartElement("Addendum", strNS)
        ' Addendum is always written, and it is empty when no number is positive. Each positive
        ' Addenda field adds one Addendum-Number, in field order from 1 to 10.
        If objRdData.Addenda1 > 0 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Addendum-Number", objRdData.Addenda1)
        If objRdData.Addenda2 > 0 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Addendum-Number", objRdData.Addenda2)
        If objRdData.Addenda3 > 0 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Addendum-Number", objRdData.Addenda3)
        If objRdData.Addenda4 > 0 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Addendum-Number", objRdData.Addenda4)
        If objRdData.Addenda5 > 0 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Addendum-Number", objRdData.Addenda5)
        If objRdData.Addenda6 > 0 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Addendum-Number", objRdData.Addenda6)
        If objRdData.Addenda7 > 0 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Addendum-Number", objRdData.Addenda7)
        If objRdData.Addenda8 > 0 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Addendum-Number", objRdData.Addenda8)
        If objRdData.Addenda9 > 0 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Addendum-Number", objRdData.Addenda9)
        If objRdData.Addenda10 > 0 Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Addendum-Number", objRdData.Addenda10)
        objXmlWriter.WriteEndElement()

        ' Closes Energy-Assessment; SAP-Data follows as its sibling inside EPC-Data.
        objXmlWriter.WriteEndElement() ' end Energy_Assessment

        '----------------------------------------------------------------------------------------------------
        ' Section 6 - SAP data
        '----------------------------------------------------------------------------------------------------
        objXmlWriter.WriteStartElement("SAP-Data", strNS)
        'Schema-Version
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Schema-Version", "LIG-15.0")

        'Property-Details
        objXmlWriter.WriteStartElement("SAP-Property-Details", strNS)

        ' The same DwellingType integer as in the header, followed by the built form code derived
        ' earlier.
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Property-Type", DwellingType)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Built-Form", iBuiltForm)
        'Multiple-Glazed-Proportion
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Multiple-Glazed-Proportion", objRdData.DoubleGlazingPercentageMain)
        'Multiple-Glazing-Type
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Multiple-Glazing-Type", GlazingTypeCode(objRdData))

        'Extensions-Count
        Dim iExtensionCount As Integer = 0
        ' Counts the extension age bands that are not s_NA, giving 0 to 4.
        If objRdData.AgeBandExtension <> s_NA Then iExtensionCount = iExtensionCount + 1
        If objRdData.AgeBandExtension2 <> s_NA Then iExtensionCount = iExtensionCount + 1
        If objRdData.AgeBandExtension3 <> s_NA Then iExtensionCount = iExtensionCount + 1
        If objRdData.AgeBandExtension4 <> s_NA Then iExtensionCount = iExtensionCount + 1
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Extensions-Count", iExtensionCount)

        'Glazed-Area
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Glazed-Area", GlazedAreaCode(objRdData.WindowAreaMain))
        'Habitable-Room-Count
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Habitable-Room-Count", objRdData.NoOfRooms)
        'Heated-Room-Count
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Heated-Room-Count", objRdData.NoOfHeatedRooms)
        'Fixed-Lighting-Outlets-Count
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Fixed-Lighting-Outlets-Count", objRdData.NoOfLights)
        'Low-Energy-Fixed-Lighting-Outlets-Count
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Low-Energy-Fixed-Lighting-Outlets-Count", objData.NoOfLowEnergyLights)
        'Low-Energy-Lighting
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Low-Energy-Lighting", objRdData.LELPercentage)
        'Measurement-Type
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Measurement-Type", MeasurementTypeCode(objRdData.DimensionType))

        'Mechanical-Ventilation 
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Mechanical-Ventilation", VentilationTypeCode(objRdData.VentilationType))

        'Open-Fireplaces-Count
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Open-Fireplaces-Count", objRdData.NoOfOpenChimneys)
        'Solar-Water-Heating
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Solar-Water-Heating", BooleanToYN(objRdData.SolarHeatingPresent))
        'Conservatory-Type
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Conservatory-Type", ConservatoryTypeCode(objRdData.ConservatoryType))

        'SAP-Special-Features
        If objData.NTPresent Or objData.NTPresent2 Or objData.NTPresent3 Or objData.NTPresent4 Or objData.NTPresent5 Or objData.NTPresent6 Then

            ' Opened when any of the six special feature slots is present. Each WriteNT call
            ' receives its own present flag and a slot number from 1 to 6.
            objXmlWriter.WriteStartElement("SAP-Special-Features", strNS)

            WriteNT(objXmlWriter, strPrefix, strNS, objData.NTPresent, objData.NTDescription, objData.NTEnergySaved, objData.NTFuelSaved, objData.NTEnergyUsed, objData.NTFuelUsed, "1", objData)
            WriteNT(objXmlWriter, strPrefix, strNS, objData.NTPresent2, objData.NTDescription2, objData.NTEnergySaved2, objData.NTFuelSaved2, objData.NTEnergyUsed2, objData.NTFuelUsed2, "2", objData)
            WriteNT(objXmlWriter, strPrefix, strNS, objData.NTPresent3, objData.NTDescription3, objData.NTEnergySaved3, objData.NTFuelSaved3, objData.NTEnergyUsed3, objData.NTFuelUsed3, "3", objData)
            WriteNT(objXmlWriter, strPrefix, strNS, objData.NTPresent4, objData.NTDescription4, objData.NTEnergySaved4, objData.NTFuelSaved4, objData.NTEnergyUsed4, objData.NTFuelUsed4, "4", objData)
            WriteNT(objXmlWriter, strPrefix, strNS, objData.NTPresent5, objData.NTDescription5, objData.NTEnergySaved5, objData.NTFuelSaved5, objData.NTEnergyUsed5, objData.NTFuelUsed5, "5", objData)
            WriteNT(objXmlWriter, strPrefix, strNS, objData.NTPresent6, objData.NTDescription6, objData.NTEnergySaved6, objData.NTFuelSaved6, objData.NTEnergyUsed6, objData.NTFuelUsed6, "6", objData)

            objXmlWriter.WriteEndElement()

        End If

        'Design-Water-Use 
        If objData.WaterUse125Litres Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Design-Water-Use", "1")

        'SAP-Flat-Details
        If objData.DwellingType1 = "Flat" Or objData.DwellingType1 = "Maisonette" Then
            ' Written only for flats and maisonettes, as judged by objData.DwellingType1.
            ' Top-Storey is Y exactly when DwellingType3 is Top-Floor, compared
            ' case-insensitively.
            objXmlWriter.WriteStartElement("SAP-Flat-Details", strNS)
            'Level
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Level", FlatLevelCode(objRdData.DwellingType3))
            'Flat-Location 
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Flat-Location", BlockStoreyCode(objRdData.BlockFloorLevel, objRdData.DwellingType2))
            'Top-Storey
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Top-Storey", BooleanToYN(objRdData.DwellingType3 = "Top-Floor"))

            'Heat-Loss-Corridor
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Heat-Loss-Corridor", HeatLossCorridorCode(objRdData.BlockCorridorType))

            'Unheated-Corridor-Length
            If objRdData.BlockCorridorType = "Unheated Corridor" Then WriteStartElementString(objXmlWriter, strPrefix, strNS, "Unheated-Corridor-Length", objRdData.BlockWallLength)

            objXmlWriter.WriteEndElement()
        End If

        'SAP-Building-Parts
        objXmlWriter.WriteStartElement("SAP-Building-Parts", strNS)
        ' Building parts and heating are written by helpers inside wrappers that are opened and
        ' closed here. PopulateSAPWindows gets no wrapper at this level.
        PopulateBuildingParts(objRdData, objXmlWriter, strPrefix, strNS)
        objXmlWriter.WriteEndElement() 'SAP_Building_Parts 

        'SAP-Windows
        PopulateSAPWindows(objRdData, objXmlWriter, strPrefix, strNS)

        'SAP-Heating
        objXmlWriter.WriteStartElement("SAP-Heating", strNS)
        ' strNS still holds the HIP namespace chosen before the EPC-Data children, so the helper
        ' writes in that namespace with the matching prefix.
        PopulateSAPHeating(objData, objCalc, objRdData, objXmlWriter, strPrefix, strNS)
        objXmlWriter.WriteEndElement() 'SAP_Heating  

        'SAP-Cooling
        If objData.FixedAirConditioningPresent Then
            ' Written only when objData reports fixed air conditioning, whereas the summary flag
            ' earlier came from objRdData. The EER and the class are mutually exclusive, chosen by
            ' ACEERKnown.
            objXmlWriter.WriteStartElement("SAP-Cooling", strNS)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Cooled-Area", objData.ACCooledArea)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Cooling-System-Data-Source", iACDataSource)
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Cooling-System-Type", iACSystemType)

            If objData.ACEERKnown Then
                WriteStartElementString(objXmlWriter, strPrefix, strNS, "Cooling-System-EER", objData.ACEERValue)
            Else
                WriteStartElementString(objXmlWriter, strPrefix, strNS, "Cooling-System-Class", strACClass)
            End If

            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Cooling-System-Control", iACControl)
            objXmlWriter.WriteEndElement() 'SAP_Cooling
        End If

        'SAP-Energy-Source  
        objXmlWriter.WriteStartElement("SAP-Energy-Source", strNS)
        'Meter-Type
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Meter-Type", ElectricMeterTypeCode(objRdData.MeterType))
        'Main-Gas
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Main-Gas", BooleanToYN(objRdData.MainsGasAvailable))
        'Wind-Turbines-Count
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Wind-Turbines-Count", objData.MWT_NoOfTurbines)
        'Wind-Turbines-Terrain-Type
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Wind-Turbines-Terrain-Type", iTerrainType)

        ' Hydro generation appears only when it is present.
        If objData.HEPresent Then
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Hydro-Electric-Generation", objData.HEEnergySaved)
        End If

        'Photovoltaic-Supply 
        objXmlWriter.WriteStartElement("Photovoltaic-Supply", strNS)

        ' A PV-Array with peak power, orientation, pitch and overshading needs both
        ' objRdData.PVKnown and objData.PVPresent; otherwise only the roof percentage is written.
        ' The array values themselves were derived under objRdData.PVPresent.
        If objRdData.PVKnown And objData.PVPresent Then
            'PV-Arrays
            objXmlWriter.WriteStartElement("PV-Arrays", strNS)

            'PV-Array
            objXmlWriter.WriteStartElement("PV-Array", strNS)

            'Peak-Power
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Peak-Power", objRdData.PVPower)

            'Orientation 
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Orientation", strPVOrientation)

            'Pitch
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Pitch", iPVPitch)

            'Overshading 
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Overshading", iPVOvershading)

            objXmlWriter.WriteEndElement()

            objXmlWriter.WriteEndElement()

        Else
            WriteStartElementString(objXmlWriter, strPrefix, strNS, "Percent-Roof-Area", objRdData.PVPercentage)
        End If

        objXmlWriter.WriteEndElement() 'Photovoltaic-Supply

        objXmlWriter.WriteEndElement() 'SAP-Energy-Source

        'SAP-Deselected-Improvements 
        If objRec.StatusCount(s_RC) > 0 Then
            ' Deselected measures are listed by letter only, for records with status s_RC.
            objXmlWriter.WriteStartElement("SAP-Deselected-Improvements", strNS)

            For Each record As SAP2009Outputs.CalcRecommendations In objRec.Recommendations
                If record.Status = s_RC Then
                    WriteStartElementString(objXmlWriter, strPrefix, strNS, "Deselected-Improvement-Measure", record.Letter)
                End If
            Next

            objXmlWriter.WriteEndElement()
        End If

        objXmlWriter.WriteEndElement() 'SAP-Property-Details

        objXmlWriter.WriteEndElement() 'SAP-Data

        '----------------------------------------------------------------------------------------------------
        ' Section 7 - Insurance-Details  
        '----------------------------------------------------------------------------------------------------

        objXmlWriter.WriteStartElement("Insurance-Details", strNS)
        ' The insurance details sit inside EPC-Data after SAP-Data, and both policy dates go
        ' through FormatDateXML.
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Insurer", objUD.Insurer)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Policy-No", objUD.PolicyNo)
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Effective-Date", FormatDateXML(objUD.EffectiveDate))
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "Expiry-Date", FormatDateXML(objUD.ExpiryDate))
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "PI-Limit", objUD.Limit)
        objXmlWriter.WriteEndElement()

        ' The last child of EPC-Data, using the revision read at the start.
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "ExternalDefinitions-Revision-Number", strEDRevisionNumber)

        'End of EPC data
        objXmlWriter.WriteEndElement() ' end EPC-Data

        ' Switches back to the root namespace for the PDF element. This test reads
        ' objRdData.Region first and objData.Region next. That namespace is the default one, with
        ' the empty prefix, so LookupPrefix returns an empty prefix.
        If objRdData.Region = "Scotland" Then
            strNS = "http://www.est.org.uk/epc/lodgement"
        ElseIf objData.Region = "Northern Ireland" Then
            strNS = "http://www.epbniregister.com"
        Else
            strNS = "http://www.hcrregister.com"
        End If

        strPrefix = objXmlWriter.LookupPrefix(strNS)

        'Convert the PDF Byte Array into Base64 String.
        PDFByteArray = SaveEPC(objRHI, objIM, objEnergyUse, objBanding, objRec, objProject, objUD, objSD, objRdData, objCalc, objData, AddendaItems, strRRN, RPDText)
        ' SaveEPC builds the PDF only now, after all the XML data is written, and ToArray copies
        ' the whole stream whatever its position. Base64 grows the data by four thirds, so a
        ' 300,000-byte PDF becomes 400,000 characters of element text.
        WriteStartElementString(objXmlWriter, strPrefix, strNS, "PDF", Convert.ToBase64String(PDFByteArray.ToArray))

        'End of Content
        objXmlWriter.WriteEndElement()

        'End of request
        objXmlWriter.WriteEndElement()

        ' Flush and then Close write out the remaining buffer and release the file, the last step
        ' before a normal return.
        objXmlWriter.Flush()
        objXmlWriter.Close()
        Catch
            ' Closing first releases the file handle so that DeleteFile can remove the partial
            ' output. Throw without an argument rethrows the original exception with its stack
            ' trace.
            objXmlWriter.Close()
            DeleteFile(strFileName)
            Throw
        End Try

    End Sub

#End Region

End Class
