' Works out roof U-values and net roof areas for the reduced-data calculation.
' RDCalculateRoofUValue runs in two passes. First, an If/ElseIf chain puts the roof into at most
' one category flag, using rooms-in-roof, construction, insulation type and thickness. Second,
' another chain turns that flag into a U-value, taken from either an insulation-thickness table or
' an age-band table. RDAdjustRoofArea is independent of that method and subtracts rooflight areas,
' read from Energy.Openings, from a given roof area. Option Compare Text makes every string
' comparison here case-insensitive, including construction names, age bands, region and window
' locations.
Option Compare Text
Imports System.Math
Partial Public Class RdSAP2009Calculations
	Inherits SAP2009Outputs

#Region "3_2_Roofs"

    ''' <summary>
    ''' Returns the U-value for one roof element. strCalculationType only matters for rooms-in-roof
    ''' roofs, where "Ceiling" chooses a different table or value from any other type. The result is
    ''' 0 when no flag applies, when the construction is one of the three "above" or "below" types,
    ''' or when the chosen Select Case has no matching entry.
    ''' </summary>
    Public Function RDCalculateRoofUValue(ByVal fRoomsInRoof As Boolean, ByVal strCalculationType As String, ByVal strRoofConstruction As String, ByVal strRoofInsulationType As String, ByVal strRoofInsulationThickness As String, ByVal strAgeBand As String, _
    ByVal strRegion As String, ByVal fExtraInsulation As Boolean) As Double

        ' Each flag names one lookup table in the second chain. Because the first chain is a
        ' single If/ElseIf, no more than one of them is ever set to True.
        Dim fPitchedPlusSlates, fPitchedPlusThatched, fFlatRoof, fRoomsPlusThatched, fTypeANoAICeiling As Boolean
        Dim fTypeAP, fTypeAW, fTypeBR, fTypeB, fThatchedPlusBJN, fThatchedPlusBW, fThatchedPlusBR As Boolean
        Dim fExtraInsulationDefaults As Boolean

        'Initialize Variables
        fPitchedPlusSlates = False
        fPitchedPlusThatched = False
        fFlatRoof = False
        fRoomsPlusThatched = False
        fTypeANoAICeiling = False
        fTypeAP = False
        fTypeAW = False
        fTypeBR = False
        fTypeB = False
        fThatchedPlusBJN = False
        fThatchedPlusBW = False
        fThatchedPlusBR = False

        fExtraInsulationDefaults = False

        ' Stays 0 unless a table entry is found. For example, a thickness of "400mm" or an age
        ' band not listed (and not matched by Contains) leaves 0.
        RDCalculateRoofUValue = 0
        Dim RoofOnlyUValue As Double = 0

        ' Order matters: the first condition that holds wins. This test does not check
        ' fRoomsInRoof, so an uninsulated slate or tile roof takes 2.3 whether or not it has rooms
        ' in the roof.
        If strRoofConstruction = "Pitched (Slates or Tiles)" And (strRoofInsulationType = "None") Then
            fPitchedPlusSlates = True
        ElseIf fRoomsInRoof = False And strRoofConstruction = "Pitched (Thatched)" And (strRoofInsulationType = "None") Then
            fPitchedPlusThatched = True
        ElseIf fRoomsInRoof = False And strRoofConstruction = "Flat" And (strRoofInsulationType = "None") Then
            fFlatRoof = True
        ElseIf fRoomsInRoof = True And strRoofConstruction = "Pitched (Thatched)" And (strRoofInsulationType = "None") Then
            fRoomsPlusThatched = True
        ElseIf fRoomsInRoof = True And strRoofConstruction = "Pitched (Slates or Tiles)" And (strRoofInsulationType = "Flat Ceiling Only" Or strRoofInsulationType = "All Elements") _
        And strRoofInsulationThickness <> DistributionLossSource_Unknown Then
            ' For slate/tile rooms in roof with a known thickness, a "Ceiling" calculation uses
            ' the thickness table. The exception is "All Elements" with thickness s_NA, which uses
            ' the fThatchedPlusBJN age-band table instead. Every other calculation type always
            ' uses that age-band table.
            If strCalculationType = "Ceiling" Then
                If strRoofInsulationType = "All Elements" And strRoofInsulationThickness = s_NA Then
                    fThatchedPlusBJN = True
                Else
                    fTypeANoAICeiling = True
                End If
            Else
                fThatchedPlusBJN = True
            End If
        ElseIf fRoomsInRoof = False And strRoofConstruction = "Pitched (Slates or Tiles)" And strRoofInsulationType = "Between Joists" And strRoofInsulationThickness <> DistributionLossSource_Unknown Then
            ' Slate/tile loft insulation between joists with a known thickness uses the thickness
            ' table. The same case with unknown thickness fails this test and lands in the fTypeAW
            ' age-band branch further down.
            fTypeANoAICeiling = True
        ElseIf fRoomsInRoof = True And strRoofConstruction = "Pitched (Thatched)" And (strRoofInsulationType = "Flat Ceiling Only" Or strRoofInsulationType = "All Elements") _
        And strRoofInsulationThickness <> DistributionLossSource_Unknown Then
            ' Thatched counterpart of the slate rooms-in-roof case. The thickness table here is
            ' fTypeAP, and the age-band fallback is fThatchedPlusBR.
            If strCalculationType = "Ceiling" Then
                If strRoofInsulationType = "All Elements" And strRoofInsulationThickness = s_NA Then
                    fThatchedPlusBR = True
                Else
                    fTypeAP = True
                End If
            Else
                fThatchedPlusBR = True
            End If
        ElseIf fRoomsInRoof = False And strRoofConstruction = "Pitched (Thatched)" And strRoofInsulationType = "Between Joists" And strRoofInsulationThickness <> DistributionLossSource_Unknown Then
            fTypeAP = True
        ElseIf fRoomsInRoof = False And strRoofConstruction = "Pitched (Slates or Tiles)" And strRoofInsulationType = "Between Joists" And strRoofInsulationThickness = DistributionLossSource_Unknown Then
            ' When insulation thickness or type is unknown, the U-value is defaulted from the age
            ' band instead of a measured thickness.
            fTypeAW = True
        ElseIf fRoomsInRoof = False And strRoofConstruction = "Pitched (Slates or Tiles)" And strRoofInsulationType = DistributionLossSource_Unknown Then
            fTypeAW = True
        ElseIf fRoomsInRoof = False And strRoofConstruction = "Pitched (Slates or Tiles)" And strRoofInsulationType = "Between Rafters" Then
            ' Insulation between rafters on a slate/tile roof without rooms in roof is looked up
            ' by age band, with the extra-insulation option applied.
            fTypeBR = True
        ElseIf fRoomsInRoof = False And strRoofConstruction = "Flat" And strRoofInsulationType <> "None" Then
            ' Any insulation type other than "None" reaches this branch, including an unknown
            ' type. No branch covers a flat roof with rooms in roof, so that combination ends with
            ' 0.
            fTypeB = True
        ElseIf fRoomsInRoof = True And strRoofConstruction = "Pitched (Slates or Tiles)" And (strRoofInsulationType = DistributionLossSource_Unknown Or strRoofInsulationThickness = DistributionLossSource_Unknown) Then
            ' Reached only after the earlier slate rooms-in-roof test failed, that is, when the
            ' insulation type or the thickness is unknown.
            fThatchedPlusBJN = True
        ElseIf fRoomsInRoof = False And strRoofConstruction = "Pitched (Thatched)" And strRoofInsulationType = "Between Joists" And strRoofInsulationThickness = DistributionLossSource_Unknown Then
            ' For thatched roofs without rooms in roof, unknown thickness, unknown insulation type
            ' and between-rafters insulation all share the fThatchedPlusBW table.
            fThatchedPlusBW = True
        ElseIf fRoomsInRoof = False And strRoofConstruction = "Pitched (Thatched)" And strRoofInsulationType = DistributionLossSource_Unknown Then
            fThatchedPlusBW = True
        ElseIf fRoomsInRoof = False And strRoofConstruction = "Pitched (Thatched)" And strRoofInsulationType = "Between Rafters" Then
            fThatchedPlusBW = True
        ElseIf fRoomsInRoof = True And strRoofConstruction = "Pitched (Thatched)" And (strRoofInsulationType = DistributionLossSource_Unknown Or strRoofInsulationThickness = DistributionLossSource_Unknown) Then
            ' Thatched rooms in roof with unknown type or thickness share the fThatchedPlusBR
            ' table with the "All Elements"/s_NA case above.
            fThatchedPlusBR = True
        End If

        ' Only the fThatchedPlusBJN branch reads this copy; the other branches read
        ' fExtraInsulation directly. Both hold the same value.
        fExtraInsulationDefaults = fExtraInsulation

        'construct roof u-Values
        If (strRoofConstruction = "Below Partially Heated Space" Or strRoofConstruction = "Another Dwelling Above") Or strRoofConstruction = "Same Dwelling Above" Then
            ' These constructions are tested before any flag, so they give 0 even when a flag was
            ' set above.
            RoofOnlyUValue = 0
        ElseIf (fPitchedPlusSlates = True) Then
            'pitched with and pitched and sloping ceiling same U-value
            RoofOnlyUValue = 2.3
        ElseIf fPitchedPlusThatched = True Then
            RoofOnlyUValue = 0.35
        ElseIf fFlatRoof = True Then
            RoofOnlyUValue = 2.3
        ElseIf fRoomsPlusThatched = True Then
            ' An uninsulated thatched roof with rooms in roof gives 0.35 for a "Ceiling"
            ' calculation and 0.25 for any other type.
            If strCalculationType = "Ceiling" Then
                RoofOnlyUValue = 0.35
            Else
                RoofOnlyUValue = 0.25
            End If
        ElseIf fTypeANoAICeiling = True Then
            ' Thickness must match one of these strings exactly, apart from case, or the value
            ' stays 0. Example: slates, no rooms in roof, "Between Joists", "100mm" gives
            ' fTypeANoAICeiling and then 0.4.
            Select Case strRoofInsulationThickness
                Case "12mm"
                    RoofOnlyUValue = 1.5
                Case "25mm"
                    RoofOnlyUValue = 1
                Case "50mm"
                    RoofOnlyUValue = 0.68
                Case "75mm"
                    RoofOnlyUValue = 0.5
                Case "100mm"
                    RoofOnlyUValue = 0.4
                Case "150mm"
                    RoofOnlyUValue = 0.29
                Case "200mm"
                    RoofOnlyUValue = 0.2
                Case "250mm"
                    RoofOnlyUValue = REFERENCE_ROOF_UVALUE
                Case "300mm"
                    RoofOnlyUValue = 0.13
            End Select
        ElseIf fTypeAP = True Then
            ' The 25mm and 150mm entries use the named constants TARGET_WALL_UVALUE and
            ' REFERENCE_ROOF_UVALUE. Changing those constants also changes these table entries.
            Select Case strRoofInsulationThickness
                Case "12mm"
                    RoofOnlyUValue = 0.32
                Case "25mm"
                    RoofOnlyUValue = TARGET_WALL_UVALUE
                Case "50mm"
                    RoofOnlyUValue = 0.25
                Case "75mm"
                    RoofOnlyUValue = 0.22
                Case "100mm"
                    RoofOnlyUValue = 0.2
                Case "150mm"
                    RoofOnlyUValue = REFERENCE_ROOF_UVALUE
                Case "200mm"
                    RoofOnlyUValue = 0.13
                Case "250mm"
                    RoofOnlyUValue = 0.11
                Case "300mm"
                    RoofOnlyUValue = 0.1
            End Select
        ElseIf fTypeAW = True Then
            ' Bands for which Contains on "ABCD" is true take 2.3. Bands E to K are looked up
            ' individually, and any other band leaves 0.
            If Contains("ABCD", strAgeBand) Then
                RoofOnlyUValue = 2.3
            Else
                Select Case strAgeBand
                    Case "E"
                        RoofOnlyUValue = 1.5
                    Case "F"
                        RoofOnlyUValue = 0.68
                    Case "G"
                        RoofOnlyUValue = 0.4
                    Case "H"
                        RoofOnlyUValue = 0.29
                    Case "I"
                        RoofOnlyUValue = 0.26
                    Case "J"
                        RoofOnlyUValue = REFERENCE_ROOF_UVALUE
                    Case "K"
                        RoofOnlyUValue = REFERENCE_ROOF_UVALUE
                End Select
            End If
        ElseIf fTypeBR = True Then
            If Contains("ABCD", strAgeBand) Then
                ' With extra insulation, bands A to G take the Minimum of 0.68 or 0.4 and the
                ' table value. Bands H to K ignore fExtraInsulation.
                If fExtraInsulation Then
                    RoofOnlyUValue = Minimum(0.68, 2.3)
                Else
                    RoofOnlyUValue = 2.3
                End If
            Else
                Select Case strAgeBand
                    Case "E"
                        If fExtraInsulation Then
                            RoofOnlyUValue = Minimum(0.68, 1.5)
                        Else
                            RoofOnlyUValue = 1.5
                        End If
                    Case "F"
                        If fExtraInsulation Then
                            RoofOnlyUValue = Minimum(0.68, 0.68)
                        Else
                            RoofOnlyUValue = 0.68
                        End If
                    Case "G"
                        If fExtraInsulation Then
                            RoofOnlyUValue = Minimum(0.4, 0.4)
                        Else
                            RoofOnlyUValue = 0.4
                        End If
                    Case "H"
                        RoofOnlyUValue = 0.35
                    Case "I"
                        RoofOnlyUValue = 0.35
                    Case "J"
                        RoofOnlyUValue = 0.2
                    Case "K"
                        RoofOnlyUValue = 0.2
                End Select
            End If
        ElseIf fTypeB = True Then
            ' This follows the same pattern as the between-rafters table above, except that band J
            ' gives 0.25 here instead of 0.2, and band K depends on the region.
            If Contains("ABCD", strAgeBand) Then
                If fExtraInsulation Then
                    RoofOnlyUValue = Minimum(0.68, 2.3)
                Else
                    RoofOnlyUValue = 2.3
                End If
            Else
                Select Case strAgeBand
                    Case "E"
                        If fExtraInsulation Then
                            RoofOnlyUValue = Minimum(0.68, 1.5)
                        Else
                            RoofOnlyUValue = 1.5
                        End If
                    Case "F"
                        If fExtraInsulation Then
                            RoofOnlyUValue = Minimum(0.68, 0.68)
                        Else
                            RoofOnlyUValue = 0.68
                        End If
                    Case "G"
                        If fExtraInsulation Then
                            RoofOnlyUValue = Minimum(0.4, 0.4)
                        Else
                            RoofOnlyUValue = 0.4
                        End If
                    Case "H"
                        RoofOnlyUValue = 0.35
                    Case "I"
                        RoofOnlyUValue = 0.35
                    Case "J"
                        RoofOnlyUValue = 0.25
                    Case "K"
                        ' The region test is case-insensitive under Option Compare Text. Any
                        ' region other than "Scotland" takes 0.25.
                        If strRegion = "Scotland" Then
                            RoofOnlyUValue = 0.2
                        Else
                            RoofOnlyUValue = 0.25
                        End If
                End Select
            End If
        ElseIf fThatchedPlusBJN = True Then
            If Contains("ABCD", strAgeBand) Then
                If fExtraInsulationDefaults = True Then
                    RoofOnlyUValue = Minimum(0.68, 2.3)
                Else
                    RoofOnlyUValue = 2.3
                End If
            Else
                Select Case strAgeBand
                    Case "E"
                        If fExtraInsulationDefaults = True Then
                            RoofOnlyUValue = Minimum(0.68, 1.5)
                        Else
                            RoofOnlyUValue = 1.5
                        End If
                    Case "F"
                        If fExtraInsulationDefaults = True Then
                            RoofOnlyUValue = Minimum(0.68, 0.8)
                        Else
                            RoofOnlyUValue = 0.8
                        End If
                    Case "G"
                        If fExtraInsulationDefaults = True Then
                            RoofOnlyUValue = Minimum(0.4, 0.5)
                        Else
                            RoofOnlyUValue = 0.5
                        End If
                    Case "H"
                        RoofOnlyUValue = 0.35
                    Case "I"
                        RoofOnlyUValue = 0.35
                    Case "J"
                        RoofOnlyUValue = TARGET_WALL_UVALUE
                    Case "K"
                        If strRegion = "Scotland" Then
                            RoofOnlyUValue = 0.2
                        Else
                            RoofOnlyUValue = 0.25
                        End If
                End Select
            End If

        ElseIf fThatchedPlusBW = True Then
            If Contains("ABCD", strAgeBand) Then
                RoofOnlyUValue = 0.35
            Else
                Select Case strAgeBand
                    Case "E"
                        RoofOnlyUValue = 0.35
                    Case "F"
                        RoofOnlyUValue = 0.35
                    Case "G"
                        RoofOnlyUValue = 0.35
                    Case "H"
                        RoofOnlyUValue = 0.35
                    Case "I"
                        RoofOnlyUValue = 0.35
                    Case "J"
                        RoofOnlyUValue = TARGET_WALL_UVALUE
                    Case "K"
                        If strRegion = "Scotland" Then
                            RoofOnlyUValue = 0.2
                        Else
                            RoofOnlyUValue = 0.25
                        End If
                End Select
            End If
        ElseIf fThatchedPlusBR = True Then
            ' Every band gives 0.25, except K in Scotland. Example: a thatched roof with rooms in
            ' roof, "All Elements", thickness s_NA, a "Ceiling" calculation and band K in Scotland
            ' gives fThatchedPlusBR and then 0.2.
            If Contains("ABCD", strAgeBand) Then
                RoofOnlyUValue = 0.25
            Else
                Select Case strAgeBand
                    Case "E"
                        RoofOnlyUValue = 0.25
                    Case "F"
                        RoofOnlyUValue = 0.25
                    Case "G"
                        RoofOnlyUValue = 0.25
                    Case "H"
                        RoofOnlyUValue = 0.25
                    Case "I"
                        RoofOnlyUValue = 0.25
                    Case "J"
                        RoofOnlyUValue = 0.25
                    Case "K"
                        If strRegion = "Scotland" Then
                            RoofOnlyUValue = 0.2
                        Else
                            RoofOnlyUValue = 0.25
                        End If
                End Select
            End If
        End If
        ' Whatever the chains left in RoofOnlyUValue is returned, including 0 when nothing
        ' matched.
        RDCalculateRoofUValue = RoofOnlyUValue

    End Function
    ''' <summary>
    ''' Returns dblRoofArea reduced by the area of each rooflight placed at strLocation. The roof
    ''' area passed in is changed only inside this method.
    ''' </summary>
    Public Function RDAdjustRoofArea(ByVal Reduced As RdSAP2009Data, ByVal Energy As SAP2009Calculations.SAP2009Data, ByVal dblRoofArea As Double, ByVal strLocation As String) As Double
        ' Rooflights are subtracted only for these two main window-area settings. For any other
        ' setting, the area is returned unchanged.
        If Reduced.WindowAreaMain = "Much Less than Typical" Or Reduced.WindowAreaMain = "Much Greater than Typical" Then
            ' Each of the twelve window slots is checked on its own, and its opening is read at
            ' the matching intWindowNIndex. Example: a 50 m² roof with rooflights 1 and 3 at this
            ' location, of 1.2 and 0.8 m², gives 48.0.
            If Reduced.WindowLocation1 = strLocation And Reduced.Rooflight1 = True Then
                dblRoofArea = dblRoofArea - Energy.Openings(intWindow1Index).Area
            End If
            If Reduced.WindowLocation2 = strLocation And Reduced.Rooflight2 = True Then
                dblRoofArea = dblRoofArea - Energy.Openings(intWindow2Index).Area
            End If
            If Reduced.WindowLocation3 = strLocation And Reduced.Rooflight3 = True Then
                dblRoofArea = dblRoofArea - Energy.Openings(intWindow3Index).Area
            End If
            If Reduced.WindowLocation4 = strLocation And Reduced.Rooflight4 = True Then
                dblRoofArea = dblRoofArea - Energy.Openings(intWindow4Index).Area
            End If
            If Reduced.WindowLocation5 = strLocation And Reduced.Rooflight5 = True Then
                dblRoofArea = dblRoofArea - Energy.Openings(intWindow5Index).Area
            End If
            If Reduced.WindowLocation6 = strLocation And Reduced.Rooflight6 = True Then
                dblRoofArea = dblRoofArea - Energy.Openings(intWindow6Index).Area
            End If
            If Reduced.WindowLocation7 = strLocation And Reduced.Rooflight7 = True Then
                dblRoofArea = dblRoofArea - Energy.Openings(intWindow7Index).Area
            End If
            If Reduced.WindowLocation8 = strLocation And Reduced.Rooflight8 = True Then
                dblRoofArea = dblRoofArea - Energy.Openings(intWindow8Index).Area
            End If
            If Reduced.WindowLocation9 = strLocation And Reduced.Rooflight9 = True Then
                dblRoofArea = dblRoofArea - Energy.Openings(intWindow9Index).Area
            End If
            If Reduced.WindowLocation10 = strLocation And Reduced.Rooflight10 = True Then
                dblRoofArea = dblRoofArea - Energy.Openings(intWindow10Index).Area
            End If
            If Reduced.WindowLocation11 = strLocation And Reduced.Rooflight11 = True Then
                dblRoofArea = dblRoofArea - Energy.Openings(intWindow11Index).Area
            End If
            If Reduced.WindowLocation12 = strLocation And Reduced.Rooflight12 = True Then
                dblRoofArea = dblRoofArea - Energy.Openings(intWindow12Index).Area
            End If
        End If
        ' Nothing limits the result at zero, so rooflight areas larger than the roof give a
        ' negative value.
        Return dblRoofArea
    End Function
#End Region

End Class
