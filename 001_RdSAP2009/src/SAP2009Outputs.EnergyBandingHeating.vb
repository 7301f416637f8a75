' Builds the main heating and main heating controls descriptions for an energy banding worksheet,
' each with a cost rating and a CO2 rating, and can give them in Welsh. CalculateEnergyBanding_MH
' picks a heating type phrase from the heating group, boiler source, heat source and emitter, and
' maps the fuel through CalculateEnergyBanding_MHFuel. It translates both through TranslateText
' and then bands n1 and n2 into ratings from 5 down to 1. CalculateEnergyBanding_MHControls looks
' up a controls rating by control type and group, may raise it by one, and copies it to the CO2
' rating. Option Compare Text makes the string comparisons here case-insensitive.
Option Compare Text

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

#Region "Format value for displaying"
    ''' <summary>
    ''' The decimal part is taken from the rounded text, which comes from RoundUp to two
    ''' places.
    ''' </summary>
    Private Function FormatUValue(ByVal dblUValue As Double) As String

        Dim strFormattedUValue As String
        Dim dblDecimalPart As Double

        ' RoundUp's result is kept as text so the suffixes below can be appended to it; CDbl turns
        ' it back into a number only to test the fraction.
        strFormattedUValue = RoundUp(dblUValue, 2)

        dblDecimalPart = DecimalPart(CDbl(strFormattedUValue))

        'If there are no decimals then append .00  otherwise if
        'only 1 decimal place append 0 to make it consistent format
        If dblDecimalPart = 0 Then
            ' A whole number such as 2 becomes "2.00".
            strFormattedUValue = strFormattedUValue & ".00"
        ElseIf (Len(Str(dblDecimalPart))) = 3 Then
            ' Str puts a leading space before a positive value and writes no zero before the
            ' point, so a one-digit fraction such as 0.5 reads " .5", length 3, and gets a
            ' trailing zero; a two-digit fraction gives length 4 and is left alone.
            strFormattedUValue = strFormattedUValue & "0"
        End If

        Return strFormattedUValue
    End Function

#End Region

#Region "Translate"
    ''' <summary>
    ''' Returns the English text unchanged unless fWelshEPC is set, in which case the Welsh wording
    ''' is looked up in SAP_WelshText by category and exact English text.
    ''' </summary>
    Public Function TranslateText(ByVal fWelshEPC As Boolean, _
                                  ByVal strCategory As String, _
                                  ByVal strEnglishText As String) As String
        ' Stays Nothing when the Welsh lookup finds no row, so a missing translation yields
        ' Nothing rather than the English text. Comparing a String with Nothing treats Nothing as
        ' an empty string, so an empty category or text also takes the English branch.
        Dim strResult As String = Nothing

        'Welsh language
        If fWelshEPC And _
            strCategory <> Nothing And _
            strEnglishText <> Nothing Then

            Dim objResult As Object = Nothing
            Dim strTableName As String = "SAP_WelshText"
            Dim strFieldName As String = "WelshText"
            Dim strCriteria As String = "Category = " & sqlText(strCategory) & _
                                        " AND EnglishText = " & sqlText(strEnglishText)

            ' sqlFindField signals a match through its return value and hands the field back
            ' through objResult, which then goes through NullToZLS.
            If sqlFindField(strTableName, strFieldName, objResult, strCriteria) Then
                strResult = NullToZLS(objResult)
            End If

            'English language
        Else
            strResult = strEnglishText
        End If

        Return strResult
    End Function

#End Region

