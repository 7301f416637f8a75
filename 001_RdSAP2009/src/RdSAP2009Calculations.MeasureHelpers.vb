Option Compare Text

Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Math

Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

#Region " Enhanced Data Variables "

#End Region

    ''' <summary>
    ''' Each Save parameter pairs with the Enhanced one after it, in the same order RestoreData
    ''' uses, so one argument list serves both calls.
    ''' </summary>
    Private Sub SaveData(ByRef RE_Save As RdSAP2009Data, ByVal RE_Enhanced As RdSAP2009Data, ByRef Energy_Save As SAP2009Data, ByVal Energy_Enhanced As SAP2009Data, ByRef Calculations_Save As SAP2009Calc, ByVal Calculations_Enhanced As SAP2009Calc, ByRef RE_Save2 As RdSAP2009Data, ByVal RE_Enhanced2 As RdSAP2009Data, ByRef Energy_Save2 As SAP2009Data, ByVal Energy_Enhanced2 As SAP2009Data, ByRef Calculations_Save2 As SAP2009Calc, ByVal Calculations_Enhanced2 As SAP2009Calc)

        '*****************************************************************************************
        'Procedure : SaveData
        'Purpose   : Save a record of the normal, enhanced and property data
        '          : which sometimes may be modified separately for the extensions and the 
        '          : alternate wall.  This is usually during the SolidWallInsulation procedure
        'Calls     : 
        'Called By : GenerateRecommendations
        'Date      : 22 Sep 2008
        '*****************************************************************************************

        RE_Save = RE_Enhanced
        Energy_Save = Energy_Enhanced
        Calculations_Save = Calculations_Enhanced
        RE_Save2 = RE_Enhanced2
        Energy_Save2 = Energy_Enhanced2
        Calculations_Save2 = Calculations_Enhanced2

    End Sub

    ''' <summary>
    ''' Mirror of SaveData. Here the Enhanced parameters are ByRef and receive the saved values.
    ''' </summary>
    Private Sub RestoreData(ByVal RE_Save As RdSAP2009Data, ByRef RE_Enhanced As RdSAP2009Data, ByVal Energy_Save As SAP2009Data, ByRef Energy_Enhanced As SAP2009Data, ByVal Calculations_Save As SAP2009Calc, ByRef Calculations_Enhanced As SAP2009Calc, ByVal RE_Save2 As RdSAP2009Data, ByRef RE_Enhanced2 As RdSAP2009Data, ByVal Energy_Save2 As SAP2009Data, ByRef Energy_Enhanced2 As SAP2009Data, ByVal Calculations_Save2 As SAP2009Calc, ByRef Calculations_Enhanced2 As SAP2009Calc)

        '*****************************************************************************************
        'Procedure : RestoreData
        'Purpose   : Restores a record of the normal, enhanced and property data
        '          : after it has been modified separately. Usually for each measure
        '          : during GenerateRecommendations
        'Calls     : 
        'Called By : GenerateRecommendations
        'Date      : 22 Sep 2008
        '*****************************************************************************************

        RE_Enhanced = RE_Save
        Energy_Enhanced = Energy_Save
        Calculations_Enhanced = Calculations_Save
        RE_Enhanced2 = RE_Save2
        Energy_Enhanced2 = Energy_Save2
        Calculations_Enhanced2 = Calculations_Save2

    End Sub

    Private Function FormatAffects(ByVal fMainProperty As Boolean, ByVal fExtension As Boolean, ByVal fExtension2 As Boolean, ByVal fExtension3 As Boolean, ByVal fExtension4 As Boolean, Optional ByVal fAlternate As Boolean = False) As String

        '*****************************************************************************************
        'Procedure : FormatAffects
        'Purpose   : Used by IsMeasureRecommended for Solid Wall Insulation only
        'Returns   : Various messages regarding which components the recommendation affects
        'Date      : 14 Oct 2006
        '*****************************************************************************************
        Dim strText As String = Nothing

        ' Every entry but the last ends in ", ". Alternative Wall is always last and has no
        ' separator.
        If fMainProperty Then strText += "Main Property, "
        If fExtension Then strText += "Extension (1), "
        If fExtension2 Then strText += "Extension (2), "
        If fExtension3 Then strText += "Extension (3), "
        If fExtension4 Then strText += "Extension (4), "
        If fAlternate Then strText += "Alternative Wall"

        If Not strText = Nothing Then
            ' With no flag set, the result stays Nothing. Example: the main property and extension
            ' 2 give "(Main Property, Extension (2))".
            If Right(strText, 2) = ", " Then strText = Left(strText, Len(strText) - 2)
            strText = "(" & strText & ")"
        End If

        Return strText

    End Function

    Function IsRoofPitched(ByVal strRoofConstruction As String) As Boolean

        '**********************************************************************
        'Procedure:   IsRoofPitched
        'Purpose:     Returns True if the roof is pitched
        'Called By:   IsMeasureRecommended_D
        'Calls:       Contains
        '**********************************************************************

        Return Contains(strRoofConstruction, "Pitched")

    End Function

    ''' <summary>
    ''' An exact match that ignores case only, so any other wording for a slate or tile roof returns
    ''' False.
    ''' </summary>
    Function IsRoofSlates(ByVal strRoofConstruction As String) As Boolean

        '**********************************************************************
        'Procedure:   IsRoofSlates
        'Purpose:     Returns True if the roof is pitched with slates or tiles
        'Called By:   IsMeasureRecommended_D
        '**********************************************************************

        Return strRoofConstruction = "Pitched (Slates or Tiles)"

    End Function

    ''' <summary>
    ''' An exact match that ignores case only, so any other wording for a thatched roof returns
    ''' False.
    ''' </summary>
    Function IsRoofThatched(ByVal strRoofConstruction As String) As Boolean

        '**********************************************************************
        'Procedure:   IsRoofThatched
        'Purpose:     Returns True if the roof is pitched with thatched
        'Called By:   IsMeasureRecommended_D
        '**********************************************************************

        Return strRoofConstruction = "Pitched (Thatched)"
    End Function

    Private Function IsHeatingSuperseded(ByVal RE_Normal As RdSAP2009Data, ByVal Calculations_Normal As SAP2009Calc) As Boolean

        '*****************************************************************************************
        'Procedure : IsHeatingSuperseded
        'Purpose   : Determines if the main or secondary heating system is superseded by the
        '          : recommended measure
        'Returns   : True or False
        'Calls     : 
        'Called By : 
        'Date      : 16 Jul 2010
        '*****************************************************************************************
        Dim fRetVal As Boolean = False

        ' VB's Or does not short-circuit, so all three tests always run. They only read their
        ' arguments.
        If IsMeasureRecommended_R(RE_Normal) Or IsMeasureRecommended_S(RE_Normal) Or IsMeasureRecommended_T(RE_Normal, Calculations_Normal) Then fRetVal = True

        IsHeatingSuperseded = fRetVal

    End Function

    Private Function IsMeasureRecommended_R(ByVal RE_Normal As RdSAP2009Data) As Boolean

        '*****************************************************************************************
        'Procedure : IsMeasureRecommended_R
        'Purpose   : Determines if measure will be recommended when the main heating system 
        '          : is oil fired warm air (group 5, not covered by Table 4c(1)), 
        '          : and the calculations have been increased above the starting position. 
        'Returns   : True or False
        'Calls     : 
        'Called By : IsMeasureRecommended, IsHeatingSuperseded
        'Date      : 01 Dec 2010
        '*****************************************************************************************
        Dim fRetVal As Boolean = False

        ' R requires mains gas to be absent, while every branch of IsMeasureRecommended_T requires
        ' it. R and T are therefore never both True for the same data.
        If (RE_Normal.PrimaryHeatingGroup = 5) _
        And (RE_Normal.PrimaryHeatingType2 = "Oil") _
        And (RE_Normal.PrimaryHeatingType3 = "Oil fired warm air") _
        And (Not RE_Normal.MainsGasAvailable) Then fRetVal = True

        IsMeasureRecommended_R = fRetVal

    End Function

    Private Function IsMeasureRecommended_S(ByVal RE_Normal As RdSAP2009Data) As Boolean

        '*****************************************************************************************
        'Procedure : IsMeasureRecommended_S
        'Purpose   : Determines if measure will be recommended when the main heating system 
        '          : is gas or LPG fired room heaters (group 6, not covered by Table 4c(1)), 
        '          : and the calculations have been increased above the starting position. 
        'Returns   : True or False
        'Calls     : 
        'Called By : IsMeasureRecommended, IsHeatingSuperseded
        'Date      : 01 Dec 2010
        '*****************************************************************************************
        Dim fRetVal As Boolean = False

        ' Unlike R, this test ignores MainsGasAvailable, so LPG room heaters with mains gas
        ' satisfy both S and T4.
        If (RE_Normal.PrimaryHeatingGroup = 6) _
        And (RE_Normal.PrimaryHeatingType2 = "Gas" Or RE_Normal.PrimaryHeatingType2 = "LPG") _
        And (RE_Normal.PrimaryHeatingType3 = "Gas fired room htrs") Then fRetVal = True

        IsMeasureRecommended_S = fRetVal

    End Function

    Private Function IsMeasureRecommended_T(ByVal RE_Normal As RdSAP2009Data, ByVal Calculations_Normal As SAP2009Calc) As Boolean

        '*****************************************************************************************
        'Procedure : IsMeasureRecommended_T
        'Purpose   : Determines if measure will be recommended for category G measures, which
        '          : should all be provided, unless the main heating system will be superseded,
        '          : and then only accepted if the calculations have been increased above
        '          : the starting position.
        'Returns   : True or False
        'Calls     : 
        'Called By : IsMeasureRecommended, IsHeatingSuperseded
        '*****************************************************************************************
        Dim fRetVal As Boolean = False

        ' The branches form a first-match ElseIf chain. Data matching an earlier condition never
        ' reaches a later one, so reordering can change the result.
        If (RE_Normal.PrimaryHeatingGroup = 1) _
        And IsMH_Fuel_Mineral(RE_Normal.PrimaryHeatingType2) _
        And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) _
        And RE_Normal.MainsGasAvailable Then
            'T1
            fRetVal = True

        ElseIf (RE_Normal.PrimaryHeatingGroup = 1) _
        And (RE_Normal.PrimaryHeatingType2 = "LPG") _
        And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) _
        And Not Calculations_Normal._fCondensing _
        And RE_Normal.MainsGasAvailable Then
            'T2
            fRetVal = True

        ElseIf (RE_Normal.PrimaryHeatingGroup = 1) _
        And IsMH_Fuel_Oil(RE_Normal.PrimaryHeatingType2) _
        And (RE_Normal.BoilerSelect = BOILER_SOURCE_LIST Or RE_Normal.BoilerSelect = BOILER_SOURCE_DATABASE_GAS Or RE_Normal.BoilerSelect = BOILER_SOURCE_DATABASE_COOKER) _
        And Not Calculations_Normal._fCondensing _
        And RE_Normal.MainsGasAvailable Then
            'T3
            fRetVal = True

        ElseIf (RE_Normal.PrimaryHeatingGroup = 6) _
        And (RE_Normal.PrimaryHeatingType2 = "LPG") _
        And (RE_Normal.PrimaryHeatingType3 = "Gas fired room htrs") _
        And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) _
        And RE_Normal.MainsGasAvailable Then
            'T4
            fRetVal = True

        ElseIf (RE_Normal.PrimaryHeatingGroup = 5) _
        And (RE_Normal.PrimaryHeatingType2 = "Oil") _
        And (RE_Normal.PrimaryHeatingType3 = "Oil fired warm air") _
        And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) _
        And RE_Normal.MainsGasAvailable Then
            'T5
            fRetVal = True

        ElseIf (RE_Normal.PrimaryHeatingGroup = 6) _
        And IsMH_Fuel_Solid(RE_Normal.PrimaryHeatingType2) _
        And Contains(RE_Normal.PrimaryHeatingType3, "room htrs") _
        And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) _
        And RE_Normal.MainsGasAvailable Then
            'T6
            fRetVal = True

        ElseIf (RE_Normal.PrimaryHeatingGroup = 4) _
        And IsMH_Fuel_Electric(RE_Normal.PrimaryHeatingType2) _
        And (RE_Normal.PrimaryHeatingType3 = "Storage htrs 24 hour" _
        Or RE_Normal.PrimaryHeatingType3 = "Storage rads off peak") _
        And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) _
        And RE_Normal.MainsGasAvailable Then
            'T7
            fRetVal = True

        ElseIf (RE_Normal.PrimaryHeatingGroup = 7) _
        And IsMH_Fuel_Electric(RE_Normal.PrimaryHeatingType2) _
        And RE_Normal.PrimaryHeatingType3 = "Electric underfloor htg" _
        And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) _
        And RE_Normal.MainsGasAvailable Then
            'T8
            fRetVal = True

        ElseIf (RE_Normal.PrimaryHeatingGroup = 6) _
        And IsMH_Fuel_Electric(RE_Normal.PrimaryHeatingType2) _
        And RE_Normal.PrimaryHeatingType3 = "Electric room htrs" _
        And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) _
        And RE_Normal.MainsGasAvailable Then
            'T9
            fRetVal = True

        ElseIf (RE_Normal.PrimaryHeatingGroup = 7) _
        And IsMH_Fuel_Electric(RE_Normal.PrimaryHeatingType2) _
        And RE_Normal.PrimaryHeatingType3 = "Ceiling htg" _
        And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) _
        And RE_Normal.MainsGasAvailable Then
            'T10
            fRetVal = True

        ElseIf (RE_Normal.PrimaryHeatingGroup = 1) _
        And (RE_Normal.PrimaryHeatingType2 = "LPG") _
        And (RE_Normal.PrimaryHeatingType3 = "Combined primary storage unit") _
        And RE_Normal.MainsGasAvailable Then
            'T11
            fRetVal = True

        ElseIf (RE_Normal.PrimaryHeatingType1 = "None") _
        And RE_Normal.MainsGasAvailable Then
            'T12
            fRetVal = True
        End If

        IsMeasureRecommended_T = fRetVal

    End Function

#Region " Switch Heating Systems "

    Sub SwitchHeatingSystemsImprovements(ByRef pReducedData As RdSAP2009Data, ByVal pData As SAP2009Data, ByVal dblField201 As Double, ByVal dblField202 As Double)

        '*****************************************************************************************
        'Procedure : SwitchHeatingSystemsImprovements
        'Purpose   : Final calculations need to switch electric main heaters to electric room 
        '          : heaters and move the room heaters to the secondary heating. 
        'Calls     : 
        'Called By : Calculate
        'Date      : 13 Sep 2006
        '*****************************************************************************************
        Dim lngSecondaryHeatingCode As Long
        Dim lngSecondaryHeatingFuelCode As Long
        Dim strSecondaryHeatingType2 As String
        Dim strSecondaryHeatingType4 As String

        If IsSecondaryHeatingAssumed(pReducedData.NoOfRooms, pReducedData.NoOfHeatedRooms, pReducedData.PrimaryHeatingType1, pReducedData.PrimaryHeatingType3, pReducedData.PrimaryHeatingType4, pReducedData.SecondaryHeatingType1) Then
            fSecondaryHeatingAssumed = True
            ' The tariff is read from the primary type fields as they stand, before the switch
            ' below can replace them.
            strElectricityTariff = RDGetElectricityTariff(pReducedData.MeterType, pReducedData.BoilerSelect, pReducedData.PrimaryHeatingType3, pReducedData.PrimaryHeatingType4)
            With pReducedData
                .SecondaryHeatingType1 = "Electricity"
                .SecondaryHeatingType2 = "Portable electric htrs"
                .HeatingCodeSecondary = 693 : .FuelCodeSecondary = 30
            End With
        Else
            strElectricityTariff = Nothing
        End If

        ' The assumption step above must run first. It can set SecondaryHeatingType1 to
        ' "Electricity", which this test requires, so a dwelling with no recorded secondary system
        ' only reaches the switch through that assumption.
        If (Percentage(pReducedData.NoOfHeatedRooms, pReducedData.NoOfRooms) <= 25) And Not IsMH_Fuel_Electric(pReducedData.PrimaryHeatingType2) And pReducedData.PrimaryHeatingGroup = 6 And pReducedData.SecondaryHeatingType1 = "Electricity" Then

            fHeatingSystemsSwitched = True

            'Work out if the renewable will be recommended so we can possibly recover the price fraction
            If (pReducedData.PrimaryHeatingType2 = "Gas" Or pReducedData.PrimaryHeatingType2 = "LPG") And pReducedData.PrimaryHeatingType3 = "Gas fired room htrs" Then fImprovementMeasureS = True

            'If we are not changing the boiler
            With pReducedData
                ' The old primary values are held in locals because the lines below overwrite
                ' them. They go to the secondary fields only after the primary has taken the
                ' secondary's values, so reordering these blocks loses one side of the swap.
                strSecondaryHeatingType2 = .PrimaryHeatingType2
                strSecondaryHeatingType4 = .PrimaryHeatingType4
                lngSecondaryHeatingCode = .HeatingCodePrimary : lngSecondaryHeatingFuelCode = .FuelCodePrimary

                .PrimaryHeatingType2 = "Electricity"
                ' Option Compare Text makes = comparisons ignore case, so this value still matches
                ' "Electric room htrs" in the T9 test of IsMeasureRecommended_T.
                .PrimaryHeatingType3 = "Electric Room htrs"
                ' Must read SecondaryHeatingType2 before it is replaced with the old primary type
                ' further down.
                .PrimaryHeatingType4 = .SecondaryHeatingType2

                .BoilerEfficiency = 100
                ' Must read HeatingCodeSecondary before the saved primary code is written back
                ' into it further down.
                .HeatingCodePrimary = .HeatingCodeSecondary
                .FuelCodePrimary = .FuelCodeSecondary

                .PrimaryHeatingControlType = "No thermostatic control of room temperature"
                .HeatingCodeControls = 2601

                .FlueType = s_NA
                .FanAssistedPresent = False
                .PrimaryHeatingEmitterType = s_NA
                .PrimaryHeatingGroup = 6
                .AutoFanAssisted = False
                .NoOfWarmAir = 0
                .CondensingBoiler = False
            End With

            'Only change the boiler fraction when the boiler has not been changed
            If Not pReducedData.PrimaryHeatingType1_2 = "None" Then
                ' The previous fraction is kept so it can be recovered after the switch.
                dblBoilerFraction2 = pReducedData.BoilerFraction_2
                ' Example: dblField201 = 3 and dblField202 = 4 give 0.75. This is Double division,
                ' so a zero dblField202 gives Infinity or NaN rather than an exception.
                pReducedData.BoilerFraction_2 = dblField201 / dblField202
            End If

            pReducedData.SecondaryHeatingType1 = strSecondaryHeatingType2
            pReducedData.SecondaryHeatingType2 = strSecondaryHeatingType4
            pReducedData.HeatingCodeSecondary = lngSecondaryHeatingCode : pReducedData.FuelCodeSecondary = lngSecondaryHeatingFuelCode

        End If

    End Sub

    ''' <summary>
    ''' Both ByRef flags are only ever set to True here and never cleared, so the caller must reset
    ''' them to False before each call.
    ''' </summary>
    Sub SwitchHeatingSystemsElements(ByRef pReducedData As RdSAP2009Data, ByVal pData As SAP2009Data, ByVal pCalculations As SAP2009Calc, ByRef fMainHeatingSwitched As Boolean, ByRef fSecondaryHeatingSwitched As Boolean)

        '*****************************************************************************************
        'Procedure : SwitchHeatingSystemsElements
        'Purpose   : Switches electric main heaters to electric room heaters and moves the
        '          : room heaters to the secondary heating, reporting which systems were switched.
        'Calls     : IsSecondaryHeatingAssumed
        '*****************************************************************************************
        Dim lngSecondaryHeatingCode As Long
        Dim lngSecondaryHeatingFuelCode As Long
        Dim strSecondaryHeatingType2 As String
        Dim strSecondaryHeatingType4 As String

        If IsSecondaryHeatingAssumed(pReducedData.NoOfRooms, pReducedData.NoOfHeatedRooms, pReducedData.PrimaryHeatingType1, pReducedData.PrimaryHeatingType3, pReducedData.PrimaryHeatingType4, pReducedData.SecondaryHeatingType1) Then
            fSecondaryHeatingSwitched = True
            With pReducedData
                .SecondaryHeatingType1 = "Electricity"
                .SecondaryHeatingType2 = "Portable electric htrs"
                .HeatingCodeSecondary = 693 : .FuelCodeSecondary = 30
            End With
        End If

        ' Same test and swap as SwitchHeatingSystemsImprovements, but without the boiler fraction,
        ' tariff or measure S changes.
        If (Percentage(pReducedData.NoOfHeatedRooms, pReducedData.NoOfRooms) <= 25) And Not IsMH_Fuel_Electric(pReducedData.PrimaryHeatingType2) And pReducedData.PrimaryHeatingGroup = 6 And pReducedData.SecondaryHeatingType1 = "Electricity" Then

            fMainHeatingSwitched = True

            With pReducedData
                strSecondaryHeatingType2 = .PrimaryHeatingType2
                strSecondaryHeatingType4 = .PrimaryHeatingType4
                lngSecondaryHeatingCode = .HeatingCodePrimary : lngSecondaryHeatingFuelCode = .FuelCodePrimary

                .PrimaryHeatingType2 = "Electricity"
                .PrimaryHeatingType3 = "Electric Room htrs"
                .PrimaryHeatingType4 = .SecondaryHeatingType2

                .BoilerEfficiency = 100
                .HeatingCodePrimary = .HeatingCodeSecondary
                .FuelCodePrimary = .FuelCodeSecondary

                .PrimaryHeatingControlType = "No thermostatic control of room temperature"
                .HeatingCodeControls = 2601

                .FlueType = s_NA
                .FanAssistedPresent = False
                .PrimaryHeatingEmitterType = s_NA
                .PrimaryHeatingGroup = 6
                .AutoFanAssisted = False
                .NoOfWarmAir = 0
                .CondensingBoiler = False
            End With

            pReducedData.SecondaryHeatingType1 = strSecondaryHeatingType2
            pReducedData.SecondaryHeatingType2 = strSecondaryHeatingType4
            pReducedData.HeatingCodeSecondary = lngSecondaryHeatingCode : pReducedData.FuelCodeSecondary = lngSecondaryHeatingFuelCode

        End If

    End Sub

    Private Function IsSecondaryHeatingAssumed(ByVal intNoOfRooms As Integer, ByVal intNoOfHeatedRooms As Integer, ByVal strPrimaryHeatingType1 As String, ByVal strPrimaryHeatingType3 As String, ByVal strPrimaryHeatingType4 As String, ByVal strSecondaryHeatingType1 As String) As Boolean

        '*****************************************************************************************
        'Procedure : IsSecondaryHeatingAssumed
        'Purpose   : Determines if a secondary heating system assumption is made.
        '          : This is a copy of the RdSAP function.
        'Returns   : True or False
        'Calls     : 
        'Called By : 
        'Date      : 20 Sep 2007
        '*****************************************************************************************
        Dim fRetVal As Boolean = False

        ' A secondary system is assumed only when a main system exists and none is recorded. Any
        ' one of the three conditions below is then enough.
        If Not strPrimaryHeatingType1 = "None" And strSecondaryHeatingType1 = "None" Then

            ' Example: 5 heated rooms out of 6 is enough on its own, whatever the main heating
            ' type.
            If intNoOfHeatedRooms < intNoOfRooms Then
                fRetVal = True
            ElseIf strPrimaryHeatingType3 = "Storage rads off peak" Then
                fRetVal = True
            ElseIf strPrimaryHeatingType3 = "Electric underfloor htg" And strPrimaryHeatingType4 = "In concrete slab" Then
                fRetVal = True
            End If

        End If

        IsSecondaryHeatingAssumed = fRetVal
    End Function

    Sub InstallBiomassBoiler(ByRef RE_Enhanced As RdSAP2009Data)

        '*****************************************************************************************
        'Procedure : InstallBiomassBoiler
        'Purpose   : Changes the Enhanced SAP Data in accordance with the recommended measure
        ' Biomass Boiler (1.2)
        '*****************************************************************************************
        'Boiler interlock NOT present - Programmer, room thermostat and TRVs 
        'Efficiency = 65%
        'No electric main heating

        strElectricityTariff = Nothing

        RE_Enhanced.PrimaryHeatingType2 = "Wood logs"
        RE_Enhanced.BoilerSelect = BOILER_SOURCE_LIST
        RE_Enhanced.BoilerManufacturer = s_NA : RE_Enhanced.BoilerModel = s_NA : RE_Enhanced.BoilerVersion = s_NA
        RE_Enhanced.PrimaryHeatingType3 = "Central htg with rads"
        RE_Enhanced.PrimaryHeatingType4 = "Manual feed, heated space"
        RE_Enhanced.PrimaryHeatingControlType = "Programmer, room thermostat and TRVs"
        RE_Enhanced.BoilerEfficiency = 65
        RE_Enhanced.FlueType = "Room Sealed"
        RE_Enhanced.FanAssistedPresent = False
        'Always select the same option (radiators) - even if the existing/normal house is underfloor e.g oil
        RE_Enhanced.PrimaryHeatingEmitterType = "Radiators"
        ' Every branch of IsMeasureRecommended_T requires mains gas, so none of them can return
        ' True for this enhanced data.
        RE_Enhanced.MainsGasAvailable = False

        'Fudge to ignore the required match on the Boiler Database
        RE_Enhanced.BoilerCode = 0

        ' Group and flags are set directly, with no database lookup, unlike
        ' InstallOilCondensingBoiler.
        RE_Enhanced.PrimaryHeatingGroup = 1
        RE_Enhanced.AutoFanAssisted = False
        RE_Enhanced.NoOfWarmAir = 0
        RE_Enhanced.CondensingBoiler = False
    End Sub

    Sub InstallWoodPelletStove(ByRef RE_Enhanced As RdSAP2009Data)

        '*****************************************************************************************
        'Procedure : InstallWoodPelletStove
        'Purpose   : Changes the Enhanced SAP Data in accordance with the recommended measure
        ' Wood Pellet Stove with Integral Boiler (1.3)
        '*****************************************************************************************
        'Boiler interlock NOT present - Programmer, room thermostat and TRVs 
        'Efficiency = 67%
        'No electric main heating

        strElectricityTariff = Nothing

        RE_Enhanced.PrimaryHeatingType2 = "Wood pellets"
        RE_Enhanced.BoilerSelect = BOILER_SOURCE_LIST
        RE_Enhanced.BoilerManufacturer = s_NA : RE_Enhanced.BoilerModel = s_NA : RE_Enhanced.BoilerVersion = s_NA
        RE_Enhanced.PrimaryHeatingType3 = "Central htg with rads"
        RE_Enhanced.PrimaryHeatingType4 = "Wood chip/pellet boiler"
        RE_Enhanced.PrimaryHeatingControlType = "Programmer, room thermostat and TRVs"
        RE_Enhanced.BoilerEfficiency = 67
        RE_Enhanced.FlueType = "Room Sealed"
        RE_Enhanced.FanAssistedPresent = False
        'Always select the same option (radiators) - even if the existing/normal house is underfloor e.g oil
        RE_Enhanced.PrimaryHeatingEmitterType = "Radiators"
        RE_Enhanced.MainsGasAvailable = False

        'Fudge to ignore the required match on the Boiler Database
        RE_Enhanced.BoilerCode = 0

        ' Group and flags are set directly, with no database lookup, unlike
        ' InstallOilCondensingBoiler.
        RE_Enhanced.PrimaryHeatingGroup = 1
        RE_Enhanced.AutoFanAssisted = False
        RE_Enhanced.NoOfWarmAir = 0
        RE_Enhanced.CondensingBoiler = False
    End Sub

    Sub InstallWarmAirUnit(ByRef RE_Enhanced As RdSAP2009Data)

        '*****************************************************************************************
        'Procedure : InstallWarmAirUnit
        'Purpose   : Changes the Enhanced SAP Data in accordance with the recommended measure
        'Fan Assisted Warm Air Unit (1.4)
        '*****************************************************************************************

        '----- Gas fired warm air, bal or open flue, mains gas, 1998 onwards
        '----- Ducted on/off control, post-1998

        strElectricityTariff = Nothing

        ' PrimaryHeatingType1, PrimaryHeatingType2, MainsGasAvailable and BoilerCode are not set
        ' here and keep their current values.
        RE_Enhanced.BoilerSelect = BOILER_SOURCE_LIST
        RE_Enhanced.BoilerManufacturer = s_NA : RE_Enhanced.BoilerModel = s_NA : RE_Enhanced.BoilerVersion = s_NA
        RE_Enhanced.PrimaryHeatingType3 = "Gas fired warm air, bal or open flue"
        RE_Enhanced.PrimaryHeatingType4 = "Ducted on/off control, post-1998"
        RE_Enhanced.BoilerEfficiency = 76
        RE_Enhanced.FlueType = "Room sealed"
        RE_Enhanced.FanAssistedPresent = True
        RE_Enhanced.PrimaryHeatingEmitterType = s_NA

        RE_Enhanced.PrimaryHeatingGroup = 5
        RE_Enhanced.AutoFanAssisted = False
        RE_Enhanced.NoOfWarmAir = 1
        RE_Enhanced.CondensingBoiler = False

        ' The new unit is post-1998, so a pre-1998 circulator in the gas warm air system moves to
        ' the post-1998 entry. Any other water heating type is left unchanged.
        If RE_Enhanced.WaterHeatingType = "From circulator built into a gas warm air system, pre 1998" Then
            RE_Enhanced.WaterHeatingType = "From circulator built into a gas warm air system, post 1998"
        End If

    End Sub

    Function InstallOilCondensingBoiler(ByRef RE_Enhanced As RdSAP2009Data, ByVal Energy_Normal As SAP2009Data, Optional ByVal fChangeCylinder As Boolean = True, Optional ByVal fInstallCylinderStat As Boolean = False) As Boolean

        '*****************************************************************************************
        'Procedure : InstallOilCondensingBoiler
        'Purpose   : Changes the Enhanced SAP Data in accordance with the recommended measure - 16, 16a
        'Calls     : 
        'Returns   : True or False
        'Date      : 01 Nov 2010
        '*****************************************************************************************
        Dim OUT_sql As System.Data.SqlClient.SqlDataReader = Nothing
        Dim strWhere As String
        Dim fCombiBoiler As Boolean
        Dim fRetVal As Boolean = False

        strElectricityTariff = Nothing
        ' Combi status comes from the normal calculation before any data changes. A zero
        ' OtherHotWaterVolume counts as a combi, and that drives both the heating code and the
        ' cylinder changes below.
        fCombiBoiler = Energy_Normal.OtherHotWaterVolume = 0

        ' With every room heated, the fewer-heated-rooms condition in IsSecondaryHeatingAssumed no
        ' longer holds for the enhanced data.
        RE_Enhanced.NoOfHeatedRooms = RE_Enhanced.NoOfRooms

        RE_Enhanced.BoilerSelect = "Manufacturers Data - SEDBUK 2005"
        RE_Enhanced.BoilerManufacturer = s_NA : RE_Enhanced.BoilerModel = s_NA : RE_Enhanced.BoilerVersion = s_NA
        RE_Enhanced.BoilerEfficiency = 90

        'Replace main heating
        RE_Enhanced.PrimaryHeatingType3 = "Oil boilers"
        If fCombiBoiler Then
            RE_Enhanced.PrimaryHeatingType4 = "Condensing combi"
            RE_Enhanced.HeatingCodePrimary = 130
        Else
            RE_Enhanced.PrimaryHeatingType4 = "Condensing"
            RE_Enhanced.HeatingCodePrimary = 127
        End If
        RE_Enhanced.PrimaryHeatingControlType = "Programmer, room thermostat and TRVs"
        RE_Enhanced.FlueType = "Room Sealed"
        RE_Enhanced.FanAssistedPresent = True
        RE_Enhanced.PrimaryHeatingEmitterType = "Radiators"
        ' Every branch of IsMeasureRecommended_T requires mains gas, so none of them can return
        ' True for this enhanced data.
        RE_Enhanced.MainsGasAvailable = False
        RE_Enhanced.BoilerCode = 0

        ' The filter is built after PrimaryHeatingType3 and 4 are set above, so it looks up the
        ' new condensing boiler. Building it earlier would match the old system.
        strWhere = Nothing
        strWhere &= "PrimaryHeatingType = " & sqlText(RE_Enhanced.PrimaryHeatingType1) & " AND "
        strWhere &= "PrimaryHeatingFuel = " & sqlText(RE_Enhanced.PrimaryHeatingType2) & " AND "
        strWhere &= "BoilerType = " & sqlText(RE_Enhanced.PrimaryHeatingType3) & " AND "
        strWhere &= "BoilerOptions = " & sqlText(RE_Enhanced.PrimaryHeatingType4) & " AND "
        strWhere &= "ExcludeRDSAP = 0"

        ' fRetVal becomes True only when the connection opens and a matching row is read.
        ' RE_Enhanced is changed either way, so the return value only tells a database match from
        ' the fallback values.
        If sqlOpenConnection() Then

            If sqlOpenDR(OUT_sql, "SAP_HeatingSystems", Nothing, strWhere, Nothing, 0, 1) Then

                fRetVal = True
                ' Group, fan, warm-air and condensing flags come from the matching
                ' SAP_HeatingSystems row rather than being fixed in code.
                RE_Enhanced.PrimaryHeatingGroup = CInt(OUT_sql("Group"))
                RE_Enhanced.AutoFanAssisted = CBool(OUT_sql("AutoFanAssisted"))
                If CBool(OUT_sql("WarmAir")) Then
                    RE_Enhanced.NoOfWarmAir = 1
                Else
                    RE_Enhanced.NoOfWarmAir = 0
                End If
                RE_Enhanced.CondensingBoiler = CBool(OUT_sql("Condensing"))

            End If

            sqlCloseDR(OUT_sql)
            sqlCloseConnection()

        End If

        '--- As a fix just in case the above fails.
        If Not fRetVal Then
            ' In this fallback CondensingBoiler stays False even though PrimaryHeatingType4 names
            ' a condensing boiler.
            RE_Enhanced.PrimaryHeatingGroup = 1
            RE_Enhanced.AutoFanAssisted = False
            RE_Enhanced.NoOfWarmAir = 0
            RE_Enhanced.CondensingBoiler = False
        End If

        'Condition not in process but assumed to be overwritten in RdSAP
        'Only change the cylinder if it is not combi boiler
        'and if we are getting rid of the cylinder
        If fChangeCylinder Then

            If fCombiBoiler Then
                'assume combi boiler
                RE_Enhanced.WaterHeatingType = "From combi boiler"
                RE_Enhanced.CylinderSize = s_NA
                RE_Enhanced.CylinderInsulationType = s_NA
                RE_Enhanced.CylinderInsulationThickness = s_NA
                RE_Enhanced.CylinderStatPresent = False
                RE_Enhanced._TimerPresent = False
            Else
                RE_Enhanced.WaterHeatingType = "From main heating system"
                ' Solar water heating gets the larger cylinder size.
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

        ElseIf Not fChangeCylinder And fInstallCylinderStat Then

            ' Reached only when fChangeCylinder is False and fInstallCylinderStat is True. With
            ' both False, the hot water and cylinder fields are left as they were.
            If RE_Enhanced.WaterHeatingType = "From storage combi boiler" Then
                RE_Enhanced.WaterHeatingType = "From combi boiler"
            End If
            RE_Enhanced.CylinderStatPresent = True
            If fCombiBoiler Then
                'no timer for a combi boiler
                RE_Enhanced._TimerPresent = False
            Else
                RE_Enhanced._TimerPresent = True
            End If
        End If

        InstallOilCondensingBoiler = fRetVal
    End Function

#End Region

End Class
