' Works out wall thickness and wall U-values from RdSAP lookup tables, estimates and caps window
' area, and adds windows to the SAP 2009 openings list. Wall inputs are first mapped onto table
' rows, then looked up by an age-band column. The three window adders all append to
' objData.Openings through the shared intOpeningCount counter and bump intWindowInstance, so calls
' must not be interleaved with other writers of that counter. With Option Compare Text, every
' string test here ignores case.
Option Compare Text

Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

    Public Function RDCalculateWallThickness(ByVal strRegion As String, ByVal strAgeBand As String, ByVal strWallConstruction As String, ByVal strWallInsulation As String) As Double
        Dim dblResult As Double = 0.0
        Dim varWhere As Object = Nothing
        Dim strWhere As String
        Dim strField As String
        Dim strTable As String
        Dim fConditions As Boolean

        ' Cavity walls with internal or external insulation are looked up as "Filled Cavity"; an
        ' unknown insulation value is looked up as "As Built".
        fConditions = strWallConstruction = "Cavity" And (strWallInsulation = "Internal" Or strWallInsulation = "External")
        If fConditions Then
            strWallInsulation = "Filled Cavity"
        End If

        fConditions = strWallInsulation = DistributionLossSource_Unknown
        If fConditions Then
            strWallInsulation = "As Built"
        End If

        strTable = "RDSAP_WallThickness"
        ' The age band selects the column, e.g. band "C" reads column "AgeBandC".
        strField = "AgeBand" & strAgeBand
        strWhere = "WallConstruction = " & sqlText(strWallConstruction) & " AND WallInsulation = " & sqlText(strWallInsulation)
        ' If no row matches, or the field is null, the result stays 0.
        fConditions = sqlFindField(strTable, strField, varWhere, strWhere, Nothing)
        If fConditions Then
            dblResult = NullToDouble(varWhere, 0.0)
        End If

        ' The Scotland additions apply even when the lookup found nothing, so a Scottish stone
        ' wall in band A with no table row returns 0.2. Example: a table value of 0.3 for a
        ' Scottish stone wall in band B gives 0.5.
        fConditions = strRegion = "Scotland"
        If fConditions Then
            ' Any construction whose first five letters are "Stone" qualifies; bands tested
            ' through Contains("AB") get 0.2, others 0.1, and cavity gets 0.05.
            If Left(strWallConstruction, 5) = "Stone" Then
                If Contains("AB", strAgeBand) Then
                    dblResult = dblResult + 0.2
                Else
                    dblResult = dblResult + 0.1
                End If
            ElseIf strWallConstruction = "Cavity" Then
                dblResult = dblResult + 0.05
            End If
        End If

        Return dblResult
    End Function

    Public Function RDCalculateWallUValue(ByVal strRegion As String, ByVal strAgeBand As String, ByVal strWallConstruction As String, ByVal strWallInsulation As String) As Double
        Dim dblResult As Double = 0.0
        Dim varWhere As Object = Nothing
        Dim strWhere As String
        Dim strField As String
        Dim strTable As String
        Dim fConditions As Boolean

        ' Uses the same insulation mapping as the thickness lookup, so both read matching rows.
        fConditions = strWallConstruction = "Cavity" And (strWallInsulation = "Internal" Or strWallInsulation = "External")
        If fConditions Then
            strWallInsulation = "Filled Cavity"
        End If

        fConditions = strWallInsulation = DistributionLossSource_Unknown
        If fConditions Then
            strWallInsulation = "As Built"
        End If

        strTable = "RDSAP_WallUValues"
        strField = "AgeBand" & strAgeBand
        ' Unlike the thickness lookup, region is part of the row key rather than added afterwards;
        ' no match leaves the result at 0.
        strWhere = "Region = " & sqlText(strRegion) & " AND WallConstruction = " & sqlText(strWallConstruction) & " AND WallInsulation = " & sqlText(strWallInsulation)
        fConditions = sqlFindField(strTable, strField, varWhere, strWhere, Nothing)
        If fConditions Then
            dblResult = NullToDouble(varWhere, 0.0)
        End If

        Return dblResult
    End Function

    ''' <summary>
    ''' Builds one opening from a window type letter, sets the glazing flags it implies, and adds
    ''' its area to the double- or single-glazed total and its area times U-value to dblAU. The
    ''' flags are only ever set True here, so the caller must reset them.
    ''' </summary>
    Private Sub RDAddWindowNonTypical(ByRef objData As SAP2009Calculations.SAP2009Data, ByRef intWindowIndex As Integer, ByVal strName As String, ByVal strWindowType As String, ByVal fRooflight As Boolean, ByVal dblArea As Double, ByRef fTripleGlazed As Boolean, ByRef fDoubleGlazed As Boolean, ByRef fSecondaryGlazed As Boolean, ByRef dblDGArea As Double, ByRef dblSGArea As Double, ByRef dblAU As Double)
        Dim objWindow As SAP2009Calculations.SAP2009Data_Openings      ' work on a copy of the opening to avoid type checking issues

        ' set default room-in-roof windows settings in the structure
        ' not all information will available and adjustments will be needed

        objWindow.EnvelopeCode = 0
        objWindow.OpeningTypeCode = CInt(IIf(fRooflight, SAP2009Calculations.sapOpeningType.sapOpeningType_RooflightGreaterThan70, SAP2009Calculations.sapOpeningType.sapOpeningType_Window))
        objWindow.Name = strName
        objWindow.OrientationCode = lngOrientationUnknown
        objWindow.SourceCode = 3
        objWindow.FrameFactorKnown = True
        objWindow.FrameFactor = dblFrameFactorAll
        ' Width 1 with height equal to the area keeps width times height equal to the area, e.g.
        ' 2.5 m² becomes 1 x 2.5.
        objWindow.Width = 1.0
        objWindow.Height = dblArea
        objWindow.Area = dblArea
        objWindow.OverhangWidthCode = 1
        objWindow.OverhangRatio = "None"
        objWindow.Description = "Conversion from RDSAP 2009 Data"

        If strWindowType = "B" Then
            objWindow.ConstructionCode = lngGlazingCodeDoubleGlazedUPVC
            ' Rooflights take the higher U-value of each pair.
            objWindow.UValue = CDbl(IIf(fRooflight, 2.2, 2.0))
            objWindow.GValue = REFERENCE_WINDOW_GVALUE
            fDoubleGlazed = True

        ElseIf Contains("AC", strWindowType) Then
            objWindow.ConstructionCode = lngGlazingCodeDoubleGlazedUPVC
            objWindow.UValue = CDbl(IIf(fRooflight, 3.3, 3.1))
            objWindow.GValue = 0.76
            fDoubleGlazed = True

        ElseIf strWindowType = "D" Then
            objWindow.ConstructionCode = lngGlazingCodeSecondaryGlazedUPVC
            objWindow.UValue = CDbl(IIf(fRooflight, 2.6, 2.4))
            objWindow.GValue = 0.76
            fSecondaryGlazed = True

        ElseIf strWindowType = "E" Then
            objWindow.ConstructionCode = lngGlazingCodeSingleGlazedWood
            objWindow.UValue = CDbl(IIf(fRooflight, 5.1, 4.8))
            objWindow.GValue = 0.85

        ElseIf strWindowType = "F" Then
            objWindow.ConstructionCode = lngGlazingCodeTripleGlazedUPVC
            objWindow.UValue = CDbl(IIf(fRooflight, 2.0, 1.8))
            objWindow.GValue = 0.68
            fTripleGlazed = True
        End If

        ' Every code other than "E" adds to the double-glazed area, including codes none of the
        ' branches above set.
        If Not strWindowType = "E" Then
            dblDGArea = dblDGArea + objWindow.Area
        Else
            dblSGArea = dblSGArea + objWindow.Area
        End If

        ' Example: a type "B" window of 2 m² that is not a rooflight adds 2 x 2.0 = 4.0.
        dblAU = dblAU + (objWindow.Area * objWindow.UValue)

        ' ReDim Preserve grows the array to the new count as upper bound; the new opening sits
        ' there and its index goes back through intWindowIndex.
        intOpeningCount = intOpeningCount + 1
        ReDim Preserve objData.Openings(intOpeningCount)
        objData.Openings(intOpeningCount) = objWindow

        intWindowIndex = intOpeningCount
        intWindowInstance = intWindowInstance + 1

    End Sub

    ''' <summary>
    ''' Adds a window whose glazing code, U-value and g-value are already known, with unknown
    ''' orientation; it does not touch any area or glazing totals.
    ''' </summary>
    Private Sub RDAddWindowTypical(ByRef objData As SAP2009Calculations.SAP2009Data, ByRef intWindowIndex As Integer, ByVal strName As String, ByVal lngGlazingCode As Long, ByVal dblUValue As Double, ByVal dblGValue As Double, ByVal dblArea As Double)
        Dim objWindow As SAP2009Calculations.SAP2009Data_Openings      ' work on a copy of the opening to avoid type checking issues

        ' set default room-in-roof windows settings in the structure
        ' not all information will available and adjustments will be needed

        objWindow.EnvelopeCode = 0
        objWindow.OpeningTypeCode = SAP2009Calculations.sapOpeningType.sapOpeningType_Window
        objWindow.Name = strName
        objWindow.OrientationCode = lngOrientationUnknown
        objWindow.ConstructionCode = lngGlazingCode
        objWindow.SourceCode = 3
        objWindow.UValue = dblUValue
        objWindow.GValue = dblGValue
        objWindow.FrameFactorKnown = True
        objWindow.FrameFactor = dblFrameFactorAll
        objWindow.Width = 1.0
        objWindow.Height = dblArea
        ' Gives the passed area, since width is fixed at 1.
        objWindow.Area = objWindow.Width * objWindow.Height
        objWindow.OverhangWidthCode = 1
        objWindow.OverhangRatio = "None"
        objWindow.Description = "Conversion from RDSAP 2009 Data"

        intOpeningCount = intOpeningCount + 1
        ReDim Preserve objData.Openings(intOpeningCount)
        objData.Openings(intOpeningCount) = objWindow

        intWindowIndex = intOpeningCount
        intWindowInstance = intWindowInstance + 1

    End Sub

    ''' <summary>
    ''' Like the typical adder, but the caller also picks the opening type and orientation.
    ''' </summary>
    Private Sub RDAddWindowConservatory(ByRef objData As SAP2009Calculations.SAP2009Data, ByRef intWindowIndex As Integer, ByVal intOpeningTypeCode As SAP2009Calculations.sapOpeningType, ByVal strName As String, ByVal lngOrientationCode As Long, ByVal lngGlazingCode As Long, ByVal dblUValue As Double, ByVal dblGValue As Double, ByVal dblArea As Double)
        Dim objWindow As SAP2009Calculations.SAP2009Data_Openings      ' work on a copy of the opening to avoid type checking issues

        ' set default room-in-roof windows settings in the structure
        ' not all information will available and adjustments will be needed

        objWindow.EnvelopeCode = 0
        objWindow.OpeningTypeCode = intOpeningTypeCode
        objWindow.Name = strName
        objWindow.OrientationCode = lngOrientationCode
        objWindow.ConstructionCode = lngGlazingCode
        objWindow.SourceCode = 3
        objWindow.UValue = dblUValue
        objWindow.GValue = dblGValue
        objWindow.FrameFactorKnown = True
        objWindow.FrameFactor = dblFrameFactorAll
        objWindow.Width = 1.0
        objWindow.Height = dblArea
        objWindow.Area = objWindow.Width * objWindow.Height
        objWindow.OverhangWidthCode = 1
        objWindow.OverhangRatio = "None"
        objWindow.Description = "Conversion from RDSAP 2009 Data"

        intOpeningCount = intOpeningCount + 1
        ' Shares the counter with the other adders, so openings from all three end up in one
        ' sequence.
        ReDim Preserve objData.Openings(intOpeningCount)
        objData.Openings(intOpeningCount) = objWindow

        intWindowIndex = intOpeningCount
        intWindowInstance = intWindowInstance + 1

    End Sub

    ''' <summary>
    ''' Estimates window area as a straight line in total floor area, per dwelling type and age
    ''' band. Example: a house in band D with 100 m² gives 0.1294 x 100 + 5.515 = 18.455. Any other
    ''' dwelling type, or a band not listed, returns 0.
    ''' </summary>
    Public Function RDCalculateWindowArea(ByVal strDwellingType1 As String, ByVal strAgeBand As String, ByVal dblTFA As Double) As Double

        If (strDwellingType1 = "House" Or strDwellingType1 = "Bungalow") Then
            If Contains("ABC", strAgeBand) Then
                RDCalculateWindowArea = (0.122 * dblTFA) + 6.875
            ElseIf strAgeBand = "D" Then
                RDCalculateWindowArea = (0.1294 * dblTFA) + 5.515
            ElseIf strAgeBand = "E" Then
                RDCalculateWindowArea = (0.1239 * dblTFA) + 7.332
            ElseIf strAgeBand = "F" Then
                RDCalculateWindowArea = (0.1252 * dblTFA) + 5.52
            ElseIf strAgeBand = "G" Then
                RDCalculateWindowArea = (0.1356 * dblTFA) + 5.242
            ElseIf strAgeBand = "H" Then
                RDCalculateWindowArea = (0.0948 * dblTFA) + 6.534
            ElseIf strAgeBand = "I" Then
                RDCalculateWindowArea = (0.1382 * dblTFA) - 0.027
            ElseIf Contains("JK", strAgeBand) Then
                RDCalculateWindowArea = (0.1435 * dblTFA) - 0.403
            End If

        ElseIf (strDwellingType1 = "Flat" Or strDwellingType1 = "Maisonette") Then
            If Contains("ABC", strAgeBand) Then
                RDCalculateWindowArea = (0.0801 * dblTFA) + 5.58
            ElseIf strAgeBand = "D" Then
                RDCalculateWindowArea = (0.0341 * dblTFA) + 8.562
            ElseIf strAgeBand = "E" Then
                RDCalculateWindowArea = (0.0717 * dblTFA) + 6.56
            ElseIf strAgeBand = "F" Then
                RDCalculateWindowArea = (0.1199 * dblTFA) + 1.975
            ElseIf strAgeBand = "G" Then
                RDCalculateWindowArea = (0.051 * dblTFA) + 4.554
            ElseIf strAgeBand = "H" Then
                RDCalculateWindowArea = (0.0813 * dblTFA) + 3.744
            ElseIf strAgeBand = "I" Then
                ' Bands I, J and K share the same flat formula.
                RDCalculateWindowArea = (0.1148 * dblTFA) + 0.392
            ElseIf Contains("JK", strAgeBand) Then
                RDCalculateWindowArea = (0.1148 * dblTFA) + 0.392
            End If

        Else
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Caps window area at 90% of the facade and splits it between the two output areas by the
    ''' double-glazed percentage. When the percentage from Percentage is 90 or less, both outputs
    ''' keep what the caller passed.
    ''' </summary>
    Public Sub RDAdjustWindowArea(ByVal dblWindowArea As Double, ByVal dblFacadeArea As Double, ByVal dblDGPercentage As Double, ByRef dblWindowArea1 As Double, Optional ByRef dblWindowArea2 As Double = 0.0)

        Dim dblPercentage As Double

        dblPercentage = Percentage(dblWindowArea, dblFacadeArea)
        If (dblPercentage > 90) Then
            ' Changes only the local copy, since the parameter is ByVal. Example: facade 40 gives
            ' a cap of 36.
            dblWindowArea = dblFacadeArea * 0.9
            If (dblDGPercentage = 100) Then
                dblWindowArea1 = dblWindowArea
            ElseIf (dblDGPercentage > 0) And (dblDGPercentage < 100) Then
                ' Example: a cap of 36 with 75% double glazing gives 27 and 9.
                dblWindowArea1 = dblWindowArea * dblDGPercentage / 100
                dblWindowArea2 = dblWindowArea * (100 - dblDGPercentage) / 100
            ElseIf (dblDGPercentage = 0) Then
                dblWindowArea1 = dblWindowArea
            End If
        End If

    End Sub

End Class
