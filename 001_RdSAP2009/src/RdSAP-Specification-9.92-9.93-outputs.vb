' Builds the roof and floor description text for energy certificate output, in English or in Welsh
' when fWelshEPC is set, and maps roof U-values to 1–5 energy ratings. It also answers whether a
' roof or ground floor faces the outside and shifts stored element indexes down once. The
' description builders pick a phrase from the construction and insulation strings, fall back to
' U-value bands when insulation is not known, and then pass the joined text through ProperCase.
' Option Compare Text makes every string "=" in this file ignore case, so "flat" and "Flat" take
' the same branch.
Option Compare Text

Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

#Region "Variables"

#Region "Common RdSAP Specific variables (populated in RetrieveXMLMultipleGelements AND RetrieveXMLValues"

   
#End Region

#End Region

#Region "Common calculation procedures"
    ''' <summary>
    ''' Returns a description such as "Pitched, 150 mm Loft Insulation", made of a construction
    ''' phrase plus an insulation phrase, with the wording set by fWelshEPC. When the insulation is
    ''' unknown, the U-value picks the phrase: above 1.5 gives no insulation, above 0.5 up to 1.5
    ''' gives limited, and 0.5 or below gives insulated.
    ''' </summary>
    Private Function GetRoofDescription(ByVal strConstruction As String, ByVal strInsulationType As String, ByVal strInsulationThickness As String, ByVal dblUValue As Double, ByVal strRoofConstructionForRoofRooms As String) As String
        ' If strConstruction matches none of the four construction branches below, this stays
        ' Nothing and is passed to ProperCase as such.
        Dim strRoofDescription As String = Nothing

        'The space added before the unit by the next replacement is required for line word wrap - dont delete
        strInsulationThickness = Replace(strInsulationThickness, "300mm", "300+mm")
        ' The order of the two replacements matters. "300mm" first becomes "300+mm" and then "300+
        ' mm", while "150mm" becomes "150 mm". Swapping the two lines would turn "300mm" into "300
        ' mm" before the first replacement could match it, so the plus sign would be lost.
        strInsulationThickness = Replace(strInsulationThickness, "mm", " mm")

        If strConstruction = "Pitched (Slates or Tiles)" Then
            If fWelshEPC Then
                strRoofDescription = "Ar oleddf"
            Else
                strRoofDescription = "Pitched"
            End If

            If strInsulationType = "None" Then
                If fWelshEPC Then
                    strRoofDescription &= ", dim inswleiddio"
                Else
                    strRoofDescription &= ", No Insulation"
                End If
            ElseIf strInsulationType = "Between Joists" Then
                ' This test runs after the spacing replacements, so a known thickness here already
                ' reads like "150 mm". Only an unknown thickness falls through to the U-value
                ' bands.
                If strInsulationThickness = DistributionLossSource_Unknown Then
                    ' Worked example: a U-value of 0.8 fails the first test and passes "> 0.5 And
                    ' <= 1.5", so the text becomes "Pitched, Limited Insulation (Assumed)". A
                    ' value of exactly 0.5 would land in the insulated band instead.
                    If dblUValue > 1.5 Then
                        If fWelshEPC Then
                            strRoofDescription &= ", dim inswleiddio (rhagdybiaeth)"
                        Else
                            strRoofDescription &= ", No Insulation (Assumed)"
                        End If
                    ElseIf dblUValue > 0.5 And dblUValue <= 1.5 Then
                        If fWelshEPC Then
                            strRoofDescription &= ", inswleiddio cyfyngedig (rhagdybiaeth)"
                        Else
                            strRoofDescription &= ", Limited Insulation (Assumed)"
                        End If
                    ElseIf dblUValue <= 0.5 Then
                        If fWelshEPC Then
                            strRoofDescription &= ", wedi’i inswleiddio (rhagdybiaeth)"
                        Else
                            strRoofDescription &= ", Insulated (Assumed)"
                        End If
                    End If
                Else
                    ' The thickness goes into the text as given, so "Between Joists" at "200mm"
                    ' yields "Pitched, 200 mm Loft Insulation".
                    If fWelshEPC Then
                        strRoofDescription &= ", " & strInsulationThickness & " o inswleiddio yn y llofft"
                    Else
                        strRoofDescription &= ", " & strInsulationThickness & " Loft Insulation"
                    End If

                End If
            ElseIf strInsulationType = "Between Rafters" Then
                If fWelshEPC Then
                    strRoofDescription &= ", wedi’i inswleiddio wrth y trawstiau"
                Else
                    strRoofDescription &= ", Insulated at Rafters"
                End If
            ElseIf strInsulationType = DistributionLossSource_Unknown Then
                If dblUValue > 1.5 Then
                    If fWelshEPC Then
                        strRoofDescription &= ", dim inswleiddio (rhagdybiaeth)"
                    Else
                        strRoofDescription &= ", No Insulation (Assumed)"
                    End If
                ElseIf dblUValue > 0.5 And dblUValue <= 1.5 Then
                    If fWelshEPC Then
                        strRoofDescription &= ", inswleiddio cyfyngedig (rhagdybiaeth)"
                    Else
                        strRoofDescription &= ", Limited Insulation (Assumed)"
                    End If
                ElseIf dblUValue <= 0.5 Then
                    If fWelshEPC Then
                        strRoofDescription &= ", wedi’i inswleiddio (rhagdybiaeth)"
                    Else
                        strRoofDescription &= ", Insulated (Assumed)"
                    End If
                End If
            End If

        ElseIf strConstruction = "Pitched (Thatched)" Then
            If fWelshEPC Then
                strRoofDescription = "To gwellt"
            Else
                strRoofDescription = "Thatched"
            End If

            ' For a thatched roof, only "Between Joists" adds a phrase. Every other insulation
            ' type leaves the bare "Thatched" text.
            If strInsulationType = "Between Joists" Then
                If fWelshEPC Then
                    strRoofDescription &= ", gydag inswleiddio ychwanegol"
                Else
                    strRoofDescription &= ", with Additional Insulation"
                End If
            End If
        ElseIf strConstruction = "Flat" Then
            If fWelshEPC Then
                strRoofDescription = "Yn wastad"
            Else
                strRoofDescription = "Flat"
            End If

            If strInsulationType = "None" Then
                If fWelshEPC Then
                    strRoofDescription &= ", dim inswleiddio"
                Else
                    strRoofDescription &= ", No Insulation"
                End If
            ElseIf strInsulationType = "Flat Roof Insulation" Then
                If dblUValue > 0.5 And dblUValue <= 1.5 Then
                    If fWelshEPC Then
                        strRoofDescription &= ", inswleiddio cyfyngedig"
                    Else
                        strRoofDescription &= ", Limited Insulation"
                    End If
                ElseIf dblUValue <= 0.5 Then
                    If fWelshEPC Then
                        strRoofDescription &= ", wedi’i inswleiddio"
                    Else
                        strRoofDescription &= ", Insulated"
                    End If
                End If
            Else
                ' Any flat roof insulation type other than "None" or "Flat Roof Insulation" is
                ' described from the assumed U-value bands.
                If dblUValue > 1.5 Then
                    If fWelshEPC Then
                        strRoofDescription &= ", dim inswleiddio (rhagdybiaeth)"
                    Else
                        strRoofDescription &= ", No Insulation (Assumed)"
                    End If
                ElseIf dblUValue > 0.5 And dblUValue <= 1.5 Then
                    If fWelshEPC Then
                        strRoofDescription &= ", inswleiddio cyfyngedig (rhagdybiaeth)"
                    Else
                        strRoofDescription &= ", Limited Insulation (Assumed)"
                    End If
                ElseIf dblUValue <= 0.5 Then
                    If fWelshEPC Then
                        strRoofDescription &= ", wedi’i inswleiddio (rhagdybiaeth)"
                    Else
                        strRoofDescription &= ", Insulated (Assumed)"
                    End If
                End If
            End If
        ElseIf strConstruction = "Roof" Then
            ' For roof rooms, strRoofConstructionForRoofRooms is consulted. It is the only branch
            ' that reads that argument.
            If fWelshEPC Then
                strRoofDescription = "Ystafell(oedd) to"
            Else
                strRoofDescription = "Roof room(s)"
            End If

            If strRoofConstructionForRoofRooms = "Pitched (Thatched)" Then
                ' A thatched roof room is described as "with Additional Insulation" only when the
                ' type is "Flat Ceiling Only". Any other type gives plain "Thatched".
                If strInsulationType = "Flat Ceiling Only" Then
                    If fWelshEPC Then
                        strRoofDescription &= ", gwellt gydag inswleiddio ychwanegol"
                    Else
                        strRoofDescription &= ", Thatched with Additional Insulation"
                    End If
                Else
                    If fWelshEPC Then
                        strRoofDescription &= ", gwellt"
                    Else
                        strRoofDescription &= ", Thatched"
                    End If
                End If
            Else
                If strInsulationType = "None" Then
                    If fWelshEPC Then
                        strRoofDescription &= ", dim inswleiddio"
                    Else
                        strRoofDescription &= ", No Insulation"
                    End If
                ElseIf strInsulationType = "Flat Ceiling Only" Then
                    If fWelshEPC Then
                        strRoofDescription &= ", nenfwd wedi’i inswleiddio"
                    Else
                        strRoofDescription &= ", Ceiling Insulated"
                    End If
                ElseIf strInsulationType = "All Elements" Then
                    If fWelshEPC Then
                        strRoofDescription &= ", wedi’i hinswleiddio"
                    Else
                        strRoofDescription &= ", Insulated"
                    End If
                Else
                    ' Roof room insulation types other than the three named ones fall back to the
                    ' assumed U-value bands.
                    If dblUValue > 1.5 Then
                        If fWelshEPC Then
                            strRoofDescription &= ", dim inswleiddio (rhagdybiaeth)"
                        Else
                            strRoofDescription &= ", No Insulation (Assumed)"
                        End If
                    ElseIf dblUValue > 0.5 And dblUValue <= 1.5 Then
                        If fWelshEPC Then
                            strRoofDescription &= ", inswleiddio cyfyngedig (rhagdybiaeth)"
                        Else
                            strRoofDescription &= ", Limited Insulation (Assumed)"
                        End If
                    ElseIf dblUValue <= 0.5 Then
                        If fWelshEPC Then
                            strRoofDescription &= ", wedi’i hinswleiddio (rhagdybiaeth)"
                        Else
                            strRoofDescription &= ", Insulated (Assumed)"
                        End If
                    End If
                End If
            End If
        End If

        ' Both the English and the Welsh text pass through ProperCase before being returned.
        strRoofDescription = ProperCase(strRoofDescription)
        Return strRoofDescription

    End Function

    ''' <summary>
    ''' Returns a 1–5 rating by comparing the U-value against band limits, with lower U-values
    ''' rating higher. Roof rooms use a looser scale than the other roofs, so the same value can
    ''' rate differently. For example, 0.4 gives 4 for "Roof" but 3 for other roofs, provided
    ''' TARGET_WALL_UVALUE is below 0.4.
    ''' </summary>
    Private Function GetRoofEnergyRating(ByVal strConstruction As String, ByVal dblUValue As Double) As Integer
        ' Roof room bands: below 0.2 gives 5, 0.2 to 0.5 gives 4, above 0.5 to 1 gives 3, above 1
        ' to 1.5 gives 2, and anything higher gives 1.
        If strConstruction = "Roof" Then
            If dblUValue < 0.2 Then
                GetRoofEnergyRating = 5
            ElseIf dblUValue >= 0.2 And dblUValue <= 0.5 Then
                GetRoofEnergyRating = 4
            ElseIf dblUValue > 0.5 And dblUValue <= 1 Then
                GetRoofEnergyRating = 3
            ElseIf dblUValue > 1 And dblUValue <= 1.5 Then
                GetRoofEnergyRating = 2
            Else
                GetRoofEnergyRating = 1
            End If
        Else
            ' Bands for other roofs: below 0.15 gives 5, and up to TARGET_WALL_UVALUE gives 4.
            ' From there up to 0.5 gives 3, above 0.5 to 1 gives 2, and anything higher gives 1. A
            ' U-value of 0.7 therefore rates 2.
            If dblUValue < 0.15 Then
                GetRoofEnergyRating = 5
            ElseIf dblUValue >= 0.15 And dblUValue <= TARGET_WALL_UVALUE Then
                GetRoofEnergyRating = 4
            ElseIf dblUValue > TARGET_WALL_UVALUE And dblUValue <= 0.5 Then
                GetRoofEnergyRating = 3
            ElseIf dblUValue > 0.5 And dblUValue <= 1 Then
                GetRoofEnergyRating = 2
            Else
                GetRoofEnergyRating = 1
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns "&lt;floor kind&gt;, &lt;insulation&gt;" for ground floors and for exposed floors,
    ''' and a fixed "other premises below" text for floors over other dwellings or partially heated
    ''' space. Any other floor type leaves the text as Nothing before ProperCase.
    ''' </summary>
    Private Function GetFloorDescription(ByVal strDwellingType1 As String, ByVal strFloorType As String, ByVal strFloorConstruction As String, ByVal strInsulationType As String,
                                         ByVal strInsulationThickness As String, ByVal dblUValue As Double) As String

        Dim strFloorDesc As String = Nothing
        Dim strFloor As String = Nothing
        Dim strInsulation As String = Nothing

        If strFloorType = "Ground Floor" Then
            '27/3/2017 - If 'Suspended' is included plural forms also
            If Contains(strFloorConstruction, "Suspended") Then
                If fWelshEPC Then
                    strFloor = "Crog"
                Else
                    strFloor = "Suspended"
                End If
            Else
                If fWelshEPC Then
                    strFloor = "Solet"
                Else
                    strFloor = "Solid"
                End If
            End If

            ' Insulation type takes priority over thickness. Thickness is looked at only when the
            ' type is neither "Retro Fitted" nor "None".
            If strInsulationType = "Retro Fitted" Then
                If fWelshEPC Then
                    strInsulation = "Wedi’i inswleiddio"
                Else
                    strInsulation = "Insulated"
                End If
            ElseIf strInsulationType = "None" Then
                If fWelshEPC Then
                    strInsulation = "Dim inswleiddio (rhagdybiaeth)"
                Else
                    strInsulation = "No Insulation (assumed)"
                End If
            ElseIf strInsulationThickness = "25mm" Then
                If fWelshEPC Then
                    strInsulation = "Inswleiddio cyfyngedig (rhagdybiaeth)"
                Else
                    strInsulation = "Limited Insulation (assumed)"
                End If
            ElseIf strInsulationThickness = "50mm" Or strInsulationThickness = "75mm" Or strInsulationThickness = "100mm" Then
                If fWelshEPC Then
                    strInsulation = "Wedi’i inswleiddio (rhagdybiaeth)"
                Else
                    strInsulation = "Insulated (assumed)"
                End If
            Else
                If fWelshEPC Then
                    strInsulation = "Dim inswleiddio (rhagdybiaeth)"
                Else
                    strInsulation = "No Insulation (assumed)"
                End If
            End If

            strFloorDesc = strFloor & ", " & strInsulation
        ElseIf strFloorType = "Above Unheated Space" Or strFloorType = "Fully Exposed" Then
            If strFloorType = "Above Unheated Space" Then
                If fWelshEPC Then
                    strFloor = "I ofod heb ei wresogi"
                Else
                    strFloor = "To Unheated Space"
                End If
            Else
                If fWelshEPC Then
                    strFloor = "I’r awyr y tu allan"
                Else
                    strFloor = "To External Air"
                End If
            End If

            If strInsulationType = "Retro Fitted" Then
                If fWelshEPC Then
                    strInsulation = "wedi’i inswleiddio"
                Else
                    strInsulation = "Insulated"
                End If
            ElseIf dblUValue >= 1 Then
                If fWelshEPC Then
                    strInsulation = "heb ei inswleiddio (rhagdybiaeth)"
                Else
                    strInsulation = "Uninsulated (assumed)"
                End If
            ElseIf dblUValue > 0.5 And dblUValue < 1 Then
                If fWelshEPC Then
                    strInsulation = "inswleiddio cyfyngedig (rhagdybiaeth)"
                Else
                    strInsulation = "Limited Insulation (assumed)"
                End If
            ElseIf dblUValue <= 0.5 Then
                If fWelshEPC Then
                    strInsulation = "wedi’i inswleiddio (rhagdybiaeth)"
                Else
                    strInsulation = "Insulated (assumed)"
                End If
            End If

            strFloorDesc = strFloor & ", " & strInsulation
        ElseIf strFloorType = "Another Dwelling Below" Or strFloorType = "Same Dwelling Below" Or strFloorType = "Above Partially Heated Space" Then
            If fWelshEPC Then
                strFloorDesc = "(eiddo arall islaw)"
            Else
                strFloorDesc = "(Other Premises Below)"
            End If
        End If

        strFloorDesc = ProperCase(strFloorDesc)
        Return strFloorDesc
    End Function

#Region "Common RdSAP Specific function"
    '--------------------------------------------------------------------------------------------------------------------------------------
    ' PURPOSE OF PROCEDURE: Checks if roof is exposed to environment
    ' ARGUMENTS:            String
    ' RETURNS:              Boolean
    '---------------------------------------------------------------------------------------------------------------------------------------
    Private Function RDIsRoofExposed(ByVal strRoofConstruction As String) As Boolean
        ' True for every construction except the three listed. For example, "Flat" gives True and
        ' "another dwelling above" gives False, since Option Compare Text makes the test ignore
        ' case.
        RDIsRoofExposed = Not strRoofConstruction = "Below Partially Heated Space" And Not strRoofConstruction = "Another Dwelling Above" And
                          Not strRoofConstruction = "Same Dwelling Above"

    End Function
    '--------------------------------------------------------------------------------------------------------------------------------------
    ' PURPOSE OF PROCEDURE: Checks if ground floor is exposed to environment
    ' ARGUMENTS:            String
    ' RETURNS:              Boolean
    '---------------------------------------------------------------------------------------------------------------------------------------
    Private Function RDIsGroundFloorExposed(ByVal strGroundFloorType As String) As Boolean

        ' Same pattern as the roof check, but s_NA also counts as not exposed, so a missing ground
        ' floor type reports False.
        RDIsGroundFloorExposed = Not strGroundFloorType = "Above Partially Heated Space" And Not strGroundFloorType = "Another Dwelling Below" And
                                 Not strGroundFloorType = "Same Dwelling Below" And Not strGroundFloorType = s_NA

    End Function
#End Region


    ''' <summary>
    ''' Subtracts one from each positive wall and floor index, so 3 becomes 2. An index already at 0
    ''' stays at 0 and never goes negative.
    ''' </summary>
    Private Sub RDAdjustIndexes()
        ' This stops the index values in GetXML values being slowed down by calling AdjustIndex many times
        If fIndexesAdjusted = False Then
            ' The flag is set before any decrement, which makes later calls do nothing. Without
            ' it, every call would shift the indexes again and they would drift away from the
            ' elements they point to.
            fIndexesAdjusted = True
            ' Each index is guarded separately, so an index left at 0 because its element is
            ' absent is not turned into -1.
            If intWall1Index > 0 Then intWall1Index = intWall1Index - 1
            If intWall1ExtensionIndex > 0 Then intWall1ExtensionIndex = intWall1ExtensionIndex - 1
            If intWall1Extension2Index > 0 Then intWall1Extension2Index = intWall1Extension2Index - 1
            If intWall1Extension3Index > 0 Then intWall1Extension3Index = intWall1Extension3Index - 1
            If intWall1Extension4Index > 0 Then intWall1Extension4Index = intWall1Extension4Index - 1
            If intWall1AltIndex > 0 Then intWall1AltIndex = intWall1AltIndex - 1
            If intCorridorWallIndex > 0 Then intCorridorWallIndex = intCorridorWallIndex - 1
            If intBasementFloorIndex > 0 Then intBasementFloorIndex = intBasementFloorIndex - 1
            If intGroundFloorIndex > 0 Then intGroundFloorIndex = intGroundFloorIndex - 1
            If intExposedFloorIndex > 0 Then intExposedFloorIndex = intExposedFloorIndex - 1
            If intGroundFloorExtensionIndex > 0 Then intGroundFloorExtensionIndex = intGroundFloorExtensionIndex - 1
            If intExposedFloorExtensionIndex > 0 Then intExposedFloorExtensionIndex = intExposedFloorExtensionIndex - 1
            If intGroundFloorExtension2Index > 0 Then intGroundFloorExtension2Index = intGroundFloorExtension2Index - 1
            If intExposedFloorExtension2Index > 0 Then intExposedFloorExtension2Index = intExposedFloorExtension2Index - 1
            If intGroundFloorExtension3Index > 0 Then intGroundFloorExtension3Index = intGroundFloorExtension3Index - 1
            If intExposedFloorExtension3Index > 0 Then intExposedFloorExtension3Index = intExposedFloorExtension3Index - 1
            If intGroundFloorExtension4Index > 0 Then intGroundFloorExtension4Index = intGroundFloorExtension4Index - 1
            If intExposedFloorExtension4Index > 0 Then intExposedFloorExtension4Index = intExposedFloorExtension4Index - 1
        End If

    End Sub


#End Region


End Class
