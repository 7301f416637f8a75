Option Compare Text

Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Math
Imports System.IO

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    ''' <summary>
    ''' 24 + 7 + 7 + 7 = 45 characters in total.
    ''' </summary>

#Region "Variables"

#End Region

#Region "Alternative BREGS compliance"
    'Check if main heating is sufficient for BREGS "Alternative Compliance"
    Private Sub SaveBREGS_MainHeating(ByVal objCalcDER As CalcWorksheet, _
                                      ByVal strPrimaryHeatingType As String, _
                                      ByVal strPrimaryHeatingFuel As String, _
                                      ByVal strBoilerSelect As String, _
                                      ByVal strBoilerType As String, _
                                      ByVal strBoilerOptions As String, _
                                      ByVal fHetasApproved As Boolean, _
                                      ByVal strBoilerDescription As String, _
                                      ByVal intPrimaryHeatingGroup As Integer, _
                                      ByVal lngBoilerCode As Long, _
                                      ByVal lngHeatingCodePrimary As Long, _
                                      ByRef strEfficiencySource As String, _
                                      ByRef strMHSource As String, _
                                      ByRef strMHDescription As String, _
                                      ByRef dblEfficiencyMin As Double, _
                                      ByRef strMainType As String, _
                                      ByRef fBoilerInterlock As Boolean, _
                                      Optional ByRef dblHPERMax As Double = 0, _
                                      Optional ByRef dblHPER As Double = 0)
        '        strEfficiencySource = Main Heating efficiency source
        '           " (SEDBUK 2009)"
        '           " (SEDBUK 2005)"
        '           " (Default)"
        '            Prefixed with: "Assumption"
        '                           "Manufacturers Data"
        '                           "Community Heating System"
        '                           "SAP Default Data"
        '                           "Product Characteristics Data"

        Dim dblEfficiencyMH As Double
        Dim fBoilerCondensing As Boolean
        Dim fBoilerCombi As Boolean

        Dim dblCO2EmissionsPerKWH_Fuel As Double
        Dim strFuelType As String  'FuelType
        Dim strServiceProvision As String  'Cogeneration

        'Initialise
        dblEfficiencyMH = 0
        fBoilerCondensing = False
        fBoilerCombi = False

        strEfficiencySource = Nothing
        strMHSource = Nothing 'MainHeatingSource
        strMHDescription = Nothing
        ' Sentinels used below: -2 means never compliant and -1 marks SAP default data. A value of
        ' 0 means no minimum was set. Only the list and manufacturer branch turns a 0 into the
        ' underlying efficiency; the database branch leaves it at 0.
        dblEfficiencyMin = 0 'Will be negative, if not compliant
        dblHPERMax = 0
        dblHPER = 0

        strMainType = Nothing 'Not used for HeatingCode, only for CodeBoiler or manufacturer's data => derive boiler type from inputs

        fBoilerInterlock = False 'Boiler interlock 'Used to be "fNoHW_Prog_Clock_RT_Thermostat" from early versions of SAP.


        If IsMH_Community(strPrimaryHeatingType) Then 'Community boiler
            strMHDescription = "Community Heating System"
            ' For community heating, the efficiency source and main heating source stay Nothing.
            dblEfficiencyMin = -2 'Never compliant
        Else
            If IsBoilerEfficiencySourceDatabase(strBoilerSelect) Then
                'Database (boiler)
                strMHSource = "Data from Product Characteristics Data File"
                If strBoilerSelect = BOILER_SOURCE_DATABASE_GAS Then 'DB_Gas
                    strEfficiencySource = " (SEDBUK 2009)"
                    strMHSource &= " (Boiler)"
                    strTableName = "Product_MH_GasOil"
                    fBoilerInterlock = True
                ElseIf strBoilerSelect = BOILER_SOURCE_DATABASE_SOLID_FUEL Then 'Database_SolidFuel
                    strMHSource &= " (Boiler)"
                    strTableName = "Product_MH_SolidFuel"
                    fBoilerInterlock = False 'Later ignored for Standard Tariff
                ElseIf strBoilerSelect = BOILER_SOURCE_DATABASE_COOKER Then 'Database_Cooker
                    strMHSource &= " (Range Cooker Boiler)"
                    strTableName = "Product_MH_Cooker"
                    fBoilerInterlock = True
                ElseIf strBoilerSelect = BOILER_SOURCE_DATABASE_COGEN Then 'Database_Cogen
                    strMHSource &= " (Micro-Cogeneration)"
                    strTableName = "Product_MH_Cogen"
                    fBoilerInterlock = False
                ElseIf strBoilerSelect = BOILER_SOURCE_DATABASE_HEAT_PUMP Then 'Database_HeatPump
                    strMHSource &= " (Heat Pump)"
                    strTableName = "Product_MH_HeatPump"
                    fBoilerInterlock = False
                End If

                strCriteria = "BoilerCode = " & lngBoilerCode
                ' If no product row is found, the description and main type stay Nothing, and the
                ' condensing and combi flags stay False.
                If sqlOpenDR(dr, strTableName, Nothing, strCriteria, Nothing, 0, 1) Then
                    ' A Version equal to DistributionLossSource_Unknown is left out, giving
                    ' "(Brand, Model)" instead of "(Brand, Model, Version)".
                    strMHDescription = "(" & dr("Brand") & ", " & dr("Model") & IIf(dr("Version") = DistributionLossSource_Unknown, Nothing, ", " & dr("Version")) & ")"

                    If strBoilerSelect = BOILER_SOURCE_DATABASE_GAS Then 'DB_Gas
                        strMainType = dr("MainType") & " boiler"
                        ' Only the gas/oil table sets the condensing and combi flags. The other
                        ' product tables leave them False.
                        fBoilerCondensing = (dr("Condensing") = "Condensing")
                        fBoilerCombi = (dr("MainType") = "Combi")
                    ElseIf strBoilerSelect = BOILER_SOURCE_DATABASE_SOLID_FUEL Then 'Database_SolidFuel
                        strMainType = dr("MainType")
                    ElseIf strBoilerSelect = BOILER_SOURCE_DATABASE_COOKER Then 'Database_Cooker
                        strMainType = "Range Cooker Boiler"
                    ElseIf strBoilerSelect = BOILER_SOURCE_DATABASE_COGEN Then 'Database_Cogen
                        strMainType = "Micro-Cogeneration"
                    ElseIf strBoilerSelect = BOILER_SOURCE_DATABASE_HEAT_PUMP Then 'Database_HeatPump
                        strMainType = "Heat Pump"
                    End If

                    ' The reader is closed only when it was opened.
                    sqlCloseDR(dr)
                End If
            Else
                If IsBoilerEfficiencySourceManufacturer(strBoilerSelect) Then
                    ' Option Compare Text makes this comparison case-insensitive.
                    If strBoilerSelect = "Manufacturers Data - SEDBUK 2005" Then
                        'Manufacturers Data (SEDBUK 2005)
                        strEfficiencySource = " (SEDBUK 2005)"
                        strMHSource = "Data from Manufacturer"
                    Else
                        'Manufacturers Data (SEDBUK 2009) - Warm air, heat pump, biomass
                        strEfficiencySource = " (SEDBUK 2009)"
                        strMHSource = "Data from Manufacturer"
                    End If
                    strMHDescription = "(" & strBoilerDescription & ")"
                Else
                    strEfficiencySource = " (SEDBUK 2009)"
                    ' For list data, strMHSource stays Nothing unless group 1 gas or oil sets it
                    ' to "SAP Default Data" below.
                    strMHDescription = "(" & strBoilerType & ", " & strBoilerOptions & ")"
                End If
            End If


            'Compliance values
            If IsBoilerEfficiencySourceDatabase(strBoilerSelect) Then
                Select Case strBoilerSelect
                    Case BOILER_SOURCE_DATABASE_GAS 'DB type: Gas/Oil
                        ' A fuel that is neither gas nor oil sets no minimum. This branch has no
                        ' fallback, so 0 is returned.
                        If IsMH_Fuel_Gas(strPrimaryHeatingFuel) Then
                            If fBoilerCondensing Then
                                ' Condensing and non-condensing gas boilers get the same minimum:
                                ' 90 only for SEDBUK 2005 manufacturer data, otherwise 88.
                                dblEfficiencyMin = IIf(strBoilerSelect = "Manufacturers Data - SEDBUK 2005", 90, 88)
                            Else
                                'Regular Boiler
                                '2010-07-16: Have regular boilers then the value of 88% is applied
                                dblEfficiencyMin = IIf(strBoilerSelect = "Manufacturers Data - SEDBUK 2005", 90, 88)
                            End If
                        ElseIf IsMH_Fuel_Oil(strPrimaryHeatingFuel) Then
                            ' Bio oil also passes IsMH_Fuel_Oil, so it must be caught before the
                            ' combi and regular cases.
                            If IsMH_Fuel_OilBio(strPrimaryHeatingFuel) Then
                                'Biomass
                                dblEfficiencyMin = -2 'Never compliant

                            ElseIf fBoilerCombi Then
                                'Changed 2008-03-20 - From CLG on approving manufacturers' data
                                dblEfficiencyMin = 86
                            Else
                                dblEfficiencyMin = IIf(strBoilerSelect = "Manufacturers Data - SEDBUK 2005", 90, 88)
                            End If
                        End If
                    Case BOILER_SOURCE_DATABASE_SOLID_FUEL 'DB type: Solid Fuel
                        ' strMainType comes from the MainType column read above. If no product row
                        ' was found it is Nothing, and no minimum is set.
                        If strMainType = "Independent Boiler" Then
                            ' Anthracite is tested before wood. Any other solid fuel gets 65.
                            If Contains(strPrimaryHeatingFuel, "Anthracite") Then
                                dblEfficiencyMin = 70
                            ElseIf IsMH_Fuel_Wood(strPrimaryHeatingFuel) Then
                                dblEfficiencyMin = 75
                            Else
                                'Changed 2008-03-20 - From CLG on approving manufacturers' data
                                dblEfficiencyMin = 65
                            End If
                        ElseIf strMainType = "Closed Room Heater with Boiler" Then
                            ' Exact match only. Other wood fuels get 67.
                            If strPrimaryHeatingFuel = "Wood pellets" Then
                                dblEfficiencyMin = 75
                            Else
                                dblEfficiencyMin = 67
                            End If
                        ElseIf strMainType = "Open Fire with Boiler" Then 'No specification - Assume compliant
                            dblEfficiencyMin = 63
                        End If
                    Case BOILER_SOURCE_DATABASE_COOKER 'DB type: Cooker
                        'Range Cooker Boiler
                        If IsMH_Fuel_Gas(strPrimaryHeatingFuel) Then
                            dblEfficiencyMin = 75
                        ElseIf IsMH_Fuel_Oil(strPrimaryHeatingFuel) Then
                            dblEfficiencyMin = 80
                        End If
                    Case BOILER_SOURCE_DATABASE_COGEN 'DB type: Cogen
                        'Micro-Cogeneration
                        strFuelType = GetCO2Fuel_MH_Individual(strPrimaryHeatingFuel)

                        strTableName = "Product_FuelPrices"
                        strFieldName = "CO2Emissions"
                        strCriteria = "FuelType = " & sqlText(strFuelType)
                        ' If the fuel type is not found, neither HPER value is calculated.
                        If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then

                            ' A null CO2Emissions value gives 0, which makes dblHPERMax 0.
                            dblCO2EmissionsPerKWH_Fuel = NullToDouble(objResult, 0)

                            'Simplified:  HPERmax = H / (0.36 * 2.51) = H/0.88
                            dblHPERMax = dblCO2EmissionsPerKWH_Fuel / 0.88 'Value is used by LC
                            dblHPERMax = RoundUp(dblHPERMax, 2) 'DB_HPERMax is derived

                            '2010-03-19: As part of the cogen changes, the value straight from the database is used
                            strTableName = "Product_MH_Cogen"
                            strCriteria = "BoilerCode = " & lngBoilerCode
                            strFieldName = "ServiceProvision"
                            If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then

                                strServiceProvision = NullToZLS(objResult, Nothing)

                                If strServiceProvision = "Space and water heating all year" Or _
                                strServiceProvision = "Space and water heating during heating season only" Then
                                    ' Combined cogeneration fields are divided by space plus water
                                    ' heating demand. These are Doubles, so a zero denominator
                                    ' gives Infinity or NaN rather than an exception.
                                    dblHPER = (objCalcDER.dblField261 + _
                                               objCalcDER.dblField263 + objCalcDER.dblField264 + _
                                               objCalcDER.dblField264Summer + _
                                               objCalcDER.dblField269MC _
                                              ) / _
                                              (objCalcDER.dblField98 + _
                                              objCalcDER.dblField64 _
                                              )

                                ElseIf strServiceProvision = "Space heating only" Then
                                    ' Space heating only, so the water heating fields (263
                                    ' excluded, 264, 264Summer, 64) are left out of both numerator
                                    ' and denominator.
                                    dblHPER = (objCalcDER.dblField261 + _
                                              objCalcDER.dblField263 + _
                                              objCalcDER.dblField269MC _
                                             ) / _
                                             objCalcDER.dblField98

                                Else
                                    ' For any other provision text, dblHPER stays 0 and is still
                                    ' rounded below.
                                    dblEfficiencyMin = -2 'Not compliant

                                End If

                                ' Rounding applies even when dblHPER was left at 0.
                                dblHPER = RoundUp(dblHPER, 2)
                            End If
                        End If

                    ' A heat pump taken from the product database is always non-compliant.
                    Case BOILER_SOURCE_DATABASE_HEAT_PUMP 'DB type: Heat Pump
                        'Requires efficiencies for all operating conditions
                        dblEfficiencyMin = -2                        'Heat Pump => Not compliant
                End Select

            Else
                '2010-04-19: See section 14 of BREGSCOM_Amendment_v2_3.docx) - we also need to check if the primary heating source of a system is CHP, a positive index number, but has no electrical
                'or heating code, then we need to apply the same rules as though boiler defaults or manufacturers data were selected

                If IsBoilerEfficiencySourceManufacturer(strBoilerSelect) Or _
                   (strBoilerSelect = BOILER_SOURCE_LIST) Then
                    'Any manufacturer data types
                    'Otherwise, C326 = C211 (Underlying efficiency)

                    'Find DB values for this heating code
                    strTableName = "SAP_HeatingSystems"
                    strCriteria = "HeatingCode = " & lngHeatingCodePrimary
                    If sqlOpenDR(dr, strTableName, Nothing, strCriteria, Nothing, 0, 1) Then

                        ' HETAS approval replaces the winter efficiency with the HETAS efficiency.
                        ' That value becomes the fallback minimum at the end.
                        If fHetasApproved Then
                            'HETAS - Use HETAS efficiency
                            dblEfficiencyMH = dr("HetasEfficiency")
                        Else
                            dblEfficiencyMH = dr("EfficiencyWinter")
                        End If
                        ' These columns are converted to Boolean, so a DBNull value throws
                        ' InvalidCastException. The rows must hold real values.
                        fBoilerCondensing = dr("Condensing")
                        fBoilerCombi = dr("Combi")
                        fBoilerInterlock = dr("GasOilBoiler")

                        ' The main type is filled only for manufacturer data, not for
                        ' BOILER_SOURCE_LIST. If no case matches, it stays Nothing.
                        If IsBoilerEfficiencySourceManufacturer(strBoilerSelect) Then
                            If dr("Combi") Then
                                strMainType = "Combi boiler"
                            ElseIf IsMH_CPSU(strBoilerType) Then
                                strMainType = "CPSU"
                            ElseIf dr("GasOilBoiler") Then
                                strMainType = "Regular boiler"
                            End If
                        End If

                        sqlCloseDR(dr)
                    End If

                    ' Group codes handled here: 1 boiler, 2 none, 4 custom, 5 heat pump, 6 room
                    ' heater, 7 micro-cogeneration.
                    If intPrimaryHeatingGroup = 1 Then 'Boiler-style system
                        If IsMH_Fuel_Gas(strPrimaryHeatingFuel) Then
                            If strBoilerSelect = BOILER_SOURCE_LIST Then 'DB default (Gas)
                                strMHSource = "SAP Default Data"
                                ' -1 is non-zero, so the underlying efficiency fallback below does
                                ' not replace it.
                                dblEfficiencyMin = -1
                            ElseIf Contains(strBoilerType, "range cooker boilers") And _
                            Contains(strBoilerOptions, "Twin burner") Then
                                'Section 14
                                'Twin burner range cooker - has 75% efficiency
                                dblEfficiencyMin = 75
                            Else
                                'Manufacturer's Data (Gas)

                                If fBoilerCondensing Then
                                    'Condensing Boiler
                                    '2010-07-16: Have regular boilers then the value of 88% is applied
                                    dblEfficiencyMin = IIf(strBoilerSelect = "Manufacturers Data - SEDBUK 2005", 90, 88)

                                ElseIf Not fBoilerCondensing Then
                                    'Regular Boiler
                                    '2010-07-16: Have regular boilers then the value of 88% is applied
                                    dblEfficiencyMin = IIf(strBoilerSelect = "Manufacturers Data - SEDBUK 2005", 90, 88)
                                End If
                            End If

                        ElseIf IsMH_Fuel_Oil(strPrimaryHeatingFuel) Then
                            ' Bio oil also passes IsMH_Fuel_Oil, so it must be tested before the
                            ' list, cooker and combi cases.
                            If IsMH_Fuel_OilBio(strPrimaryHeatingFuel) Then
                                'Biomass
                                dblEfficiencyMin = -2 'Never compliant

                            ElseIf strBoilerSelect = BOILER_SOURCE_LIST Then
                                '2010-07-16: For section 14 - table 4b 'Oil boiler' group 1 (see manufacturer's data) has a 90% requirement for C226/227, which equals B070,071. 
                                '                 Yet table 4c has a 86% requirement for C317+, equating to C226-314. This difference has to be accounted for
                                strMHSource = "SAP Default Data"
                                dblEfficiencyMin = -1

                            ElseIf Contains(strBoilerType, "range cooker boilers") Then
                                'Range Cooker Boiler - Section 14
                                dblEfficiencyMin = 80
                            ElseIf fBoilerCombi Then
                                'Changed 2008-03-20 - From CLG on approving manufacturers' data
                                '2010-07-16: Table 4b for C226/227 and Table 4c for C317+ of section 14, both have a pre-2010 and post-2010 case
                                dblEfficiencyMin = 86
                            Else
                                dblEfficiencyMin = IIf(strBoilerSelect = "Manufacturers Data - SEDBUK 2005", 90, 88)
                            End If
                        ElseIf IsMH_Fuel_Solid(strPrimaryHeatingFuel) Then
                            ' The trailing commas are part of the matched text, so only options
                            ' containing "Manual feed," or "Auto feed," count.
                            If Contains(strBoilerOptions, "Manual feed,") Or _
                               Contains(strBoilerOptions, "Auto feed,") Or _
                               strBoilerOptions = "Wood chip/pellet boiler" Then
                                'Independent Solid Fuel boiler
                                If Contains(strPrimaryHeatingFuel, "Anthracite") Then
                                    dblEfficiencyMin = 70
                                ElseIf IsMH_Fuel_Wood(strPrimaryHeatingFuel) Then
                                    dblEfficiencyMin = 75
                                Else
                                    dblEfficiencyMin = 65
                                End If

                            ElseIf Contains(strBoilerType, "range cooker boilers") Then
                                '2010-07-16: We need to check the strBoilerType against the section 14 table 4b section that deals with the irregular boilers
                                '                 as the cooker choice does not appear as a boiler option
                                If IsMH_Fuel_Wood(strPrimaryHeatingFuel) Then
                                    ' Range cooker boilers on wood need 60; all other solid fuels
                                    ' need 65.
                                    dblEfficiencyMin = 60
                                Else
                                    dblEfficiencyMin = 65
                                End If

                            ElseIf strBoilerOptions = "Closed fire, back boiler to rads" Or _
                            strBoilerOptions = "Stove (pellet fired), boiler to rads" Then
                                'Section 14
                                'Closed Room Heater with Boiler 
                                If strPrimaryHeatingFuel = "Wood pellets" Then
                                    dblEfficiencyMin = 75
                                Else
                                    dblEfficiencyMin = 67
                                End If

                            ElseIf strBoilerOptions = "Open fire, back boiler to rads" Then
                                'Section 14
                                'Open Fire with Boiler - No specification - Assume compliant
                                dblEfficiencyMin = 63
                            End If
                        ElseIf IsMH_Fuel_Electric(strPrimaryHeatingFuel) Then
                            dblEfficiencyMin = -2 'Never compliant
                        End If
                    ElseIf intPrimaryHeatingGroup = 6 Then 'Room heater-style system - Section 14
                        If IsMH_Fuel_Gas(strPrimaryHeatingFuel) Then
                            If strBoilerOptions = "Live effect gas fire (sealed to chimney), back boiler" Then
                                ' LPG is a gas fuel here and gets a minimum one point higher: 46
                                ' against 45, and 64 against 63.
                                dblEfficiencyMin = IIf(IsMH_Fuel_LPG(strPrimaryHeatingFuel), 46, 45)
                            ElseIf strBoilerOptions = "Gas fire, open flue, back boiler" Then
                                dblEfficiencyMin = IIf(IsMH_Fuel_LPG(strPrimaryHeatingFuel), 64, 63)
                            Else
                                dblEfficiencyMin = 63
                            End If
                        ElseIf IsMH_Fuel_Oil(strPrimaryHeatingFuel) Then
                            dblEfficiencyMin = 60
                        ElseIf IsMH_Fuel_Electric(strPrimaryHeatingFuel) Then
                            dblEfficiencyMin = -2 'Never compliant
                        End If
                    ElseIf intPrimaryHeatingGroup = 5 Then 'Heat Pump
                        ' The dry system test comes first, so a gas-fired dry system is still
                        ' never compliant.
                        If IsMH_HeatPumpDrySystem(strBoilerType) Then
                            dblEfficiencyMin = -2 'Never compliant
                        ElseIf IsMH_Fuel_Gas(strPrimaryHeatingFuel) Then
                            dblEfficiencyMin = 76
                        ElseIf strBoilerType = "Warm air system" Then
                            dblEfficiencyMin = -2 'Never compliant
                        Else
                            'Use the underlying efficiency from the database
                            dblEfficiencyMin = dblEfficiencyMH
                        End If
                    ElseIf intPrimaryHeatingGroup = 2 Then 'No heating system
                        dblEfficiencyMin = -2 'Never compliant
                    ElseIf intPrimaryHeatingGroup = 4 Then 'Custom 'Alternative Compliance'
                        dblEfficiencyMin = -2 'Never compliant
                    ElseIf intPrimaryHeatingGroup = 7 Then 'microCHP - Micro-Cogeneration
                        dblEfficiencyMin = -2 'Never compliant
                    End If

                    ' Negative sentinels (-1, -2) are kept. If the heating code row was not found,
                    ' dblEfficiencyMH is still 0, so the minimum stays 0. Groups with no branch
                    ' above, such as 3, also end up here.
                    If dblEfficiencyMin = 0 Then
                        'Default to underlying efficiency
                        dblEfficiencyMin = dblEfficiencyMH
                    End If

                End If
            End If

        End If

        'Assume only one main heating system is used for the heating of the Space

    End Sub
#End Region

#Region "Section 2 - Heating system details Step #28 to #31"

    ''' <summary>
    ''' Looks up control compliance by heating group and control type, then narrows the result for
    ''' groups 1 and 6.
    ''' </summary>
    Private Sub SaveBREGS_MainHeatingControls(ByVal objCalc As CalcWorksheet, _
                                              ByVal strDwellingType1 As String, _
                                              ByVal strPrimaryHeatingType As String, _
                                              ByVal strPrimaryHeatingFuel As String, _
                                              ByVal strBoilerOptions As String, _
                                              ByVal intPrimaryHeatingGroup As Integer, _
                                              ByVal strHeatingSystemControlType As String, _
                                              ByVal strCommunityHeatingControlType As String, _
                                              ByRef strControlType As String, _
                                              ByRef fControlsCompliant As Boolean)

        'Initialise
        strControlType = Nothing
        fControlsCompliant = False
        Dim dblFloorArea As Double
        Dim intPrimaryHeatingGroup_Controls As Integer 'Locally selected

        ' Community systems are always looked up as group 3 with the community control type,
        ' whatever intPrimaryHeatingGroup is.
        If IsMH_Individual(strPrimaryHeatingType) Then
            intPrimaryHeatingGroup_Controls = intPrimaryHeatingGroup
            strControlType = strHeatingSystemControlType
        Else
            'Community Boiler
            intPrimaryHeatingGroup_Controls = 3 'Automatic charging system
            strControlType = strCommunityHeatingControlType
        End If

        strTableName = "SAP_HeatingSystemControls"
        ' Group is bracketed because it is an SQL keyword. The control type goes through sqlText,
        ' while the group is a numeric literal.
        strCriteria = "[Group] = " & intPrimaryHeatingGroup_Controls & " AND " & _
        "ControlType = " & sqlText(strControlType)
        ' If no row matches this group and control type, the controls stay non-compliant.
        If sqlOpenDR(dr, strTableName, Nothing, strCriteria, Nothing, 0, 1) Then
            'Use database
            If intPrimaryHeatingGroup_Controls = 6 And IsMH_Fuel_Electric(strPrimaryHeatingFuel) Then
                fControlsCompliant = dr("CompliantElectric")
            Else
                fControlsCompliant = dr("Compliant")
            End If
            sqlCloseDR(dr)
        End If

        ' The checks below can only turn a database "compliant" into non-compliant. They never
        ' make it compliant.
        If fControlsCompliant Then
            If intPrimaryHeatingGroup_Controls = 1 Then
                ' Needs a House and dblField91 of at least 0.7, so 0.69 fails. Option Compare Text
                ' makes "house" match as well.
                If Contains(strControlType, "Programmer and room thermostat") Then
                    'From SAP 2001 manual
                    'Single storey dwelling applies to Kitchens only
                    'Multi-storey dwelling applies to Bedsits and maisonettes Or Flats and apartments Or
                    'Kitchens/dining/living rooms only applies to Houses only, in table13 column (c) only
                    'Primary heating systems other than those covered by this group may not be considered as complying with the building regulations.
                    fControlsCompliant = (strDwellingType1 = "House") And objCalc.dblField91 >= 0.7
                ElseIf Contains(strControlType, "Programmer and at least two room thermostats") Or _
                Contains(strControlType, "Programmer, room thermostat and TRVs") Or _
                Contains(strControlType, "Programmer, TRVs and flow switch") Or _
                Contains(strControlType, "Programmer, TRVs and boiler energy manager") Then
                    'Size linked controls only
                    dblFloorArea = objCalc.dblField4
                    ' The size limit is inclusive: 150 passes and 150.1 fails.
                    fControlsCompliant = dblFloorArea <= 150
                End If

            ElseIf intPrimaryHeatingGroup_Controls = 6 Then
                ' Only this control type is narrowed. It stays compliant only for solid fuel with
                ' an "Open fire" boiler option.
                If strControlType = "No thermostatic control of room temperature" Then
                    '        Solid fuel open fires

                    'ISSUE = Open fires only with room heaters
                    fControlsCompliant = IsMH_Fuel_Solid(strPrimaryHeatingFuel) And _
                    Contains(strBoilerOptions, "Open fire")
                End If
            End If
        End If

    End Sub

#End Region


End Class
