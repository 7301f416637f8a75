' Classifies hot-water, heating and ventilation descriptions by matching their text, maps a SAP
' rating to a letter band, and derives values used in a SAP 2005 calculation: off-peak fractions,
' window gains, solar shading, degree days, temperature differences, storage loss factors and
' ground floor U-values. Option Compare Text makes every =, <> and Select Case comparison of
' strings in this file ignore case. The table-driven methods share one pattern: look for an exact
' row in a database table, otherwise fetch the nearest row below and above the input and
' interpolate between them. Each of them falls back to a fixed value or zero when the input lies
' outside the table. Methods that can fail write strErrorMessage (and sometimes strErrorFieldName)
' and return False, leaving the caller to check the flag.
Option Compare Text

Partial Public Class SAP2005Calculations : Inherits SQLInterface
#Region "Member Variables"
    'SQL Query Member Variables
#End Region

#Region "Set Definations"
    ''' <summary>
    ''' Substring match, so every immersion description counts, including the off-peak ones that
    ''' IsElectricImmersionOffPeak also accepts.
    ''' </summary>
    Public Function IsElectricImmersion(ByVal strHotWaterHeatingType As String) As Boolean
        IsElectricImmersion = Contains(strHotWaterHeatingType, "Immersion")
    End Function
    ''' <summary>
    ''' Both substrings must be present. VB's And evaluates both Contains calls even when the first
    ''' one is false.
    ''' </summary>
    Public Function IsElectricImmersionOffPeak(ByVal strHotWaterHeatingType As String) As Boolean
        IsElectricImmersionOffPeak = Contains(strHotWaterHeatingType, "Immersion") And Contains(strHotWaterHeatingType, "Off-Peak")
    End Function
    Public Function IsElectricInstantaneous(ByVal strHotWaterHeatingType As String) As Boolean
        ' Exact matches only, so the fuel is part of the test, unlike IsInstantaneous, which
        ' accepts any "single point" or "multi point" text.
        IsElectricInstantaneous = (strHotWaterHeatingType = "Elec single point") Or (strHotWaterHeatingType = "Elec multi point")
    End Function
    Public Function IsGasInstantaneous(ByVal strHotWaterHeatingType As String) As Boolean
        IsGasInstantaneous = (strHotWaterHeatingType = "Gas single point") Or (strHotWaterHeatingType = "Gas multi point")
    End Function
    ''' <summary>
    ''' Gives the same result as IsNoHotWaterStorage, because both test the same two substrings.
    ''' </summary>
    Public Function IsInstantaneous(ByVal strHotWaterHeatingType As String) As Boolean
        IsInstantaneous = Contains(strHotWaterHeatingType, "single point") Or _
                          Contains(strHotWaterHeatingType, "multi point")
    End Function
    Public Function IsBoilerCirculator(ByVal strHotWaterHeatingType As String) As Boolean
        IsBoilerCirculator = Contains(strHotWaterHeatingType, "boiler/circulator")
    End Function
    Public Function IsRangeCooker(ByVal strHotWaterHeatingType As String) As Boolean
        IsRangeCooker = Contains(strHotWaterHeatingType, "Range cooker")
    End Function
    Public Function IsDHWonly(ByVal strHotWaterHeatingType As String) As Boolean
        IsDHWonly = Contains(strHotWaterHeatingType, "Community DHW only")
    End Function
    ''' <summary>
    ''' Takes the winter operating temperature text rather than a heating type: any value other than
    ''' "N/A" counts as true.
    ''' </summary>
    Public Function IsElectricCPSU(ByVal strWinterOperatingTemperature As String) As Boolean
        IsElectricCPSU = (strWinterOperatingTemperature <> "N/A")
    End Function
    Public Function IsHeatExchanger(ByVal strHotWaterHeatingType As String) As Boolean
        IsHeatExchanger = Contains(strHotWaterHeatingType, "Heat Exchanger")
    End Function
    Public Function IsHeatPumpWetSystem(ByVal strPrimaryHeatingType3 As String) As Boolean
        IsHeatPumpWetSystem = (strPrimaryHeatingType3 = "Heat Pump")
    End Function
    Public Function IsHeatPumpDrySystem(ByVal strPrimaryHeatingType3 As String) As Boolean
        IsHeatPumpDrySystem = (strPrimaryHeatingType3 = "Warm Air Heat Pump")
    End Function
    ''' <summary>
    ''' An instantaneous (single or multi point) heater is the only case treated as having no
    ''' storage.
    ''' </summary>
    Public Function IsNoHotWaterStorage(ByVal strHotWaterHeatingType As String) As Boolean
        If Contains(strHotWaterHeatingType, "single point") Or _
                          Contains(strHotWaterHeatingType, "multi point") Then
            IsNoHotWaterStorage = True
        Else
            IsNoHotWaterStorage = False
        End If
    End Function

    ''' <summary>
    ''' Accepts all four mechanical types, both balanced and extract, so it equals IsMEVbalanced Or
    ''' IsMEVunbalanced. IsMVHR is true for one of its four values only.
    ''' </summary>
    Public Function IsMEV(ByVal strVentilationType As String) As Boolean
        ' In VB the = comparisons bind tighter than Or, so this is the Or of four equality tests
        ' assigned to the result.
        IsMEV = strVentilationType = "Balanced mechanical (heat recovery)" Or _
                strVentilationType = "Balanced mechanical (no heat recovery)" Or _
                strVentilationType = "Mechanical extract (centralised)" Or _
                strVentilationType = "Mechanical extract (decentralised)"
    End Function
    Public Function IsMEVbalanced(ByVal strVentilationType As String) As Boolean
        IsMEVbalanced = strVentilationType = "Balanced mechanical (heat recovery)" Or _
                        strVentilationType = "Balanced mechanical (no heat recovery)"
    End Function
    Public Function IsMVHR(ByVal strVentilationType As String) As Boolean
        IsMVHR = strVentilationType = "Balanced mechanical (heat recovery)"
    End Function
    Public Function IsMEVunbalanced(ByVal strVentilationType As String) As Boolean
        IsMEVunbalanced = strVentilationType = "Mechanical extract (centralised)" Or _
                          strVentilationType = "Mechanical extract (decentralised)"
    End Function

    ''' <summary>
    ''' Maps a whole-number rating to a band, for example 68 to D and 69 to C. Every value of 92 or
    ''' more gives A, and ratings of 0 or below match no branch, so the String result stays Nothing.
    ''' </summary>
    Public Function GetSAPBand(ByVal intSAPRating As Integer) As String
        If intSAPRating >= 1 And intSAPRating <= 20 Then
            GetSAPBand = "G"
        ElseIf intSAPRating >= 21 And intSAPRating <= 38 Then
            GetSAPBand = "F"
        ElseIf intSAPRating >= 39 And intSAPRating <= 54 Then
            GetSAPBand = "E"
        ElseIf intSAPRating >= 55 And intSAPRating <= 68 Then
            GetSAPBand = "D"
        ElseIf intSAPRating >= 69 And intSAPRating <= 80 Then
            GetSAPBand = "C"
        ElseIf intSAPRating >= 81 And intSAPRating <= 91 Then
            GetSAPBand = "B"
        ElseIf intSAPRating >= 92 Then
            GetSAPBand = "A"
        End If
    End Function
#End Region

#Region "Previous SAP Calculation"
    'Methods for the SAP calculation that are not commented
    'in the SAP spreadsheet eg. Table 12b etc
    Private Function GetOffPeakFraction(ByVal strPrimaryHeatingFuel As String, ByVal strHotWaterHeatingType As String, ByVal dblCylinderVolume As Double, ByVal dblHotWaterUsage As Double) As Double
        ' A zero cylinder volume returns 0 at once, which keeps the formulas below from dividing
        ' by the volume.
        If dblCylinderVolume <> 0 Then
            ' Branch order matters. A 7-hour single immersion is tested before the primary fuel,
            ' and a 7-hour primary fuel is tested before the 10-hour single immersion, so that
            ' combination uses the 7-hour dual formula.
            If strHotWaterHeatingType = "Elec single immersion (7-hour off-peak)" Then
                ' Worked example: volume 110 and usage 3 give ((14530 - 2286) / 110 - 80 + 30) /
                ' 100 = (111.31 - 50) / 100, about 0.613.
                GetOffPeakFraction = ((14530 - 762 * dblHotWaterUsage) / dblCylinderVolume - 80 + 10 * dblHotWaterUsage) / 100
            ElseIf (strPrimaryHeatingFuel = "Electricity (7-hour off-peak)") Or _
                    (strHotWaterHeatingType = "Elec dual immersion (7-hour off-peak)") Then
                ' Worked example: volume 110 and usage 3 give ((6.8 - 2.64) * 3 + 14 - 7.7) / 100
                ' = 18.78 / 100 = 0.1878.
                GetOffPeakFraction = ((6.8 - 0.024 * dblCylinderVolume) * _
                    dblHotWaterUsage + 14 - 0.07 * dblCylinderVolume) / 100
            ElseIf strHotWaterHeatingType = "Elec single immersion (10-hour off-peak)" Then
                ' Same shape as the 7-hour single immersion formula, with the cylinder volume
                ' scaled by 1.5 in the divisor.
                GetOffPeakFraction = ((14530 - 762 * dblHotWaterUsage) / (dblCylinderVolume * 1.5) - _
                    80 + 10 * dblHotWaterUsage) / 100
            ElseIf (strPrimaryHeatingFuel = "Electricity (10-hour off-peak)") Or _
                    (strHotWaterHeatingType = "Elec dual immersion (10-hour off-peak)") Then
                ' Same shape as the 7-hour dual formula, with the volume coefficients 0.024 and
                ' 0.07 raised to 0.036 and 0.105.
                GetOffPeakFraction = ((6.8 - 0.036 * dblCylinderVolume) * dblHotWaterUsage + _
                 14 - 0.105 * dblCylinderVolume) / 100
            End If
            ' Only negative results are clamped, and to 0; nothing here caps the fraction at 1.
            ' Inputs that match no branch keep the default 0.
            If GetOffPeakFraction < 0 Then
                GetOffPeakFraction = 0
            End If
        Else
            GetOffPeakFraction = 0
        End If
    End Function
#End Region

#Region "Vents and Flues Related Methods"
    ''' <summary>
    ''' Returns 0.9 × area × glazing factor × frame factor × ZL, where ZL is the rooflight or window
    ''' value passed in. Glazing of "N/A" skips the calculation and returns 0.
    ''' </summary>
    Private Function GetL5(ByVal strWindowGlazing As String, ByVal strWindowFrame As String, ByVal dblWindowArea As Double, ByVal fRooflight As Boolean, ByVal ZL_Window As Double, ByVal ZL_Rooflight As Double) As Double
        Dim dblArea As Double
        Dim dblL5 As Double
        Dim dblGFactor, dblFFactor, dblZL As Double
        If strWindowGlazing <> "N/A" Then
            dblArea = dblWindowArea
            ' Curtain walling is tested first in both chains, so its frame factor is fixed at 1
            ' whatever frame is given.
            If strWindowGlazing = "Curtain Walling" Then
                dblGFactor = 0.8
            ElseIf Contains(strWindowGlazing, "Sgl Glazed") Then
                dblGFactor = 0.9
            ElseIf Contains(strWindowGlazing, "Dbl Glazed") Then
                dblGFactor = 0.8
            ElseIf Contains(strWindowGlazing, "Triple Glazed") Then
                dblGFactor = 0.7
            Else
                ' Unrecognised glazing gives a factor of 0, which makes the whole result 0.
                dblGFactor = 0
            End If
            If strWindowGlazing = "Curtain Walling" Then
                dblFFactor = 1
            ElseIf strWindowFrame = "Wood" Then
                dblFFactor = 0.7
            ElseIf Contains(strWindowFrame, "Metal") Then
                dblFFactor = 0.8
            ElseIf strWindowFrame = "UPVC" Then
                dblFFactor = 0.7
            Else
                dblFFactor = 0
            End If
            If fRooflight Then
                dblZL = ZL_Rooflight
            Else
                dblZL = ZL_Window
            End If
            ' Worked example: double glazed (0.8), UPVC (0.7), area 2 and ZL 0.77 give 0.9 × 2 ×
            ' 0.8 × 0.7 × 0.77, about 0.776.
            dblL5 = 0.9 * dblArea * dblGFactor * dblFFactor * dblZL
        End If

        GetL5 = dblL5
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''
    '' GetSolarRadiation
    ''''''''''''''''''''''''''''''''''''''''''''''''''
    '' Gets the solar radiation using the window orientation and angle
    'This solar radiation is then used to calculate Summer Gains
    Private Function GetSolarRadiation(ByVal strOrientation As String, ByVal strAngle As String) As Double
        ' A horizontal surface gets one value for every orientation. For tilted or vertical
        ' surfaces, radiation falls from South through the diagonals and East/West to North.
        If strAngle = "Horizontal" Then
            GetSolarRadiation = 933
        ElseIf strAngle = "30 degrees" Then
            If (strOrientation = "South") Then
                GetSolarRadiation = 1042
            ElseIf (strOrientation = "South east") Or
                        (strOrientation = "South west") Then
                GetSolarRadiation = 997
            ElseIf (strOrientation = "East") Or
                        (strOrientation = "West") Then
                GetSolarRadiation = 886
            ElseIf (strOrientation = "North east") Or
                        (strOrientation = "North west") Then
                GetSolarRadiation = 762
            ElseIf (strOrientation = "North") Then
                GetSolarRadiation = 709
            End If
        ElseIf strAngle = "45 degrees" Then
            If (strOrientation = "South") Then
                GetSolarRadiation = 1023
            ElseIf (strOrientation = "South east") Or
                        (strOrientation = "South west") Then
                GetSolarRadiation = 968
            ElseIf (strOrientation = "East") Or
                        (strOrientation = "West") Then
                GetSolarRadiation = 829
            ElseIf (strOrientation = "North east") Or
                        (strOrientation = "North west") Then
                GetSolarRadiation = 666
            ElseIf (strOrientation = "North") Then
                GetSolarRadiation = 621
            End If
        ElseIf strAngle = "60 degrees" Then
            If (strOrientation = "South") Then
                GetSolarRadiation = 960
            ElseIf (strOrientation = "South east") Or
                        (strOrientation = "South west") Then
                GetSolarRadiation = 900
            ElseIf (strOrientation = "East") Or
                        (strOrientation = "West") Then
                GetSolarRadiation = 753
            ElseIf (strOrientation = "North east") Or
                        (strOrientation = "North west") Then
                GetSolarRadiation = 580
            ElseIf (strOrientation = "North") Then
                GetSolarRadiation = 485
            End If
        ElseIf strAngle = "Vertical" Then
            If (strOrientation = "South") Then
                GetSolarRadiation = 724
            ElseIf (strOrientation = "South east") Or
                        (strOrientation = "South west") Then
                GetSolarRadiation = 684
            ElseIf (strOrientation = "East") Or
                        (strOrientation = "West") Then
                GetSolarRadiation = 565
            ElseIf (strOrientation = "North east") Or
                        (strOrientation = "North west") Then
                GetSolarRadiation = 427
            ElseIf (strOrientation = "North") Then
                GetSolarRadiation = 360
            End If
        End If
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''
    '' GetSolarShading
    ''''''''''''''''''''''''''''''''''''''''''''''''''
    '' Gets the Z Shading based on the string for the amount of solar shading
    'Z Shading is then used to calculate the solar gains for the summer
    Private Function GetSolarShading(ByVal strShading As String) As Double
        ' A shading text that matches none of the four cases falls off the end of the function and
        ' returns 0.
        If strShading = "Heavy" Then
            Return 0.5
        ElseIf strShading = "Significant" Then
            Return 0.65
        ElseIf strShading = "Modest" Then
            Return 0.8
        ElseIf strShading = "None or very little" Then
            Return 1
        End If
    End Function
    Private Function GetSolarShadingSummer(ByVal strOrientation As String, ByVal strOverhangWidth As String, ByVal strOverhangDepth As String, ByVal dblZ As Double, ByVal dblZBlinds As Double, ByRef dblZOverhangs As Double, ByRef dblZSummer As Double) As Boolean
        Dim strOrientationSplit As String
        Dim strFieldName As String
        ' The return value only reports whether the orientation was recognised. The computed
        ' factors come back through the ByRef dblZOverhangs and dblZSummer.
        GetSolarShadingSummer = True

        'North, East, South West, South East & South
        'Used for overhang calculations
        Select Case strOrientation
            ' The orientations are folded into five groups whose names are column names in the
            ' overhang table; GetZOverhangs reads the column with that name.
            Case "North"
                strOrientationSplit = "North"
            Case "North east", "North west"
                strOrientationSplit = "NorthEast"
            ' "Unknown" is treated as East/West.
            Case "East", "West", "Unknown"
                strOrientationSplit = "East"
            Case "South east", "South west"
                strOrientationSplit = "SouthEast"
            Case "South"
                strOrientationSplit = "South"
            Case "Inside 30 degrees of North"
                strOrientationSplit = "North"
            ' The two 30-degree categories go to the North and South columns.
            Case "Outside 30 degrees of North"
                strOrientationSplit = "South"
            Case Else
                'Validate data before reaching here
                strErrorMessage = "Invalid Window Orientation"
                GetSolarShadingSummer = False
        End Select

        ' dblZ and dblZBlinds come from the caller; only the overhang factor is looked up here.
        dblZOverhangs = GetZOverhangs(strOverhangWidth, strOverhangDepth, strOrientationSplit)
        ' Z Summer calculated as Qs under General Notes pg5
        dblZSummer = dblZBlinds * (dblZ + dblZOverhangs - 1)

        ' Floors the result at a tenth of the blinds factor. With Z and overhangs both 0.5, the
        ' raw value is 0, so it is raised to 0.1 × dblZBlinds.
        If dblZSummer < 0.1 * dblZBlinds Then
            dblZSummer = 0.1 * dblZBlinds
        End If
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''
    '' GetZOverhangs
    ''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function GetZOverhangs(ByVal strOverhangWidth As String, ByVal strOverhangDepth As String, ByVal strFieldName As String) As Double
        Dim strFieldList(1) As String
        Dim strFieldValue(1) As Object
        Dim fOK As Boolean
        Dim varShadingFactor As Object
        Dim dblOverhangDepth As Double
        Dim dblB1, dblB2, dblShadingFactorB1, dblShadingFactorB2 As Double
        Dim strWhereClause As String
        Dim strOrderBy As String
        Dim strTableName As String
        Dim dblShadingFactor As Double

        'Get the PandB values around the overhang depth required
        strFieldList(0) = "DepthValue"
        ' The second field is the orientation-group column, so the lookups return the depth and
        ' the shading factor for that orientation.
        strFieldList(1) = strFieldName
        fOK = True
        varShadingFactor = Nothing

        'Calculate the Depth Level
        'If None is selected at Level Zero then value will be Zero
        'if 1.2 or more is selected then max value of Depth Level is 1.2
        'if it is between the two values then get the numeric value in field Value.
        If strOverhangDepth = "None" Then
            ' The two text labels stand for the ends of the depth scale. Any other text is read
            ' numerically by Val, which takes the leading number, so "0.6" gives 0.6 and
            ' non-numeric text gives 0.
            dblOverhangDepth = 0
        ElseIf strOverhangDepth = "1.2 or more" Then
            dblOverhangDepth = 1.2
        Else
            dblOverhangDepth = Val(strOverhangDepth)
            ' Clamps the depth to the range 0 to 1.2, the same range the labels cover.
            If dblOverhangDepth < 0 Then
                dblOverhangDepth = 0
            ElseIf dblOverhangDepth > 1.2 Then
                dblOverhangDepth = 1.2
            End If
        End If

        dblShadingFactor = 0

        strTableName = "983 RdSAP2005-SAP - IT Overhangs"

        ' The depth is joined into the SQL as a number, so the exact match needs a row whose
        ' DepthValue equals the clamped depth.
        strWhereClause = "Width = " & sqlText(strOverhangWidth) & " AND DepthValue = " & dblOverhangDepth
        strOrderBy = Nothing
        'If there is an exact match then there is no need to perform an interpolation
        If sqlFindField(strTableName, strFieldName, varShadingFactor, strWhereClause, strOrderBy) = True Then
            ' fOK = False here means the result is already final, so the bracketing searches below
            ' are skipped.
            fOK = False
            dblShadingFactor = varShadingFactor
        End If

        If fOK Then
            ' Looks for the row below the depth for the same width. The ordering is by the shading
            ' column, and that decides which row the lookup returns.
            strWhereClause = "Width = " & sqlText(strOverhangWidth) & " AND DepthValue < " & dblOverhangDepth
            strOrderBy = strFieldName
            If sqlFindFields(strTableName, strFieldList, strFieldValue, strWhereClause, strOrderBy) = True Then
                dblB1 = strFieldValue(0)
                dblShadingFactorB1 = strFieldValue(1)
            Else
                ' With no row below the depth, the method gives up and returns 0.
                fOK = False
                dblShadingFactor = 0
            End If
        End If
        '''''''''''''''''''''
        If fOK Then
            ' The row above the depth is ordered by the shading column descending.
            strWhereClause = "Width = " & sqlText(strOverhangWidth) & " AND DepthValue > " & dblOverhangDepth
            strOrderBy = strFieldName & " DESC"
            If sqlFindFields(strTableName, strFieldList, strFieldValue, strWhereClause, strOrderBy) = True Then
                dblB2 = strFieldValue(0)
                dblShadingFactorB2 = strFieldValue(1)
            Else
                fOK = False
                dblShadingFactor = 0
            End If
        End If
        If fOK Then
            ' Both bracketing depths and their factors go to InterPolate, with the clamped depth
            ' as the point.
            dblShadingFactor = InterPolate(dblB1, dblB2, dblOverhangDepth,
                                        dblShadingFactorB1, dblShadingFactorB2)
        End If
        GetZOverhangs = dblShadingFactor
    End Function
