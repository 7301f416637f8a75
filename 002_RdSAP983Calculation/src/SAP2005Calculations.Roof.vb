' Derives a roof or ceiling U-value from the roof construction, insulation type, thickness, age
' band and region, and trims a roof area by the rooflights placed on it. RDCalculateRoofUValue
' works in two passes. An ElseIf chain first turns the inputs into one case flag. A second chain
' then maps that flag to a fixed table keyed by thickness or age band. RDAdjustRoofArea does not
' call it and reads only window fields of the two data objects passed in. Option Compare Text
' makes every string = and <> in the file ignore case, so "flat" matches "Flat" and "12MM" matches
' "12mm".
Option Compare Text

Imports System.Math

Partial Public Class SAP2005Calculations
    Inherits SQLInterface


#Region "Roof calculations"

    ''' <summary>
    ''' Returns 0 when the roof is "Another Dwelling Above", or when no branch of the first chain
    ''' matches (for instance a flat roof with no insulation and rooms in roof), because
    ''' dblCeilingRoofUValue starts at 0 and nothing assigns it. strCalculationType matters in three
    ''' ways: "Ceiling" enables the age-band cap in tables 03 and 04; any other value sends
    ''' rooms-in-roof cases to tables 08 or 10; "Wall" can raise fRoofWallIns.
    ''' </summary>
    Public Function RDCalculateRoofUValue(ByVal fRoomsInRoof As Boolean, ByVal strCalculationType As String, ByVal strRoofConstruction As String, ByVal strRoofInsulationType As String, ByVal strRoofInsulationThickness As String, ByVal strAgeBand As String, ByVal strRegion As String, ByVal fExtraInsulation As Boolean) As Double


        ' This function returns the U-Value of the roof or ceiling
        ' It takes the elements as arguments and returns a double

        Dim fRoofIns00 As Boolean = False   ' No Insulation at ceiling only
        Dim fRoofIns01 As Boolean = False   ' No Insulation at rafter level
        ' Marks a flat roof with no insulation and no rooms in roof, which the second chain maps
        ' to 2.3.
        Dim fRoofIns01a As Boolean = False
        Dim fRoofIns02 As Boolean = False   ' No Insulation at ceiling level in rooms in roof
        Dim fRoofIns03 As Boolean = False   ' Pitched with insulation at ceiling only
        Dim fRoofIns04 As Boolean = False   ' Pitched with insulation at ceiling only
        Dim fRoofIns05 As Boolean = False
        Dim fRoofIns06 As Boolean = False   ' Pitched with insulation at rafter level
        Dim fRoofIns07 As Boolean = False
        Dim fRoofIns08 As Boolean = False
        Dim fRoofIns09 As Boolean = False
        Dim fRoofIns10 As Boolean = False   ' Pitched construction with roof rooms
        ' Set independently of the case flags and read only inside table 08, where it lowers the
        ' early age bands to 0.68.
        Dim fRoofWallIns As Boolean = False ' Pitched construction with roof rooms

        ' Result accumulator; an unlisted thickness or age band leaves it at 0, and that 0 is what
        ' the caller receives.
        Dim dblCeilingRoofUValue As Double = 0   ' Ceiling of Roof U-Value
        ' Age-band cap used only by tables 03 and 04 for the Ceiling calculation; 0 means no band
        ' matched, and the cap is then skipped.
        Dim dblRoofInsAse As Double = 0          ' Rafter level insulation U-Value


        'We have two layers of insulation to calculate
        'The age band insulation where we have a U-Value 
        'The thickness of roof insulation to be appled

        If strRoofConstruction = "Pitched (Slates or Tiles)" And strRoofInsulationType = "None" Then

            ' Tiled or slated with no insulation is tested first, so it applies whether or not
            ' there are rooms in roof.
            fRoofIns00 = True

        ElseIf (fRoomsInRoof = False) And (strRoofConstruction = "Pitched (Thatched)" And strRoofInsulationType = "None") Then

            fRoofIns01 = True

        ElseIf (fRoomsInRoof = False) And (strRoofConstruction = "Flat" And strRoofInsulationType = "None") Then

            fRoofIns01a = True

        ElseIf (fRoomsInRoof = True) And (strRoofConstruction = "Pitched (Thatched)" And strRoofInsulationType = "None") Then

            fRoofIns02 = True

        ElseIf (fRoomsInRoof = True) And (strRoofConstruction = "Pitched (Slates or Tiles)" And (strRoofInsulationType = "Flat Ceiling Only" Or strRoofInsulationType = "All Elements") And (strRoofInsulationThickness <> "Unknown")) Then

            ' Rooms in roof with ceiling or all-elements insulation of known thickness: only the
            ' Ceiling calculation reaches thickness table 03, except all-elements with thickness
            ' s_NA. Those cases and every other calculation type use age-band table 08.
            If strCalculationType = "Ceiling" Then
                If (strRoofInsulationType = "All Elements" And strRoofInsulationThickness = s_NA) Then
                    fRoofIns08 = True
                Else
                    fRoofIns03 = True
                End If
            Else
                fRoofIns08 = True
            End If

        ElseIf (fRoomsInRoof = False) And (strRoofConstruction = "Pitched (Slates or Tiles)" And strRoofInsulationType = "Between Joists" And (strRoofInsulationThickness <> "Unknown")) Then

            ' Without rooms in roof, joist insulation of known thickness uses table 03 for any
            ' calculation type, so the cap there applies only when strCalculationType is Ceiling.
            fRoofIns03 = True

        ElseIf (fRoomsInRoof = True) And (strRoofConstruction = "Pitched (Thatched)" And (strRoofInsulationType = "Flat Ceiling Only" Or strRoofInsulationType = "All Elements") And (strRoofInsulationThickness <> "Unknown")) Then

            ' Thatched counterpart of the split above: thickness table 04 for Ceiling, otherwise
            ' table 10, which is almost flat.
            If strCalculationType = "Ceiling" Then
                If strRoofInsulationType = "All Elements" And strRoofInsulationThickness = s_NA Then
                    fRoofIns10 = True
                Else
                    fRoofIns04 = True
                End If
            Else
                fRoofIns10 = True
            End If

        ElseIf (fRoomsInRoof = False) And (strRoofConstruction = "Pitched (Thatched)" And strRoofInsulationType = "Between Joists" And (strRoofInsulationThickness <> "Unknown")) Then

            fRoofIns04 = True

        ElseIf (fRoomsInRoof = False) And (strRoofConstruction = "Pitched (Slates or Tiles)" And strRoofInsulationType = "Between Joists" And strRoofInsulationThickness = "Unknown") Then

            ' Unknown thickness here, or unknown insulation type in the next branch, falls back to
            ' age-band table 05 because no thickness can be looked up.
            fRoofIns05 = True

        ElseIf (fRoomsInRoof = False) And (strRoofConstruction = "Pitched (Slates or Tiles)" And strRoofInsulationType = "Unknown") Then

            fRoofIns05 = True

        ElseIf (fRoomsInRoof = False) And (strRoofConstruction = "Pitched (Slates or Tiles)" And strRoofInsulationType = "Between Rafters") Then

            ' Rafter insulation on a tiled roof without rooms uses table 06 whatever the thickness
            ' string says.
            fRoofIns06 = True

        ElseIf (fRoomsInRoof = False) And (strRoofConstruction = "Flat" And strRoofInsulationType <> "None") Then

            ' Any insulation type other than None on a flat roof without rooms reaches table 07;
            ' thickness is not tested.
            fRoofIns07 = True

        ElseIf (fRoomsInRoof = True) And (strRoofConstruction = "Pitched (Slates or Tiles)" And strRoofInsulationType = "Unknown") Then

            ' Rooms in roof with unknown insulation type reaches table 08 for every calculation
            ' type.
            fRoofIns08 = True

        ElseIf (fRoomsInRoof = False) And (strRoofConstruction = "Pitched (Thatched)" And strRoofInsulationType = "Between Joists" And strRoofInsulationThickness = "Unknown") Then

            ' Thatched roofs without rooms that lack a known joist thickness share table 09:
            ' unknown thickness, unknown type, or rafter insulation.
            fRoofIns09 = True

        ElseIf (fRoomsInRoof = False) And (strRoofConstruction = "Pitched (Thatched)" And strRoofInsulationType = "Unknown") Then

            fRoofIns09 = True

        ElseIf (fRoomsInRoof = False) And (strRoofConstruction = "Pitched (Thatched)" And strRoofInsulationType = "Between Rafters") Then

            fRoofIns09 = True

        ElseIf (fRoomsInRoof = True) And (strRoofConstruction = "Pitched (Thatched)" And strRoofInsulationType = "Unknown") Then

            fRoofIns10 = True

        End If

        'set flag for catering for rooms in roof for the 'all elsewhere' insulation

        If fRoomsInRoof = True And strCalculationType = "Wall" And strRoofInsulationType = "All Elements" Then fRoofWallIns = True

        ' Now we have two components
        ' The ceiling of roof structure
        ' The thickness of insulation to be applied 
        ' Time to consider this:

        If strRoofConstruction = "Another Dwelling Above" Then

            ' Tested before any flag, so a dwelling above yields 0. No case flag can be set for
            ' this construction anyway, since each branch above tests a pitched or flat roof.
            dblCeilingRoofUValue = 0

        ElseIf fRoofIns00 Then

            dblCeilingRoofUValue = 2.3

        ElseIf fRoofIns01 Then

            dblCeilingRoofUValue = 0.35

        ElseIf fRoofIns01a Then

            dblCeilingRoofUValue = 2.3

        ElseIf fRoofIns02 Then

            dblCeilingRoofUValue = 0.25

        ElseIf fRoofIns03 Then

            ' pitched with 1st and second layer of insulation

            If strRoofInsulationThickness = "12mm" Then
                ' Tiled thickness table: thicker insulation gives a lower value, 250mm uses
                ' REFERENCE_ROOF_UVALUE, and an unlisted thickness leaves 0.
                dblCeilingRoofUValue = 1.5
            ElseIf strRoofInsulationThickness = "25mm" Then
                dblCeilingRoofUValue = 1.0
            ElseIf strRoofInsulationThickness = "50mm" Then
                dblCeilingRoofUValue = 0.68
            ElseIf strRoofInsulationThickness = "75mm" Then
                dblCeilingRoofUValue = 0.5
            ElseIf strRoofInsulationThickness = "100mm" Then
                dblCeilingRoofUValue = 0.4
            ElseIf strRoofInsulationThickness = "150mm" Then
                dblCeilingRoofUValue = 0.29
            ElseIf strRoofInsulationThickness = "200mm" Then
                dblCeilingRoofUValue = 0.2
            ElseIf strRoofInsulationThickness = "250mm" Then
                dblCeilingRoofUValue = REFERENCE_ROOF_UVALUE
            ElseIf strRoofInsulationThickness = "300mm" Then
                dblCeilingRoofUValue = 0.13
            End If

            'OK Take only the lower U-Value where its for the ceiling and insulation in the attic space
            If strCalculationType = "Ceiling" Then
                ' For Ceiling, the age band gives a cap. For example, 12mm gives 1.5 and band G
                ' gives 0.5, so the line below returns 0.5; 100mm (0.4) against band F (0.8) keeps
                ' 0.4.
                If Contains("ABCD", strAgeBand) Then
                    dblRoofInsAse = 2.3
                ElseIf strAgeBand = "E" Then
                    dblRoofInsAse = 1.5
                ElseIf strAgeBand = "F" Then
                    dblRoofInsAse = 0.8
                ElseIf strAgeBand = "G" Then
                    dblRoofInsAse = 0.5
                ElseIf strAgeBand = "H" Then
                    dblRoofInsAse = 0.35
                ElseIf strAgeBand = "I" Then
                    dblRoofInsAse = 0.35
                ElseIf strAgeBand = "J" Then
                    dblRoofInsAse = 0.3
                ElseIf strAgeBand = "K" Then
                    ' Band K is the only band that depends on strRegion: 0.2 for Scotland and 0.25
                    ' elsewhere. The same split recurs in tables 04, 07, 08, 09 and 10.
                    If strRegion = "Scotland" Then
                        dblRoofInsAse = 0.2
                    Else
                        dblRoofInsAse = 0.25
                    End If
                End If

                ' Takes the lower of the two only when a band matched. An unmatched band leaves
                ' dblRoofInsAse at 0 and the thickness value stands. A 0 from an unlisted
                ' thickness is never raised, because 0 is not greater than the cap.
                If dblCeilingRoofUValue > dblRoofInsAse And dblRoofInsAse > 0 Then dblCeilingRoofUValue = dblRoofInsAse

            End If

            '=============================================

        ElseIf fRoofIns04 Then


            ' Thatched thickness table. Values start well below the tiled ones, with 150mm at
            ' REFERENCE_ROOF_UVALUE; an unlisted thickness leaves 0.
            If strRoofInsulationThickness = "12mm" Then
                dblCeilingRoofUValue = 0.32
            ElseIf strRoofInsulationThickness = "25mm" Then
                dblCeilingRoofUValue = 0.3
            ElseIf strRoofInsulationThickness = "50mm" Then
                dblCeilingRoofUValue = 0.25
            ElseIf strRoofInsulationThickness = "75mm" Then
                dblCeilingRoofUValue = 0.22
            ElseIf strRoofInsulationThickness = "100mm" Then
                dblCeilingRoofUValue = 0.2
            ElseIf strRoofInsulationThickness = "150mm" Then
                dblCeilingRoofUValue = REFERENCE_ROOF_UVALUE
            ElseIf strRoofInsulationThickness = "200mm" Then
                dblCeilingRoofUValue = 0.13
            ElseIf strRoofInsulationThickness = "250mm" Then
                dblCeilingRoofUValue = 0.11
            ElseIf strRoofInsulationThickness = "300mm" Then
                dblCeilingRoofUValue = 0.1
            End If


            'Take only the lower U-value where its for the ceiling and insulation in the attic space

            If strCalculationType = "Ceiling" Then
                ' Every band caps at 0.25 except K in Scotland at 0.2. For Ceiling, 12mm (0.32) in
                ' band E becomes 0.25, while 300mm (0.1) stays 0.1.
                If Contains("ABCD", strAgeBand) Then
                    dblRoofInsAse = 0.25
                ElseIf strAgeBand = "E" Then
                    dblRoofInsAse = 0.25
                ElseIf strAgeBand = "F" Then
                    dblRoofInsAse = 0.25
                ElseIf strAgeBand = "G" Then
                    dblRoofInsAse = 0.25
                ElseIf strAgeBand = "H" Then
                    dblRoofInsAse = 0.25
                ElseIf strAgeBand = "I" Then
                    dblRoofInsAse = 0.25
                ElseIf strAgeBand = "J" Then
                    dblRoofInsAse = 0.25
                ElseIf strAgeBand = "K" Then
                    If strRegion = "Scotland" Then
                        dblRoofInsAse = 0.2
                    Else
                        dblRoofInsAse = 0.25
                    End If
                End If

                If dblCeilingRoofUValue > dblRoofInsAse And dblRoofInsAse > 0 Then dblCeilingRoofUValue = dblRoofInsAse

            End If

        ElseIf fRoofIns05 Then

            ' Between Joists
            ' Roof U-Value is the thickness with age band applied
            If Contains("ABCD", strAgeBand) Then
                ' The bands matched by Contains("ABCD", strAgeBand), and band E, drop to 0.68 when
                ' fExtraInsulation is set. From band F on, the flag has no effect. Without it,
                ' band E gives 1.5. An unlisted band leaves 0.
                If fExtraInsulation Then
                    dblCeilingRoofUValue = 0.68
                Else
                    dblCeilingRoofUValue = 2.3
                End If
            ElseIf strAgeBand = "E" Then
                If fExtraInsulation Then
                    dblCeilingRoofUValue = 0.68
                Else
                    dblCeilingRoofUValue = 1.5
                End If
            ElseIf strAgeBand = "F" Then
                dblCeilingRoofUValue = 0.68
            ElseIf strAgeBand = "G" Then
                dblCeilingRoofUValue = 0.4
            ElseIf strAgeBand = "H" Then
                dblCeilingRoofUValue = 0.29
            ElseIf strAgeBand = "I" Then
                dblCeilingRoofUValue = 0.26
            ElseIf strAgeBand = "J" Then
                dblCeilingRoofUValue = REFERENCE_ROOF_UVALUE
            ElseIf strAgeBand = "K" Then
                dblCeilingRoofUValue = REFERENCE_ROOF_UVALUE
            End If

        ElseIf fRoofIns06 Then

            ' Roof U-Value is the thickness with age band applied
            If Contains("ABCD", strAgeBand) Then
                ' Same extra-insulation rule as table 05; rafter values differ from band H onward,
                ' with J and K both at 0.2 and no region split.
                If fExtraInsulation Then
                    dblCeilingRoofUValue = 0.68
                Else
                    dblCeilingRoofUValue = 2.3
                End If
            ElseIf strAgeBand = "E" Then
                If fExtraInsulation Then
                    dblCeilingRoofUValue = 0.68
                Else
                    dblCeilingRoofUValue = 1.5
                End If
            ElseIf strAgeBand = "F" Then
                dblCeilingRoofUValue = 0.68
            ElseIf strAgeBand = "G" Then
                dblCeilingRoofUValue = 0.4
            ElseIf strAgeBand = "H" Then
                dblCeilingRoofUValue = 0.35
            ElseIf strAgeBand = "I" Then
                dblCeilingRoofUValue = 0.35
            ElseIf strAgeBand = "J" Then
                dblCeilingRoofUValue = 0.2
            ElseIf strAgeBand = "K" Then
                dblCeilingRoofUValue = 0.2
            End If

        ElseIf fRoofIns07 Then

            ' Roof U-Value is the thickness with age band applied
            If Contains("ABCD", strAgeBand) Then
                ' Same extra-insulation rule for flat roofs. J gives 0.25 and K splits by region.
                If fExtraInsulation Then
                    dblCeilingRoofUValue = 0.68
                Else
                    dblCeilingRoofUValue = 2.3
                End If
            ElseIf strAgeBand = "E" Then
                If fExtraInsulation Then
                    dblCeilingRoofUValue = 0.68
                Else
                    dblCeilingRoofUValue = 1.5
                End If
            ElseIf strAgeBand = "F" Then
                dblCeilingRoofUValue = 0.68
            ElseIf strAgeBand = "G" Then
                dblCeilingRoofUValue = 0.4
            ElseIf strAgeBand = "H" Then
                dblCeilingRoofUValue = 0.35
            ElseIf strAgeBand = "I" Then
                dblCeilingRoofUValue = 0.35
            ElseIf strAgeBand = "J" Then
                dblCeilingRoofUValue = 0.25
            ElseIf strAgeBand = "K" Then
                If strRegion = "Scotland" Then
                    dblCeilingRoofUValue = 0.2
                Else
                    dblCeilingRoofUValue = 0.25
                End If
            End If


        ElseIf fRoofIns08 Then

            ' Roof U-Value is the thickness with age band applied
            If Contains("ABCD", strAgeBand) Then
                ' Here the 0.68 override comes from fRoofWallIns, not fExtraInsulation, and also
                ' covers band F. For example, a Wall calculation on a tiled roof with rooms,
                ' all-elements insulation and band F gives 0.68 instead of 0.8.
                If fRoofWallIns Then
                    dblCeilingRoofUValue = 0.68
                Else
                    dblCeilingRoofUValue = 2.3
                End If
            ElseIf strAgeBand = "E" Then
                If fRoofWallIns Then
                    dblCeilingRoofUValue = 0.68
                Else
                    dblCeilingRoofUValue = 1.5
                End If
            ElseIf strAgeBand = "F" Then
                If fRoofWallIns Then
                    dblCeilingRoofUValue = 0.68
                Else
                    dblCeilingRoofUValue = 0.8
                End If
            ElseIf strAgeBand = "G" Then
                dblCeilingRoofUValue = 0.5
            ElseIf strAgeBand = "H" Then
                dblCeilingRoofUValue = 0.35
            ElseIf strAgeBand = "I" Then
                dblCeilingRoofUValue = 0.35
            ElseIf strAgeBand = "J" Then
                dblCeilingRoofUValue = 0.3
            ElseIf strAgeBand = "K" Then
                If strRegion = "Scotland" Then
                    dblCeilingRoofUValue = 0.2
                Else
                    dblCeilingRoofUValue = 0.25
                End If
            End If


        ElseIf fRoofIns09 Then

            ' Roof U-Value is the thickness with age band applied
            If Contains("ABCD", strAgeBand) Then
                ' Thatched roofs without rooms give 0.35 up to band I, then 0.3 for J and the
                ' region split for K; fExtraInsulation is not used.
                dblCeilingRoofUValue = 0.35
            ElseIf strAgeBand = "E" Then
                dblCeilingRoofUValue = 0.35
            ElseIf strAgeBand = "F" Then
                dblCeilingRoofUValue = 0.35
            ElseIf strAgeBand = "G" Then
                dblCeilingRoofUValue = 0.35
            ElseIf strAgeBand = "H" Then
                dblCeilingRoofUValue = 0.35
            ElseIf strAgeBand = "I" Then
                dblCeilingRoofUValue = 0.35
            ElseIf strAgeBand = "J" Then
                dblCeilingRoofUValue = 0.3
            ElseIf strAgeBand = "K" Then
                If strRegion = "Scotland" Then
                    dblCeilingRoofUValue = 0.2
                Else
                    dblCeilingRoofUValue = 0.25
                End If
            End If

        ElseIf fRoofIns10 Then

            ' Pitched construction with roof rooms
            ' Roof U-Value is the thickness with age band applied
            If Contains("ABCD", strAgeBand) Then
                ' Rooms in a thatched roof give 0.25 for every band except K in Scotland at 0.2.
                dblCeilingRoofUValue = 0.25
            ElseIf strAgeBand = "E" Then
                dblCeilingRoofUValue = 0.25
            ElseIf strAgeBand = "F" Then
                dblCeilingRoofUValue = 0.25
            ElseIf strAgeBand = "G" Then
                dblCeilingRoofUValue = 0.25
            ElseIf strAgeBand = "H" Then
                dblCeilingRoofUValue = 0.25
            ElseIf strAgeBand = "I" Then
                dblCeilingRoofUValue = 0.25
            ElseIf strAgeBand = "J" Then
                dblCeilingRoofUValue = 0.25
            ElseIf strAgeBand = "K" Then
                If strRegion = "Scotland" Then
                    dblCeilingRoofUValue = 0.2
                Else
                    dblCeilingRoofUValue = 0.25
                End If
            End If

        End If


        ' Assigning to the function name sets the return value; a path that set no case flag
        ' returns the initial 0.
        RDCalculateRoofUValue = dblCeilingRoofUValue

        'Returns U-Value of ceiling insulation 
    End Function
    ''' <summary>
    ''' Subtracts from dblRoofArea the area of each of the twelve window types that is a rooflight
    ''' at strLocation. This happens only when the main window area is much less or much greater
    ''' than typical; otherwise the area comes back unchanged. The parameter is ByVal, so only the
    ''' returned value carries the change.
    ''' </summary>
    Public Function RDAdjustRoofArea(Reduced As SAP2005DataReduced, Energy As SAP2005Data, dblRoofArea As Double, strLocation As String) As Double

        ' With Option Compare Text, both descriptions match regardless of case.
        If Reduced.WindowAreaMain = "Much Less than Typical" Or Reduced.WindowAreaMain = "Much Greater than Typical" Then
            ' Each line pairs location, rooflight flag and area by the same index. For example, a
            ' roof area of 50 with types 1 and 3 as rooflights at this location, of 1.2 and 0.8,
            ' returns 48.0.
            If Reduced.WindowLocation1 = strLocation And Reduced.Rooflight1 Then dblRoofArea -= Energy.WindowType1Area
            If Reduced.WindowLocation2 = strLocation And Reduced.Rooflight2 Then dblRoofArea -= Energy.WindowType2Area
            If Reduced.WindowLocation3 = strLocation And Reduced.Rooflight3 Then dblRoofArea -= Energy.WindowType3Area
            If Reduced.WindowLocation4 = strLocation And Reduced.Rooflight4 Then dblRoofArea -= Energy.WindowType4Area
            If Reduced.WindowLocation5 = strLocation And Reduced.Rooflight5 Then dblRoofArea -= Energy.WindowType5Area
            If Reduced.WindowLocation6 = strLocation And Reduced.Rooflight6 Then dblRoofArea -= Energy.WindowType6Area
            If Reduced.WindowLocation7 = strLocation And Reduced.Rooflight7 Then dblRoofArea -= Energy.WindowType7Area
            If Reduced.WindowLocation8 = strLocation And Reduced.Rooflight8 Then dblRoofArea -= Energy.WindowType8Area
            If Reduced.WindowLocation9 = strLocation And Reduced.Rooflight9 Then dblRoofArea -= Energy.WindowType9Area
            If Reduced.WindowLocation10 = strLocation And Reduced.Rooflight10 Then dblRoofArea -= Energy.WindowType10Area
            If Reduced.WindowLocation11 = strLocation And Reduced.Rooflight11 Then dblRoofArea -= Energy.WindowType11Area
            If Reduced.WindowLocation12 = strLocation And Reduced.Rooflight12 Then dblRoofArea -= Energy.WindowType12Area
        End If
        ' Returns the reduced area, or the area unchanged when no window type matched.
        Return dblRoofArea

    End Function


#End Region


End Class
