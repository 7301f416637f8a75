' Estimates a dwelling's summer internal temperature and overheating band, and prepares inputs for
' a DER run. For existing dwellings CalculateSAP_Overheating zeroes the overheating outputs and
' sets the band to "N/A". Otherwise it looks up ventilation, blind and shading factors through
' sqlFindField and then calls CalculateP6. CalculateP6 adds up summer solar gains over up to eight
' windows and two rooflights, adds the dblField55 term, divides by P2, and adds the mean external
' temperature and a thermal mass term. All intermediate values pass through the shared
' PhaseOutputs object, so P2, Z1 and ZBlinds must be set before CalculateP6 runs. CalculateDER2005
' adjusts some inputs and then hands the work to CalculateSAP2005.
Option Compare Text
Option Explicit On
Option Strict On

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

#Region "Constants"
#End Region

#Region "Private functions"
    ''' <summary>
    ''' Writes the overheating results into Calculations and copies ITRating and ITBand into Energy.
    ''' Returns True for existing dwellings; otherwise it returns the value from the final
    ''' CalculateP6 call.
    ''' </summary>
    Private Function CalculateSAP_Overheating(ByRef Energy As SAP2005Data, ByRef Calculations As PhaseOutputs) As Boolean

        ' The arrays span indices 0 to 5, but only 1 to 5 are used, one for each candidate
        ' orientation pair tried when the orientation is unknown.
        Dim strFrontOrientations(5) As String
        Dim strBackOrientations(5) As String
        ' Holds each candidate's P6 as text; CDbl turns it back into a number before the
        ' comparisons below.
        Dim dblResults(5) As String

        Dim dblMaximum As Double
        Dim dblResult As Double
        Dim Result As Boolean
        Dim i As Integer

        Dim strFrontOrientation As String
        Dim strBackOrientation As String
        Dim strITCurtains As String
        Dim strSQL As String, strField As String = Nothing, strFilter As String
        Dim varLookup As Object = Nothing

        ' initialise

        strFrontOrientation = Nothing
        varLookup = Nothing
        strBackOrientation = Nothing

        Result = True



        ' Existing dwellings skip every lookup. Only the listed outputs are reset, and the band is
        ' "N/A" in both Calculations and Energy.
        If Energy.SAPSystem = SAP_SYSTEM_EXISTING Then
            Calculations.dblACH = 0
            Calculations.dblP1 = 0
            Calculations.dblP2 = 0
            Calculations.dblZBlinds = 0
            Calculations.dblZ1 = 0
            Calculations.dblZ2 = 0
            Calculations.dblGSummerSolar1 = 0
            Calculations.dblGSummerSolar2 = 0
            Calculations.dblGSummerSolar3 = 0
            Calculations.dblGSummerSolar4 = 0
            Calculations.dblGSummerSolar5 = 0
            Calculations.dblGSummerSolar6 = 0
            Calculations.dblGSummerSolar7 = 0
            Calculations.dblGSummerSolar8 = 0
            Calculations.dblGSummerSolar1R = 0
            Calculations.dblGSummerSolar2R = 0
            Calculations.dblP3 = 0
            Calculations.dblP4 = 0
            Calculations.dblP5 = 0
            Calculations.dblTESummer = 0
            Calculations.dblTMass = 0
            Calculations.dblP6 = 0

            Calculations.ITRating = 0
            Calculations.ITBand = "N/A"

            Energy.ITRating = 0
            Energy.ITBand = "N/A"
        Else
            ' The table column is chosen by the second window-opening answer and the row by the
            ' first. If ITACHSource matches neither constant, dblACH keeps whatever value it
            ' already had.
            If Energy.ITACHSource = SELECT_ACH Then
                strSQL = "983 RdSAP2005-SAP - IT Window Openings"
                ' Option Compare Text makes these string comparisons case-insensitive.
                If Energy.ITWindowOpening2 = "Trickle vents only" Then
                    strField = "ACH1"
                ElseIf Energy.ITWindowOpening2 = "Windows slightly open (50mm)" Then
                    strField = "ACH2"
                ElseIf Energy.ITWindowOpening2 = "Windows open half the time" Then
                    strField = "ACH3"
                ElseIf Energy.ITWindowOpening2 = "Windows fully open" Then
                    strField = "ACH4"
                End If
                strFilter = "Opening = " & sqlText(Energy.ITWindowOpening1)
                ' A failed lookup sets ACH to 0, which makes P1 0 and leaves P2 equal to
                ' dblField35.
                If sqlFindField(strSQL, strField, varLookup, strFilter, Nothing) Then
                    Calculations.dblACH = NullToDouble(varLookup)
                Else
                    Calculations.dblACH = 0
                End If

            ElseIf Energy.ITACHSource = CALCULATE_ACH Then
                Calculations.dblACH = Energy.ITACHValue
            End If

            ' For example, ACH 2 with dblField6 250 gives P1 = 0.33 * 2 * 250 = 165.
            Calculations.dblP1 = 0.33 * Calculations.dblACH * Calculations.dblField6

            ' P2 is the divisor of P5 in CalculateP6, so it has to be set before any CalculateP6
            ' call below.
            Calculations.dblP2 = Calculations.dblField35 + Calculations.dblP1

            '' sort out ITCurtains from Sheets 983 RdSAP Energy Model Energy
            '' and 983 Lookup tables for RdSAP - Energy (sap 2005) 1
            strITCurtains = Energy.ITCurtains

            ' if sap system is designed then IT Curtains = dark coloured curtains or roller blind
            If Energy.SAPSystem = SAP_SYSTEM_NEW_DESIGNED And strITCurtains = "None" Then
                strITCurtains = "Dark coloured curtain or roller blind"
            End If

            ' The row is keyed by the curtain type after any substitution above, so a designed
            ' dwelling entered as "None" looks up the dark curtain row.
            strSQL = "983 RdSAP2005-SAP - IT Curtains and Blinds"
            strField = "ShadingFactor"
            strFilter = "Type = " & sqlText(strITCurtains)
            If sqlFindField(strSQL, strField, varLookup, strFilter, Nothing) Then
                Calculations.dblZBlinds = NullToDouble(varLookup)
            Else
                Calculations.dblZBlinds = 0
            End If

            ' A positive percentage blends the blind factor toward 1. For example, 60% with a
            ' looked-up factor of 0.85 gives 0.6 * 0.85 + 0.4 = 0.91.
            If Energy.ITPercentage > 0 Then
                dblResult = Energy.ITPercentage / 100
            Else
                If Energy.SAPSystem = SAP_SYSTEM_NEW_DESIGNED And strITCurtains = "None" Then
                    dblResult = 1
                End If
            End If

            ' If dblResult is still 0, the looked-up factor is used unchanged.
            If dblResult > 0 Then
                Calculations.dblZBlinds = dblResult * Calculations.dblZBlinds + (1 - dblResult)
            End If

            ' Z1 comes from the dwelling's shading level. Every window's shading call in
            ' CalculateP6 receives it.
            strSQL = "983 RdSAP2005-SAP - Solar Access Factors"
            strField = "SummerFactor"
            strFilter = "Shading = " & sqlText(Energy.Shading)
            If sqlFindField(strSQL, strField, varLookup, strFilter, Nothing) Then
                Calculations.dblZ1 = NullToDouble(varLookup)
            Else
                Calculations.dblZ1 = 0
            End If

            ' With an unknown orientation, five front directions from North round to South are
            ' each tried, and the one with the highest P6 is kept.
            If Contains(Energy.ITOrientation, "Unknown") Then
                strFrontOrientations(1) = "North"
                strFrontOrientations(2) = "North east"
                strFrontOrientations(3) = "East"
                strFrontOrientations(4) = "South east"
                strFrontOrientations(5) = "South"

                ' With cross ventilation the back faces the opposite way; for example, index 2
                ' pairs "North east" with "South west".
                If Contains(Energy.ITOrientation, "cross ventilation possible") Then
                    strBackOrientations(1) = "South"
                    strBackOrientations(2) = "South west"
                    strBackOrientations(3) = "West"
                    strBackOrientations(4) = "North west"
                    strBackOrientations(5) = "North"
                Else
                    ' Without cross ventilation the front and back of each candidate face the same
                    ' way.
                    strBackOrientations(1) = strFrontOrientations(1)
                    strBackOrientations(2) = strFrontOrientations(2)
                    strBackOrientations(3) = strFrontOrientations(3)
                    strBackOrientations(4) = strFrontOrientations(4)
                    strBackOrientations(5) = strFrontOrientations(5)
                End If


                ' Each call overwrites the shared Calculations fields, so only dblP6 is copied out
                ' after each trial.
                For i = 1 To 5
                    Result = CalculateP6(strFrontOrientations(i), strBackOrientations(i), strITCurtains, Energy, Calculations)
                    dblResults(i) = CStr(Calculations.dblP6)
                Next i

                ' IT overheating - determine the orientation with the highest temperature

                If CDbl(dblResults(1)) >= Maximum(dblResults(2), dblResults(3), dblResults(4), dblResults(5)) Then
                    ' The >= chain picks the first index whose P6 is not lower than the other
                    ' four, so ties go to the lower index. For example, equal values for North and
                    ' East select North.
                    strFrontOrientation = strFrontOrientations(1)
                    strBackOrientation = strBackOrientations(1)
                    dblMaximum = CDbl(dblResults(1))
                ElseIf CDbl(dblResults(2)) >= Maximum(dblResults(1), dblResults(3), dblResults(4), dblResults(5)) Then
                    strFrontOrientation = strFrontOrientations(2)
                    strBackOrientation = strBackOrientations(2)
                    dblMaximum = CDbl(dblResults(2))
                ElseIf CDbl(dblResults(3)) >= Maximum(dblResults(1), dblResults(2), dblResults(4), dblResults(5)) Then
                    strFrontOrientation = strFrontOrientations(3)
                    strBackOrientation = strBackOrientations(3)
                    dblMaximum = CDbl(dblResults(3))
                ElseIf CDbl(dblResults(4)) >= Maximum(dblResults(1), dblResults(2), dblResults(3), dblResults(5)) Then
                    strFrontOrientation = strFrontOrientations(4)
                    strBackOrientation = strBackOrientations(4)
                    dblMaximum = CDbl(dblResults(4))
                ElseIf CDbl(dblResults(5)) >= Maximum(dblResults(1), dblResults(2), dblResults(3), dblResults(4)) Then
                    strFrontOrientation = strFrontOrientations(5)
                    strBackOrientation = strBackOrientations(5)
                    dblMaximum = CDbl(dblResults(5))
                End If
            Else
                ' With a known orientation the values passed are Nothing, and CalculateP6 takes
                ' each window's orientation from Energy instead.
                strFrontOrientation = Nothing
                strBackOrientation = Nothing
            End If

            ' Runs again with the chosen pair so that Calculations holds that pair's
            ' intermediates, and so its P6 drives the band lookup and the rating.
            Result = CalculateP6(strFrontOrientation, strBackOrientation, strITCurtains, Energy, Calculations)


            strSQL = "983 RdSAP2005-SAP - IT High Internal Temperature"
            strField = "Band"
            ' Both bounds are inclusive. CStr follows the current culture, which CalculateSAP2005
            ' sets to the invariant one, so P6 is written with a "." decimal separator. If no row
            ' matches, ITBand is set to Nothing rather than an empty string.
            strFilter = "MinimumTemperature <= " & CStr(Calculations.dblP6) & " AND MaximumTemperature >= " & CStr(Calculations.dblP6)
            If sqlFindField(strSQL, strField, varLookup, strFilter, Nothing) Then
                Calculations.ITBand = NullToZLS(varLookup)
            Else
                Calculations.ITBand = Nothing
            End If

            ' The rating is the P6 temperature itself, not a separate score.
            Calculations.ITRating = Calculations.dblP6

            ' Copied into Energy so the caller's input data also carries the results.
            Energy.ITRating = Calculations.ITRating
            Energy.ITBand = Calculations.ITBand

        End If    ' sapsystem=existing

        ' In the non-existing branch this is the last CalculateP6 result, so any earlier trial
        ' results are discarded.
        Return Result

        ' end of function CalculateSAP_Overheating
    End Function
    ''' <summary>
    ''' Computes P6 for one front/back orientation pair from the current values of Z1, ZBlinds and
    ''' P2 in Calculations. It returns the Boolean from the last GetSolarFluxSummer call that ran.
    ''' </summary>
    Private Function CalculateP6(ByVal strFrontOrientation As String, ByVal strBackOrientation As String, ByVal strITCurtains As String, ByRef Energy As SAP2005Data, ByRef Calculations As PhaseOutputs) As Boolean
        Dim dblResult As Double


        Dim dblTMass As Double
        Dim dblZ2R As Double
        Dim blnResult As Boolean
        Dim varLookup As Object = Nothing
        Dim strTable As String, strField As String, strFilter As String
        ' When the orientation is known, window 1 always uses its own recorded orientation, and
        ' the orientation parameter is ignored.
        If Not Contains(Energy.ITOrientation, "Unknown") Then strFrontOrientation = Energy.WindowType1Orientation
        ' Window 1 is always processed. The shading call runs first because its ZSummer argument
        ' is then passed to the flux call, and that call's GSummerSolar field feeds P3.
        blnResult = GetSolarShadingSummer(strFrontOrientation, Energy.ITOverhangWidth1, Energy.ITOverhangDepth1, Calculations.dblZ1, Calculations.dblZBlinds, Calculations.dblZOverhangs1, Calculations.dblZSummer1)
        blnResult = GetSolarFluxSummer(strFrontOrientation, Energy.WindowType1Construction, Energy.WindowType1Frame, Energy.WindowType1Coating, Energy.WindowType1SolarTransmittanceFactor, Energy.WindowType1Area, Energy.WindowType1Source, Calculations.dblZSummer1, Calculations.dblS1, Calculations.dblG1, Calculations.dblFF1, Calculations.dblGSummerSolar1)


        ' Windows 2 to 8 are processed only when their orientation is not "N/A". Window 2 is the
        ' only one that takes the back orientation.
        If Energy.WindowType2Orientation <> "N/A" Then
            If Not Contains(Energy.ITOrientation, "Unknown") Then strBackOrientation = Energy.WindowType2Orientation
            blnResult = GetSolarShadingSummer(strBackOrientation, Energy.ITOverhangWidth2, Energy.ITOverhangDepth2, Calculations.dblZ1, Calculations.dblZBlinds, Calculations.dblZOverhangs2, Calculations.dblZSummer2)
            blnResult = GetSolarFluxSummer(strBackOrientation, Energy.WindowType2Construction, Energy.WindowType2Frame, Energy.WindowType2Coating, Energy.WindowType2SolarTransmittanceFactor, Energy.WindowType2Area, Energy.WindowType2Source, Calculations.dblZSummer2, Calculations.dblS2, Calculations.dblG2, Calculations.dblFF2, Calculations.dblGSummerSolar2)
        End If

        ' In the unknown-orientation case, windows 3 to 8 all take the front orientation, just
        ' like window 1.
        If Energy.WindowType3Orientation <> "N/A" Then
            If Not Contains(Energy.ITOrientation, "Unknown") Then strFrontOrientation = Energy.WindowType3Orientation
            blnResult = GetSolarShadingSummer(strFrontOrientation, Energy.ITOverhangWidth3, Energy.ITOverhangDepth3, Calculations.dblZ1, Calculations.dblZBlinds, Calculations.dblZOverhangs3, Calculations.dblZSummer3)
            blnResult = GetSolarFluxSummer(strFrontOrientation, Energy.WindowType3Construction, Energy.WindowType3Frame, Energy.WindowType3Coating, Energy.WindowType3SolarTransmittanceFactor, Energy.WindowType3Area, Energy.WindowType3Source, Calculations.dblZSummer3, Calculations.dblS3, Calculations.dblG3, Calculations.dblFF3, Calculations.dblGSummerSolar3)
        End If

        If Energy.WindowType4Orientation <> "N/A" Then
            If Not Contains(Energy.ITOrientation, "Unknown") Then strFrontOrientation = Energy.WindowType4Orientation
            blnResult = GetSolarShadingSummer(strFrontOrientation, Energy.ITOverhangWidth4, Energy.ITOverhangDepth4, Calculations.dblZ1, Calculations.dblZBlinds, Calculations.dblZOverhangs4, Calculations.dblZSummer4)
            blnResult = GetSolarFluxSummer(strFrontOrientation, Energy.WindowType4Construction, Energy.WindowType4Frame, Energy.WindowType4Coating, Energy.WindowType4SolarTransmittanceFactor, Energy.WindowType4Area, Energy.WindowType4Source, Calculations.dblZSummer4, Calculations.dblS4, Calculations.dblG4, Calculations.dblFF4, Calculations.dblGSummerSolar4)
        End If

        If Energy.WindowType5Orientation <> "N/A" Then
            If Not Contains(Energy.ITOrientation, "Unknown") Then strFrontOrientation = Energy.WindowType5Orientation
            blnResult = GetSolarShadingSummer(strFrontOrientation, Energy.ITOverhangWidth5, Energy.ITOverhangDepth5, Calculations.dblZ1, Calculations.dblZBlinds, Calculations.dblZOverhangs5, Calculations.dblZSummer5)
            blnResult = GetSolarFluxSummer(strFrontOrientation, Energy.WindowType5Construction, Energy.WindowType5Frame, Energy.WindowType5Coating, Energy.WindowType5SolarTransmittanceFactor, Energy.WindowType5Area, Energy.WindowType5Source, Calculations.dblZSummer5, Calculations.dblS5, Calculations.dblG5, Calculations.dblFF5, Calculations.dblGSummerSolar5)
        End If

        If Energy.WindowType6Orientation <> "N/A" Then
            If Not Contains(Energy.ITOrientation, "Unknown") Then strFrontOrientation = Energy.WindowType6Orientation
            blnResult = GetSolarShadingSummer(strFrontOrientation, Energy.ITOverhangWidth6, Energy.ITOverhangDepth6, Calculations.dblZ1, Calculations.dblZBlinds, Calculations.dblZOverhangs6, Calculations.dblZSummer6)
            blnResult = GetSolarFluxSummer(strFrontOrientation, Energy.WindowType6Construction, Energy.WindowType6Frame, Energy.WindowType6Coating, Energy.WindowType6SolarTransmittanceFactor, Energy.WindowType6Area, Energy.WindowType6Source, Calculations.dblZSummer6, Calculations.dblS6, Calculations.dblG6, Calculations.dblFF6, Calculations.dblGSummerSolar6)
        End If

        If Energy.WindowType7Orientation <> "N/A" Then
            If Not Contains(Energy.ITOrientation, "Unknown") Then strFrontOrientation = Energy.WindowType7Orientation
            blnResult = GetSolarShadingSummer(strFrontOrientation, Energy.ITOverhangWidth7, Energy.ITOverhangDepth7, Calculations.dblZ1, Calculations.dblZBlinds, Calculations.dblZOverhangs7, Calculations.dblZSummer7)
            blnResult = GetSolarFluxSummer(strFrontOrientation, Energy.WindowType7Construction, Energy.WindowType7Frame, Energy.WindowType7Coating, Energy.WindowType7SolarTransmittanceFactor, Energy.WindowType7Area, Energy.WindowType7Source, Calculations.dblZSummer7, Calculations.dblS7, Calculations.dblG7, Calculations.dblFF7, Calculations.dblGSummerSolar7)
        End If

        If Energy.WindowType8Orientation <> "N/A" Then
            If Not Contains(Energy.ITOrientation, "Unknown") Then strFrontOrientation = Energy.WindowType8Orientation
            blnResult = GetSolarShadingSummer(strFrontOrientation, Energy.ITOverhangWidth8, Energy.ITOverhangDepth8, Calculations.dblZ1, Calculations.dblZBlinds, Calculations.dblZOverhangs8, Calculations.dblZSummer8)
            blnResult = GetSolarFluxSummer(strFrontOrientation, Energy.WindowType8Construction, Energy.WindowType8Frame, Energy.WindowType8Coating, Energy.WindowType8SolarTransmittanceFactor, Energy.WindowType8Area, Energy.WindowType8Source, Calculations.dblZSummer8, Calculations.dblS8, Calculations.dblG8, Calculations.dblFF8, Calculations.dblGSummerSolar8)
        End If

        ' Each rooflight takes the solar access factor of its own angle (GetRooflightSummerFactor).
        If Energy.RooflightAngle <> "N/A" Then
            ' The first rooflight's factor is stored in Calculations.dblZ2; the second uses a
            ' local value instead.
            Calculations.dblZ2 = GetRooflightSummerFactor(Energy.RooflightAngle, Energy.Shading)

            ' An external shutter uses a blind factor of 1 for rooflights; any other curtain type
            ' reuses the window blind factor.
            If Contains(strITCurtains, "external shutter") Then
                Calculations.dblZBlindsR = 1
            Else
                Calculations.dblZBlindsR = Calculations.dblZBlinds
            End If

            ' Rooflights always use their own recorded orientation, so the orientation search does
            ' not affect them.
            blnResult = GetSolarShadingSummer(Energy.RooflightOrientation, Energy.ITOverhangWidth1R, Energy.ITOverhangDepth1R, Calculations.dblZ2, Calculations.dblZBlindsR, Calculations.dblZOverhangs1R, Calculations.dblZSummer1R)
            blnResult = GetSolarFluxSummer(Energy.RooflightOrientation, Energy.RooflightConstruction, Energy.RooflightFrame, Energy.RooflightCoating, Energy.RooflightSolarTransmittanceFactor, Energy.RoofLightArea, Energy.RooflightSource, Calculations.dblZSummer1R, Calculations.dblS1R, Calculations.dblG1R, Calculations.dblFF1R, Calculations.dblGSummerSolar1R)
        End If

        If Energy.Rooflight2Angle <> "N/A" Then
            ' The factor is held locally, so Calculations.dblZ2 keeps the first rooflight's value.
            dblZ2R = GetRooflightSummerFactor(Energy.Rooflight2Angle, Energy.Shading)

            If Contains(strITCurtains, "external shutter") Then
                Calculations.dblZBlindsR = 1
            Else
                Calculations.dblZBlindsR = Calculations.dblZBlinds
            End If

            blnResult = GetSolarShadingSummer(Energy.Rooflight2Orientation, Energy.ITOverhangWidth2R, Energy.ITOverhangDepth2R, dblZ2R, Calculations.dblZBlindsR, Calculations.dblZOverhangs2R, Calculations.dblZSummer2R)
            blnResult = GetSolarFluxSummer(Energy.Rooflight2Orientation, Energy.Rooflight2Construction, Energy.Rooflight2Frame, Energy.Rooflight2Coating, Energy.Rooflight2SolarTransmittanceFactor, Energy.Rooflight2Area, Energy.Rooflight2Source, Calculations.dblZSummer2R, Calculations.dblS2R, Calculations.dblG2R, Calculations.dblFF2R, Calculations.dblGSummerSolar2R)
        End If

        ' All ten gain fields are summed. A window or rooflight skipped above adds whatever value
        ' its field already holds.
        Calculations.dblP3 = Calculations.dblGSummerSolar1 + Calculations.dblGSummerSolar2 + Calculations.dblGSummerSolar3 + Calculations.dblGSummerSolar4 + Calculations.dblGSummerSolar5 + Calculations.dblGSummerSolar6 + Calculations.dblGSummerSolar7 + Calculations.dblGSummerSolar8 + Calculations.dblGSummerSolar1R + Calculations.dblGSummerSolar2R

        ' With a summer immersion, 0.8 * dblField48 / 8.76 is taken off dblField55. For example,
        ' 500 - 1000 * 0.8 / 8.76 is about 408.68, which is added to P3.
        If Energy.SummerImmersionPresent Then
            dblResult = Calculations.dblField55 - (Calculations.dblField48 * 0.8) / 8.76
            Calculations.dblP4 = Calculations.dblP3 + dblResult
        Else
            Calculations.dblP4 = Calculations.dblP3 + Calculations.dblField55
        End If

        ' These are Doubles, so a P2 of 0 gives an infinite or NaN P5 rather than raising an
        ' exception.
        Calculations.dblP5 = Calculations.dblP4 / Calculations.dblP2

        ' A region with no matching row gives a mean external temperature of 0.
        strTable = "983 RdSAP2005-SAP - IT Mean External Temperature"
        strField = "MET"
        strFilter = "Region = " & sqlText(Energy.ITRegion)
        If sqlFindField(strTable, strField, varLookup, strFilter, Nothing) Then
            Calculations.dblTESummer = NullToDouble(varLookup)
        Else
            Calculations.dblTESummer = 0
        End If

        dblTMass = Energy.ITTMPValue
        ' Below 10 the term falls linearly and reaches 0 at 10, so the two branches meet. For
        ' example, ITTMPValue 4 gives 2 - 0.8 = 1.2.
        If dblTMass < 10 Then
            Calculations.dblTMass = 2 - 0.2 * dblTMass
        Else
            Calculations.dblTMass = 0
        End If

        ' For example, TESummer 15.2, P5 3.1 and TMass 1.2 give P6 = 19.5.
        Calculations.dblP6 = Calculations.dblTESummer + Calculations.dblP5 + Calculations.dblTMass

        ' This reflects only the last flux calculation; earlier shading and flux results are
        ' overwritten.
        Return blnResult

        ' end of function CalculateP6
    End Function
    ''' <summary>
    ''' Summer solar access factor of a rooflight. Rooflights at 70 degrees or steeper use the
    ''' dwelling's shading; shallower ones always use the "Very little" row. No row gives 0.
    ''' </summary>
    Private Function GetRooflightSummerFactor(ByVal strAngle As String, ByVal strShading As String) As Double
        Dim varLookup As Object = Nothing
        Dim strTable As String, strField As String, strFilter As String

        strTable = "983 RdSAP2005-SAP - Solar Access Factors"
        strField = "SummerFactor"
        ' Any other angle text, compared case-insensitively, falls back to the "Very little" row.
        If strAngle = "70 degrees or greater" Then
            strFilter = "Shading = " & sqlText(strShading)
        Else
            strFilter = "Shading = " & sqlText("Very little")
        End If
        If sqlFindField(strTable, strField, varLookup, strFilter, Nothing) Then
            Return NullToDouble(varLookup)
        Else
            Return 0
        End If
    End Function
#End Region
    ''' <summary>
    ''' Runs the full calculation on pData after adjusting some inputs. Because pData is passed
    ''' ByRef, the caller sees the adjusted values afterwards.
    ''' </summary>
    Public Function CalculateDER2005(ByRef pData As SAP2005Data, ByRef pCalculations As PhaseOutputs) As Boolean
        Dim Result As Boolean

        ' Overwrites the caller's low-energy light count with 30 before the calculation runs.
        pData.NoOfLowEnergyLights = 30

        ' When there is no secondary heating, an electric panel, convector or radiant heater at
        ' efficiency 100 is filled in, with the gas fire fields set to "N/A".
        If pData.SecondaryHeatingType = "None" Then
            pData.SecondaryHeatingType = "Electricity"
            pData.GasFireSelect = GASFIRE_SOURCE_LIST
            pData.GasFireManufacturer = "N/A"
            pData.GasFireModel = "N/A"
            pData.GasFireTestMethod = "N/A"
            pData.GasFireEfficiency = 100
            pData.SecondaryHeatingSubType = "Panel, conv or radiant emitters"
        End If

        ' Runs the whole calculation with its third argument set to True and returns its result
        ' unchanged.
        Result = CalculateSAP2005(pData, pCalculations, True)

        ' end of function CalculateDER2005
        Return Result
    End Function

    ' end of partial class SAP2005Calculations
End Class
' end of partial namespace rdsap 