#End Region

#Region "Degree Days, and Thermo Group"
    ''' <summary>
    ''' Uses the same exact-match-then-bracket pattern as GetZOverhangs, on base temperature. Unlike
    ''' that method, the neighbours are ordered by base temperature itself, so they are the nearest
    ''' rows below and above.
    ''' </summary>
    Private Function GetDegreeDays(ByVal dblBaseTemperature As Double) As Double
        Dim strFieldList(1) As String
        Dim strFieldValue(1) As Object
        Dim fOK As Boolean
        Dim varDegreeDays As Object
        Dim dblB1, dblB2, dblDegreeDaysB1, dblDegreeDaysB2 As Double
        Dim strWhereClause As String
        Dim strOrderBy As String
        Dim strTableName As String
        Dim strFieldName As String
        Dim dblDegreeDays As Double

        strFieldList(0) = "BaseTemperature"
        strFieldList(1) = "DegreeDays"
        varDegreeDays = Nothing
        fOK = True
        dblDegreeDays = 0

        strTableName = "983 RdSAP2005-SAP - Degree Days"
        strFieldName = "DegreeDays"
        strWhereClause = "BaseTemperature = " & dblBaseTemperature
        strOrderBy = Nothing
        'If there is an exact match then there is no need to perform an interpolation
        If sqlFindField(strTableName, strFieldName, varDegreeDays, strWhereClause, strOrderBy) = True Then
            fOK = False
            dblDegreeDays = varDegreeDays
        End If

        If fOK Then
            strWhereClause = "BaseTemperature < " & dblBaseTemperature
            ' Descending order puts the largest base temperature below the input first, which
            ' makes it the nearest lower neighbour.
            strOrderBy = "BaseTemperature DESC"
            If sqlFindFields(strTableName, strFieldList, strFieldValue, strWhereClause, strOrderBy) = True Then
                dblB1 = strFieldValue(0)
                dblDegreeDaysB1 = strFieldValue(1)
            Else
                fOK = False
                ' A base temperature below every row in the table gives 0 degree days.
                dblDegreeDays = 0
            End If
        End If

        If fOK Then
            strWhereClause = "BaseTemperature > " & dblBaseTemperature
            strOrderBy = "BaseTemperature"
            If sqlFindFields(strTableName, strFieldList, strFieldValue, strWhereClause, strOrderBy) = True Then
                dblB2 = strFieldValue(0)
                dblDegreeDaysB2 = strFieldValue(1)
            Else
                ' A base temperature above every row returns a fixed value instead of
                ' interpolating.
                fOK = False
                ' Use top-most record as approximation
                dblDegreeDays = 3330
            End If
        End If

        If fOK Then
            dblDegreeDays = InterPolate(dblB1, dblB2, dblBaseTemperature, dblDegreeDaysB1, dblDegreeDaysB2)
        End If

        GetDegreeDays = dblDegreeDays
    End Function

    ''' <summary>
    ''' Reads the column "ControlType" &amp; intControlType, so a control type of 2 reads
    ''' ControlType2. A control type of zero or below skips all lookups and returns 0.
    ''' </summary>
    Private Function GetDifferenceInTemperatures(ByVal dblHLP As Double, ByVal intControlType As Integer) As Double
        Dim strFieldList(1) As String
        Dim strFieldValue(1) As Object
        Dim fOK As Boolean
        Dim varDeltaT As Object
        Dim dblB1, dblB2, dblDeltaT1, dblDeltaT2 As Double
        Dim strWhereClause As String
        Dim strOrderBy As String
        Dim strTableName As String
        Dim strFieldName As String
        Dim dblDeltaT As Double

        strFieldList(0) = "HLP"
        strFieldList(1) = "ControlType" & intControlType
        varDeltaT = Nothing
        dblDeltaT = 0
        If intControlType > 0 Then

            fOK = True

            strTableName = "983 RdSAP2005-SAP - Difference in Temperatures"
            strFieldName = "ControlType" & intControlType
            ' Exact match on heat loss parameter; a hit ends the method without interpolation.
            strWhereClause = "HLP = " & dblHLP
            strOrderBy = Nothing
            'If there is an exact match then there is no need to perform an interpolation
            If sqlFindField(strTableName, strFieldName, varDeltaT, strWhereClause, strOrderBy) = True Then
                fOK = False
                dblDeltaT = varDeltaT
            End If

            'Finding B1 = HLP just before given HLP, DeltaT1
            If fOK Then
                strWhereClause = "HLP < " & dblHLP
                strOrderBy = "HLP DESC"
                If sqlFindFields(strTableName, strFieldList, strFieldValue, strWhereClause, strOrderBy) = True Then
                    dblB1 = strFieldValue(0)
                    dblDeltaT1 = strFieldValue(1)
                Else
                    ' Below the table's smallest HLP, a fixed value is used per control type.
                    ' Control types other than 1 to 3 match no branch and return 0.
                    fOK = False
                    If intControlType = 1 Then
                        dblDeltaT = 0.4
                    ElseIf intControlType = 2 Then
                        dblDeltaT = 1.41
                    ElseIf intControlType = 3 Then
                        dblDeltaT = 1.75
                    End If
                End If
            End If

            'Finding B2 = HLP just after given HLP, DeltaT2
            If fOK Then
                strWhereClause = "HLP > " & dblHLP
                strOrderBy = "HLP"
                If sqlFindFields(strTableName, strFieldList, strFieldValue, strWhereClause, strOrderBy) = True Then
                    dblB2 = strFieldValue(0)
                    dblDeltaT2 = strFieldValue(1)
                Else
                    ' Above the table's largest HLP, a different fixed value is used per control
                    ' type, again 0 for types outside 1 to 3.
                    fOK = False
                    If intControlType = 1 Then
                        dblDeltaT = 2
                    ElseIf intControlType = 2 Then
                        dblDeltaT = 2
                    ElseIf intControlType = 3 Then
                        dblDeltaT = 3
                    End If
                End If
            End If

            If fOK Then
                ' Interpolates between the nearest lower and higher HLP rows found above.
                dblDeltaT = InterPolate(dblB1, dblB2, dblHLP, dblDeltaT1, dblDeltaT2)
            End If
        End If
        GetDifferenceInTemperatures = dblDeltaT
    End Function

#End Region
    ''' <summary>
    ''' Reads the deflator from the fuel price table's row whose FuelType is "Energy Cost Deflator".
    ''' The lookup's success flag is stored in fOK, and the returned value is whatever NullToDouble
    ''' makes of the lookup result.
    ''' </summary>
    Public Function GetEnergyCostDeflator() As Double
        Dim fOK As Boolean
        Dim varEnergyCostDeflator As Object
        Dim strWhereClause As String

        varEnergyCostDeflator = Nothing
        strWhereClause = "FuelType = " & sqlText("Energy Cost Deflator")
        fOK = sqlFindField("983 RdSAP2005-SAP - Fuel Prices", "EnergyCostDeflator", varEnergyCostDeflator, strWhereClause, Nothing)
        GetEnergyCostDeflator = NullToDouble(varEnergyCostDeflator)
    End Function
