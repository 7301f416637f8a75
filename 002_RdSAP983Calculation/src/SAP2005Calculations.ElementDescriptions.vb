' Builds the wall, roof and floor description texts and the wall, roof and window energy-band
' labels, in English or in Welsh depending on the fWelshEPC flag. Each description function
' chooses a base phrase from the construction type, then adds an insulation phrase. That phrase
' comes from the recorded insulation type or, when that is unknown, from the element's U-value
' band. Every band function maps a U-value to one of five English labels and then passes it
' through ChangeEnergyBand, which translates it in place when the Welsh flag is set. Option
' Compare Text makes every "=" and Select Case string match below case-insensitive, so "cavity"
' matches "Cavity".
Option Compare Text

Imports Microsoft.VisualBasic.DateAndTime

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

#Region "Constants"



#End Region

#Region "Declarations"

#End Region

#Region "Fetch Data"

#Region "EnglishWelsh"


    ''' <summary>
    ''' Works on the caller's variable through ByRef, so callers pass their band variable and read
    ''' it back. Only the five exact English band labels are translated. Any other value, and every
    ''' value when the Welsh flag is off, is left untouched.
    ''' </summary>
    Private Sub ChangeEnergyBand(ByRef strBand As String)
        If fWelshEPC Then
            Select Case strBand
                Case "Very good" : strBand = "Da iawn"
                Case "Good" : strBand = "Da"
                Case "Average" : strBand = "Cymedrol"
                Case "Poor" : strBand = "Gwael"
                Case "Very poor" : strBand = "Gwael iawn"
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Assembles the wall text in two passes: first a construction phrase, then an insulation
    ''' phrase chosen by construction type. The result is passed through ProperCase before it is
    ''' returned. Constructions not listed here keep their raw text and get no insulation suffix.
    ''' </summary>
    Private Function GetWallDescription(ByVal strWallConstruction As String, ByVal strWallInsulation As String, ByVal dblUValue As Double) As String

        Dim strWallDescription As String
        If strWallConstruction = "Stone (Granite or Whin)" Then
            If fWelshEPC Then
                strWallDescription = "Gwenithfaen neu risgraig"
            Else
                strWallDescription = "Granite or Whin"
            End If
        ElseIf strWallConstruction = "Stone (Sandstone)" Then
            If fWelshEPC Then
                strWallDescription = "Tywodfaen"
            Else
                strWallDescription = "Sandstone"
            End If
        ElseIf strWallConstruction = "Cavity" Then
            If fWelshEPC Then
                strWallDescription = "Waliau ceudod"
            Else
                strWallDescription = "Cavity wall"
            End If
        ElseIf strWallConstruction = "System Build" Then
            If fWelshEPC Then
                strWallDescription = "Wedi’u hadeiladu yn ôl system"
            Else
                strWallDescription = "System built"
            End If
        ElseIf strWallConstruction = "Solid Brick" And fWelshEPC Then
            strWallDescription = "Briciau solet"
        ElseIf strWallConstruction = "Cob" And fWelshEPC Then
            strWallDescription = "Cob"

        ElseIf strWallConstruction = "Timber Frame" And fWelshEPC Then
            strWallDescription = "Ffrâm bren"
        Else
            strWallDescription = strWallConstruction
        End If


        ' For cavity walls, "As Built" gets both the "As Built" phrase and a U-value-based
        ' assumption, while "Unknown" gets only the assumption. Example: Unknown with U = 0.8
        ' gives "Cavity wall, Partial Insulation (assumed)".
        If strWallConstruction = "Cavity" Then
            If strWallInsulation = "As Built" Or strWallInsulation = "Unknown" Then
                If strWallInsulation = "As Built" Then
                    If fWelshEPC Then
                        strWallDescription = strWallDescription & ", fel y’u hadeiladwyd"
                    Else
                        strWallDescription = strWallDescription & ", As Built"
                    End If
                End If
                ' U-value bands used for every wall assumption: above 1 means no insulation, above
                ' 0.6 up to 1 means partial, and 0.6 or below means insulated. A NaN value matches
                ' none of them and adds nothing.
                If dblUValue > 1 Then
                    If fWelshEPC Then
                        strWallDescription = strWallDescription & ", dim inswleiddio (rhagdybiaeth)"
                    Else
                        strWallDescription = strWallDescription & ", No Insulation (assumed)"
                    End If
                ElseIf dblUValue > 0.6 And dblUValue <= 1 Then
                    If fWelshEPC Then
                        strWallDescription = strWallDescription & ", inswleiddio rhannol (rhagdybiaeth)"
                    Else
                        strWallDescription = strWallDescription & ", Partial Insulation (assumed)"
                    End If
                ElseIf dblUValue <= 0.6 Then
                    If fWelshEPC Then
                        strWallDescription = strWallDescription & ", wedi’u hinswleiddio (rhagdybiaeth)"
                    Else
                        strWallDescription = strWallDescription & ", Insulated (assumed)"
                    End If
                End If
            ElseIf strWallInsulation = "Filled Cavity" Then
                If fWelshEPC Then
                    strWallDescription = strWallDescription & ", ceudod wedi’i lenwi"
                Else
                    strWallDescription = strWallDescription & ", Filled Cavity"
                End If
            ElseIf strWallInsulation = "External" Then
                If fWelshEPC Then
                    strWallDescription = strWallDescription & ", gydag inswleiddio allanol"
                Else
                    strWallDescription = strWallDescription & ", with External Insulation"
                End If
            ElseIf strWallInsulation = "Internal" Then
                If fWelshEPC Then
                    strWallDescription = strWallDescription & ", gydag inswleiddio mewnol"
                Else
                    strWallDescription = strWallDescription & ", with Internal Insulation"
                End If
            End If
        ElseIf strWallConstruction = "Stone (Granite or Whin)" Or strWallConstruction = "Stone (Sandstone)" Or strWallConstruction = "Solid Brick" Or strWallConstruction = "System Build" Then
            ' Unlike cavity walls, stone, solid brick and system-built walls label "Unknown"
            ' insulation as "As Built" too, before adding the U-value assumption.
            If strWallInsulation = "External" Then
                If fWelshEPC Then
                    strWallDescription = strWallDescription & ", gydag inswleiddio allanol"
                Else
                    strWallDescription = strWallDescription & ", with External Insulation"
                End If
            ElseIf strWallInsulation = "Internal" Then
                If fWelshEPC Then
                    strWallDescription = strWallDescription & ", gydag inswleiddio mewnol"
                Else
                    strWallDescription = strWallDescription & ", with Internal Insulation"
                End If
            ElseIf strWallInsulation = "As Built" Or strWallInsulation = "Unknown" Then
                If fWelshEPC Then
                    strWallDescription = strWallDescription & ", fel y’u hadeiladwyd"
                Else
                    strWallDescription = strWallDescription & ", As Built"
                End If
                If dblUValue > 1 Then
                    If fWelshEPC Then
                        strWallDescription = strWallDescription & ", dim inswleiddio (rhagdybiaeth)"
                    Else
                        strWallDescription = strWallDescription & ", No Insulation (assumed)"
                    End If
                ElseIf dblUValue > 0.6 And dblUValue <= 1 Then
                    If fWelshEPC Then
                        strWallDescription = strWallDescription & ", inswleiddio rhannol (rhagdybiaeth)"
                    Else
                        strWallDescription = strWallDescription & ", Partial Insulation (assumed)"
                    End If
                ElseIf dblUValue <= 0.6 Then
                    If fWelshEPC Then
                        strWallDescription = strWallDescription & ", wedi’u hinswleiddio (rhagdybiaeth)"
                    Else
                        strWallDescription = strWallDescription & ", Insulated (assumed)"
                    End If
                End If
            End If
        ElseIf strWallConstruction = "Timber Frame" Then
            ' Timber frame ignores strWallInsulation entirely, so it is always described as As
            ' Built plus the U-value assumption, even when external or internal insulation was
            ' recorded.
            If fWelshEPC Then
                strWallDescription = strWallDescription & ", fel y’u hadeiladwyd"
            Else
                strWallDescription = strWallDescription & ", As Built"
            End If
            If dblUValue > 1 Then
                If fWelshEPC Then
                    strWallDescription = strWallDescription & ", dim inswleiddio (rhagdybiaeth)"
                Else
                    strWallDescription = strWallDescription & ", No Insulation (assumed)"
                End If
            ElseIf dblUValue > 0.6 And dblUValue <= 1 Then
                If fWelshEPC Then
                    strWallDescription = strWallDescription & ", inswleiddio rhannol (rhagdybiaeth)"
                Else
                    strWallDescription = strWallDescription & ", Partial Insulation (assumed)"
                End If
            ElseIf dblUValue <= 0.6 Then
                If fWelshEPC Then
                    strWallDescription = strWallDescription & ", wedi’u hinswleiddio (rhagdybiaeth)"
                Else
                    strWallDescription = strWallDescription & ", Insulated (assumed)"
                End If
            End If
        ElseIf strWallConstruction = "Cob" Then
            ' Cob walls never get a U-value assumption, and any insulation value other than the
            ' four listed leaves only the construction phrase.
            If strWallInsulation = "As Built" Or strWallInsulation = "Unknown" Then
                If fWelshEPC Then
                    strWallDescription = strWallDescription & ", fel y’u hadeiladwyd"
                Else
                    strWallDescription = strWallDescription & ", As Built"
                End If
            ElseIf strWallInsulation = "External" Then
                If fWelshEPC Then
                    strWallDescription = strWallDescription & ", gydag inswleiddio allanol"
                Else
                    strWallDescription = strWallDescription & ", with External Insulation"
                End If
            ElseIf strWallInsulation = "Internal" Then
                If fWelshEPC Then
                    strWallDescription = strWallDescription & ", gydag inswleiddio mewnol"
                Else
                    strWallDescription = strWallDescription & ", with Internal Insulation"
                End If
            End If
        End If

        ' ProperCase runs last, so the casing of the literals above, such as the lowercase Welsh
        ' fragments, is not necessarily what the caller receives.
        strWallDescription = ProperCase(strWallDescription)

        Return strWallDescription
    End Function
    ''' <summary>
    ''' Bands are contiguous: below 0.3 is Very good, 0.3 to 0.6 Good, above 0.6 to 1.0 Average,
    ''' above 1 to 1.6 Poor, and above 1.6 Very poor. Example: U = 1.2 gives "Poor". A NaN U-value
    ''' leaves the band as Nothing, and Nothing is returned.
    ''' </summary>
    Private Function GetWallEnergyBand(ByVal dblUValue As Double) As String
        Dim strEnergyBand As String = Nothing

        If dblUValue < 0.3 Then
            strEnergyBand = "Very good"
        ElseIf dblUValue >= 0.3 And dblUValue <= 0.6 Then
            strEnergyBand = "Good"
        ElseIf dblUValue > 0.6 And dblUValue <= 1.0 Then
            strEnergyBand = "Average"
        ElseIf dblUValue > 1 And dblUValue <= 1.6 Then
            strEnergyBand = "Poor"
        ElseIf dblUValue > 1.6 Then
            strEnergyBand = "Very poor"
        End If

        ' Translation happens after banding, so the thresholds are always tested against English
        ' labels.
        ChangeEnergyBand(strEnergyBand)
        Return strEnergyBand
    End Function
    ''' <summary>
    ''' When Contains reports a match between "ABCD" and the age band, the band collapses to "A".
    ''' Any other band is returned as given.
    ''' </summary>
    Private Function GetRoofUValueBand(ByVal strAgeBand As String) As String
        If Contains("ABCD", strAgeBand) Then strAgeBand = "A"
        Return strAgeBand
    End Function

    ''' <summary>
    ''' Builds the roof text from the construction type, then adds an insulation phrase from the
    ''' insulation type, the thickness or, failing those, the U-value.
    ''' strRoofConstructionForRoofRooms is only consulted for roof rooms. A construction that
    ''' matches no branch leaves the description as Nothing before ProperCase.
    ''' </summary>
    Private Function GetRoofDescription(ByVal strConstruction As String, ByVal strInsulationType As String, ByVal strInsulationThickness As String, ByVal dblUValue As Double, strRoofConstructionForRoofRooms As String) As String

        Dim strDescription As String = Nothing


        ' Reformats the thickness for display. "300mm" first becomes "300+mm" and then "300+ mm",
        ' and "100mm" becomes "100 mm". The order matters: running the second replace first would
        ' stop "300mm" from being found. "Unknown" contains no "mm" and passes through unchanged,
        ' so the later check still works.
        strInsulationThickness = Replace(strInsulationThickness, "300mm", "300+mm")
        strInsulationThickness = Replace(strInsulationThickness, "mm", " mm")

        If strConstruction = "Pitched (Slates or Tiles)" Then
            If fWelshEPC Then
                strDescription = "Ar oleddf"
            Else
                strDescription = "Pitched"
            End If
            ' Insulation types not handled below, for pitched roofs, leave the description as just
            ' "Pitched".
            If strInsulationType = "None" Then
                If fWelshEPC Then
                    strDescription = strDescription & ", dim inswleiddio"
                Else
                    strDescription = strDescription & ", No Insulation"
                End If
            ElseIf strInsulationType = "Between Joists" Then
                ' A known loft thickness is shown directly, for example "Pitched, 150 mm Loft
                ' Insulation". Only an unknown thickness falls back to the U-value assumption.
                If strInsulationThickness = "Unknown" Then
                    ' Roof assumption bands: above 1.5 means no insulation, above 0.5 up to 1.5
                    ' means limited, and 0.5 or below means insulated. Example: U = 0.4 gives
                    ' "Insulated (Assumed)".
                    If dblUValue > 1.5 Then
                        If fWelshEPC Then
                            strDescription = strDescription & ", dim inswleiddio (rhagdybiaeth)"
                        Else
                            strDescription = strDescription & ", No Insulation (Assumed)"
                        End If
                    ElseIf dblUValue > 0.5 And dblUValue <= 1.5 Then
                        If fWelshEPC Then
                            strDescription = strDescription & ", inswleiddio cyfyngedig (rhagdybiaeth)"
                        Else
                            strDescription = strDescription & ", Limited Insulation (Assumed)"
                        End If
                    ElseIf dblUValue <= 0.5 Then
                        If fWelshEPC Then
                            strDescription = strDescription & ", wedi’i inswleiddio (rhagdybiaeth)"
                        Else
                            strDescription = strDescription & ", Insulated (Assumed)"
                        End If
                    End If
                Else
                    If fWelshEPC Then
                        strDescription = strDescription & ", " & strInsulationThickness & " o inswleiddio yn y llofft"
                    Else
                        strDescription = strDescription & ", " & strInsulationThickness & " Loft Insulation"
                    End If
                End If
            ElseIf strInsulationType = "Between Rafters" Then
                If fWelshEPC Then
                    strDescription = strDescription & ", wedi’i inswleiddio wrth y trawstiau"
                Else
                    strDescription = strDescription & ", Insulated at Rafters"
                End If
            ElseIf strInsulationType = "Unknown" Then
                If dblUValue > 1.5 Then
                    If fWelshEPC Then
                        strDescription = strDescription & ", dim inswleiddio (rhagdybiaeth)"
                    Else
                        strDescription = strDescription & ", No Insulation (Assumed)"
                    End If
                ElseIf dblUValue > 0.5 And dblUValue <= 1.5 Then
                    If fWelshEPC Then
                        strDescription = strDescription & ", inswleiddio cyfyngedig (rhagdybiaeth)"
                    Else
                        strDescription = strDescription & ", Limited Insulation (Assumed)"
                    End If
                ElseIf dblUValue <= 0.5 Then
                    If fWelshEPC Then
                        strDescription = strDescription & ", wedi’i inswleiddio (rhagdybiaeth)"
                    Else
                        strDescription = strDescription & ", Insulated (Assumed)"
                    End If
                End If

            End If

        ElseIf strConstruction = "Pitched (Thatched)" Then
            If fWelshEPC Then
                strDescription = "To gwellt"
            Else
                strDescription = "Thatched"
            End If
            ' A thatched roof only gets a suffix when insulation lies between joists. Every other
            ' insulation type leaves just the thatched phrase.
            If strInsulationType = "Between Joists" Then
                If fWelshEPC Then
                    strDescription = strDescription & ", gydag inswleiddio ychwanegol"
                Else
                    strDescription = strDescription & ", with Additional Insulation"
                End If
            End If
        ElseIf strConstruction = "Flat" Then
            If fWelshEPC Then
                strDescription = "Yn wastad"
            Else
                strDescription = "Flat"
            End If
            ' With recorded flat roof insulation, a U-value above 1.5 adds no suffix at all, and
            ' the bands carry no "(Assumed)" tag because the insulation is known.
            If strInsulationType = "Flat Roof Insulation" Then
                If dblUValue > 0.5 And dblUValue <= 1.5 Then
                    If fWelshEPC Then
                        strDescription = strDescription & ", inswleiddio cyfyngedig"
                    Else
                        strDescription = strDescription & ", Limited Insulation"
                    End If
                ElseIf dblUValue <= 0.5 Then
                    If fWelshEPC Then
                        strDescription = strDescription & ", wedi’i inswleiddio"
                    Else
                        strDescription = strDescription & ", Insulated"
                    End If
                End If
            Else
                If dblUValue > 1.5 Then
                    If fWelshEPC Then
                        strDescription = strDescription & ", dim inswleiddio (rhagdybiaeth)"
                    Else
                        strDescription = strDescription & ", No Insulation (Assumed)"
                    End If
                ElseIf dblUValue > 0.5 And dblUValue <= 1.5 Then
                    If fWelshEPC Then
                        strDescription = strDescription & ", inswleiddio cyfyngedig (rhagdybiaeth)"
                    Else
                        strDescription = strDescription & ", Limited Insulation (Assumed)"
                    End If
                ElseIf dblUValue <= 0.5 Then
                    If fWelshEPC Then
                        strDescription = strDescription & ", wedi’i inswleiddio (rhagdybiaeth)"
                    Else
                        strDescription = strDescription & ", Insulated (Assumed)"
                    End If
                End If
            End If
        ElseIf strConstruction = "Roof" Then
            If fWelshEPC Then
                strDescription = "Ystafell(oedd) to"
            Else
                strDescription = "Roof room(s)"
            End If

            ' Thatched roof rooms are decided only by whether the ceiling alone is insulated. The
            ' U-value is not used in that branch.
            If strRoofConstructionForRoofRooms = "Pitched (Thatched)" Then
                If strInsulationType = "Flat Ceiling Only" Then
                    If fWelshEPC Then
                        strDescription = strDescription & ", gwellt gydag inswleiddio ychwanegol"
                    Else
                        strDescription = strDescription & ", Thatched with Additional Insulation"
                    End If
                Else
                    If fWelshEPC Then
                        strDescription = strDescription & ", gwellt"
                    Else
                        strDescription = strDescription & ", Thatched"
                    End If
                End If
            Else


                ' For non-thatched roof rooms, the three recorded insulation types give fixed
                ' phrases. Any other type, such as Unknown, falls to the U-value assumption bands.
                If strInsulationType = "None" Then
                    If fWelshEPC Then
                        strDescription = strDescription & ", dim inswleiddio"
                    Else
                        strDescription = strDescription & ", No Insulation"
                    End If
                ElseIf strInsulationType = "Flat Ceiling Only" Then
                    If fWelshEPC Then
                        strDescription = strDescription & ", nenfwd wedi’i inswleiddio"
                    Else
                        strDescription = strDescription & ", Ceiling Insulated"
                    End If
                ElseIf strInsulationType = "All Elements" Then
                    If fWelshEPC Then
                        strDescription = strDescription & ", wedi’i hinswleiddio"
                    Else
                        strDescription = strDescription & ", Insulated"
                    End If
                Else
                    If dblUValue > 1.5 Then
                        If fWelshEPC Then
                            strDescription = strDescription & ", dim inswleiddio (rhagdybiaeth)"
                        Else
                            strDescription = strDescription & ", No Insulation (Assumed)"
                        End If
                    ElseIf dblUValue > 0.5 And dblUValue <= 1.5 Then
                        If fWelshEPC Then
                            strDescription = strDescription & ", inswleiddio cyfyngedig (rhagdybiaeth)"
                        Else
                            strDescription = strDescription & ", Limited Insulation (Assumed)"
                        End If
                    ElseIf dblUValue <= 0.5 Then
                        If fWelshEPC Then
                            strDescription = strDescription & ", wedi’i hinswleiddio (rhagdybiaeth)"
                        Else
                            strDescription = strDescription & ", Insulated (Assumed)"
                        End If
                    End If
                End If
            End If
        End If

        ' Casing is normalised here for both languages. A Nothing description from an unmatched
        ' construction also reaches ProperCase.
        strDescription = ProperCase(strDescription)

        Return strDescription
    End Function
    ''' <summary>
    ''' Roof rooms are graded with looser thresholds than other roofs. Example: U = 0.4 is "Good"
    ''' for a "Roof" construction but "Average" for any other, because the other scale's Good band
    ''' ends at 0.3.
    ''' </summary>
    Private Function GetRoofEnergyBand(ByVal strConstruction As String, ByVal dblUValue As Double) As String
        Dim strEnergyBand As String = Nothing

        If strConstruction = "Roof" Then
            If dblUValue < 0.2 Then
                strEnergyBand = "Very good"
            ElseIf dblUValue >= 0.2 And dblUValue <= 0.5 Then
                strEnergyBand = "Good"
            ElseIf dblUValue > 0.5 And dblUValue <= 1 Then
                strEnergyBand = "Average"
            ElseIf dblUValue > 1 And dblUValue <= 1.5 Then
                strEnergyBand = "Poor"
            ElseIf dblUValue > 1.5 Then
                strEnergyBand = "Very poor"
            End If
        Else
            ' Non-roof-room scale: below 0.15 is Very good, 0.15 to 0.3 Good, above 0.3 to 0.5
            ' Average, above 0.5 to 1 Poor, and above 1 Very poor.
            If dblUValue < 0.15 Then
                strEnergyBand = "Very good"
            ElseIf dblUValue >= 0.15 And dblUValue <= 0.3 Then
                strEnergyBand = "Good"
            ElseIf dblUValue > 0.3 And dblUValue <= 0.5 Then
                strEnergyBand = "Average"
            ElseIf dblUValue > 0.5 And dblUValue <= 1 Then
                strEnergyBand = "Poor"
            ElseIf dblUValue > 1 Then
                strEnergyBand = "Very poor"
            End If
        End If

        ChangeEnergyBand(strEnergyBand)
        Return strEnergyBand
    End Function
    ''' <summary>
    ''' Builds the floor text from two parts joined by ", ". The first part is the floor kind or
    ''' exposure, the second the insulation state. Flats and maisonettes over heated space get a
    ''' single fixed phrase. Any other dwelling or block-floor combination returns ProperCase of
    ''' Nothing.
    ''' </summary>
    Private Function GetFloorDescription(ByVal strDwellingType1 As String, ByVal fWoodenFloorPresent As Boolean, ByVal fSuspendedFloorPresent As Boolean, ByVal strInsulationType As String, ByVal strInsulationThickness As String, ByVal strBlockFloorType As String, ByVal dblUValue As Double) As String

        Dim strDescription As String = Nothing
        Dim strFloorPart1 As String = Nothing
        Dim strFloorPart2 As String = Nothing


        ' Houses and bungalows are treated as ground floors whatever strBlockFloorType holds.
        ' Flats and maisonettes only take this branch when they are on the ground floor.
        If strDwellingType1 = "House" Or strDwellingType1 = "Bungalow" Or (strDwellingType1 = "Flat" And strBlockFloorType = "Ground Floor") Or (strDwellingType1 = "Maisonette" And strBlockFloorType = "Ground Floor") Then
            ' Either flag marks the floor as suspended. Only when both are false is it solid.
            If fWoodenFloorPresent Or fSuspendedFloorPresent Then
                If fWelshEPC Then
                    strFloorPart1 = "Crog"
                Else
                    strFloorPart1 = "Suspended"
                End If
            Else
                If fWelshEPC Then
                    strFloorPart1 = "Solet"
                Else
                    strFloorPart1 = "Solid"
                End If
            End If

            ' The insulation type takes precedence over thickness. Thickness strings are compared
            ' raw, as in "25mm", because no reformatting is applied in this function. Example:
            ' type "As Built" with "50mm" gives "Solid, Insulated (assumed)" for a non-suspended
            ' floor. An unlisted thickness falls to "No Insulation (assumed)".
            If strInsulationType = "Retro Fitted" Then
                If fWelshEPC Then
                    strFloorPart2 = "Wedi’i inswleiddio"
                Else
                    strFloorPart2 = "Insulated"
                End If
            ElseIf strInsulationType = "None" Then
                If fWelshEPC Then
                    strFloorPart2 = "Dim inswleiddio (rhagdybiaeth)"
                Else
                    strFloorPart2 = "No Insulation (assumed)"
                End If
            ElseIf strInsulationThickness = "25mm" Then
                If fWelshEPC Then
                    strFloorPart2 = "Inswleiddio cyfyngedig (rhagdybiaeth)"
                Else
                    strFloorPart2 = "Limited Insulation (assumed)"
                End If
            ElseIf strInsulationThickness = "50mm" Or strInsulationThickness = "75mm" Or strInsulationThickness = "100mm" Then
                If fWelshEPC Then
                    strFloorPart2 = "Wedi’i inswleiddio (rhagdybiaeth)"
                Else
                    strFloorPart2 = "Insulated (assumed)"
                End If
            Else
                If fWelshEPC Then
                    strFloorPart2 = "Dim inswleiddio (rhagdybiaeth)"
                Else
                    strFloorPart2 = "No Insulation (assumed)"
                End If
            End If
            strDescription = strFloorPart1 & ", " & strFloorPart2
        ElseIf strDwellingType1 = "Flat" Or strDwellingType1 = "Maisonette" Then
            ' Exposed upper floors use U-value bands that differ from the roof bands. 1 or above
            ' means uninsulated, above 0.5 and below 1 means limited, and 0.5 or below means
            ' insulated. Example: U = 1.0 gives "To External Air, Uninsulated (assumed)".
            If strBlockFloorType = "Above Unheated Space" Or strBlockFloorType = "Fully Exposed" Then
                If strBlockFloorType = "Above Unheated Space" Then
                    If fWelshEPC Then
                        strFloorPart1 = "I ofod heb ei wresogi"
                    Else
                        strFloorPart1 = "To Unheated Space"
                    End If
                Else
                    If fWelshEPC Then
                        strFloorPart1 = "I’r awyr y tu allan"
                    Else
                        strFloorPart1 = "To External Air"
                    End If
                End If

                If strInsulationType = "Retro Fitted" Then
                    If fWelshEPC Then
                        strFloorPart2 = "wedi’i inswleiddio"
                    Else
                        strFloorPart2 = "Insulated"
                    End If
                Else
                    If dblUValue >= 1 Then
                        If fWelshEPC Then
                            strFloorPart2 = "heb ei inswleiddio (rhagdybiaeth)"
                        Else
                            strFloorPart2 = "Uninsulated (assumed)"
                        End If
                    ElseIf dblUValue > 0.5 And dblUValue < 1 Then
                        If fWelshEPC Then
                            strFloorPart2 = "inswleiddio cyfyngedig (rhagdybiaeth)"
                        Else
                            strFloorPart2 = "Limited Insulation (assumed)"
                        End If
                    ElseIf dblUValue <= 0.5 Then
                        If fWelshEPC Then
                            strFloorPart2 = "wedi’i inswleiddio (rhagdybiaeth)"
                        Else
                            strFloorPart2 = "Insulated (assumed)"
                        End If
                    End If
                End If
                strDescription = strFloorPart1 & ", " & strFloorPart2
            ElseIf strBlockFloorType = "Above Heated Space" Or strBlockFloorType = "Above Partially Heated Space" Then
                ' With heated or partially heated space below, no insulation or U-value detail is
                ' given, only the other-premises phrase.
                If fWelshEPC Then
                    strDescription = "(eiddo arall islaw)"
                Else
                    strDescription = "(Other Premises Below)"
                End If
            End If
        End If

        strDescription = ProperCase(strDescription)
        Return strDescription
    End Function
    ''' <summary>
    ''' Derives a window U-value and bands it. When the window area is far from typical, or multiple
    ''' glazing types are present, the supplied average U-value is used. Otherwise the U-value is a
    ''' blend of the glazing type's value and a single-glazing value of 4.8, weighted by the glazed
    ''' percentage.
    ''' </summary>
    Private Function GetWindowEnergyBand(ByVal strWindowAreaMain As String, ByVal fDoubleGlazingMultiple As Boolean, ByVal dblAverageUValue As Double, ByVal strDoubleGlazingType As String, ByVal strDoubleGlazingInstalled As String, ByVal intDoubleGlazingPercentage As Integer) As String
        Dim dblConstantForSinglePart As Double = 0
        Dim strEnergyBand As String = Nothing
        Dim dblUValue As Double

        If strWindowAreaMain = "Much Less than Typical" Or strWindowAreaMain = "Much Greater than Typical" Or fDoubleGlazingMultiple Then
            dblUValue = dblAverageUValue
        Else
            ' Per-type U-values: triple 2.0, secondary 2.4, and double 2.0 or 3.1 depending on the
            ' install code. Any other type gives 0, which lands in "Very good" when glazing is at
            ' full coverage.
            If strDoubleGlazingType = "Triple" Then
                dblConstantForSinglePart = 2.0
            ElseIf strDoubleGlazingType = "Double" Then
                ' Only the first character of the install value is checked. Any value starting
                ' with "B" (case-insensitive under Option Compare Text) takes the lower 2.0.
                If Left(strDoubleGlazingInstalled, 1) = "B" Then
                    dblConstantForSinglePart = 2.0
                Else
                    dblConstantForSinglePart = 3.1
                End If
            ElseIf strDoubleGlazingType = "Secondary" Then
                dblConstantForSinglePart = 2.4
            Else
                dblConstantForSinglePart = 0
            End If

            Dim dblSinglePartWindowValue As Double = 4.8
            ' The ends of the range skip the blend. Full coverage uses the glazing value alone, so
            ' triple gives 2.0 and "Good". Zero coverage uses 4.8, which is above 4.4 and gives
            ' "Very poor".
            If intDoubleGlazingPercentage = MAXIMUM_SAP Then
                dblUValue = dblConstantForSinglePart
            ElseIf intDoubleGlazingPercentage = 0 Then
                dblUValue = dblSinglePartWindowValue
            Else
                ' Weighted mix: the glazing value times percentage/100, plus 4.8 times
                ' (MAXIMUM_SAP − percentage)/100.
                dblUValue = dblConstantForSinglePart * intDoubleGlazingPercentage / 100 + dblSinglePartWindowValue * (MAXIMUM_SAP - intDoubleGlazingPercentage) / 100
            End If
        End If
        ' Window bands: below 1.7 is Very good and 1.7 to 2.5 is Good. Above 2.5 up to
        ' MAXIMUM_WINDOW_UVALUE is Average, from there up to 4.4 is Poor, and above 4.4 is Very
        ' poor.
        If dblUValue < 1.7 Then
            strEnergyBand = "Very good"
        ElseIf dblUValue >= 1.7 And dblUValue <= 2.5 Then
            strEnergyBand = "Good"
        ElseIf dblUValue > 2.5 And dblUValue <= MAXIMUM_WINDOW_UVALUE Then
            strEnergyBand = "Average"
        ElseIf dblUValue > MAXIMUM_WINDOW_UVALUE And dblUValue <= 4.4 Then
            strEnergyBand = "Poor"
        ElseIf dblUValue > 4.4 Then
            strEnergyBand = "Very poor"
        End If

        ' The band is translated before the U-value is rounded, and only the band string is
        ' returned, so the rounded value does not reach the caller.
        ChangeEnergyBand(strEnergyBand)

        dblUValue = Math.Round(dblUValue, 1)


        Return strEnergyBand
    End Function

#End Region


#End Region

End Class
