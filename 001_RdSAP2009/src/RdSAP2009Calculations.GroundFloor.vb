' Derives the floor type label, insulation thickness and U-value of a dwelling's ground floor from
' its RdSAP survey answers, with Option Compare Text making every string equality below ignore
' case. The floor type is settled first from construction and age band, because the conservatory
' and ground-contact branches later test it for "Suspended". Floors over exposed, unheated,
' partially heated or dwelling space take fixed U-values, while conservatory and ground-contact
' floors pass the insulation flag, thickness, dimensions and suspended flag to
' CalculateGroundFloorUValue.
Option Compare Text

Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs
    ''' <summary>
    ''' Results go back through the ByRef arguments; a branch that does not assign one of them
    ''' leaves the caller's value in place.
    ''' </summary>
    Public Sub RDCalculateGroundFloorValues(ByVal strRegion As String, ByVal strAgeBand As String, ByVal strGroundFloorTypeRDSAP As String, ByVal strGroundFloorConstructionRDSAP As String, ByVal strGroundFloorInsulationRDSAP As String, ByRef strGroundFloorInsulationThickness As String, ByVal dblGroundFloorArea As Double, ByVal dblGroundFloorPerimeter As Double, ByVal dblGroundFloorWallThickness As Double, ByRef dblGroundFloorUValue As Double, ByRef strFloorType As String)
        ' Starts False so conservatories, and bands with no insulation entry, reach the U-value
        ' calculation as uninsulated.
        Dim blnInsulationGroup As Boolean = False
        Dim blnIsSuspendedGroundFloor As Boolean
        Dim blnContains As Boolean

        ' Timber floors from band F onward are labelled sealed and earlier ones unsealed; any
        ' other construction text falls to "Other floor type".
        If strGroundFloorConstructionRDSAP = "Suspended Timber" Then
            blnContains = Contains("FGHIJK", strAgeBand)
            If blnContains = True Then
                strFloorType = "Suspended wooden floor - sealed"
            Else
                strFloorType = "Suspended wooden floor - unsealed"
            End If
        ElseIf strGroundFloorConstructionRDSAP = "Suspended Not Timber" Then
            strFloorType = "Suspended floor"
        Else
            strFloorType = "Other floor type"
        End If

        ' A conservatory floor counts as uninsulated whatever its age band or insulation answer.
        If strGroundFloorTypeRDSAP = "Conservatory" Then
            blnInsulationGroup = False
            strGroundFloorInsulationThickness = s_NA

            'Calculate the ground floor u-value
            blnIsSuspendedGroundFloor = Contains(strFloorType, "Suspended")
            ' CStr turns the Boolean flag into "True" or "False" for the called routine.
            dblGroundFloorUValue = CalculateGroundFloorUValue(CStr(blnInsulationGroup), strGroundFloorInsulationThickness, dblGroundFloorArea, dblGroundFloorPerimeter, blnIsSuspendedGroundFloor, dblGroundFloorWallThickness)
        ElseIf strGroundFloorTypeRDSAP = "Above Unheated Space" Or strGroundFloorTypeRDSAP = "Fully Exposed" Then
            ' Floors over unheated space or open air take fixed values: bands A to G give 1.2, or
            ' 0.5 if retro fitted.
            blnContains = Contains("ABCDEFG", strAgeBand)
            If blnContains = True Then
                If strGroundFloorInsulationRDSAP = "Retro Fitted" Then
                    dblGroundFloorUValue = 0.5
                Else
                    dblGroundFloorUValue = 1.2
                End If
            Else
                blnContains = Contains("HI", strAgeBand)
                If blnContains = True Then
                    If strGroundFloorInsulationRDSAP = "Retro Fitted" Then
                        dblGroundFloorUValue = 0.5
                    Else
                        dblGroundFloorUValue = 0.51
                    End If
                Else
                    If strAgeBand = "J" Then
                        dblGroundFloorUValue = 0.25
                    ElseIf strAgeBand = "K" Then
                        dblGroundFloorUValue = 0.22
                    End If
                End If
            End If
        ElseIf strGroundFloorTypeRDSAP = "Another Dwelling Below" Or strGroundFloorTypeRDSAP = "Same Dwelling Below" Then
            ' A floor over another dwelling or the same dwelling gets a U-value of zero.
            dblGroundFloorUValue = 0.0
        ElseIf strGroundFloorTypeRDSAP = "Above Partially Heated Space" Then
            dblGroundFloorUValue = 0.7
        Else
            ' Remaining types are ground-contact floors, where the age band, the insulation answer
            ' and, for bands H and I, the region choose an insulation thickness.
            blnContains = Contains("AB", strAgeBand)
            If blnContains = True Then
                ' In bands A and B an unknown construction is taken as unsealed suspended timber,
                ' which makes the later suspended test true.
                If strGroundFloorConstructionRDSAP = DistributionLossSource_Unknown And Not Contains(strFloorType, "Suspended wooden floor") Then
                    strFloorType = "Suspended wooden floor - unsealed"
                End If

                If strGroundFloorInsulationRDSAP = "Retro Fitted" Then
                    blnInsulationGroup = True
                    strGroundFloorInsulationThickness = "50mm"
                Else
                    strGroundFloorInsulationThickness = s_NA
                End If
            Else
                blnContains = Contains("CDEFG", strAgeBand)
                If blnContains = True Then
                    If strGroundFloorInsulationRDSAP = "Retro Fitted" Then
                        blnInsulationGroup = True
                        strGroundFloorInsulationThickness = "50mm"
                    Else
                        strGroundFloorInsulationThickness = s_NA
                    End If
                ElseIf strAgeBand = "H" Then
                    If strGroundFloorInsulationRDSAP = "Retro Fitted" Then
                        blnInsulationGroup = True
                        strGroundFloorInsulationThickness = "50mm"
                    Else
                        If strRegion = "England and Wales" Then
                            strGroundFloorInsulationThickness = s_NA
                        Else
                            blnInsulationGroup = True
                            strGroundFloorInsulationThickness = "25mm"
                        End If
                    End If
                ElseIf strAgeBand = "I" Then
                    If strGroundFloorInsulationRDSAP = "Retro Fitted" Then
                        blnInsulationGroup = True
                        strGroundFloorInsulationThickness = "50mm"
                    Else
                        If strRegion = "England and Wales" Then
                            blnInsulationGroup = True
                            strGroundFloorInsulationThickness = "25mm"
                        Else
                            blnInsulationGroup = True
                            strGroundFloorInsulationThickness = "50mm"
                        End If
                    End If
                ElseIf strAgeBand = "J" Then
                    ' Bands J and K are insulated at 75mm and 100mm whatever the insulation answer
                    ' says.
                    blnInsulationGroup = True
                    strGroundFloorInsulationThickness = "75mm"
                ElseIf strAgeBand = "K" Then
                    blnInsulationGroup = True
                    strGroundFloorInsulationThickness = "100mm"
                End If
            End If

            'Calculate the ground floor u-value
            blnIsSuspendedGroundFloor = Contains(strFloorType, "Suspended")
            ' The suspended test runs after the band A and B override, so that change reaches the
            ' calculation.
            dblGroundFloorUValue = CalculateGroundFloorUValue(CStr(blnInsulationGroup), strGroundFloorInsulationThickness, dblGroundFloorArea, dblGroundFloorPerimeter, blnIsSuspendedGroundFloor, dblGroundFloorWallThickness)
        End If
    End Sub

End Class