#Region "Calcluated Hot Water Loss Factor"
    ''' <summary>
    ''' Loss factor per unit cylinder volume, by insulation type and thickness. Types other than the
    ''' two named ones return 0.
    ''' </summary>
    Private Function GetHotWaterStorageLossFactor(ByVal strInsulationType As String, ByVal dblThickness As Double) As Double
        If strInsulationType = "Factory insulated" Then
            ' The zero-thickness value equals the formula below at 0: 0.005 + 0.55 / 4 = 0.1425.
            If dblThickness = 0 Then
                'This is the maximum possible hot water factor.
                'If insulation thickness is zero, it stops at the top boundary of the table
                GetHotWaterStorageLossFactor = 0.1425
            Else
                ' Worked example: 50 mm gives 0.005 + 0.55 / 54, about 0.0152.
                GetHotWaterStorageLossFactor = 0.005 + (0.55 / (dblThickness + 4))
            End If
        ElseIf strInsulationType = "Loose jacket" Then
            ' Again the fixed value equals the formula at 0: 0.005 + 1.76 / 12.8 = 0.1425.
            If dblThickness = 0 Then
                'This is the maximum possible hot water factor.
                'If insulation thickness is zero, it stops at the top boundary of the table
                GetHotWaterStorageLossFactor = 0.1425
            Else
                ' Worked example: 25 mm gives 0.005 + 1.76 / 37.8, about 0.0516.
                GetHotWaterStorageLossFactor = 0.005 + (1.76 / (dblThickness + 12.8))
            End If
        End If
    End Function
