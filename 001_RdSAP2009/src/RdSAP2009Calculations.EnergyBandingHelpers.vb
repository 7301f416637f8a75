' Builds the wall, roof and floor rows of the energy-banding summary and the display text and
' ratings for those rows. Each element type keeps seven parallel arrays indexed together (element,
' description, U-value, cost rating, CO2 rating, area, name), plus an info string that collects a
' log line for every row merged or dropped. Rows are appended one at a time, then rows with the
' same description can be folded into one with an area-weighted U-value, and a type can be trimmed
' to its three largest rows. Both the folding and the trimming remove rows through one routine
' that rebuilds all seven arrays, so the arrays must always stay the same length. Option Compare
' Text makes every string comparison here case-insensitive, including the type names, the
' description matching and the wall construction and insulation keywords.
Option Compare Text
Option Explicit On
Option Strict On
Imports System.Math
Imports System.Drawing.Color

Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

#Region "Intermediate Calculations"

#Region "Energy Banding"

    ''' <summary>
    ''' Appends one row to the parallel arrays of the given type and grows all seven arrays to the
    ''' same new upper bound. intIndex is ByRef and is raised before it is used, so a caller whose
    ''' counter starts at -1 fills slot 0 first. A type other than Wall, Roof or Floor still
    ''' advances intIndex but writes nothing.
    ''' </summary>
    Private Sub RDCalculateEnergyBanding_AddEnvelope(ByRef EnergyBanding As SAP2009EnergyBanding, _
                                                     ByRef intIndex As Integer, _
                                                     ByVal strType As String, _
                                                     ByVal strElement As String, _
                                                     ByVal strDescription As String, _
                                                     ByVal dblUValue As Double, _
                                                     ByVal intCostRating As Integer, _
                                                     ByVal dblArea As Double, _
                                                     ByVal strName As String)

        intIndex = intIndex + 1

        ' Because Option Compare Text is set, "wall" or "WALL" also select this branch.
        If strType = "Wall" Then
            ReDim Preserve EnergyBanding.RdWallsElement(intIndex)
            ReDim Preserve EnergyBanding.RdWallsDescription(intIndex)
            ReDim Preserve EnergyBanding.RdWallsUValue(intIndex)
            ReDim Preserve EnergyBanding.RdWallsCostRating(intIndex)
            ReDim Preserve EnergyBanding.RdWallsCO2Rating(intIndex)
            ReDim Preserve EnergyBanding.RdWallsArea(intIndex)
            ReDim Preserve EnergyBanding._RdWallsName(intIndex)

            EnergyBanding.RdWallsElement(intIndex) = strElement
            EnergyBanding.RdWallsDescription(intIndex) = strDescription
            EnergyBanding.RdWallsUValue(intIndex) = dblUValue
            EnergyBanding.RdWallsCostRating(intIndex) = intCostRating
            ' The CO2 rating slot is given the cost rating, so the two ratings of a new row always
            ' start equal.
            EnergyBanding.RdWallsCO2Rating(intIndex) = intCostRating
            EnergyBanding.RdWallsArea(intIndex) = dblArea
            EnergyBanding._RdWallsName(intIndex) = strName

        ElseIf strType = "Roof" Then
            ReDim Preserve EnergyBanding.RdRoofElement(intIndex)
            ReDim Preserve EnergyBanding.RdRoofDescription(intIndex)
            ReDim Preserve EnergyBanding.RdRoofUValue(intIndex)
            ReDim Preserve EnergyBanding.RdRoofCostRating(intIndex)
            ReDim Preserve EnergyBanding.RdRoofCO2Rating(intIndex)
            ReDim Preserve EnergyBanding.RdRoofArea(intIndex)
            ReDim Preserve EnergyBanding._RdRoofName(intIndex)

            EnergyBanding.RdRoofElement(intIndex) = strElement
            EnergyBanding.RdRoofDescription(intIndex) = strDescription
            EnergyBanding.RdRoofUValue(intIndex) = dblUValue
            EnergyBanding.RdRoofCostRating(intIndex) = intCostRating
            EnergyBanding.RdRoofCO2Rating(intIndex) = intCostRating
            EnergyBanding.RdRoofArea(intIndex) = dblArea
            EnergyBanding._RdRoofName(intIndex) = strName

        ElseIf strType = "Floor" Then
            ReDim Preserve EnergyBanding.RdFloorElement(intIndex)
            ReDim Preserve EnergyBanding.RdFloorDescription(intIndex)
            ReDim Preserve EnergyBanding.RdFloorUValue(intIndex)
            ReDim Preserve EnergyBanding.RdFloorCostRating(intIndex)
            ReDim Preserve EnergyBanding.RdFloorCO2Rating(intIndex)
            ReDim Preserve EnergyBanding.RdFloorArea(intIndex)
            ReDim Preserve EnergyBanding._RdFloorName(intIndex)

            EnergyBanding.RdFloorElement(intIndex) = strElement
            EnergyBanding.RdFloorDescription(intIndex) = strDescription
            EnergyBanding.RdFloorUValue(intIndex) = dblUValue
            EnergyBanding.RdFloorCostRating(intIndex) = intCostRating
            EnergyBanding.RdFloorCO2Rating(intIndex) = intCostRating
            EnergyBanding.RdFloorArea(intIndex) = dblArea
            EnergyBanding._RdFloorName(intIndex) = strName
        End If

    End Sub

    ''' <summary>
    ''' Folds together rows of one type whose descriptions match. For each group, the first row
    ''' keeps its element and ratings, takes the summed area, and takes the area-weighted mean
    ''' U-value. Later rows in the group are blanked and then removed. For example, walls "Cavity"
    ''' 40 m² at U 1.5 and "cavity" 20 m² at U 0.3 become one row of 60 m² with U = (60 + 6) / 60 =
    ''' 1.1. A "name - MERGED WITH: name|" entry is added to the info string for each folded row.
    ''' </summary>
    Private Sub RDCalculateEnergyBanding_MergeEnvelopes(ByRef EnergyBanding As SAP2009EnergyBanding, _
                                                        ByVal strType As String)

        Dim aElement() As String = Nothing
        Dim aDescription() As String = Nothing
        Dim aUValue() As Double = Nothing
        Dim aCO2Rating() As Integer = Nothing
        Dim aCostRating() As Integer = Nothing
        Dim aArea() As Double = Nothing
        Dim aName() As String = Nothing
        Dim dblAreaSum As Double
        Dim dblUValueSum As Double
        Dim intOuterCount As Integer
        Dim intInnerCount As Integer
        Dim intStartCount As Integer
        Dim intEndCount As Integer
        Dim intOuterIndex As Integer
        Dim strInfo As String

        If strType = "Wall" Then
            aElement = EnergyBanding.RdWallsElement
            aDescription = EnergyBanding.RdWallsDescription
            aUValue = EnergyBanding.RdWallsUValue
            aCostRating = EnergyBanding.RdWallsCostRating
            aCO2Rating = EnergyBanding.RdWallsCO2Rating
            aArea = EnergyBanding.RdWallsArea
            aName = EnergyBanding._RdWallsName
            ' The existing info text is loaded so that new log entries are appended after earlier
            ' ones, not written in their place.
            strInfo = EnergyBanding._RdWallsInfo
        ElseIf strType = "Roof" Then
            aElement = EnergyBanding.RdRoofElement
            aDescription = EnergyBanding.RdRoofDescription
            aUValue = EnergyBanding.RdRoofUValue
            aCostRating = EnergyBanding.RdRoofCostRating
            aCO2Rating = EnergyBanding.RdRoofCO2Rating
            aArea = EnergyBanding.RdRoofArea
            aName = EnergyBanding._RdRoofName
            strInfo = EnergyBanding._RdRoofInfo
        Else
            aElement = EnergyBanding.RdFloorElement
            aDescription = EnergyBanding.RdFloorDescription
            aUValue = EnergyBanding.RdFloorUValue
            aCostRating = EnergyBanding.RdFloorCostRating
            aCO2Rating = EnergyBanding.RdFloorCO2Rating
            aArea = EnergyBanding.RdFloorArea
            aName = EnergyBanding._RdFloorName
            strInfo = EnergyBanding._RdFloorInfo
        End If

        If Not IsNull(aDescription) Then
            If aDescription.Length >= 2 Then

                ' Each row except the last acts in turn as the anchor at index intOuterIndex - 1
                ' and is compared with every row after it. The last row can only be absorbed into
                ' an earlier one.
                For intOuterIndex = 1 To aDescription.Length - 1
                    intInnerCount = intOuterIndex - 1
                    dblAreaSum = aArea(intInnerCount)
                    ' Running total of U × area. Dividing it by the total area at the end gives
                    ' the area-weighted U-value.
                    dblUValueSum = aUValue(intInnerCount) * aArea(intInnerCount)

                    For intOuterCount = intOuterIndex To aDescription.Length - 1
                        ' A blanked row, or a row with an empty description (VB compares Nothing
                        ' as an empty string), never matches. This stops a row that is already
                        ' merged from being merged again.
                        If aDescription(intInnerCount) = aDescription(intOuterCount) And aDescription(intInnerCount) <> Nothing And aDescription(intOuterCount) <> Nothing And intInnerCount <> intOuterCount Then
                            dblAreaSum = dblAreaSum + aArea(intOuterCount)
                            dblUValueSum = dblUValueSum + aUValue(intOuterCount) * aArea(intOuterCount)
                            strInfo = strInfo & aName(intOuterCount) & " - MERGED WITH: " & aName(intInnerCount) & "|"
                            ' Only description, U-value, area and name are cleared. The element
                            ' and both ratings of the absorbed row are simply dropped when the row
                            ' is removed below.
                            aDescription(intOuterCount) = Nothing
                            aUValue(intOuterCount) = Nothing
                            aArea(intOuterCount) = Nothing
                            aName(intOuterCount) = Nothing
                        End If
                    Next

                    ' An anchor that was blanked earlier has area 0, so 0/0 gives NaN here. That
                    ' does no harm, because the blank row is deleted in the compaction pass.
                    aArea(intInnerCount) = dblAreaSum
                    aUValue(intInnerCount) = dblUValueSum / dblAreaSum
                Next

                ' Compaction pass. After a deletion the next row slides into intStartCount, so the
                ' index is not advanced and only the end bound shrinks. Otherwise the shifted row
                ' would be skipped.
                intStartCount = 0
                intEndCount = aDescription.Length - 1

                While intStartCount <= intEndCount
                    If aDescription(intStartCount) = Nothing Then
                        RDCalculateEnergyBanding_DeleteElement(aElement, aDescription, aUValue, aCostRating, aCO2Rating, aArea, aName, intStartCount)
                        intEndCount = intEndCount - 1
                    Else
                        intStartCount = intStartCount + 1
                    End If
                End While
            End If

            ' DeleteElement hands back newly built arrays through its ByRef parameters, so the
            ' results must be stored back on EnergyBanding. This also happens when there were
            ' fewer than two rows and nothing changed.
            If strType = "Wall" Then
                EnergyBanding.RdWallsElement = aElement
                EnergyBanding.RdWallsDescription = aDescription
                EnergyBanding.RdWallsUValue = aUValue
                EnergyBanding.RdWallsCostRating = aCostRating
                EnergyBanding.RdWallsCO2Rating = aCO2Rating
                EnergyBanding.RdWallsArea = aArea
                EnergyBanding._RdWallsName = aName
                EnergyBanding._RdWallsInfo = strInfo

            ElseIf strType = "Roof" Then
                EnergyBanding.RdRoofElement = aElement
                EnergyBanding.RdRoofDescription = aDescription
                EnergyBanding.RdRoofUValue = aUValue
                EnergyBanding.RdRoofCostRating = aCostRating
                EnergyBanding.RdRoofCO2Rating = aCO2Rating
                EnergyBanding.RdRoofArea = aArea
                EnergyBanding._RdRoofName = aName
                EnergyBanding._RdRoofInfo = strInfo
            Else
                EnergyBanding.RdFloorElement = aElement
                EnergyBanding.RdFloorDescription = aDescription
                EnergyBanding.RdFloorUValue = aUValue
                EnergyBanding.RdFloorCostRating = aCostRating
                EnergyBanding.RdFloorCO2Rating = aCO2Rating
                EnergyBanding.RdFloorArea = aArea
                EnergyBanding._RdFloorName = aName
                EnergyBanding._RdFloorInfo = strInfo
            End If
        End If

    End Sub

    ''' <summary>
    ''' Caps a type at three rows by removing the smallest-area row again and again. Each removal
    ''' adds a "name - DELETED: More Than 3 Walls|" style line, built from the type name plus "s".
    ''' If it runs after the merge, the cap applies to distinct descriptions instead of repeated
    ''' ones.
    ''' </summary>
    Private Sub RDCalculateEnergyBanding_DeleteExcessEnvelopes(ByRef EnergyBanding As SAP2009EnergyBanding, _
                                                               ByVal strType As String)

        Dim aElement() As String = Nothing
        Dim aDescription() As String = Nothing
        Dim aUValue() As Double = Nothing
        Dim aCO2Rating() As Integer = Nothing
        Dim aCostRating() As Integer = Nothing
        Dim aArea() As Double = Nothing
        Dim aName() As String = Nothing
        Dim dblAreaMin As Double
        Dim intCounter As Integer
        Dim strInfo As String

        If strType = "Wall" Then
            aElement = EnergyBanding.RdWallsElement
            aDescription = EnergyBanding.RdWallsDescription
            aUValue = EnergyBanding.RdWallsUValue
            aCostRating = EnergyBanding.RdWallsCostRating
            aCO2Rating = EnergyBanding.RdWallsCO2Rating
            aArea = EnergyBanding.RdWallsArea
            aName = EnergyBanding._RdWallsName
            strInfo = EnergyBanding._RdWallsInfo
        ElseIf strType = "Roof" Then
            aElement = EnergyBanding.RdRoofElement
            aDescription = EnergyBanding.RdRoofDescription
            aUValue = EnergyBanding.RdRoofUValue
            aCostRating = EnergyBanding.RdRoofCostRating
            aCO2Rating = EnergyBanding.RdRoofCO2Rating
            aArea = EnergyBanding.RdRoofArea
            aName = EnergyBanding._RdRoofName
            strInfo = EnergyBanding._RdRoofInfo
        Else
            aElement = EnergyBanding.RdFloorElement
            aDescription = EnergyBanding.RdFloorDescription
            aUValue = EnergyBanding.RdFloorUValue
            aCostRating = EnergyBanding.RdFloorCostRating
            aCO2Rating = EnergyBanding.RdFloorCO2Rating
            aArea = EnergyBanding.RdFloorArea
            aName = EnergyBanding._RdFloorName
            strInfo = EnergyBanding._RdFloorInfo
        End If

        If Not IsNull(aDescription) Then
            ' Every pass removes exactly one row. For example, areas 50, 10, 30, 10, 20 first lose
            ' index 3, then index 1, which leaves 50, 30, 20.
            While aArea.Length > 3
                dblAreaMin = aMinimum(aArea)

                ' Scanning from the end means that when two rows share the minimum area, the one
                ' with the higher index is removed first.
                For intCounter = aArea.Length - 1 To 0 Step -1
                    If aArea(intCounter) = dblAreaMin Then
                        strInfo = strInfo & aName(intCounter) & " - DELETED: More Than 3 " & strType & "s|"
                        RDCalculateEnergyBanding_DeleteElement(aElement, aDescription, aUValue, aCostRating, aCO2Rating, aArea, aName, intCounter)
                        Exit For
                    End If
                Next
            End While

            ' The trimmed arrays are new arrays from DeleteElement and replace those on
            ' EnergyBanding. The updated info string is stored with them.
            If strType = "Wall" Then
                EnergyBanding.RdWallsElement = aElement
                EnergyBanding.RdWallsDescription = aDescription
                EnergyBanding.RdWallsUValue = aUValue
                EnergyBanding.RdWallsCostRating = aCostRating
                EnergyBanding.RdWallsCO2Rating = aCO2Rating
                EnergyBanding.RdWallsArea = aArea
                EnergyBanding._RdWallsName = aName
                EnergyBanding._RdWallsInfo = strInfo

            ElseIf strType = "Roof" Then
                EnergyBanding.RdRoofElement = aElement
                EnergyBanding.RdRoofDescription = aDescription
                EnergyBanding.RdRoofUValue = aUValue
                EnergyBanding.RdRoofCostRating = aCostRating
                EnergyBanding.RdRoofCO2Rating = aCO2Rating
                EnergyBanding.RdRoofArea = aArea
                EnergyBanding._RdRoofName = aName
                EnergyBanding._RdRoofInfo = strInfo
            Else
                EnergyBanding.RdFloorElement = aElement
                EnergyBanding.RdFloorDescription = aDescription
                EnergyBanding.RdFloorUValue = aUValue
                EnergyBanding.RdFloorCostRating = aCostRating
                EnergyBanding.RdFloorCO2Rating = aCO2Rating
                EnergyBanding.RdFloorArea = aArea
                EnergyBanding._RdFloorName = aName
                EnergyBanding._RdFloorInfo = strInfo
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes one index from all seven parallel arrays at once by copying every other row, in
    ''' order, into new arrays and handing them back ByRef. For example, deleting index 1 from four
    ''' rows copies old rows 0, 2 and 3 into new slots 0, 1 and 2.
    ''' </summary>
    Private Sub RDCalculateEnergyBanding_DeleteElement(ByRef aElement() As String, _
                                                       ByRef aDescription() As String, _
                                                       ByRef aUValue() As Double, _
                                                       ByRef aCostRating() As Integer, _
                                                       ByRef aCO2Rating() As Integer, _
                                                       ByRef aArea() As Double, _
                                                       ByRef aName() As String, _
                                                       ByVal intDeleteIndex As Integer)

        Dim aElementTemp() As String = Nothing
        Dim aDescriptionTemp() As String = Nothing
        Dim aUValueTemp() As Double = Nothing
        Dim aCostRatingTemp() As Integer = Nothing
        Dim aCO2RatingTemp() As Integer = Nothing
        Dim aAreaTemp() As Double = Nothing
        Dim aNameTemp() As String = Nothing
        Dim intCount1 As Integer
        Dim intCount2 As Integer

        intCount2 = 0

        ' The loop length comes from aElement alone, so the other six arrays must be at least as
        ' long. An index outside the range removes nothing and returns a full copy.
        For intCount1 = 0 To aElement.Length - 1
            If intCount1 <> intDeleteIndex Then
                ' The new arrays grow one slot at a time. If the only row is deleted they are
                ' never created, and every array comes back as Nothing, not as an empty array.
                ReDim Preserve aElementTemp(intCount2)
                ReDim Preserve aDescriptionTemp(intCount2)
                ReDim Preserve aUValueTemp(intCount2)
                ReDim Preserve aCostRatingTemp(intCount2)
                ReDim Preserve aCO2RatingTemp(intCount2)
                ReDim Preserve aAreaTemp(intCount2)
                ReDim Preserve aNameTemp(intCount2)

                aElementTemp(intCount2) = aElement(intCount1)
                aDescriptionTemp(intCount2) = aDescription(intCount1)
                aUValueTemp(intCount2) = aUValue(intCount1)
                aCostRatingTemp(intCount2) = aCostRating(intCount1)
                aCO2RatingTemp(intCount2) = aCO2Rating(intCount1)
                aAreaTemp(intCount2) = aArea(intCount1)
                aNameTemp(intCount2) = aName(intCount1)

                intCount2 = intCount2 + 1
            End If
        Next

        ' The caller's array variables are replaced, not changed in place. This is why both
        ' callers copy the results back onto EnergyBanding.
        aElement = aElementTemp
        aDescription = aDescriptionTemp
        aUValue = aUValueTemp
        aCostRating = aCostRatingTemp
        aCO2Rating = aCO2RatingTemp
        aArea = aAreaTemp
        aName = aNameTemp

    End Sub

    ''' <summary>
    ''' Builds the display text for a wall in two stages. The first stage is a construction name,
    ''' given in Welsh when fWelshEPC is set. The second is an insulation suffix chosen by
    ''' construction, recorded insulation and, where insulation is unknown, the U-value. For
    ''' example, Cavity with unknown insulation and U 0.8 gives "Cavity wall, Partial Insulation
    ''' (assumed)" before the final ProperCase call.
    ''' </summary>
    Private Function GetWallDescription(ByVal strWallConstruction As String, _
                                        ByVal strWallInsulation As String, _
                                        ByVal dblUValue As Double) As String

        Dim strReturn As String

        ' Stone, Cavity and System Build get new English names as well as Welsh ones. Solid Brick,
        ' Cob and Timber Frame are translated only for Welsh output and otherwise fall through to
        ' the input text. Any other construction is shown exactly as given.
        If strWallConstruction = "Stone (Granite or Whin)" Then
            If fWelshEPC Then
                strReturn = "Gwenithfaen neu risgraig"
            Else
                strReturn = "Granite or Whin"
            End If
        ElseIf strWallConstruction = "Stone (Sandstone)" Then
            If fWelshEPC Then
                strReturn = "Tywodfaen"
            Else
                strReturn = "Sandstone"
            End If
        ElseIf strWallConstruction = "Cavity" Then
            If fWelshEPC Then
                strReturn = "Waliau ceudod"
            Else
                strReturn = "Cavity wall"
            End If
        ElseIf strWallConstruction = "System Build" Then
            If fWelshEPC Then
                strReturn = "Wedi’u hadeiladu yn ôl system"
            Else
                strReturn = "System built"
            End If
        ElseIf strWallConstruction = "Solid Brick" And fWelshEPC Then
            strReturn = "Briciau solet"
        ElseIf strWallConstruction = "Cob" And fWelshEPC Then
            strReturn = "Cob"
        ElseIf strWallConstruction = "Timber Frame" And fWelshEPC Then
            strReturn = "Ffrâm bren"
        Else
            strReturn = strWallConstruction
        End If

        If strWallConstruction = "Cavity" Then
            ' As Built and unknown insulation share the U-value guess below, but only As Built
            ' adds its own label. An unknown cavity shows just the assumed insulation level.
            If strWallInsulation = "As Built" Or strWallInsulation = DistributionLossSource_Unknown Then
                If strWallInsulation = "As Built" Then
                    If fWelshEPC Then
                        strReturn = strReturn & ", fel y’u hadeiladwyd"
                    Else
                        strReturn = strReturn & ", As Built"
                    End If
                End If

                ' U-value bands for assumed insulation are: above 1 means none, above 0.6 up to 1
                ' means partial, and 0.6 or below means insulated. Exactly 1.0 counts as partial
                ' and exactly 0.6 as insulated. A NaN U-value matches no band and adds no suffix.
                If dblUValue > 1 Then
                    If fWelshEPC Then
                        strReturn = strReturn & ", dim inswleiddio (rhagdybiaeth)"
                    Else
                        strReturn = strReturn & ", No Insulation (assumed)"
                    End If
                ElseIf dblUValue > 0.6 And dblUValue <= 1 Then
                    If fWelshEPC Then
                        strReturn = strReturn & ", inswleiddio rhannol (rhagdybiaeth)"
                    Else
                        strReturn = strReturn & ", Partial Insulation (assumed)"
                    End If
                ElseIf dblUValue <= 0.6 Then
                    If fWelshEPC Then
                        strReturn = strReturn & ", wedi’u hinswleiddio (rhagdybiaeth)"
                    Else
                        strReturn = strReturn & ", Insulated (assumed)"
                    End If
                End If
            ElseIf strWallInsulation = "Filled Cavity" Then
                If fWelshEPC Then
                    strReturn = strReturn & ", ceudod wedi’i lenwi"
                Else
                    strReturn = strReturn & ", Filled Cavity"
                End If
            ElseIf strWallInsulation = "External" Then
                If fWelshEPC Then
                    strReturn = strReturn & ", gydag inswleiddio allanol"
                Else
                    strReturn = strReturn & ", with External Insulation"
                End If
            ElseIf strWallInsulation = "Internal" Then
                If fWelshEPC Then
                    strReturn = strReturn & ", gydag inswleiddio mewnol"
                Else
                    strReturn = strReturn & ", with Internal Insulation"
                End If
            End If

        ElseIf strWallConstruction = "Stone (Granite or Whin)" Or strWallConstruction = "Stone (Sandstone)" Or _
               strWallConstruction = "Solid Brick" Or strWallConstruction = "System Build" Then
            ' Solid walls and system-built walls use the same suffix rules.
            If strWallInsulation = "External" Then
                If fWelshEPC Then
                    strReturn = strReturn & ", gydag inswleiddio allanol"
                Else
                    strReturn = strReturn & ", with External Insulation"
                End If
            ElseIf strWallInsulation = "Internal" Then
                If fWelshEPC Then
                    strReturn = strReturn & ", gydag inswleiddio mewnol"
                Else
                    strReturn = strReturn & ", with Internal Insulation"
                End If
            ElseIf strWallInsulation = "As Built" Or strWallInsulation = DistributionLossSource_Unknown Then
                ' Unlike the cavity case, unknown insulation here is also labelled As Built before
                ' the U-value guess is added.
                If fWelshEPC Then
                    strReturn = strReturn & ", fel y’u hadeiladwyd"
                Else
                    strReturn = strReturn & ", As Built"
                End If

                If dblUValue > 1 Then
                    If fWelshEPC Then
                        strReturn = strReturn & ", dim inswleiddio (rhagdybiaeth)"
                    Else
                        strReturn = strReturn & ", No Insulation (assumed)"
                    End If
                ElseIf dblUValue > 0.6 And dblUValue <= 1 Then
                    If fWelshEPC Then
                        strReturn = strReturn & ", inswleiddio rhannol (rhagdybiaeth)"
                    Else
                        strReturn = strReturn & ", Partial Insulation (assumed)"
                    End If
                ElseIf dblUValue <= 0.6 Then
                    If fWelshEPC Then
                        strReturn = strReturn & ", wedi’u hinswleiddio (rhagdybiaeth)"
                    Else
                        strReturn = strReturn & ", Insulated (assumed)"
                    End If
                End If
            End If

        ElseIf strWallConstruction = "Timber Frame" Then
            ' For timber frame, every insulation value other than Internal, including External and
            ' unknown, is treated as As Built and gets a U-value guess. Internal is shown as
            ' additional insulation.
            If strWallInsulation <> "Internal" Then
                If fWelshEPC Then
                    strReturn = strReturn & ", fel y’u hadeiladwyd"
                Else
                    strReturn = strReturn & ", As Built"
                End If
            End If

            If strWallInsulation = "Internal" Then
                If fWelshEPC Then
                    strReturn = strReturn & ", gydag inswleiddio ychwanegol"
                Else
                    strReturn = strReturn & ", with Additional Insulation"
                End If
            Else
                If dblUValue > 1 Then
                    If fWelshEPC Then
                        strReturn = strReturn & ", dim inswleiddio (rhagdybiaeth)"
                    Else
                        strReturn = strReturn & ", No Insulation (assumed)"
                    End If
                ElseIf dblUValue > 0.6 And dblUValue <= 1 Then
                    If fWelshEPC Then
                        strReturn = strReturn & ", inswleiddio rhannol (rhagdybiaeth)"
                    Else
                        strReturn = strReturn & ", Partial Insulation (assumed)"
                    End If
                ElseIf dblUValue <= 0.6 Then
                    If fWelshEPC Then
                        strReturn = strReturn & ", wedi’u hinswleiddio (rhagdybiaeth)"
                    Else
                        strReturn = strReturn & ", Insulated (assumed)"
                    End If
                End If
            End If

        ElseIf strWallConstruction = "Cob" Then
            ' Cob walls never get a U-value guess. Only As Built or unknown, External and Internal
            ' add a suffix.
            If strWallInsulation = "As Built" Or strWallInsulation = DistributionLossSource_Unknown Then
                If fWelshEPC Then
                    strReturn = strReturn & ", fel y’u hadeiladwyd"
                Else
                    strReturn = strReturn & ", As Built"
                End If
            ElseIf strWallInsulation = "External" Then
                If fWelshEPC Then
                    strReturn = strReturn & ", gydag inswleiddio allanol"
                Else
                    strReturn = strReturn & ", with External Insulation"
                End If
            ElseIf strWallInsulation = "Internal" Then
                If fWelshEPC Then
                    strReturn = strReturn & ", gydag inswleiddio mewnol"
                Else
                    strReturn = strReturn & ", with Internal Insulation"
                End If
            End If
        End If
        ' Welsh and English text alike pass through ProperCase before they are returned.
        strReturn = ProperCase(strReturn)

        Return strReturn

    End Function

    ''' <summary>
    ''' Maps a wall U-value to a 1–5 rating where lower U scores higher. Below TARGET_WALL_UVALUE
    ''' gives 5, from the target up to 0.6 gives 4, above 0.6 up to 1.0 gives 3, and above 1.0 up to
    ''' 1.6 gives 2. For example, U 0.8 gives 3, U 1.6 gives 2 and U 2.1 gives 1.
    ''' </summary>
    Private Function GetWallEnergyRating(ByVal dblUValue As Double) As Integer

        If dblUValue < TARGET_WALL_UVALUE Then
            Return 5
        ElseIf dblUValue >= TARGET_WALL_UVALUE And dblUValue <= 0.6 Then
            Return 4
        ElseIf dblUValue > 0.6 And dblUValue <= 1.0 Then
            Return 3
        ElseIf dblUValue > 1.0 And dblUValue <= 1.6 Then
            Return 2
        Else
            ' Everything above 1.6 lands here. So does NaN, because it fails every comparison
            ' above.
            Return 1
        End If

    End Function

    ''' <summary>
    ''' Collapses certain age bands into one key for roof U-value lookups. When Contains is true for
    ''' "ABCD" and the band, the band becomes "A", so those bands share one entry. Any other band is
    ''' returned unchanged.
    ''' </summary>
    Private Function GetRoofUValueBand(ByVal strAgeBand As String) As String

        If Contains("ABCD", strAgeBand) Then
            strAgeBand = "A"
        End If

        Return strAgeBand
    End Function

#End Region

#End Region

End Class
