' Derives RdSAP wall U-values and window characteristics from a few survey inputs. Wall U-values
' come from a database table lookup, while window properties and default window areas come from
' fixed per-case values and linear formulas. RDCalculateWindowArea produces an estimated glazed
' area, which RDAdjustWindowArea can cap at 90 per cent of a facade and split between two glazing
' groups. Option Compare Text makes the string equality tests here case-insensitive, so an age
' band of "d" matches "D".
Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ' Window Constants

#Region "RdSAP"

#Region "Walls"
    ' Calculate Wall UValue for RdSAP Properties
    Public Function RDCalculateWallUValue(ByVal strRegion As String, ByVal strAgeBand As String, ByVal strWallConstruction As String, ByVal strWallInsulation As String) As Double

        Dim dblWallUValue As Double
        Dim fOK As Boolean
        Dim objFieldValue As Object = Nothing
        Dim strTable As String
        Dim strField As String
        Dim strWhere As String

        ' Cavity walls insulated internally or externally are looked up under the Filled Cavity
        ' row, so the table needs no separate rows for those combinations.
        If strWallConstruction = "Cavity" And (strWallInsulation = "Internal" Or strWallInsulation = "External") Then
            strWallInsulation = "Filled Cavity"
        End If

        ' A timber frame wall is saved with "Not Applicable" insulation; it takes the As Built row.
        If strWallInsulation = "Unknown" Or strWallInsulation = s_NA Then
            strWallInsulation = "As Built"
        End If

        strTable = "983 RdSAP2005-RDSAP - Wall U-Values"
        ' The age band selects the column, e.g. band "E" reads field AgeBandE; region,
        ' construction and insulation select the row.
        strField = "AgeBand" & strAgeBand
        strWhere = "Region = " & sqlText(strRegion) & " AND WallConstruction = " & sqlText(strWallConstruction) & " AND WallInsulation = " & sqlText(strWallInsulation)
        fOK = sqlFindField(strTable, strField, objFieldValue, strWhere, Nothing)
        dblWallUValue = NullToDouble(objFieldValue)

        Return dblWallUValue

    End Function

#End Region