#End Region

#Region "Ground Floor"
    ''' <summary>
    ''' Looks up the U-value of an uninsulated floor from its perimeter/area ratio, with an exact
    ''' match or interpolation between the nearest lower and higher rows.
    ''' </summary>
    Private Function GetUninsulatedGroundFloorUValue(ByVal dblPerimeterAreaRatio As Double) As Double
        Dim strFieldList(1) As String
        Dim strFieldValue(1) As Object
        Dim fOK As Boolean
        Dim varUValue As Object
        Dim dblB1, dblB2, dblU1, dblU2 As Double
        Dim strWhereClause As String
        Dim strOrderBy As String
        Dim strTableName As String
        Dim strFieldName As String
        Dim dblGradient, dblGradientB0, dblPerimeterAreaRatioB0, dblInverseGradient As Double
        Dim intInverseGradient As Integer
        Dim dblUValue As Double

        strFieldList(0) = "PerimeterAreaRatio"
        strFieldList(1) = "UValue"
        varUValue = Nothing
        fOK = True
        dblUValue = 0

        strTableName = "983 RdSAP2005-SAP - Ground Floor"
        strFieldName = "UValue"
        strWhereClause = "PerimeterAreaRatio = " & dblPerimeterAreaRatio
        strOrderBy = Nothing
        'If there is an exact match then there is no need to perform an interpolation
        If sqlFindField(strTableName, strFieldName, varUValue, strWhereClause, strOrderBy) = True Then
            fOK = False
            dblUValue = varUValue
        End If

        If fOK Then
            strWhereClause = "PerimeterAreaRatio < " & dblPerimeterAreaRatio
            strOrderBy = "PerimeterAreaRatio DESC"
            If sqlFindFields(strTableName, strFieldList, strFieldValue, strWhereClause, strOrderBy) = True Then
                dblB1 = strFieldValue(0)
                dblU1 = strFieldValue(1)
            Else
                fOK = False
                ' A ratio below the table gives the fixed value 0.21.
                dblUValue = 0.21
            End If
        End If

        If fOK Then
            strWhereClause = "PerimeterAreaRatio > " & dblPerimeterAreaRatio
            strOrderBy = "PerimeterAreaRatio"
            If sqlFindFields(strTableName, strFieldList, strFieldValue, strWhereClause, strOrderBy) = True Then
                dblB2 = strFieldValue(0)
                dblU2 = strFieldValue(1)
            Else
                fOK = False
                ' A ratio above the table gives the fixed value 1.1.
                dblUValue = 1.1
            End If
        End If

        If fOK Then
            ' The three steps reduce to (ratio - B1) / (B2 - B1), the position of the ratio
            ' between the rows.
            dblGradientB0 = dblB2 - dblB1
            dblPerimeterAreaRatioB0 = dblB2 - dblPerimeterAreaRatio
            dblInverseGradient = dblGradientB0 - dblPerimeterAreaRatioB0
            dblGradient = dblGradientB0 / dblInverseGradient
            ' The position becomes a whole percentage, rounded by CInt, so the interpolation moves
            ' in 1% steps. Example: B1 0.5, B2 0.6, ratio 0.53 give 30.
            intInverseGradient = CInt(100 / dblGradient)
            dblUValue = dblU2 - dblU1
            ' Continuing the example with U1 0.8 and U2 0.9: 0.8 + 30 × 0.1 / 100 = 0.83.
            dblUValue = intInverseGradient * dblUValue / 100
            dblUValue = dblUValue + dblU1
        End If
        GetUninsulatedGroundFloorUValue = dblUValue
    End Function

    ''' <summary>
    ''' Returns success as a Boolean and passes the U-value out through ByRef dblGroundFloorUValue.
    ''' On failure it sets that value to 0 and fills strErrorMessage and strErrorFieldName.
    ''' </summary>
    Public Function GetGroundFloorUValue(ByRef dblGroundFloorUValue As Double, _
                                  ByVal strInsulationType As String, _
                                  ByVal strInsulationThickness As String, _
                                  ByVal dblArea As Double, _
                                  ByVal dblPerimeter As Double, _
                                  ByVal fWoodenFloorPresent As Boolean) As Boolean
        Dim dblUinsulated As Double
        Dim dblInsulationThickness As Double
        Dim dblThermalConductivity As Double
        Dim dblInsulationResistance As Double
        Dim dblPerimeterAreaRatio As Double
        Dim dblDivision As Double
        Dim dblUValue As Double
        Dim varThermalConductivity As Object
        Dim strWhereClause As String
        Dim fOK As Boolean
        varThermalConductivity = Nothing
        fOK = True

        ' Floating-point division, so a zero area gives an infinite or NaN ratio instead of an
        ' exception. The uninsulated value is looked up even when insulation is present, because
        ' it is the base for the insulated result.
        dblPerimeterAreaRatio = dblPerimeter / dblArea
        dblUinsulated = GetUninsulatedGroundFloorUValue(dblPerimeterAreaRatio)

        ' With no insulation, the uninsulated table value is the answer.
        If strInsulationType <> "None" Then
            strWhereClause = "Material = " & sqlText(strInsulationType)
            ' The insulation material must exist in the insulation table. An unknown material sets
            ' the error message and field name.
            If sqlFindField("983 RdSAP2005-SAP - Ground Floor Insulation", "ThermalConductivity", varThermalConductivity, strWhereClause, Nothing) = True Then
                dblThermalConductivity = varThermalConductivity

                ' Only these eight thickness labels are accepted. Anything else fails with a
                ' thickness error.
                If strInsulationThickness = "12.5mm" Then
                    dblInsulationThickness = 12.5
                ElseIf strInsulationThickness = "25mm" Then
                    dblInsulationThickness = 25
                ElseIf strInsulationThickness = "38mm" Then
                    dblInsulationThickness = 38
                ElseIf strInsulationThickness = "50mm" Then
                    dblInsulationThickness = 50
                ElseIf strInsulationThickness = "75mm" Then
                    dblInsulationThickness = 75
                ElseIf strInsulationThickness = "100mm" Then
                    dblInsulationThickness = 100
                ElseIf strInsulationThickness = "150mm" Then
                    dblInsulationThickness = 150
                ElseIf strInsulationThickness = "200mm" Then
                    dblInsulationThickness = 200
                Else
                    strErrorMessage = "Invalid Ground Floor Insulation Thickness"
                    strErrorFieldName = "GroundFloorInsulationThickness"
                    fOK = False
                End If
                If fOK Then
                    ' Converts millimetres to metres, so the resistance thickness / conductivity
                    ' comes out in m²K/W.
                    dblInsulationThickness = dblInsulationThickness / 1000
                    dblInsulationResistance = dblInsulationThickness / dblThermalConductivity
                    If fWoodenFloorPresent Then
                        ' Adds the insulation resistance in series with the uninsulated floor. A
                        ' wooden floor subtracts 0.2 from the total. Example: U0 0.8, 50 mm,
                        ' conductivity 0.035 give 1 / (1.25 + 1.4286), about 0.373, or about 0.403
                        ' with a wooden floor.
                        dblDivision = 1 / (1 / dblUinsulated + dblInsulationResistance - 0.2)
                    Else
                        dblDivision = 1 / (1 / dblUinsulated + dblInsulationResistance)
                    End If
                    dblUValue = dblDivision
                End If
            Else
                strErrorMessage = "Invalid Ground Floor Insulation Type"
                strErrorFieldName = "GroundFloorInsulationType"
                fOK = False
            End If
        Else
            dblUValue = dblUinsulated
        End If
        ' The output is written once here, so a failed path never leaves a partial value in it.
        If fOK Then
            dblGroundFloorUValue = dblUValue
        Else
            dblGroundFloorUValue = 0
        End If
        GetGroundFloorUValue = fOK
    End Function
#End Region
End Class
