' Holds the RdSAP helpers for walls and windows: display text for not-applicable values, glazing
' tests, the internal-to-external floor ratios, wall thickness and U-value lookups, default window
' properties, and window area estimates with a cap against the facade. The wall functions share
' one mapping of insulation values and build a query against a table whose column is chosen by age
' band. The window functions pass their results back through ByRef arguments. Option Compare Text
' makes every string "=" test in these functions case-insensitive, so "detached" matches
' "Detached".
Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

#Region " RdSAP Calculations "

    Public Function NotApplicableToNA(ByVal strValue As String) As String

        ' Only the s_NA marker is turned into the display text "N/A"; any other value, including
        ' an empty string, is passed back unchanged.
        If strValue = s_NA Then
            NotApplicableToNA = "N/A"
        Else
            NotApplicableToNA = strValue
        End If
    End Function

    Public Function RDIsDoubleGlazed(ByVal strWindowType As String) As Boolean
        RDIsDoubleGlazed = False

        ' Secondary and triple glazing are both counted as double-glazed here, so a True result
        ' does not tell the three apart.
        If Contains(strWindowType, "Double") Or Contains(strWindowType, "Secondary") Or Contains(strWindowType, "Triple") Then RDIsDoubleGlazed = True

    End Function

    ''' <summary>
    ''' Gives the internal perimeter and area as fractions of the external ones by taking wall
    ''' thickness off the exposed sides, with the number of exposed sides set by the built form. For
    ''' example, a detached 10 x 10 plan (perimeter 40, area 100) with 0.3 walls gives P = 37.6 and
    ''' B = 100 - 11.28 - 0.36 = 88.36, so the ratios are 0.94 and 0.8836, matching a 9.4 x 9.4
    ''' interior.
    ''' </summary>
    Public Function RDCalculateInternalDimensionsRatio(ByRef dblPratio As Double, ByRef dblAratio As Double, _
                ByVal dblWallThickness As Double, ByVal dblFloorPerimeter As Double, ByVal dblFloorArea As Double, _
                ByVal strDwellingType2 As String) As Boolean

        Dim dblP As Double
        Dim dblPext As Double
        Dim dblA As Double
        Dim dblB As Double
        Dim dblTriangleHalfBase As Double

        'D3 p 419-420 Thermal Insulation: Avoiding risks.

        dblPext = dblFloorPerimeter
        dblA = dblFloorArea

        ' An unmatched dwelling type leaves P and B at 0, so both ratios come out 0 and the
        ' function still returns True.
        If strDwellingType2 = "Detached" Then

            dblP = dblPext - 8 * dblWallThickness
            dblB = dblA - dblWallThickness * dblP - 4 * dblWallThickness ^ 2

        ElseIf strDwellingType2 = "Semi-Detached" Or strDwellingType2 = "End-Terrace" Then

            ' This test keeps the square-root argument positive. With perimeter 40 and area 100
            ' (1600 > 800), the half base is 0.5 * (40 - sqrt(800)) = 5.858. A compact plan such
            ' as perimeter 20 with area 100 (400 <= 800) takes the simpler branch instead.
            If dblPext ^ 2 > 8 * dblA Then

                dblP = dblPext - 5 * dblWallThickness
                dblTriangleHalfBase = 0.5 * (dblPext - Math.Sqrt(dblPext ^ 2 - 8 * dblA))
                dblB = dblA - dblWallThickness * (dblPext + 0.5 * dblTriangleHalfBase) + 3 * dblWallThickness ^ 2
            Else

                dblP = dblPext - 3 * dblWallThickness
                dblB = dblA - dblWallThickness * dblPext + 3 * dblWallThickness ^ 2
            End If


        ElseIf strDwellingType2 = "Mid-Terrace" Then

            dblP = dblPext - 2 * dblWallThickness
            ' The 2 * A / Pext term divides by the perimeter, so a zero perimeter gives an
            ' infinite or NaN result here and in the ratios below, not an exception.
            dblB = dblA - dblWallThickness * (dblPext + 2 * dblA / dblPext) + 2 * dblWallThickness ^ 2

        ElseIf strDwellingType2 = "Enclosed End-Terrace" Then

            dblP = dblPext - 3 * dblWallThickness
            dblB = dblA - 1.5 * dblWallThickness * dblPext + 0.25 * 9 * dblWallThickness ^ 2

        ElseIf strDwellingType2 = "Enclosed Mid-Terrace" Then

            dblP = dblPext - dblWallThickness
            dblB = dblA - dblWallThickness * (dblA / dblPext + 1.5 * dblPext) + 1.5 * dblWallThickness ^ 2

        End If

        If fDebug Then
        End If

        ' Both ratios are plain Double divisions, so a zero external perimeter or area gives
        ' Infinity or NaN.
        dblPratio = dblP / dblPext
        dblAratio = dblB / dblA

        RDCalculateInternalDimensionsRatio = True
    End Function


    Public Function RDCalculateWallThickness(ByVal strRegion As String, ByVal strAgeBand As String, ByVal strWallConstruction As String, ByVal strWallInsulation As String) As Double

        'see RdSAP9.83 p 128-132.

        Dim bFound As Boolean
        Dim objResult As Object = Nothing
        Dim dblWallThickness As Double
        Dim strTable As String
        Dim strColumn As String
        Dim strCriteria As String

        ' Cavity walls with internal or external insulation are looked up as Filled Cavity, and
        ' Unknown insulation, or the "Not Applicable" a timber frame wall is saved with, is looked
        ' up as As Built. RDCalculateWallUValue applies the same mapping, so change both together.
        If strWallConstruction = "Cavity" And (strWallInsulation = "Internal" Or strWallInsulation = "External") Then strWallInsulation = "Filled Cavity"
        If strWallInsulation = "Unknown" Or strWallInsulation = s_NA Then strWallInsulation = "As Built"

        strTable = "983 RdSAP2005-RDSAP - Wall Thickness"
        ' The age band letter picks the table column; for example, band "C" reads column
        ' "AgeBandC". The wall construction and insulation go through sqlText to filter the row.
        strColumn = "AgeBand" & strAgeBand
        strCriteria = "WallConstruction = " & sqlText(strWallConstruction) & _
                " AND WallInsulation = " & sqlText(strWallInsulation)

        '====================================================================================Tbl p 29

        bFound = sqlFindField(strTable, strColumn, objResult, strCriteria, Nothing)
        ' The thickness comes only from objResult through NullToDouble. The found flag is not
        ' consulted afterwards.
        dblWallThickness = NullToDouble(objResult)

        'Table S12 p 132. Adjust for Scotland...
        If strRegion = "Scotland" Then

            ' The "Stone" test uses only the first five characters, so every stone variant gets
            ' the Scotland uplift. Bands A and B add 0.2 and other bands add 0.1, in the table's
            ' units.
            If Left(strWallConstruction, 5) = "Stone" Then
                If Contains("AB", strAgeBand) Then dblWallThickness += 0.2 Else dblWallThickness += 0.1
            ElseIf strWallConstruction = "Cavity" Then
                dblWallThickness += 0.05
            End If
        End If

        RDCalculateWallThickness = dblWallThickness

    End Function

    Public Function RDCalculateWallUValue(ByVal strRegion As String, ByVal strAgeBand As String, ByVal strWallConstruction As String, ByVal strWallInsulation As String) As Double

        'see RdSAP9.83 p 99.

        Dim bFound As Boolean
        Dim objResult As Object = Nothing
        Dim dblUValue As Double
        Dim strTable As String
        Dim strColumn As String
        Dim strCriteria As String

        ' This is the same insulation mapping RDCalculateWallThickness applies before its own
        ' lookup.
        If strWallConstruction = "Cavity" And (strWallInsulation = "Internal" Or strWallInsulation = "External") Then strWallInsulation = "Filled Cavity"
        If strWallInsulation = "Unknown" Or strWallInsulation = s_NA Then strWallInsulation = "As Built"

        strTable = "983 RdSAP2005-RDSAP - Wall U-Values"
        strColumn = "AgeBand" & strAgeBand
        ' Unlike the thickness lookup, region is part of the row filter here, so regional
        ' differences come from the table and not from an adjustment afterwards.
        strCriteria = "Region = " & sqlText(strRegion) & _
                                " AND WallConstruction = " & sqlText(strWallConstruction) & _
                                " AND WallInsulation = " & sqlText(strWallInsulation)


        '====================================================================================Tbl 6e p 99

        bFound = sqlFindField(strTable, strColumn, objResult, strCriteria, Nothing)
        dblUValue = NullToDouble(objResult)

        RDCalculateWallUValue = dblUValue
    End Function

    ''' <summary>
    ''' Fills the window description and its U and g values from a single window type code. A
    ''' rooflight gets its own U-value in each glazed branch. The three glazing flags are only ever
    ''' set to True here and are never cleared, so the caller must reset them before each call.
    ''' </summary>
    Public Sub RDCalculateWindowDetails(ByVal strWindowType As String, _
                                        ByVal fRooflight As Boolean, _
                                        ByRef strOrientation As String, _
                                        ByRef strConstruction As String, _
                                        ByRef strFrame As String, _
                                        ByRef strAirGap As String, _
                                        ByRef strCoating As String, _
                                        ByRef strSource As String, _
                                        ByRef dblUValue As Double, _
                                        ByRef dblGValue As Double, _
                                        ByRef fTripleGlazed As Boolean, _
                                        ByRef fDoubleGlazed As Boolean, _
                                        ByRef fSecondaryGlazed As Boolean)

        If strWindowType = "B" Then 'Standard

            strOrientation = "Unknown"
            strConstruction = "Dbl glazed, air filled"
            strFrame = "UPVC"
            strAirGap = "6mm"
            strCoating = "N/A"
            strSource = WINDOW_SOURCE_MANUFACTURER

            'rdsap value
            If fRooflight Then
                ' The rooflight value comes from the shared constant, while a vertical window of
                ' this type gets 2.
                dblUValue = TARGET_WINDOW_UVALUE
            Else
                dblUValue = 2
            End If

            dblGValue = REFERENCE_WINDOW_GVALUE
            fDoubleGlazed = True

        ElseIf Contains("AC", strWindowType) Then  'Double 16mm

            strOrientation = "Unknown"
            strConstruction = "Dbl glazed, air filled"
            strFrame = "UPVC"
            strAirGap = "6mm"
            strCoating = "N/A"
            strSource = WINDOW_SOURCE_MANUFACTURER

            ' The "AC" test is matched through Contains, so more than one type code can land in
            ' this branch.
            If fRooflight Then
                dblUValue = MAXIMUM_WINDOW_UVALUE
            Else
                dblUValue = 3.1
            End If

            dblGValue = 0.76
            fDoubleGlazed = True

        ElseIf strWindowType = "D" Then 'Secondary

            strOrientation = "Unknown"
            strConstruction = "Dbl glazed, air filled"
            strFrame = "UPVC"
            strAirGap = "6mm"
            strCoating = "N/A"
            strSource = WINDOW_SOURCE_MANUFACTURER

            If fRooflight Then
                dblUValue = 2.6
            Else
                dblUValue = 2.4
            End If

            dblGValue = 0.76
            ' Secondary glazing sets only fSecondaryGlazed and leaves fDoubleGlazed untouched,
            ' although the construction text says double glazed.
            fSecondaryGlazed = True

        ElseIf strWindowType = "E" Then 'Single

            strOrientation = "Unknown"
            strConstruction = "Sgl glazed"
            strFrame = "Wood"
            strAirGap = "N/A"
            strCoating = "N/A"
            strSource = WINDOW_SOURCE_MANUFACTURER


            If fRooflight Then
                dblUValue = 5.1
            Else
                dblUValue = 4.8
            End If

            ' Single glazing sets none of the three flags.
            dblGValue = 0.85


        ElseIf strWindowType = "F" Then 'Triple

            strOrientation = "Unknown"
            strConstruction = "Triple glazed, air filled"
            strFrame = "UPVC"
            strAirGap = "6mm"
            strCoating = "N/A"
            strSource = WINDOW_SOURCE_MANUFACTURER

            If fRooflight Then
                dblUValue = TARGET_WINDOW_UVALUE
            Else
                dblUValue = 2
            End If

            dblGValue = 0.68
            fTripleGlazed = True

        Else

            ' An unrecognised code marks every text field "N/A" and zeroes U and g, but leaves the
            ' glazing flags as they were.
            strOrientation = "N/A"
            strConstruction = "N/A"
            strFrame = "N/A"
            strAirGap = "N/A"
            strCoating = "N/A"
            strSource = "N/A"
            dblUValue = 0
            dblGValue = 0

        End If

    End Sub


    ''' <summary>
    ''' Estimates window area as a linear function of total floor area, with the slope and offset
    ''' chosen by dwelling family and age band. For example, a house in band D with a floor area of
    ''' 80 gives 0.1294 * 80 + 5.515 = 15.867.
    ''' </summary>
    Public Function RDCalculateWindowArea(ByVal strDwellingType1 As String, _
                                           ByVal strAgeBand As String, _
                                           ByVal dblTFA As Double) As Double

        Dim dblWindowArea As Double
        Dim fHouse As Boolean
        Dim fFlat As Boolean

        ' Only House, Bungalow, Flat and Maisonette are handled. Any other dwelling type, or a
        ' band that none of the branches match, returns 0.
        fHouse = strDwellingType1 = "House" Or strDwellingType1 = "Bungalow"
        If fHouse Then

            If Contains("ABC", strAgeBand) Then                'ABC - up to 1929

                dblWindowArea = 0.122 * dblTFA + 6.875

            ElseIf strAgeBand = "D" Then        '                1930 - 1949

                dblWindowArea = 0.1294 * dblTFA + 5.515

            ElseIf strAgeBand = "E" Then        '                1950 - 1966

                dblWindowArea = 0.1239 * dblTFA + 7.332

            ElseIf strAgeBand = "F" Then        '                1967 - 1975

                dblWindowArea = 0.1252 * dblTFA + 5.52

            ElseIf strAgeBand = "G" Then        '                1976 - 1982

                dblWindowArea = 0.1356 * dblTFA + 5.242

            ElseIf strAgeBand = "H" Then        '                1983 - 1990

                dblWindowArea = 0.0948 * dblTFA + 6.534

            ElseIf strAgeBand = "I" Then        '                1991 - 1995

                ' The negative offset means a very small floor area can give a slightly negative
                ' area for bands I, J and K.
                dblWindowArea = 0.1382 * dblTFA - 0.027

            ElseIf Contains("JK", strAgeBand) Then           '1996 onwards - see Window Area worksheet 1a.xls *82

                dblWindowArea = 0.1435 * dblTFA - 0.403
            End If

        Else

            fFlat = strDwellingType1 = "Flat" Or strDwellingType1 = "Maisonette"

            If fFlat Then

                If Contains("ABC", strAgeBand) Then                '   Up to 1929

                    dblWindowArea = 0.0801 * dblTFA + 5.58

                ElseIf strAgeBand = "D" Then            '            1930  - 1949

                    dblWindowArea = 0.0341 * dblTFA + 8.562

                ElseIf strAgeBand = "E" Then            '            1950 - 1966

                    dblWindowArea = 0.0717 * dblTFA + 6.56

                ElseIf strAgeBand = "F" Then            '            1967 - 1975

                    dblWindowArea = 0.1199 * dblTFA + 1.975

                ElseIf strAgeBand = "G" Then            '            1976 - 1982

                    dblWindowArea = 0.051 * dblTFA + 4.554

                ElseIf strAgeBand = "H" Then            '            1983 - 1990

                    dblWindowArea = 0.0813 * dblTFA + 3.744

                ElseIf strAgeBand = "I" Then            '            1991 - 1995

                    dblWindowArea = 0.1148 * dblTFA + 0.392

                ElseIf Contains("JK", strAgeBand) Then               '1996 onwards - see Window Area worksheet 1a.xls *82

                    dblWindowArea = 0.1148 * dblTFA + 0.392

                End If
            End If
        End If
        RDCalculateWindowArea = dblWindowArea
    End Function

    ''' <summary>
    ''' Caps the window area at 90% of the facade and splits it into a double-glazed part and a
    ''' remaining part. dblWindowArea is ByVal, so the capped value reaches the caller only through
    ''' the two ByRef outputs.
    ''' </summary>
    Sub RDAdjustWindowArea(ByVal dblWindowArea As Double, _
                           ByVal dblFacadeArea As Double, _
                           ByVal dblDGPercentage As Double, _
                           ByRef dblWindowArea1 As Double, _
                           Optional ByRef dblWindowArea2 As Double = 0)

        'Verify window area / facade area ratio 

        Dim dblRatio As Double = Percentage(dblWindowArea, dblFacadeArea)

        ' When the ratio is 90 or less, neither output is written, so the caller's existing values
        ' stand.
        If dblRatio > 90 Then

            dblWindowArea = dblFacadeArea * 0.9

            If dblDGPercentage = 100 Then

                dblWindowArea1 = dblWindowArea

            ElseIf dblDGPercentage > 0 And dblDGPercentage < 100 Then

                dblWindowArea1 = dblWindowArea * dblDGPercentage / 100
                ' For example, a capped area of 18 with 60% double glazing gives 10.8 in the first
                ' output and 7.2 in the second.
                dblWindowArea2 = dblWindowArea * (100 - dblDGPercentage) / 100

            ElseIf dblDGPercentage = 0 Then

                ' With no double glazing, the whole capped area still goes into the first output.
                ' A percentage below 0 or above 100 writes neither output.
                dblWindowArea1 = dblWindowArea

            End If

        End If
    End Sub

#End Region

End Class