#Region "Worksheet - Energy Bands MH"
    'Returns the description, cost rating and CO2 emissions rating"
    Private Sub CalculateEnergyBanding_MH(ByVal fWelshEPC As Boolean, _
                                           ByVal strPrimaryHeatingType As String, _
                                           ByVal strPrimaryHeatingFuel As String, _
                                           ByVal strBoilerSource As String, _
                                           ByVal strBoilerType As String, _
                                           ByVal strBoilerOptions As String, _
                                           ByVal intGroup As Integer, _
                                           ByVal strEmitterType As String, _
                                           ByVal strHeatSource As String, _
                                           ByVal n1 As Double, _
                                           ByVal n2 As Double, _
                                           ByRef strDescription As String, _
                                           ByRef intCostRating As Integer, _
                                           ByRef intCO2Rating As Integer, _
                                           Optional ByVal fMainHeatingSwitched As Boolean = False, _
                                           Optional ByVal fMainHeatingAssumed As Boolean = False)

        ' Community heating, groups 4 and 7 and any unlisted group leave the fuel as Nothing, so
        ' their description is the type alone; an unlisted group leaves the type as Nothing as
        ' well.
        Dim strHeatingType As String = Nothing
        Dim strHeatingFuel As String = Nothing

        'Community heating
        If IsMH_Community(strPrimaryHeatingType) Then
            strHeatingType = "Community scheme"

            'Individual: 
            '1: Boilers
            '2: Heat pumps
            '5: Warm air systems
            '7: Electric ceiling, underfloor or storage systems
        ElseIf intGroup = 1 Then

            ' The cogeneration source is tested before the emitter, so a micro-cogeneration unit
            ' gets the same phrase whatever emitter it feeds.
            If strBoilerSource = BOILER_SOURCE_DATABASE_COGEN Then
                strHeatingType = "Micro-cogeneration"

            ElseIf _
                IsMH_Emitter_UnderFloor(strEmitterType) Or _
                IsMH_Emitter_FanCoil(strEmitterType) Then

                strHeatingType = "Boiler and underfloor heating"
            Else
                strHeatingType = "Boiler and radiators"
            End If

            strHeatingFuel = CalculateEnergyBanding_MHFuel(strPrimaryHeatingFuel)

        ElseIf intGroup = 2 Then

            ' Database heat pumps are named from the heat source, with exhaust air MEV counted as
            ' air source; other heat pumps are named from the option text, where the gas-fired and
            ' the water-emitting option for one source give the same phrase.
            If strBoilerSource = BOILER_SOURCE_DATABASE_HEAT_PUMP Then
                If strHeatSource = "Ground" Then
                    strHeatingType = "Ground source heat pump"
                ElseIf strHeatSource = "Water" Then
                    strHeatingType = "Water source heat pump"
                ElseIf strHeatSource = "Air" Or _
                        strHeatSource = "Exhaust air MEV" Then
                    strHeatingType = "Air source heat pump"
                End If
            Else
                If strBoilerOptions = "Gas fired, ground source" Or _
                    Contains(strBoilerOptions, "Ground-to-water heat pump") Then

                    strHeatingType = "Ground source heat pump"
                ElseIf strBoilerOptions = "Gas fired, water source" Or _
                        strBoilerOptions = "Water-to-water heat pump" Then

                    strHeatingType = "Water source heat pump"
                ElseIf strBoilerOptions = "Gas fired, air source" Or _
                        strBoilerOptions = "Air-to-water heat pump" Then
                    strHeatingType = "Air source heat pump"
                End If
            End If

            ' For group 2 an emitter suffix is always appended, with radiators used when no other
            ' emitter test matches.
            If IsMH_Emitter_UnderFloor(strEmitterType) Then
                strHeatingType = strHeatingType & ", underfloor"
            ElseIf IsMH_Emitter_WarmAir(strEmitterType) Then
                strHeatingType = strHeatingType & ", warm air"
            ElseIf IsMH_Emitter_FanCoil(strEmitterType) Then
                strHeatingType = strHeatingType & ", fan coil units"
            Else
                strHeatingType = strHeatingType & ", radiators"
            End If

            strHeatingFuel = CalculateEnergyBanding_MHFuel(strPrimaryHeatingFuel)

        ElseIf intGroup = 5 Then

            If strBoilerSource = BOILER_SOURCE_DATABASE_HEAT_PUMP Then
                If strHeatSource = "Ground" Then
                    strHeatingType = "Ground source heat pump"
                ElseIf strHeatSource = "Water" Then
                    strHeatingType = "Water source heat pump"
                ElseIf strHeatSource = "Air" Or _
                        strHeatSource = "Exhaust air MEV" Then
                    strHeatingType = "Air source heat pump"
                End If

                strHeatingType = strHeatingType & ", warm air"

            Else
                ' A warm air system not from the database gets a heat pump name only when
                ' IsMH_HeatPumpDrySystem accepts its type; otherwise it is plain "Warm air" with
                ' no suffix.
                If IsMH_HeatPumpDrySystem(strBoilerType) Then
                    If strBoilerOptions = "Gas fired, ground source" Or _
                        Contains(strBoilerOptions, "Ground-to-air heat pump") Then

                        strHeatingType = "Ground source heat pump"
                    ElseIf strBoilerOptions = "Gas fired, water source" Or _
                            strBoilerOptions = "Water-to-air heat pump" Then

                        strHeatingType = "Water source heat pump"
                    ElseIf strBoilerOptions = "Gas fired, air source" Or _
                            strBoilerOptions = "Air-to-air heat pump" Then
                        strHeatingType = "Air source heat pump"
                    End If

                    strHeatingType = strHeatingType & ", warm air"

                Else
                    strHeatingType = "Warm air"
                End If

            End If

            ' The Electricaire option replaces the mapped fuel with its own name.
            If strBoilerOptions = "Electricaire system" Then
                strHeatingFuel = "Electricaire"
            Else
                strHeatingFuel = CalculateEnergyBanding_MHFuel(strPrimaryHeatingFuel)
            End If

        ElseIf intGroup = 4 Then
            strHeatingType = "Electric storage heaters"

        ElseIf intGroup = 7 Then
            If IsMH_ElectricUnderfloor(strBoilerType) Then
                strHeatingType = "Electric underfloor heating"

            Else
                strHeatingType = "Electric ceiling heating"
            End If

        ElseIf intGroup = 6 Then
            strHeatingType = "Room heaters"
            strHeatingFuel = CalculateEnergyBanding_MHFuel(strPrimaryHeatingFuel)

        End If

        ' Type and fuel are translated separately and joined afterwards, so a Welsh description
        ' uses the same ", " separator; a fuel of Nothing stays Nothing through TranslateText.
        strHeatingType = TranslateText(fWelshEPC, "Main heating", strHeatingType)
        strHeatingFuel = TranslateText(fWelshEPC, "Main heating fuel", strHeatingFuel)

        ' The switched and assumed wordings replace the description only when a fuel phrase
        ' exists, and the switched wording wins if both flags are set.
        If strHeatingFuel <> Nothing Then
            If fMainHeatingSwitched Then
                strDescription = "Portable electric heaters assumed for most rooms"
                strDescription = TranslateText(fWelshEPC, "Main heating", strDescription)
            ElseIf fMainHeatingAssumed Then
                strDescription = "No system present: electric heaters assumed"
                strDescription = TranslateText(fWelshEPC, "Main heating", strDescription)
            Else
                strDescription = strHeatingType & ", " & strHeatingFuel
            End If
        Else
            strDescription = strHeatingType
        End If

        ' Because ElseIf stops at the first match, each band is effectively just an upper limit;
        ' for example n1 = 5.0 is above 3.4 and 4.7 but not above 6.6, so it gets rating 3, and
        ' anything above 9.5 gets 1.
        If n1 <= 3.4 Then
            intCostRating = 5
        ElseIf n1 > 3.4 And n1 <= 4.7 Then
            intCostRating = 4
        ElseIf n1 > 4.7 And n1 <= 6.6 Then
            intCostRating = 3
        ElseIf n1 > 6.6 And n1 <= 9.5 Then
            intCostRating = 2
        Else
            intCostRating = 1
        End If

        ' The CO2 rating uses the same five bands on n2, with the boundary between 4 and 3 taken
        ' from the constant TARGET_WALL_UVALUE; n2 = 0.15 gives 5 and n2 = 0.6 gives 1.
        If n2 <= 0.2 Then
            intCO2Rating = 5
        ElseIf n2 > 0.2 And n2 <= TARGET_WALL_UVALUE Then
            intCO2Rating = 4
        ElseIf n2 > TARGET_WALL_UVALUE And n2 <= 0.4 Then
            intCO2Rating = 3
        ElseIf n2 > 0.4 And n2 <= 0.5 Then
            intCO2Rating = 2
        Else
            intCO2Rating = 1
        End If

    End Sub

    ''' <summary>
    ''' Maps a fuel name to the phrase shown after the heating type; with Option Compare Text, "gas"
    ''' and "GAS" both give "mains gas".
    ''' </summary>
    Private Function CalculateEnergyBanding_MHFuel(ByVal strFuel As String) As String

        If strFuel = "Gas" Or _
            strFuel = "LNG" Then
            strFuel = "mains gas"

        ElseIf IsMH_Fuel_LPG(strFuel) Then
            strFuel = "LPG"

        ElseIf strFuel = "Oil" Or _
                strFuel = "Mineral oil or liquid biofuel" Then
            strFuel = "oil"
        ElseIf strFuel = "B30K" Then
            ' This explicit branch keeps the name in capitals, since the final Else would
            ' lower-case it to "b30k".
            strFuel = "B30K"
        ElseIf strFuel = "Bioethanol from any biomass source" Then
            ' This exact text is tested before IsMH_Fuel_Bio, so it gets its own phrase whatever
            ' that test would return for it.
            strFuel = "bioethanol"
        ElseIf IsMH_Fuel_Bio(strFuel) Then
            strFuel = "liquid biofuel"

        ElseIf strFuel = "House coal" Then
            strFuel = "coal"

        ElseIf IsMH_Fuel_Anthracite(strFuel) Then
            strFuel = "anthracite"

        ElseIf strFuel = "Electricity" Then
            strFuel = "electric"

        Else
            ' Any fuel not listed is shown under its own name in lower case, so "Wood logs"
            ' becomes "wood logs".
            strFuel = LCase(strFuel)
        End If

        Return strFuel
    End Function

    ''' <summary>
    ''' The controls rating comes from SAP_HeatingSystemControls for the control type and group, may
    ''' be raised by one, and is returned as both the cost rating and the CO2 rating.
    ''' </summary>
    Private Sub CalculateEnergyBanding_MHControls(ByVal fWelshEPC As Boolean, _
                                         ByVal strPrimaryHeatingType As String, _
                                         ByVal strBoilerSource As String, _
                                         ByVal intPrimaryHeatingGroup As Integer, _
                                         ByVal strEmitterType As String, _
                                         ByVal strCompensatorType As String, _
                                         ByVal fCondensing As Boolean, _
                                         ByVal strIndividualControlType As String, _
                                         ByVal strCommunityControlType As String, _
                                         ByVal dblControlEfficiencyAdjustment As Double, _
                                         ByRef strDescription As String, _
                                         ByRef intCostRating As Integer, _
                                         ByRef intCO2Rating As Integer, _
                                         ByRef fControlsIncreased As Boolean, _
                                         Optional ByVal fMainHeatingAssumed As Boolean = False)

        Dim intControlGroup As Integer
        Dim strControlType As String

        'If there is no main heating then there is no control
        '(e.g. secondary only)
        If fMainHeatingAssumed Then

            ' With assumed heating the lookup is skipped and the rating is fixed at 1; "None"
            ' still goes through translation below.
            strDescription = "None"
            intCostRating = 1

        Else

            'To lookup rating for individual controls:
            'Group=1 if Primary Heating System is a Boiler system or Warm Air system
            '      =2 if Primary Heating System is a Heat Pump
            '      =3 if Primary Heating System is a Room Heater or Other
            If IsMH_Individual(strPrimaryHeatingType) Then
                ' An individual system looks up its own control type under its primary heating
                ' group; community heating uses the community control type under group 3.
                strControlType = strIndividualControlType
                intControlGroup = intPrimaryHeatingGroup

                'For community heating
            Else
                strControlType = strCommunityControlType

                intControlGroup = 3
            End If

            'To find Energy Rating (Main Heating Controls) 
            strTableName = "SAP_HeatingSystemControls"
            ' strTableName, strFieldName, strCriteria and objResult are not declared in this
            ' method, so these assignments write to members shared with the rest of the class.
            strFieldName = "EnergyRating"
            strCriteria = "ControlType = " & sqlText(strControlType) & _
                          " AND [Group] = " & intControlGroup

            ' Find [Energy Rating (Main Heating Controls)]
            If sqlFindField(strTableName, strFieldName, objResult, strCriteria) Then

                ' A null rating field becomes 0 through NullToInt.
                intCostRating = NullToInt(objResult, 0)

                ' The one-step increase needs a positive efficiency adjustment and a rating below
                ' 5, so the result never passes 5; a group 1 condensing system with radiators, a
                ' compensator and rating 4 becomes 5.
                If dblControlEfficiencyAdjustment > 0 Then
                    If intControlGroup = 1 And _
                        IsMH_Emitter_RadiatorsOrUnderFloor(strEmitterType) And _
                        IsMH_CompensatorPresent(strCompensatorType) And _
                        fCondensing = True And _
                        intCostRating < 5 Then

                        intCostRating += 1
                        ' fControlsIncreased is only ever set to True here and never cleared, so
                        ' the caller must pass it in as False.
                        fControlsIncreased = True

                    ElseIf intControlGroup = 2 And _
                            IsMH_Emitter_RadiatorsOrUnderFloor(strEmitterType) And _
                            IsBoilerEfficiencySourceDatabase(strBoilerSource) = False And _
                            IsMH_CompensatorPresent(strCompensatorType) And _
                            intCostRating < 5 Then

                        ' Group 2 needs the same emitter and compensator tests but no condensing
                        ' check, and its boiler efficiency source must not be the database.
                        intCostRating += 1
                        fControlsIncreased = True
                    End If
                End If
            Else
                ' With no matching row the rating is 0, and that 0 is also copied to the CO2
                ' rating.
                intCostRating = 0

            End If

            ' The " (delayed start)" suffix is removed without regard to case, but only from the
            ' displayed text; the lookup above already used the full control type.
            strDescription = Replace(strControlType, " (delayed start)", Nothing, , , CompareMethod.Text)

        End If

        strDescription = TranslateText(fWelshEPC, "Main heating controls", strDescription)
        ' The CO2 rating always equals the cost rating, including 1 for assumed heating and 0 for
        ' a failed lookup.
        intCO2Rating = intCostRating
    End Sub

#End Region

End Class