#Region "Windows and Roof Lights"

    ' Calculate Window details for RdSAP Properties
    Public Sub RDCalculateWindowDetails(ByVal strWindowType As String, ByVal fRooflight As Boolean, ByRef strOrientation As String, ByRef strConstruction As String, ByRef strFrame As String, ByRef strAirGap As String, ByRef strCoating As String, _
     ByRef strSource As String, ByRef dblUValue As Double, ByRef dblGValue As Double, ByRef fTripleGlazed As Boolean, ByRef fDoubleGlazed As Boolean, ByRef fSecondaryGlazed As Boolean)

        ' Each branch sets every string output and both U and g values. Rooflights take a
        ' different U-value from vertical windows of the same type.
        If strWindowType = "B" Then

            strOrientation = "Unknown"
            strConstruction = "Dbl glazed, air filled"
            strFrame = "UPVC"
            strAirGap = "6mm"
            strCoating = "N/A"
            strSource = WINDOW_SOURCE_MANUFACTURER
            If fRooflight Then
                dblUValue = TARGET_WINDOW_UVALUE
            Else
                dblUValue = 2.0
            End If
            dblGValue = REFERENCE_WINDOW_GVALUE
            ' The glazing flags are only ever set to True, never cleared. The caller must reset
            ' them beforehand, or a flag from an earlier call stays set.
            fDoubleGlazed = True

        ElseIf Contains("AC", strWindowType) Then

            strOrientation = "Unknown"
            strConstruction = "Dbl glazed, air filled"
            strFrame = "UPVC"
            strAirGap = "6mm"
            strCoating = "N/A"
            strSource = WINDOW_SOURCE_MANUFACTURER
            If fRooflight Then
                dblUValue = MAXIMUM_WINDOW_UVALUE
            Else
                dblUValue = 3.1
            End If
            dblGValue = 0.76
            fDoubleGlazed = True

        ElseIf strWindowType = "D" Then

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
            fSecondaryGlazed = True

        ElseIf strWindowType = "E" Then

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
            dblGValue = 0.85

        ElseIf strWindowType = "F" Then

            strOrientation = "Unknown"
            strConstruction = "Triple glazed, air filled"
            strFrame = "UPVC"
            strAirGap = "6mm"
            strCoating = "N/A"
            strSource = WINDOW_SOURCE_MANUFACTURER
            If fRooflight Then
                dblUValue = TARGET_WINDOW_UVALUE
            Else
                dblUValue = 2.0
            End If
            dblGValue = 0.68
            ' Type F is the only branch that sets fTripleGlazed; type E sets no flag at all.
            fTripleGlazed = True

        Else

            ' An unrecognised type yields "N/A" strings and zero U and g values, leaving all three
            ' flags untouched.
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

    ' Calculate the Windows Area for RdSAP Properties
    Public Function RDCalculateWindowArea(ByVal strDwellingType1 As String, ByVal strAgeBand As String, ByVal dblTFA As Double) As Double

        ' The area is linear in total floor area, with slope and offset chosen by dwelling type
        ' and age band. For example, a House in band D with TFA 100 gives 0.1294 × 100 + 5.515 =
        ' 18.455. Any other dwelling type or unmatched band assigns nothing, so the Double result
        ' stays at its default of 0.
        If strDwellingType1 = "House" Or strDwellingType1 = "Bungalow" Then
            If Contains("ABC", strAgeBand) Then
                RDCalculateWindowArea = 0.122 * dblTFA + 6.875
            ElseIf strAgeBand = "D" Then
                RDCalculateWindowArea = 0.1294 * dblTFA + 5.515
            ElseIf strAgeBand = "E" Then
                RDCalculateWindowArea = 0.1239 * dblTFA + 7.332
            ElseIf strAgeBand = "F" Then
                RDCalculateWindowArea = 0.1252 * dblTFA + 5.52
            ElseIf strAgeBand = "G" Then
                RDCalculateWindowArea = 0.1356 * dblTFA + 5.242
            ElseIf strAgeBand = "H" Then
                RDCalculateWindowArea = 0.0948 * dblTFA + 6.534
            ElseIf strAgeBand = "I" Then
                RDCalculateWindowArea = 0.1382 * dblTFA - 0.027
            ElseIf Contains("JK", strAgeBand) Then
                RDCalculateWindowArea = 0.1435 * dblTFA - 0.403
            End If
        ElseIf strDwellingType1 = "Flat" Or strDwellingType1 = "Maisonette" Then
            ' For flats, bands I, J and K use the same formula; e.g. TFA 60 gives 0.1148 × 60 +
            ' 0.392 = 7.28.
            If Contains("ABC", strAgeBand) Then
                RDCalculateWindowArea = 0.0801 * dblTFA + 5.58
            ElseIf strAgeBand = "D" Then
                RDCalculateWindowArea = 0.0341 * dblTFA + 8.562
            ElseIf strAgeBand = "E" Then
                RDCalculateWindowArea = 0.0717 * dblTFA + 6.56
            ElseIf strAgeBand = "F" Then
                RDCalculateWindowArea = 0.1199 * dblTFA + 1.975
            ElseIf strAgeBand = "G" Then
                RDCalculateWindowArea = 0.051 * dblTFA + 4.554
            ElseIf strAgeBand = "H" Then
                RDCalculateWindowArea = 0.0813 * dblTFA + 3.744
            ElseIf strAgeBand = "I" Then
                RDCalculateWindowArea = 0.1148 * dblTFA + 0.392
            ElseIf Contains("JK", strAgeBand) Then
                RDCalculateWindowArea = 0.1148 * dblTFA + 0.392
            End If
        End If

    End Function

    ''' <summary>
    ''' The outputs are written only when the window area exceeds 90 per cent of the facade;
    ''' otherwise the caller's values in dblWindowArea1 and dblWindowArea2 stay unchanged.
    ''' dblWindowArea is ByVal, so capping it changes only the local copy.
    ''' </summary>
    Public Sub RDAdjustWindowArea(ByVal dblWindowArea As Double, ByVal dblFacadeArea As Double, ByVal dblDGPercentage As Double, ByRef dblWindowArea1 As Double, Optional ByRef dblWindowArea2 As Double = 0)

        ' Calculate the window area adjusted to be not more the 90 per cent of the facade area
        Dim dblAdjFraction As Double = Percentage(dblWindowArea, dblFacadeArea)

        ' Example: window area 25 on a facade of 20 is 125 per cent, so the area is capped at 18.
        ' With 60 per cent double glazing this gives dblWindowArea1 = 10.8 and dblWindowArea2 =
        ' 7.2.
        If dblAdjFraction > 90 Then
            dblWindowArea = dblFacadeArea * 0.9
            ' At 0 per cent and at 100 per cent, the whole capped area goes to dblWindowArea1. A
            ' percentage below 0 or above 100 matches no branch, so neither output is set.
            If dblDGPercentage = 100 Then
                dblWindowArea1 = dblWindowArea
            ElseIf dblDGPercentage > 0 And dblDGPercentage < 100 Then
                dblWindowArea1 = dblWindowArea * dblDGPercentage / 100
                dblWindowArea2 = dblWindowArea * (100 - dblDGPercentage) / 100
            ElseIf dblDGPercentage = 0 Then
                dblWindowArea1 = dblWindowArea
            End If
        End If

    End Sub

#End Region

#End Region

End Class
