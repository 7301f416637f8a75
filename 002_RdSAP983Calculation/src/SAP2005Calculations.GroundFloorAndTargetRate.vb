Option Compare Text
Option Strict On

Imports System.Data.SqlClient

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' Always returns True. Any ByRef output not assigned on a path keeps the caller's value,
    ''' except the three floor flags, which are reset first.
    ''' </summary>
    Public Function RDCalculateGroundFloorValues(strBlockFloorType As String, ByVal strRegion As String, ByVal strAgeBand As String, ByVal strGroundFloorConstructionRDSAP As String, ByVal strGroundFloorInsulationRDSAP As String, ByRef strGroundFloorInsulationType As String, ByRef strGroundFloorInsulationThickness As String, _
                                        ByRef dblGroundFloorPerimeter As Double, ByRef dblGroundFloorUValue As Double, Optional ByRef fWoodenFloorPresent As Boolean = False, Optional ByRef fWoodenFloorSealed As Boolean = False, Optional ByRef fSuspendedFloorPresent As Boolean = False) As Boolean
        ' Reset first so that branches which set no flag report False rather than a value left
        ' over from the caller.
        fWoodenFloorPresent = False
        fWoodenFloorSealed = False
        fSuspendedFloorPresent = False

        ' Option Compare Text makes these string tests case-insensitive.
        If strBlockFloorType = "Conservatory" Then
            ' Conservatory floors take no heat-loss figure here, and the insulation outputs get
            ' fixed text rather than an age-band value.
            strGroundFloorInsulationType = "None"
            strGroundFloorInsulationThickness = "N/A"
            dblGroundFloorUValue = 0
        ElseIf strBlockFloorType = "Above Heated Space" Then
            ' Heat passes into the heated space below, so the U-value is 0 whatever the age band,
            ' region or retro-fit answer.
            strGroundFloorInsulationType = "No heat loss through floor"
            strGroundFloorInsulationThickness = "N/A"
            dblGroundFloorUValue = 0
        ElseIf strBlockFloorType = "Above Partially Heated Space" Then
            ' Fixed 0.7 for every age band; the construction and retro-fit inputs are not read on
            ' this path.
            strGroundFloorInsulationType = "U-Value"
            strGroundFloorInsulationThickness = "N/A"
            dblGroundFloorUValue = 0.7
        ElseIf strBlockFloorType = "Above Unheated Space" Or strBlockFloorType = "Fully Exposed" Then
            ' These floors get their U-value directly from the age band below, so no insulation
            ' thickness is chosen.
            strGroundFloorInsulationType = "U-Value"
            strGroundFloorInsulationThickness = "N/A"
            ' Bands J and K below ignore the retro-fit answer. An age band matching none of these
            ' tests leaves the caller's U-value unchanged.
            If Contains("ABCDEFG", strAgeBand) Then
                If strGroundFloorInsulationRDSAP = "Retro Fitted" Then
                    ' A retro-fitted floor gets 0.5 in both A–G and H–I; only the unfitted value
                    ' differs, 1.2 against 0.51.
                    dblGroundFloorUValue = 0.5
                Else
                    dblGroundFloorUValue = 1.2
                End If
            ElseIf Contains("HI", strAgeBand) Then
                If strGroundFloorInsulationRDSAP = "Retro Fitted" Then
                    dblGroundFloorUValue = 0.5
                Else
                    dblGroundFloorUValue = 0.51
                End If
            ElseIf strAgeBand = "J" Then
                ' Bands J and K take fixed values whatever the retro-fit answer.
                dblGroundFloorUValue = 0.25
            ElseIf strAgeBand = "K" Then
                dblGroundFloorUValue = 0.22
            End If
        Else
            ' Construction only sets the three flags; the insulation type and thickness below
            ' depend on age band, region and retro-fit alone.
            If strGroundFloorConstructionRDSAP = "Suspended Timber" Then
                fWoodenFloorPresent = True
                ' Timber floors count as sealed only in bands F to K, so a band A–E timber floor
                ' reports present but unsealed.
                If Contains("FGHIJK", strAgeBand) Then
                    fWoodenFloorSealed = True
                End If
            ElseIf strGroundFloorConstructionRDSAP = "Suspended Not Timber" Then
                ' A suspended non-timber floor sets only this flag; both wooden floor flags stay
                ' False.
                fSuspendedFloorPresent = True
            End If

            ' Unknown construction in these bands also sets the wooden floor flag, on top of any
            ' flag set above.
            If Contains("AB", strAgeBand) Then
                ' Outside bands A and B, "Unknown" construction sets no flag at all.
                If strGroundFloorConstructionRDSAP = "Unknown" Then
                    fWoodenFloorPresent = True
                End If
                If strGroundFloorInsulationRDSAP = "Retro Fitted" Then
                    strGroundFloorInsulationType = "Mineral fibre slab"
                    strGroundFloorInsulationThickness = "50mm"
                Else
                    strGroundFloorInsulationType = "None"
                    strGroundFloorInsulationThickness = "N/A"
                End If
            ElseIf Contains("CDEFG", strAgeBand) Then
                ' Same outcome as bands A and B, but without the unknown-construction rule.
                If strGroundFloorInsulationRDSAP = "Retro Fitted" Then
                    strGroundFloorInsulationType = "Mineral fibre slab"
                    strGroundFloorInsulationThickness = "50mm"
                Else
                    strGroundFloorInsulationType = "None"
                    strGroundFloorInsulationThickness = "N/A"
                End If
            ElseIf strAgeBand = "H" Then
                If strGroundFloorInsulationRDSAP = "Retro Fitted" Then
                    strGroundFloorInsulationType = "Mineral fibre slab"
                    strGroundFloorInsulationThickness = "50mm"
                Else
                    If strRegion = "England and Wales" Then
                        strGroundFloorInsulationType = "None"
                        strGroundFloorInsulationThickness = "N/A"
                    Else
                        strGroundFloorInsulationType = "Mineral fibre slab"
                        strGroundFloorInsulationThickness = "25mm"
                    End If
                End If
            ElseIf strAgeBand = "I" Then
                If strGroundFloorInsulationRDSAP = "Retro Fitted" Then
                    strGroundFloorInsulationType = "Mineral fibre slab"
                    strGroundFloorInsulationThickness = "50mm"
                Else
                    If strRegion = "England and Wales" Then
                        strGroundFloorInsulationType = "Mineral fibre slab"
                        strGroundFloorInsulationThickness = "25mm"
                    Else
                        strGroundFloorInsulationType = "Mineral fibre slab"
                        strGroundFloorInsulationThickness = "50mm"
                    End If
                End If
            ElseIf strAgeBand = "J" Then
                ' Bands J and K ignore both the region and the retro-fit answer.
                strGroundFloorInsulationType = "Mineral fibre slab"
                strGroundFloorInsulationThickness = "75mm"
            ElseIf strAgeBand = "K" Then
                strGroundFloorInsulationType = "Mineral fibre slab"
                strGroundFloorInsulationThickness = "100mm"
            End If

            ' Ground floors always get 0 here, whatever insulation was chosen above.
            dblGroundFloorUValue = 0
        End If

        ' The result carries no information; a caller cannot tell from it whether the floor type
        ' or age band matched any branch.
        Return True
    End Function

    ''' <summary>
    ''' True only for the four database boiler sources, the same set that GetMainHeatingEnergyBand
    ''' gives fixed responsiveness factors. The list source and a declared value return False.
    ''' </summary>
    Public Function IsBoilerEfficiencySourceDatabase(ByVal strBoilerSelect As String) As Boolean
        ' Or evaluates all four comparisons, but only one needs to match.
        Return (strBoilerSelect = BOILER_SOURCE_DATABASE_GAS) Or (strBoilerSelect = BOILER_SOURCE_DATABASE_SOLID_FUEL) Or (strBoilerSelect = BOILER_SOURCE_DATABASE_COOKER) Or (strBoilerSelect = BOILER_SOURCE_DATABASE_COGEN)
    End Function

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Public Function SetTargetEmissionRate(ByVal dblValue As Double) As Boolean
        ' The value is kept in a class field and read back by GetTargetEmissionRate and
        ' GetTargetEmissionText. No range check is made, so a negative value can be stored.
        dblTargetEmissionRate = dblValue
        Return True
    End Function

    Public Function GetTargetEmissionRate() As Double
        ' Returns the last value passed to SetTargetEmissionRate, or the field's initial value if
        ' none was set.
        Return dblTargetEmissionRate
    End Function

    Public Function GetTargetEmissionText() As String
        ' A negative rate means there is no target. Example: -1 gives "N/A", while 0 is still
        ' formatted as "0".
        If GetTargetEmissionRate() < 0 Then
            Return "N/A"
        End If

        ' CStr formats with the current culture, so the decimal separator can differ between
        ' machines.
        Return CStr(GetTargetEmissionRate())
    End Function

End Class
