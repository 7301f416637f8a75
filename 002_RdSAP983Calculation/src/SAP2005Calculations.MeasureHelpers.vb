Option Compare Text
Imports System.Math
Imports System.Data.SqlClient
Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' Returns Nothing when no flag is set. Otherwise it returns the chosen names in parentheses,
    ''' e.g. main and extension give "(Main Property, Extension)". Only the trailing ", " is
    ''' trimmed, and Alternative Wall, which comes last, is added without one.
    ''' </summary>
    Private Function FormatAffects(fMainProperty As Boolean, fExtension As Boolean, fExtension2 As Boolean, Optional fAlternate As Boolean = False) As String
        Dim strAffects As String
        'format the affects text and return
        strAffects = Nothing
        If fMainProperty Then strAffects += "Main Property, "
        If fExtension Then strAffects += "Extension, "
        If fExtension2 Then strAffects += "Additional Extension, "
        If fAlternate Then strAffects += "Alternative Wall"
        If strAffects <> Nothing Then
            If Right(strAffects, 2) = ", " Then strAffects = Left(strAffects, Len(strAffects) - 2)
            strAffects = "(" & strAffects & ")"
        End If
        Return strAffects
    End Function

    Public Function IsRoofPitched(ByVal strRoofConstruction As String) As Boolean
        Return Contains(strRoofConstruction, "Pitched")
    End Function
    ''' <summary>
    ''' Slates and thatch need the exact construction text, while IsRoofPitched only looks for
    ''' "Pitched" within it.
    ''' </summary>
    Public Function IsRoofSlates(ByVal strRoofConstruction As String) As Boolean
        Return (strRoofConstruction = "Pitched (Slates or Tiles)")
    End Function
    Public Function IsRoofThatched(ByVal strRoofConstruction As String) As Boolean
        Return (strRoofConstruction = "Pitched (Thatched)")
    End Function

    Public Sub CreateEstimates(ByVal Reduced As SAP2005DataReduced, ByVal Calculations As SAP2005Calculations.PhaseOutputs, ByRef dblPrimaryEnergy As Double, ByRef dblCO2Emissions As Double, ByRef dblLightingCost As Double, ByRef dblHeatingCost As Double, ByRef dblWaterCost As Double)
        dblPrimaryEnergy = Round(Reduced.PrimaryEnergyM2, 0)

        ' Community CHP schemes take emissions from dblField119 and all other systems from
        ' dblField112, both in kg.
        If Reduced.PrimaryHeatingType1 = "Community scheme - CHP" Then
            dblCO2Emissions = Calculations.dblField119
        Else
            dblCO2Emissions = Calculations.dblField112
        End If
        'convert kg to tonnes
        dblCO2Emissions = dblCO2Emissions / 1000

        ' Emissions are shown to whole tonnes from 10 t up and to 0.1 t below that. For example,
        ' 12,345 kg gives 12 and 4,567 kg gives 4.6. Math.Round rounds halves to even, so 2.25 t
        ' gives 2.2.
        If dblCO2Emissions >= 10 Then
            dblCO2Emissions = Round(dblCO2Emissions, 0)
        Else
            dblCO2Emissions = Round(dblCO2Emissions, 1)
        End If
        ' Only "Local boiler/heat source" and "None" use the conventional cost fields; any other
        ' PrimaryHeatingType1 uses the community fields.
        If Reduced.PrimaryHeatingType1 = "Local boiler/heat source" Or Reduced.PrimaryHeatingType1 = "None" Then
            dblLightingCost = Round(Calculations.dblConventionalField93, 0)

            dblHeatingCost = Calculations.dblConventionalField88 + Calculations.dblConventionalField89 + Calculations.dblConventionalField92 + Calculations.dblConventionalField94 - Calculations.dblField95MC - Calculations.dblField95aNT + Calculations.dblConventionalField96a
            ' The costs are rounded after summing, so the result can differ by one from the sum of
            ' separately rounded parts.
            dblHeatingCost = Round(dblHeatingCost, 0)

            dblWaterCost = Calculations.dblConventionalField91 + Calculations.dblConventionalField91a + Calculations.dblConventionalField91b + Calculations.dblField91bSummer
            dblWaterCost = Round(dblWaterCost, 0)
        Else
            dblLightingCost = Round(Calculations.dblCommunityField94a, 0)

            'add saved costs for heating
            dblHeatingCost = Calculations.dblCommunityField89 + Calculations.dblCommunityField90 + Calculations.dblCommunityField94 + Calculations.dblCommunityField94b
            dblHeatingCost = Round(dblHeatingCost, 0)

            'add saved costs for hot water (not including solar)
            dblWaterCost = Calculations.dblCommunityField91 + Calculations.dblCommunityField92 + Calculations.dblCommunityField93b + Calculations.dblCommunityField93c
            dblWaterCost = Round(dblWaterCost, 0)
        End If
    End Sub

    ''' <summary>
    ''' True when rule R, S or T applies. Or evaluates all three checks rather than stopping at the
    ''' first True.
    ''' </summary>
    Private Function IsHeatingSuperseded(ByVal RE_Normal As SAP2005DataReduced) As Boolean
        Dim fSuperseded As Boolean = False

        If IsMeasureRecommended_R(RE_Normal) Or IsMeasureRecommended_S(RE_Normal) Or IsMeasureRecommended_T(RE_Normal) Then
            fSuperseded = True
        End If

        Return fSuperseded
    End Function

    ''' <summary>
    ''' Oil warm air in group 5 only when mains gas is not available.
    ''' </summary>
    Private Function IsMeasureRecommended_R(ByVal RE_Normal As SAP2005DataReduced) As Boolean
        Dim fBoiler As Boolean = False

        'The rule references here are taken from SPECIFICATION_OF_IMPROVEMENTS.doc
        'If the Recorded Heating System is an Oil Boiler with warm air systems and there is no mains gas available
        '  SAP 2005 Table 4a
        If (RE_Normal.PrimaryHeatingGroup = 5 And RE_Normal.PrimaryHeatingType2 = "Oil" And RE_Normal.PrimaryHeatingType3 = "Oil fired warm air" _
          And RE_Normal.MainsGasAvailable = False) Then
            fBoiler = True
        End If

        Return fBoiler
    End Function

    ''' <summary>
    ''' Gas or LPG room heaters in group 6; mains gas availability is not checked here.
    ''' </summary>
    Private Function IsMeasureRecommended_S(ByVal RE_Normal As SAP2005DataReduced) As Boolean
        Dim fBoiler As Boolean = False

        'The rule references here are taken from SPECIFICATION_OF_IMPROVEMENTS.doc

        If (RE_Normal.PrimaryHeatingGroup = 6 And (RE_Normal.PrimaryHeatingType2 = "Gas" Or RE_Normal.PrimaryHeatingType2 = "LPG") _
          And RE_Normal.PrimaryHeatingType3 = "Gas fired room htrs") Then
            fBoiler = True
        End If

        Return fBoiler
    End Function

    ''' <summary>
    ''' Only the first matching ElseIf runs, so reordering the branches can change the result. Every
    ''' branch that sets True also requires MainsGasAvailable, so a dwelling without mains gas
    ''' always gets False.
    ''' </summary>
    Private Function IsMeasureRecommended_T(ByVal RE_Normal As SAP2005DataReduced) As Boolean
        Dim fBoiler As Boolean = False

        'The rule references here are taken from SPECIFICATION_OF_IMPROVEMENTS.doc

        '(3) If
        '. The Recorded Heating System is traditional solid fuel based central heating (group 1 mineral coal open fire, solid fuel boilers only or less efficient heating types).
        '. The Recorded Gas or Oil Boiler efficiency is below 72%.
        '. A Recorded Gas or Oil Boiler or less efficient heating type is used as fixed primary heating for all habitable rooms e.g. the system is not simply heating the kitchen and radiators elsewhere in the main living area.
        '. A main gas supply is available
        If _
            (RE_Normal.PrimaryHeatingGroup = 1 And IsMineral(RE_Normal.PrimaryHeatingType2) And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable) _
        Then
            fBoiler = True
        ElseIf _
            (RE_Normal.PrimaryHeatingGroup = 1 And RE_Normal.PrimaryHeatingType2 = "LPG" And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable) _
        Then
            fBoiler = True
        ElseIf _
            (RE_Normal.PrimaryHeatingGroup = 1 And RE_Normal.PrimaryHeatingType2 = "Oil" And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable) _
        Then
            fBoiler = True
        ElseIf _
            (RE_Normal.PrimaryHeatingGroup = 6 And RE_Normal.PrimaryHeatingType2 = "LPG" And RE_Normal.PrimaryHeatingType3 = "Gas fired room htrs" And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable) _
        Then
            fBoiler = True
        ElseIf _
            (RE_Normal.PrimaryHeatingGroup = 5 And RE_Normal.PrimaryHeatingType2 = "Oil" And RE_Normal.PrimaryHeatingType3 = "Oil fired warm air" And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable) _
        Then
            fBoiler = True

            '(4) If
            '. The Recorded Heating System is traditional solid fuel based room heating (Group 6, any solid fuel type).
            '. The Recorded Gas or Oil Boiler efficiency is below 72%.
            '. A Recorded Gas or Oil Boiler or less efficient heating type is used as fixed primary heating for all habitable rooms e.g. the system is not simply heating the kitchen and radiators elsewhere in the main living area.
            '. A main gas supply is available
        ElseIf _
            (RE_Normal.PrimaryHeatingGroup = 6 And IsSolidFuel(RE_Normal.PrimaryHeatingType2) And Contains(RE_Normal.PrimaryHeatingType3, "room htrs") And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable) _
        Then
            fBoiler = True

            '(5) If
            '. The Recorded Heating System is electric storage heating. a. Group 4 Storage heaters 24 hour (i.e. no dual tariff, manual charge control and direct acting). b. Group 4 Storage radiators off peak only heating.
            '. The Recorded heater efficiency is below 93%
            '. The Recorded heating system is used as fixed primary heating for all habitable rooms
            '. NOTFILLED: The recommendation window appears when an electrcal system has as primary heating recorded a Gas or Oil Boiler or less efficienct heating type is used as fixed primary heating for all habitable rooms. (e.g. the system is not simply heating the kitchen and radiators elsewhere in the main living area.)
            '. A main gas supply is available
        ElseIf _
            (RE_Normal.PrimaryHeatingGroup = 4 And IsElectric(RE_Normal.PrimaryHeatingType2) And (RE_Normal.PrimaryHeatingType3 = "Storage htrs 24 hour" Or RE_Normal.PrimaryHeatingType3 = "Storage rads off peak") And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable) _
        Then
            fBoiler = True

            '(7) If
            '. The Recorded Heating System is direct acting electric underfloor heating (Group 7 electric underfloor heating).
            '. The Recorded heater efficiency is below 93%
            '. The Recorded heating system is used as fixed primary heating for all habitable rooms
            '. NOTFILLED: The recommendation window appears when an electrcal system has as primary heating recorded a Gas or Oil Boiler or less efficienct heating type is used as fixed primary heating for all habitable rooms. (e.g. the system is not simply heating the kitchen and radiators elsewhere in the main living area.)
            '. A main gas supply is available
        ElseIf _
            (RE_Normal.PrimaryHeatingGroup = 7 And IsElectric(RE_Normal.PrimaryHeatingType2) And RE_Normal.PrimaryHeatingType3 = "Electric underfloor htg" And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable) _
        Then
            fBoiler = True


            '(8) If
            '. The Recorded Heating System is direct acting electric room heaters (Group 6 plus electric).
            '. The Recorded heater efficiency is below 93%
            '. The Recorded heating system is used as fixed primary heating for all habitable rooms
            '. NOTFILLED: The recommendation window appears when an electrcal system has as primary heating recorded a Gas or Oil Boiler or less efficienct heating type is used as fixed primary heating for all habitable rooms. (e.g. the system is not simply heating the kitchen and radiators elsewhere in the main living area.)
            '. A main gas supply is available
        ElseIf _
            (RE_Normal.PrimaryHeatingGroup = 6 And IsElectric(RE_Normal.PrimaryHeatingType2) And RE_Normal.PrimaryHeatingType3 = "Electric room htrs" And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable) _
        Then
            fBoiler = True

            '(9) If
            '. The Recorded Heating System is direct acting electric ceiling heating (Group 7 electric ceiling heating).
            '. The Recorded heater efficiency is below 93%
            '. The Recorded heating system is used as fixed primary heating for all habitable rooms
            '. NOTFILLED: The recommendation window appears when an electrcal system has as primary heating recorded a Gas or Oil Boiler or less efficienct heating type is used as fixed primary heating for all habitable rooms. (e.g. the system is not simply heating the kitchen and radiators elsewhere in the main living area.)
            '. A main gas supply is available
        ElseIf _
            (RE_Normal.PrimaryHeatingGroup = 7 And IsElectric(RE_Normal.PrimaryHeatingType2) And RE_Normal.PrimaryHeatingType3 = "Ceiling htg" And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable) _
        Then
            fBoiler = True

            '(10) If
            '. The Recorded Heating System is LPG community storage heaters (Group 1 ‘LPG Primary storage combination boiler’).
            '. The Recorded heater efficiency is below 93%
            '. The Recorded heating system is used as fixed primary heating for all habitable rooms
            '. NOTFILLED: The recommendation window appears when an electrcal system has as primary heating recorded a Gas or Oil Boiler or less efficienct heating type is used as fixed primary heating for all habitable rooms. (e.g. the system is not simply heating the kitchen and radiators elsewhere in the main living area.)
            '. A main gas supply is available
        ElseIf _
           (RE_Normal.PrimaryHeatingGroup = 1 And RE_Normal.PrimaryHeatingType2 = "LPG" And RE_Normal.PrimaryHeatingType3 = "Combined primary storage unit" And RE_Normal.MainsGasAvailable) _
        Then
            fBoiler = True

            '(13) If
            '. The Primary Heating System is set as ‘None’.
            '. A main gas supply is available
        ElseIf _
         (RE_Normal.PrimaryHeatingType1 = "None" And RE_Normal.MainsGasAvailable) _
        Then
            fBoiler = True
        End If

        Return fBoiler
    End Function

    '# Heating system is switched to direct heating if the following:
    '# The main space and water heating are by portable heaters fuelled by bottled gas 
    '# More than 75 per cent of dwelling is unheated. In the case of flats and maisonettes, if
    '# the heating system is completely unheated the dwelling is considered uninhabitable so a
    '# lower temperature is needed otherwise more than 75 per cent heated. 
    Public Sub SwitchHeatingSystemsImprovements(ByRef pReducedData As SAP2005DataReduced, ByVal pData As SAP2005Data, ByVal pCalculations As SAP2005Calculations.PhaseOutputs)
        Dim strTemphold As String
        Dim strTemphold1 As String

        If (pCalculations.dblField73 < 21.0 Or pCalculations.dblField77 < 18.0) And pReducedData.NoOfHeatedRooms < pReducedData.NoOfRooms And pData.SecondaryHeatingType = "None" Then

            pReducedData.SecondaryHeatingType1 = "Electricity"
            pReducedData.SecondaryHeatingType2 = "Panel, conv or radiant emitters"
        End If
        '# If the heating cannot heat the living room to the required temperature, if more than 25% of the heating is on electricity and that electricity is being used to supplement gas central heating then the gas central heating improvement should be recommended.
        If Percentage(pReducedData.NoOfHeatedRooms, pReducedData.NoOfRooms) <= 25.0 And IsElectric(pData.PrimaryHeatingFuel) = False And pData.PrimaryHeatingGroup = 6 And pData.SecondaryHeatingType = "Electricity" Then

            ' This block's test reads SecondaryHeatingType and PrimaryHeatingGroup from pData. The
            ' block above changes only pReducedData, so its electric secondary heating does not
            ' make this test pass. Only a recorded electric secondary system does.
            strTemphold = pReducedData.PrimaryHeatingType2
            strTemphold1 = pReducedData.PrimaryHeatingType4

            pReducedData.PrimaryHeatingType2 = "Electricity (standard)"
            pReducedData.PrimaryHeatingType3 = "Electric Room htrs"
            pReducedData.PrimaryHeatingType4 = pData.SecondaryHeatingSubType

            ' Efficiency is the fixed 100 of direct electric heaters, as
            ' SwitchHeatingSystemsElements uses.
            pReducedData.BoilerEfficiency = 100
            pReducedData.PrimaryHeatingControlType = "No thermo ctl"
            pReducedData.FlueType = s_NA
            pReducedData.FanAssistedPresent = False

            pReducedData.PrimaryHeatingEmitterType = s_NA

            'Calculate the Primary Heating System depending on different Groups
            pReducedData.PrimaryHeatingGroup = 6

            pReducedData.AutoFanAssisted = False
            pReducedData.NoOfWarmAir = 0
            pReducedData.CondensingBoiler = False


            pReducedData.SecondaryHeatingType1 = strTemphold
            pReducedData.SecondaryHeatingType2 = strTemphold1

        End If


    End Sub

    '# Heating system is switched to direct heating if the following:
    '# The heating cannot heat the living room to required temperature. The recommendation
    '# is given when the heating is completely unheated or more than 75 per cent of the dwelling 
    '# is unheated. In the case of flats and maisonettes if the heating system is completely 
    '# unheated the dwelling is considered uninhabitable so a lower temperature is needed 
    '# otherwise more than 75 per cent heated.
    Public Sub SwitchHeatingSystemsElements(ByRef pReducedData As SAP2005DataReduced, ByVal pData As SAP2005Data, ByVal pCalculations As SAP2005Calculations.PhaseOutputs, ByRef fMainHeatingSwitched As Boolean, ByRef fSecondaryHeatingSwitched As Boolean)
        Dim strTemphold As String
        Dim strTemphold1 As String

        If (pCalculations.dblField73 < 21.0 Or pCalculations.dblField77 < 18.0) And pReducedData.NoOfHeatedRooms < pReducedData.NoOfRooms And pReducedData.SecondaryHeatingType1 = "None" Then
            fSecondaryHeatingSwitched = True
            pReducedData.SecondaryHeatingType1 = "Electricity"
            pReducedData.SecondaryHeatingType2 = "Panel, conv or radiant emitters"
        End If
        '# If the heating cannot heat the living room to the required temperature, if more than 25% of the heating is on electricity and that electricity is being used to supplement gas central heating then the gas central heating improvement should be recommended.
        If Percentage(pReducedData.NoOfHeatedRooms, pReducedData.NoOfRooms) <= 25.0 And IsElectric(pReducedData.PrimaryHeatingType2) = False And pReducedData.PrimaryHeatingGroup = 6 And pReducedData.SecondaryHeatingType1 = "Electricity" Then

            ' This test runs after the first block and reads the SecondaryHeatingType1 that block
            ' may have just set. So one call can add electric secondary heating and then switch
            ' the main system over to it.
            fMainHeatingSwitched = True

            ' The old fuel and subtype are saved before being overwritten. They become the
            ' secondary heating at the end, so primary and secondary swap places and the old
            ' system is kept.
            strTemphold = pReducedData.PrimaryHeatingType2
            strTemphold1 = pReducedData.PrimaryHeatingType4

            pReducedData.PrimaryHeatingType2 = "Electricity (standard)"
            ' Option Compare Text makes = ignore case, so this value still equals the "Electric
            ' room htrs" tested in IsMeasureRecommended_T.
            pReducedData.PrimaryHeatingType3 = "Electric Room htrs"
            ' This reads SecondaryHeatingType2 before the end of the block overwrites it with the
            ' saved subtype, so it must stay above that reassignment.
            pReducedData.PrimaryHeatingType4 = pReducedData.SecondaryHeatingType2

            pReducedData.BoilerEfficiency = 100
            pReducedData.PrimaryHeatingControlType = "No thermo ctl"
            pReducedData.FlueType = s_NA
            pReducedData.FanAssistedPresent = False

            pReducedData.PrimaryHeatingEmitterType = s_NA

            'Calculate the Primary Heating System depending on different Groups
            pReducedData.PrimaryHeatingGroup = 6

            pReducedData.AutoFanAssisted = False
            pReducedData.NoOfWarmAir = 0
            pReducedData.CondensingBoiler = False


            pReducedData.SecondaryHeatingType1 = strTemphold
            pReducedData.SecondaryHeatingType2 = strTemphold1
        End If

    End Sub

    '# Installing Biomass boiler.
    Public Sub InstallBiomassBoiler(ByRef RE_Enhanced As SAP2005DataReduced)

        ' Group 1 and an efficiency of 65 are fixed here without a table lookup, unlike the oil
        ' boiler and storage heater routines.
        RE_Enhanced.PrimaryHeatingType2 = "Wood logs"

        RE_Enhanced.BoilerSelect = BOILER_SOURCE_LIST

        RE_Enhanced.BoilerManufacturer = s_NA
        RE_Enhanced.BoilerModel = s_NA
        RE_Enhanced.BoilerVersion = s_NA

        RE_Enhanced.PrimaryHeatingType3 = "Central htg with rads"
        RE_Enhanced.PrimaryHeatingType4 = "Manual feed, heated space"
        RE_Enhanced.PrimaryHeatingControlType = "Prog + roomstat + TRVs"

        RE_Enhanced.BoilerEfficiency = 65.0
        RE_Enhanced.FlueType = "Room Sealed"
        RE_Enhanced.FanAssistedPresent = False

        RE_Enhanced.PrimaryHeatingEmitterType = "Radiators"

        ' MainsGasAvailable is cleared on the enhanced copy. IsMeasureRecommended_T needs it True
        ' in every branch that returns True, and IsMeasureRecommended_R needs it False.
        RE_Enhanced.MainsGasAvailable = False
        RE_Enhanced.BoilerDatabaseVersion = s_NA
        RE_Enhanced.BoilerDatabaseDate = Nothing
        RE_Enhanced.BoilerCode = 0

        'Calculate the Primary Heating System depending on different Groups
        RE_Enhanced.PrimaryHeatingGroup = 1

        RE_Enhanced.AutoFanAssisted = False
        RE_Enhanced.NoOfWarmAir = 0
        RE_Enhanced.CondensingBoiler = False
    End Sub

    '# Installing wood pellet stove. Essentially same as installing biomass boiler but fuel, boiler type and efficiency are different
    Public Sub InstallWoodPelletStove(ByRef RE_Enhanced As SAP2005DataReduced)

        ' Same settings as InstallBiomassBoiler except the fuel, PrimaryHeatingType4 and an
        ' efficiency of 67.
        RE_Enhanced.PrimaryHeatingType2 = "Wood pellets"

        RE_Enhanced.BoilerSelect = BOILER_SOURCE_LIST

        RE_Enhanced.BoilerManufacturer = s_NA
        RE_Enhanced.BoilerModel = s_NA
        RE_Enhanced.BoilerVersion = s_NA

        RE_Enhanced.PrimaryHeatingType3 = "Central htg with rads"
        RE_Enhanced.PrimaryHeatingType4 = "Wood chip/pellet boiler"
        RE_Enhanced.PrimaryHeatingControlType = "Prog + roomstat + TRVs"

        RE_Enhanced.BoilerEfficiency = 67.0
        RE_Enhanced.FlueType = "Room Sealed"
        RE_Enhanced.FanAssistedPresent = False

        RE_Enhanced.PrimaryHeatingEmitterType = "Radiators"

        RE_Enhanced.MainsGasAvailable = False
        RE_Enhanced.BoilerDatabaseVersion = s_NA
        RE_Enhanced.BoilerDatabaseDate = Nothing
        RE_Enhanced.BoilerCode = 0

        'Calculate the Primary Heating System depending on different Groups
        RE_Enhanced.PrimaryHeatingGroup = 1

        RE_Enhanced.AutoFanAssisted = False
        RE_Enhanced.NoOfWarmAir = 0
        RE_Enhanced.CondensingBoiler = False
    End Sub

    '# Installing warm air unit. Remove exisiting one if any and install warm air
    Public Sub InstallWarmAirUnit(ByRef RE_Enhanced As SAP2005DataReduced)
        ' Fuel, PrimaryHeatingType1, controls and MainsGasAvailable are left as recorded, and
        ' group 5 is set directly without a lookup.
        RE_Enhanced.BoilerSelect = BOILER_SOURCE_LIST

        RE_Enhanced.BoilerManufacturer = s_NA
        RE_Enhanced.BoilerModel = s_NA
        RE_Enhanced.BoilerVersion = s_NA

        RE_Enhanced.PrimaryHeatingType3 = "Gas fired warm air, bal or open flue"
        RE_Enhanced.PrimaryHeatingType4 = "Ducted on/off control, post-1998"

        RE_Enhanced.BoilerEfficiency = 76.0
        RE_Enhanced.FlueType = "Room sealed"
        RE_Enhanced.FanAssistedPresent = True

        RE_Enhanced.PrimaryHeatingEmitterType = s_NA

        'Calculate the Primary Heating System depending on different Groups
        RE_Enhanced.PrimaryHeatingGroup = 5

        RE_Enhanced.AutoFanAssisted = False

        RE_Enhanced.NoOfWarmAir = 1

        RE_Enhanced.CondensingBoiler = False

        ' Only a pre-1998 heat exchanger is upgraded; other water heating types are kept.
        If RE_Enhanced.WaterHeatingType = "Heat exchanger (pre-1998)" Then
            RE_Enhanced.WaterHeatingType = "Heat exchanger (post-1998)"
        End If
    End Sub

    '# Keep your cylinder  and add a cylinder stat;
    '# Put your timer to  12 hrs/day instead of 18 hrs/day .(If you have a tank in this house, then put (medium or normal size)cylinder accordingly.
    '# If you have a combi and it was allowed  a time control before, leave the timer at 12 (it should 
    '# not be disabled)
    '# add in a condensing oil boiler tick (should be Combi and put the cylinder details as None.
    Public Function InstallOilCondensingBoiler(ByRef RE_Enhanced As SAP2005DataReduced, ByVal Energy_Normal As SAP2005Data, Optional ByVal fChangeCylinder As Boolean = True, Optional ByVal fInstallCylinderStat As Boolean = False) As Boolean
        Dim BoilerDR As SqlDataReader = Nothing
        Dim fFound As Boolean = False

        'the combi should only be considered as an option if there is no hot water storage normally
        Dim fCombi As Boolean = Energy_Normal.OtherHotWaterVolume = 0

        'update the basic data
        RE_Enhanced.NoOfHeatedRooms = RE_Enhanced.NoOfRooms

        RE_Enhanced.BoilerSelect = "Manufacturers Declared Value"
        RE_Enhanced.BoilerManufacturer = s_NA
        RE_Enhanced.BoilerModel = s_NA
        RE_Enhanced.BoilerVersion = s_NA
        RE_Enhanced.BoilerEfficiency = 90.0
        RE_Enhanced.PrimaryHeatingType3 = "Oil boilers"

        ' PrimaryHeatingType4 is matched against BoilerOptions below, so combi and regular
        ' condensing boilers look up different rows.
        If fCombi Then
            RE_Enhanced.PrimaryHeatingType4 = "Condensing combi"
        Else
            RE_Enhanced.PrimaryHeatingType4 = "Condensing"
        End If

        ' An existing zone control is kept; every other control type is replaced.
        If RE_Enhanced.PrimaryHeatingControlType = "Zone ctl" Then
            RE_Enhanced.PrimaryHeatingControlType = "Zone ctl" 'Do Not Change
        Else
            RE_Enhanced.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
        End If

        RE_Enhanced.FlueType = "Room Sealed"
        RE_Enhanced.FanAssistedPresent = True

        RE_Enhanced.PrimaryHeatingEmitterType = "Radiators"

        RE_Enhanced.MainsGasAvailable = False
        RE_Enhanced.BoilerDatabaseVersion = s_NA
        RE_Enhanced.BoilerDatabaseDate = Nothing
        RE_Enhanced.BoilerCode = 0


        Dim sqlBoiler As String = Nothing

        'Primary heating type
        sqlBoiler += "PrimaryHeatingType = " & sqlText(RE_Enhanced.PrimaryHeatingType1) & " AND "
        'Primary heating fuel
        sqlBoiler += "PrimaryHeatingFuel = " & sqlText(RE_Enhanced.PrimaryHeatingType2) & " AND "
        'Boiler Type 
        sqlBoiler += "BoilerType = " & sqlText(RE_Enhanced.PrimaryHeatingType3) & " AND "
        'Boiler Options
        sqlBoiler += "BoilerOptions = " & sqlText(RE_Enhanced.PrimaryHeatingType4) & " AND "

        ' The row must match all four heating type fields as they stand after the assignments
        ' above. PrimaryHeatingType1 and PrimaryHeatingType2 are not set here, so the recorded
        ' type and fuel take part in the match.
        sqlBoiler += "ExcludeRDSAP = 0"


        If sqlOpenConnection() Then
            If sqlOpenDR(BoilerDR, "983 RdSAP2005-SAP - Heating Systems", Nothing, sqlBoiler, Nothing, 0, 1) Then
                fFound = True

                ' Group and the three flags come from the matched row so they agree with the
                ' chosen boiler type and options.
                RE_Enhanced.PrimaryHeatingGroup = CInt(BoilerDR("Group"))

                'Auto Fan Assisted
                RE_Enhanced.AutoFanAssisted = CBool(BoilerDR("AutoFanAssisted"))

                'Warm Air Unit
                If CBool(BoilerDR("WarmAir")) Then
                    RE_Enhanced.NoOfWarmAir = 1
                Else
                    RE_Enhanced.NoOfWarmAir = 0
                End If

                'Condensing Boiler
                RE_Enhanced.CondensingBoiler = CBool(BoilerDR("Condensing"))
            End If
            sqlCloseDR(BoilerDR)
            sqlCloseConnection()
        End If

        ' Without an open connection or a matching row, group 1 is used with no fan, warm air or
        ' condensing flag.
        If fFound = False Then
            RE_Enhanced.PrimaryHeatingGroup = 1
            RE_Enhanced.AutoFanAssisted = False
            RE_Enhanced.NoOfWarmAir = 0
            RE_Enhanced.CondensingBoiler = False
        End If

        'this is only performed for the roomstat options
        If fChangeCylinder Then
            ' A combi has no cylinder, so the cylinder fields become Not Applicable and neither a
            ' cylinder stat nor a timer is recorded.
            If fCombi Then
                RE_Enhanced.WaterHeatingType = "Combi boiler"
                RE_Enhanced.CylinderSize = s_NA
                RE_Enhanced.CylinderInsulationType = s_NA
                RE_Enhanced.CylinderInsulationThickness = s_NA
                RE_Enhanced.CylinderStatPresent = False
                RE_Enhanced._TimerPresent = False
            Else
                RE_Enhanced.WaterHeatingType = "From main heating system"
                If RE_Enhanced.SolarHeatingPresent Then
                    RE_Enhanced.CylinderSize = "Medium (131-170 litres)"
                Else
                    RE_Enhanced.CylinderSize = "Normal (90-130 litres)"
                End If
                RE_Enhanced.CylinderInsulationType = "Foam"
                RE_Enhanced.CylinderInsulationThickness = "50mm"

                RE_Enhanced.CylinderStatPresent = True
                RE_Enhanced._TimerPresent = True
            End If
        Else
            '# add a cylinder stat for hot water given choice would add as an improvement if cylinder stat theirs
            If fChangeCylinder = False And fInstallCylinderStat Then
                RE_Enhanced.CylinderStatPresent = True
                If fCombi Then
                    RE_Enhanced._TimerPresent = False
                Else
                    RE_Enhanced._TimerPresent = True
                End If
            End If
        End If


        Return fFound
    End Function

    '# Install off-peak storage heaters as the primary heating in the reduced data. 
    '# Optionally change the water heating to "Elec dual immersion (7-hour off-peak)"
    '# and include cylinder information
    Public Function InstallStorageHeaters(ByRef RE_Enhanced As SAP2005DataReduced, ByRef Energy_Normal As SAP2005Data, Optional ByVal fChangeFuelToOffPeak As Boolean = True, Optional ByVal fChangeImmersion As Boolean = True) As Boolean

        Dim BoilerDR As SqlDataReader = Nothing
        Dim fFound As Boolean = False

        'update the basic data
        RE_Enhanced.PrimaryHeatingType1 = "Local boiler/heat source"

        'only perform the fuel change if directed
        If fChangeFuelToOffPeak Then
            RE_Enhanced.PrimaryHeatingType2 = "Electricity (7-hour off-peak)"
        End If

        ' When fChangeFuelToOffPeak is False, the recorded PrimaryHeatingType2 stays and takes
        ' part in the lookup below.
        RE_Enhanced.BoilerSelect = BOILER_SOURCE_LIST
        RE_Enhanced.BoilerManufacturer = s_NA
        RE_Enhanced.BoilerModel = s_NA
        RE_Enhanced.BoilerVersion = s_NA
        RE_Enhanced.PrimaryHeatingType3 = "Storage rads off peak"
        RE_Enhanced.PrimaryHeatingType4 = "Fan storage htrs"
        RE_Enhanced.PrimaryHeatingControlType = "Auto charge ctl"
        RE_Enhanced.BoilerEfficiency = 100.0
        RE_Enhanced.FlueType = s_NA
        RE_Enhanced.FanAssistedPresent = False
        RE_Enhanced.PrimaryHeatingEmitterType = s_NA
        RE_Enhanced.MainsGasAvailable = False
        RE_Enhanced.BoilerDatabaseVersion = s_NA
        RE_Enhanced.BoilerDatabaseDate = Nothing
        RE_Enhanced.BoilerCode = 0


        Dim sqlBoiler As String = Nothing

        'Primary heating type
        sqlBoiler += "PrimaryHeatingType = " & sqlText(RE_Enhanced.PrimaryHeatingType1) & " AND "
        'Primary heating fuel
        sqlBoiler += "PrimaryHeatingFuel = " & sqlText(RE_Enhanced.PrimaryHeatingType2) & " AND "
        'Boiler Type 
        sqlBoiler += "BoilerType = " & sqlText(RE_Enhanced.PrimaryHeatingType3) & " AND "
        'Boiler Options
        sqlBoiler += "BoilerOptions = " & sqlText(RE_Enhanced.PrimaryHeatingType4) & " AND "

        sqlBoiler += "ExcludeRDSAP = 0"


        If sqlOpenConnection() Then
            If sqlOpenDR(BoilerDR, "983 RdSAP2005-SAP - Heating Systems", Nothing, sqlBoiler, Nothing, 0, 1) Then
                fFound = True

                RE_Enhanced.PrimaryHeatingGroup = CInt(BoilerDR("Group"))

                'Auto Fan Assisted
                RE_Enhanced.AutoFanAssisted = CBool(BoilerDR("AutoFanAssisted"))

                'Warm Air Unit
                If CBool(BoilerDR("WarmAir")) Then
                    RE_Enhanced.NoOfWarmAir = 1
                Else
                    RE_Enhanced.NoOfWarmAir = 0
                End If

                'Condensing Boiler
                RE_Enhanced.CondensingBoiler = CBool(BoilerDR("Condensing"))
            End If
            sqlCloseDR(BoilerDR)
            sqlCloseConnection()
        End If

        ' Without a matching row the group falls back to 4 with all flags cleared. The return
        ' value tells the caller which case applied.
        If fFound = False Then
            RE_Enhanced.PrimaryHeatingGroup = 4
            RE_Enhanced.AutoFanAssisted = False
            RE_Enhanced.NoOfWarmAir = 0
            RE_Enhanced.CondensingBoiler = False
        End If


        '# add electric secondary heating if there is none
        If RE_Enhanced.SecondaryHeatingType1 = "None" Then
            RE_Enhanced.SecondaryHeatingType1 = "Electricity"
            RE_Enhanced.SecondaryHeatingType2 = "Panel, conv or radiant emitters"
        End If

        ' The timer is left as recorded here, unlike in InstallOilCondensingBoiler.
        If fChangeImmersion Then
            RE_Enhanced.WaterHeatingType = "Elec dual immersion (7-hour off-peak)"
            RE_Enhanced.CylinderSize = "Large (Greater than 170 litres)"
            RE_Enhanced.CylinderInsulationType = "Foam"
            RE_Enhanced.CylinderInsulationThickness = "50mm"
            RE_Enhanced.CylinderStatPresent = True
        End If


        Return fFound
    End Function

End Class
