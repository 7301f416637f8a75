' Draws the building-regulations compliance checklist for a SAP 2009 assessment with PdfSharp, one
' numbered section after another, each row giving the check, its evidence and a Yes/No verdict.
' SaveBRegs reads dwelling inputs from objData and calculated fields from objCalc, and hands the
' heating and control evidence to SaveBREGS_MainHeating and SaveBREGS_MainHeatingControls before
' printing what those calls produce. It shares the vertical cursor intY, the column positions in
' aCol and the objXPen and objGFX fields with the rest of the partial class, so the order of the
' calls is the order of the rows on the page. The cylinder section writes
' objCalc._fStoragePresent, and the hot water controls section reads it later, so that order must
' hold. Option Compare Text makes every string = and <> in this file ignore case.
Option Compare Text

Imports PdfSharp.Drawing

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

#Region "BREGs Full : Checks"

    ''' <summary>
    ''' Writes sections 1 to 10 of the checklist in a fixed order. objCalc supplies dblField17,
    ''' dblField43 and dblField50 to dblField52 and receives the storage flag; because it is ByRef,
    ''' that write reaches the caller even if SAP2009Calc is a structure. objCalcDER is used only as
    ''' the first argument to SaveBREGS_MainHeating.
    ''' </summary>
    Private Sub SaveBRegs(objData As SAP2009Calculations.SAP2009Data, ByRef objCalc As SAP2009Calculations.SAP2009Calc, objCalcDER As SAP2009Calculations.SAP2009Calc)

        ' The three running-total arrays share one bucket numbering: 1 external walls, 2 party
        ' walls, 3 floors, 4 roofs, 5 curtain walls and openings. Index 0 catches other envelope
        ' types and is never drawn. The average U-value of a bucket is its sum of U×A divided by
        ' its total area.
        Dim aTot_Area(5) As Double
        Dim aTot_UxA(5) As Double
        Dim aAvg_U(5) As Double

        ' aAllowU is the limit on a bucket's average U, aMaxU the limit on its worst single
        ' element, and aMax_U the worst U actually seen. aMax_U starts at zero, so Math.Max picks
        ' up the first element's value when U-values are non-negative.
        Dim aAllowU(5) As Double
        Dim aMaxU(5) As Double
        Dim aMax_U(5) As Double

        Dim sDesc(5) As String

        ' Holds the U-value of the last curtain wall met in the envelope loop. Zero means no
        ' curtain wall, and that changes both the label and the area arithmetic of the openings
        ' loop.
        Dim dblField18CurtainWallUvalue As Double = 0

        ' dblCH_CombiEff_Min is used as a mode as well as a number: -2 marks a case with no
        ' efficiency check, -1 the cooker case, and any other value is the minimum efficiency
        ' percentage compared against.
        Dim dblCH_CombiEff As Double
        Dim dblCH_CombiEff_Min As Double
        Dim dblCH_HPER As Double
        Dim dblCH_HPER_Max As Double

        Dim dblMaxSFP As Double
        Dim dblCylinderLoss As Double
        Dim dblHW_CylinderLoss_max As Double
        Dim dblHW_StorageVol As Double
        Dim dblHW_Cylinder_Descrim_Min_Iss As Double

        Dim booCH_ManufData As Boolean
        Dim booCH_ManufData2 As Boolean
        ' Starts False and is set only in section 10, where it keeps the community CHP line from
        ' being printed twice.
        Dim booCHP1and2maxed As Boolean
        Dim booHG_Render_OK As Boolean
        Dim booMH_CTL_Cat As Boolean
        Dim booHRE_OK As Boolean
        Dim booSFP_OK As Boolean

        Dim intI As Integer

        Dim strCH_EvidenceBoilerEff2 As String = Nothing
        Dim strCH_EvidenceCertEff As String = Nothing
        Dim strMH_ControlType As String
        Dim strCH_EvidenceBoilerEff1 As String = Nothing
        Dim strCH_EvidenceCERT_CHP As String = Nothing
        Dim strMECDesc As String = Nothing

        Dim objEnvelopeData As SAP2009Calculations.SAP2009Data_Envelopes
        Dim objOpeningsData As SAP2009Calculations.SAP2009Data_Openings

        ' Pulls the cursor up before the red disclaimer and down again after it, so the note sits
        ' tight under whatever the caller drew last.
        intY = intY - 5
        DrawStringYRed("NOTE: This report covers items included within the SAP calculation.  It is not a complete report of regulations compliance.", aCol(1), 1, 8, False)
        intY = intY + 2
        DrawBigHeading("Check")
        DrawString("Evidence", aCol(2), -1, 8, False)
        DrawStringY("Compliant", aCol(9), -1, 8, False)

        DrawSectionHeading("1. TER and DER")
        DrawString("Target Carbon Dioxide Emission Rate (TER)", aCol(1), 0, 8, False)
        DrawStringY(objData.TERRating & " kg/m²", aCol(2), -1, 8, False)
        DrawString("Dwelling Carbon Dioxide Emission Rate (DER)", aCol(1), -1, 8, False)
        DrawString(objData.DERrating & " kg/m²", aCol(2), -1, 8, False)
        ' The comparison is inclusive, so a DER equal to the TER passes.
        DrawStringY(BooleanToYesNo(objData.DERrating <= objData.TERRating), aCol(9), -1, 8, False)

        NewLine()

        DrawSectionHeading("2. Fabric U-Values")
        DrawString("Element", aCol(1), 4, 8, False)
        DrawString("Average", aCol(2), -1, 8, False)
        DrawStringY("Highest", aCol(4), -1, 8, False)

        ' Clears bucket 5's label up front; with no curtain wall and no openings the bucket has no
        ' area and is skipped at print time.
        sDesc(5) = Nothing

        'ENVELOPES 
        For Each objEnvelopeData In objData.Envelopes

            ' Each matching envelope sets its bucket's label and limits again; the values are
            ' constants, so setting them again on later elements changes nothing.
            Select Case (objEnvelopeData.EnvelopeTypeCode)
                Case sapEnvelopeType.sapEnvelopeType_ExternalWall ' 1
                    intI = 1
                    sDesc(intI) = "External Walls"
                    aAllowU(intI) = TARGET_WALL_UVALUE
                    ' Written with the literal index 1, which is the same bucket intI points to in
                    ' this case.
                    aMaxU(1) = 0.7 'tables 6 + 6a
                Case sapEnvelopeType.sapEnvelopeType_PartyWall ' 9
                    intI = 2
                    sDesc(intI) = "Party Walls"
                    aAllowU(intI) = 0.2
                    aMaxU(intI) = 0.2
                Case sapEnvelopeType.sapEnvelopeType_ExposedFloor, sapEnvelopeType.sapEnvelopeType_GroundFloor
                    intI = 3
                    sDesc(intI) = "Floors"
                    aAllowU(intI) = 0.25
                    aMaxU(intI) = 0.7 'tables 6 + 6a
                Case sapEnvelopeType.sapEnvelopeType_PitchedRoof, sapEnvelopeType.sapEnvelopeType_FlatRoof
                    intI = 4
                    sDesc(intI) = "Roofs"
                    aAllowU(intI) = 0.2
                    aMaxU(intI) = 0.35 'tables 6 + 6a
                Case sapEnvelopeType.sapEnvelopeType_CurtainWall
                    intI = 5
                    sDesc(intI) = "Curtain Walls"
                    aAllowU(intI) = 2
                    aMaxU(intI) = 3.3
                    ' Curtain walls are totalled in bucket 5 like any other element, and their
                    ' U-value is also kept for the openings loop that follows. With several
                    ' curtain walls only the last one's value stays.
                    dblField18CurtainWallUvalue = objEnvelopeData.UValue
                Case Else
                    intI = 0
            End Select

            ' Envelope types outside the five cases get intI = 0 and are left out of every total.
            ' Example for floors: 40 m² at 0.2 and 10 m² at 0.4 give U×A 8 + 4 = 12 over 50 m², an
            ' average of 0.24 (limit 0.25) and a worst of 0.4 (limit 0.7), so the row reads Yes.
            If intI > 0 Then
                aTot_Area(intI) += objEnvelopeData.Area
                aTot_UxA(intI) += objEnvelopeData.UValue * objEnvelopeData.Area
                aMax_U(intI) = Math.Max(aMax_U(intI), objEnvelopeData.UValue)
            End If
        Next

        'OPENINGS
        For Each objOpeningsData In objData.Openings

            ' Every opening goes into bucket 5, whatever its type; the label names curtain walls
            ' as well only when one was found.
            intI = 5
            If (dblField18CurtainWallUvalue > 0) Then
                sDesc(intI) = "Openings and Curtain Walls"
            Else
                sDesc(intI) = "Openings"
            End If
            aAllowU(intI) = 2
            aMaxU(intI) = 3.3

            ' When a curtain wall exists, each opening is treated as sitting inside its area: the
            ' opening's area is first removed at the curtain wall U and then added back at its own
            ' U. Example: curtain wall 30 m² at 1.8 gives 30 m² and 54; a 10 m² window at 1.4
            ' takes that to 20 m² and 36, then back to 30 m² and 50, an average of about 1.67.
            If (dblField18CurtainWallUvalue > 0) Then
                aTot_Area(intI) -= objOpeningsData.Area
                aTot_UxA(intI) -= dblField18CurtainWallUvalue * objOpeningsData.Area
            End If
            aTot_Area(intI) += objOpeningsData.Area
            aTot_UxA(intI) += objOpeningsData.UValue * objOpeningsData.Area
            aMax_U(intI) = Math.Max(aMax_U(intI), objOpeningsData.UValue)

        Next

        ' Only buckets with positive area get a row, so the division below never divides by zero.
        ' The pass test uses the unrounded average; RoundUp affects only the printed figure.
        For intI = 1 To 5
            If aTot_Area(intI) > 0 Then
                aAvg_U(intI) = aTot_UxA(intI) / aTot_Area(intI)
                ' A bucket passes only if both its area-weighted average and its single worst
                ' element are within their limits; VB's And evaluates both sides.
                booHG_Render_OK = (aAvg_U(intI) <= aAllowU(intI)) And (aMax_U(intI) <= aMaxU(intI))
                'Write the data
                DrawString(sDesc(intI), aCol(1), 0, 8, False)
                ' Prints like "0.24 (max 0.25)", rounded average first and then the limit for the
                ' average.
                DrawString(RoundUp(aAvg_U(intI), 2) & " (max " & aAllowU(intI) & ")", aCol(2), -1, 8, False)
                DrawString(RoundUp(aMax_U(intI), 2) & " (max " & aMaxU(intI) & ")", aCol(4), -1, 8, False)
                DrawStringY(BooleanToYesNo(booHG_Render_OK), aCol(9), -1, 8, False)
            End If
        Next

        NewLine()

        DrawSectionHeading("3. Design Air Permeability")

        ' An assumed permeability is always marked compliant, with no comparison made.
        If (objData.PressureTestType = PRESSURE_TEST_ASSUMED) Then
            '-- Design Air Permeability
            DrawString("Design Air Permeability at 50 Pascals", aCol(1), 0, 8, False)
            DrawString(objCalc.dblField17 & " (Assumed)", aCol(2), -1, 8, False)
            DrawStringY("Yes", aCol(9), -1, 8, False)
        Else
            '-- Design Air Permeability
            DrawString("Design Air Permeability at 50 Pascals", aCol(1), 0, 8, False)
            DrawStringY(objCalc.dblField17, aCol(2), -1, 8, False)
            DrawString("Maximum Permitted", aCol(1), -1, 8, False)
            DrawString(10, aCol(2), -1, 8, False)
            ' The verdict compares PressureTestValue, strictly below 10, while the figure printed
            ' above it is dblField17; a value of exactly 10 fails.
            DrawStringY(BooleanToYesNo(objData.PressureTestValue < 10), aCol(9), -1, 8, False)
        End If

        NewLine()

        ' Section 4 below draws the evidence strings, minimum efficiency, manufacturer flag and
        ' HPER values held in the variables passed here, so this call must come before it. The
        ' same variables are reused for the second system later.
        SaveBREGS_MainHeating(objCalcDER,
                              objData.PrimaryHeatingType,
                              objData.PrimaryHeatingFuel,
                              objData.BoilerSelect,
                              objData.BoilerType,
                              objData.BoilerOptions,
                              objData.HetasApproved,
                              objData.BoilerDescription,
                              objData.PrimaryHeatingGroup,
                              objData.BoilerCode,
                              objData.HeatingCodePrimary,
                              strCH_EvidenceBoilerEff1,
                              strCH_EvidenceCertEff,
                              strCH_EvidenceBoilerEff2,
                              dblCH_CombiEff_Min,
                              strCH_EvidenceCERT_CHP,
                              booCH_ManufData,
                              dblCH_HPER_Max,
                              dblCH_HPER)


        DrawSectionHeading("4. Heating Efficiency")
        ' The "(1)" suffix appears only when a second heating system is present, so the two blocks
        ' can be told apart.
        If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then DrawString("Main Heating System (1)", aCol(1), 0, 8, False) Else DrawString("Main Heating System", aCol(1), 0, 8, False)

        ' Community heating prints only its evidence line, with an empty verdict column and no
        ' efficiency check.
        If IsMH_Community(objData.PrimaryHeatingType) Then

            '-- Boiler Type
            DrawString(strCH_EvidenceBoilerEff2, aCol(2), -1, 8, False)
            DrawStringY(" ", aCol(9), -1, 8, False)

        Else

            ' With the -2 mode the fuel, type, description and certificate lines are listed, but
            ' no efficiency figure and no verdict are printed.
            If dblCH_CombiEff_Min = -2 Then '-- Open

                '-- Fuel Type
                DrawStringY("Fuel = " & objData.PrimaryHeatingFuel, aCol(2), -1, 8, False)

                '-- Boiler Type
                If (strCH_EvidenceCertEff <> Nothing) Then DrawStringY(strCH_EvidenceCertEff, aCol(2), -1, 8, False)

                '-- Boiler Description
                DrawStringY(strCH_EvidenceBoilerEff2, aCol(2), -1, 8, False)

                '-- Boiler Efficiency
                If (strCH_EvidenceCERT_CHP <> Nothing) Then DrawStringY(strCH_EvidenceCERT_CHP, aCol(2), -1, 8, False)

            ElseIf dblCH_CombiEff_Min = -1 Then '-- Cooker

                '-- Fuel Type
                DrawStringY("Fuel = " & objData.PrimaryHeatingFuel, aCol(2), -1, 8, False)

                '-- Boiler Description
                DrawStringY(strCH_EvidenceCertEff, aCol(2), -1, 8, False)
                ' In the cooker mode the verdict is always No, whatever the efficiency.
                DrawString(strCH_EvidenceBoilerEff2, aCol(2), -1, 8, False)

                '--  Boiler  Efficiency
                DrawStringY("No", aCol(9), -1, 8, False)

                If (strCH_EvidenceCERT_CHP <> Nothing) Then DrawStringY(strCH_EvidenceCERT_CHP, aCol(2), -1, 8, False)

            Else

                '-- Fuel Type
                DrawStringY("Fuel = " & objData.PrimaryHeatingFuel, aCol(2), -1, 8, False)

                '-- Boiler Type
                If (strCH_EvidenceCertEff <> Nothing) Then DrawStringY(strCH_EvidenceCertEff, aCol(2), -1, 8, False)

                '-- Boiler Description
                DrawStringY(strCH_EvidenceBoilerEff2, aCol(2), -1, 8, False)

                '-- Boiler Efficiency
                If (strCH_EvidenceCERT_CHP <> Nothing) Then DrawStringY(strCH_EvidenceCERT_CHP, aCol(2), -1, 8, False)

                ' Micro-cogeneration is judged on HPER instead of efficiency: it passes when HPER
                ' is at or below the maximum returned by SaveBREGS_MainHeating.
                If objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN Then
                    '-- Main Heating Exempt Ratio
                    DrawStringY("HPER = " & dblCH_HPER, aCol(2), -1, 8, False)
                    '-- Maximum Permitted
                    DrawString("Maximum Permitted = " & dblCH_HPER_Max, aCol(2), -1, 8, False)
                    '-- Compliant
                    DrawStringY(BooleanToYesNo(dblCH_HPER <= dblCH_HPER_Max), aCol(9), -1, 8, False)

                Else

                    ' Efficiency is taken as entered unless the boiler comes from the gas or
                    ' cooker database, when ConvertSEDBUK2009_W2A converts it first. The check is
                    ' inclusive: for example 88 against a minimum of 88 prints Yes.
                    dblCH_CombiEff = objData.BoilerEfficiency
                    If objData.BoilerSelect = BOILER_SOURCE_DATABASE_GAS Or objData.BoilerSelect = BOILER_SOURCE_DATABASE_COOKER Then
                        dblCH_CombiEff = ConvertSEDBUK2009_W2A(objData.PrimaryHeatingFuel, objData.BoilerSelect, objData.BoilerCode, objData.HotWaterHeatingType, objData.BoilerEfficiency)
                    End If
                    '-- Boiler Efficiency
                    DrawStringY("Efficiency = " & dblCH_CombiEff & "%" & strCH_EvidenceBoilerEff1, aCol(2), -1, 8, False)
                    '-- Minimum Permitted
                    DrawString("Minimum Permitted = " & dblCH_CombiEff_Min & "%", aCol(2), -1, 8, False)
                    '-- Compliant
                    DrawStringY(BooleanToYesNo(dblCH_CombiEff >= dblCH_CombiEff_Min), aCol(9), -1, 8, False)

                End If

            End If
        End If
        NewLine()
        ' A thin Gainsboro rule across the page, from intX to intX2 at the current cursor height,
        ' separates the heating systems; the same pattern recurs between rows below.
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY),
                                 New Point(intX2, intY))
        NewLine()

        If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then

            ' The second system reuses the first system's evidence variables, which the first
            ' block has already printed, and passes 0 for both HPER arguments, so no HPER row is
            ' drawn for system 2. Its manufacturer flag goes into booCH_ManufData2 and leaves
            ' booCH_ManufData untouched.
            SaveBREGS_MainHeating(objCalcDER,
                                  objData.PrimaryHeatingType,
                                  objData.PrimaryHeatingFuel2,
                                  objData.BoilerSelect2,
                                  objData.BoilerType2,
                                  objData.BoilerOptions2,
                                  CBool(objData.HetasApproved2),
                                  objData.BoilerDescription2,
                                  objData.PrimaryHeatingGroup2,
                                  objData.BoilerCode2,
                                  objData.HeatingCodePrimary2,
                                  strCH_EvidenceBoilerEff1, strCH_EvidenceCertEff, strCH_EvidenceBoilerEff2, dblCH_CombiEff_Min,
                                  strCH_EvidenceCERT_CHP, booCH_ManufData2, 0, 0)


            DrawString("Main Heating System (2)", aCol(1), 0, 8, False)

            ' As for system 1, the -2 mode lists the evidence with a blank verdict; this branch
            ' draws the blank explicitly.
            If dblCH_CombiEff_Min = -2 Then '-- Open


                '-- Fuel Type
                DrawStringY("Fuel = " & objData.PrimaryHeatingFuel2, aCol(2), -1, 8, False)

                '-- Boiler Type
                If (strCH_EvidenceCertEff <> Nothing) Then DrawStringY(strCH_EvidenceCertEff, aCol(2), -1, 8, False)

                '-- Boiler Description
                DrawString(strCH_EvidenceBoilerEff2, aCol(2), -1, 8, False)

                '-- Boiler Efficiency
                If (strCH_EvidenceCERT_CHP <> Nothing) Then DrawStringY(strCH_EvidenceCERT_CHP, aCol(2), -1, 8, False)

                DrawStringY(" ", aCol(9), -1, 8, False)


            ElseIf dblCH_CombiEff_Min = -1 Then '-- Cooker

                '-- Fuel Type
                DrawStringY("Fuel = " & objData.PrimaryHeatingFuel2, aCol(2), -1, 8, False)

                '-- Boiler Type
                DrawStringY(strCH_EvidenceCertEff, aCol(2), -1, 8, False)

                '-- Boiler  Description
                DrawString(strCH_EvidenceBoilerEff2, aCol(2), -1, 8, False)

                '--  Boiler  Efficiency
                DrawStringY("No", aCol(9), -1, 8, False)

                If (strCH_EvidenceCERT_CHP <> Nothing) Then DrawStringY(strCH_EvidenceCERT_CHP, aCol(2), -1, 8, False)

            Else

                '-- Fuel Type
                DrawStringY("Fuel = " & objData.PrimaryHeatingFuel2, aCol(2), -1, 8, False)

                '-- Boiler Type
                If (strCH_EvidenceCertEff <> Nothing) Then DrawStringY(strCH_EvidenceCertEff, aCol(2), -1, 8, False)

                '-- Boiler Description
                DrawStringY(strCH_EvidenceBoilerEff2, aCol(2), -1, 8, False)

                '-- Boiler Efficiency
                If (strCH_EvidenceCERT_CHP <> Nothing) Then DrawStringY(strCH_EvidenceCERT_CHP, aCol(2), -1, 8, False)

                ' Same efficiency rule as system 1, using the second boiler's selection, code,
                ' fuel and entered efficiency but the shared hot-water heating type.
                dblCH_CombiEff = objData.BoilerEfficiency2
                If objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_GAS Or objData.BoilerSelect2 = BOILER_SOURCE_DATABASE_COOKER Then
                    dblCH_CombiEff = ConvertSEDBUK2009_W2A(objData.PrimaryHeatingFuel2, objData.BoilerSelect2, objData.BoilerCode2, objData.HotWaterHeatingType, objData.BoilerEfficiency2)
                End If

                '-- Boiler Efficiency
                DrawStringY("Efficiency = " & dblCH_CombiEff & "%" & strCH_EvidenceBoilerEff1, aCol(2), -1, 8, False)

                '-- Minimum Permitted
                DrawString("Minimum Permitted = " & dblCH_CombiEff_Min & "%", aCol(2), -1, 8, False)

                '-- Compliant
                DrawStringY(BooleanToYesNo(dblCH_CombiEff >= dblCH_CombiEff_Min), aCol(9), -1, 8, False)

            End If

            NewLine()
            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY),
                             New Point(intX2, intY))
            NewLine()

        End If

        'secondary Heating System
        DrawString("Secondary Heating System", aCol(1), 0, 8, False)
        ' Because of Option Compare Text, a stored value of "none" in any case also counts as no
        ' secondary system.
        If objData.SecondaryHeatingType = "None" Then
            DrawString("None", aCol(2), -1, 8, False) '-- Secondary Heating Fuel
            DrawStringY(" ", aCol(9), -1, 8, False) '-- Compliant

        Else

            '-- Secondary Heating Fuel
            DrawStringY("Fuel = " & objData.SecondaryHeatingType, aCol(2), -1, 8, False)

            'get Secondary Minimum Heating Efficiency
            dblCH_CombiEff_Min = -2
            ' Works out the secondary heater's minimum efficiency from its fuel group and subtype.
            ' It starts at -2 (no check), and electric heaters and any unlisted solid-fuel subtype
            ' keep that value.
            If IsMH_Fuel_Electric(objData.SecondaryHeatingType) Then
                dblCH_CombiEff_Min = -2
            ElseIf IsMH_Fuel_Gas(objData.SecondaryHeatingType) Then
                ' A live-effect gas fire sealed to the chimney, or any gas fire tested to the
                ' method text "*BS 7977-1", needs 45%; decorative open and flueless fires get no
                ' check; every other gas fire needs 63%.
                If Contains(objData.SecondaryHeatingSubType, "Live effect gas fire (sealed to chimney)") Or objData.GasFireTestMethod = "*BS 7977-1" Then
                    dblCH_CombiEff_Min = 45
                ElseIf objData.SecondaryHeatingSubType = "Decor effect gas fire (open to chimney)" Or objData.SecondaryHeatingSubType = "Gas fire (flueless)" Then
                    dblCH_CombiEff_Min = -2
                Else
                    dblCH_CombiEff_Min = 63
                End If
            ElseIf IsMH_Fuel_Oil(objData.SecondaryHeatingType) Then
                dblCH_CombiEff_Min = 60
            ElseIf IsMH_Fuel_Solid(objData.SecondaryHeatingType) Then
                ' Solid-fuel minimums run from 37% for an open grate to 65% or more for closed
                ' heaters and pellet stoves; the subtype has to match one of these exact texts,
                ' case aside.
                If objData.SecondaryHeatingSubType = "Open fire, grate" Then
                    dblCH_CombiEff_Min = 37
                ElseIf objData.SecondaryHeatingSubType = "Open fire, back boiler, no rads" Then
                    dblCH_CombiEff_Min = 50
                ElseIf objData.SecondaryHeatingSubType = "Closed room htr" Then
                    dblCH_CombiEff_Min = 65
                ElseIf objData.SecondaryHeatingSubType = "Closed room htr, back boiler, no rads" Then
                    ' The closed room heater with back boiler needs 75% when burning wood pellets
                    ' and 67% on any other solid fuel.
                    If objData.SecondaryHeatingType = "Wood pellets" Then
                        dblCH_CombiEff_Min = 75
                    Else
                        dblCH_CombiEff_Min = 67
                    End If
                ElseIf objData.SecondaryHeatingSubType = "Stove, pellet fired" Then
                    dblCH_CombiEff_Min = 65
                ElseIf objData.SecondaryHeatingSubType = "Stove, pellet fired, boiler, no rads" Then
                    dblCH_CombiEff_Min = 65
                End If
            End If


            ' With no minimum, only the subtype is printed and the verdict column is left blank.
            If dblCH_CombiEff_Min = -2 Then
                '-- Boiler Type
                DrawString(objData.SecondaryHeatingSubType, aCol(2), -1, 8, False)
                DrawStringY(" ", aCol(9), -1, 8, False)

            Else

                'Secondary Boiler : Gas Fire : add manufacturer specific data
                If (IsBoilerEfficiencySourceManufacturer(objData.GasFireSelect)) Then

                    If (objData.GasFireSelect = "Manufacturers Data - SEDBUK 2005") Then
                        strCH_EvidenceCertEff = "Data from Manufacturer (SEDBUK 2005)"
                    Else
                        strCH_EvidenceCertEff = "Data from Manufacturer (SEDBUK 2009)"
                    End If

                    strCH_EvidenceBoilerEff2 = objData.GasFireManufacturer & ", " & objData.GasFireModel

                Else
                    strCH_EvidenceCertEff = Nothing
                    strCH_EvidenceBoilerEff2 = objData.SecondaryHeatingSubType
                End If


                '-- Boiler Description
                If (strCH_EvidenceCertEff <> Nothing) Then DrawStringY(strCH_EvidenceCertEff, aCol(2), -1, 8, False)

                ' Whatever the secondary fuel, the efficiency printed and compared below is
                ' GasFireEfficiency, checked inclusively against the minimum found above.
                DrawStringY(strCH_EvidenceBoilerEff2, aCol(2), -1, 8, False)

                ' VB treats Nothing and the empty string as equal here, so an empty test method
                ' prints no line either.
                If (objData.GasFireTestMethod <> Nothing) Then DrawStringY("Tested to " & objData.GasFireTestMethod, aCol(2), -1, 8, False)

                '-- Boiler Efficiency
                DrawStringY("Efficiency = " & objData.GasFireEfficiency & "%", aCol(2), -1, 8, False)

                '-- Minimum Permitted
                DrawString("Minimum Permitted = " & dblCH_CombiEff_Min & "%", aCol(2), -1, 8, False)

                '-- Compliant
                DrawStringY(BooleanToYesNo(objData.GasFireEfficiency >= dblCH_CombiEff_Min), aCol(9), -1, 8, False)

            End If
        End If

        NewLine()

        '-- Hot Water Storage
        DrawSectionHeading("5. Cylinder Insulation")

        DrawString("Hot Water Storage", aCol(1), 0, 8, False)

        ' Hot water from a combi or storage combi counts as having no cylinder, whatever storage
        ' data was entered.
        If IsWH_FromCombi(objData.HotWaterHeatingType) Or IsWH_FromStorageCombi(objData.HotWaterHeatingType) Then
            objCalc._fStoragePresent = False
        Else

            ' With a known loss factor, storage is marked present without checking the values. The
            ' volume comes from OtherHotWaterVolume when the "other" source is chosen, and
            ' otherwise from the volume text.
            If objData.HotWaterStorageLossKnown Then

                objCalc._fStoragePresent = True
                If (objData.HotWaterVolume = TB_SOURCE_OTHER) Then
                    dblHW_StorageVol = objData.OtherHotWaterVolume
                Else
                    ' Val reads only the leading number of the text and returns 0 when there is
                    ' none, which gives a maximum permitted loss of 1.15 × 0.2 = 0.23 below.
                    dblHW_StorageVol = Val(objData.HotWaterVolume)
                End If

                dblCylinderLoss = objData.HotWaterStorageLossFactor
            Else

                ' An empty volume string compares equal to Nothing, so it also means no cylinder.
                If Not objData.HotWaterVolume = Nothing Then

                    objCalc._fStoragePresent = True

                    dblHW_StorageVol = objCalc.dblField50
                    ' Without a declared loss factor, the daily loss is the product of dblField51,
                    ' dblField50 and dblField52, raised by 22% for CPSUs and thermal stores. For
                    ' example, a product of 1.5 becomes 1.83 for a thermal store.
                    dblCylinderLoss = objCalc.dblField51 * objCalc.dblField50 * objCalc.dblField52

                    If IsWH_FromCPSU(objData.HotWaterHeatingType) Or
                        IsWH_FromElectricCPSU(objData.HotWaterHeatingType) Or
                        IsWH_FromThermalStore(objData.HotWaterHeatingType) Then
                        dblCylinderLoss *= 1.22
                    End If
                    ' The loss is rounded before the presence test, and storage counts as present
                    ' only if the rounded loss is positive.
                    dblCylinderLoss = RoundUp(dblCylinderLoss, 2)
                    If dblCylinderLoss > 0 Then
                        objCalc._fStoragePresent = True
                    Else
                        objCalc._fStoragePresent = False
                    End If
                Else
                    objCalc._fStoragePresent = False
                End If 'If Not objdata.HotWatervolume=nothing 
            End If 'If objdata.HotwaterstorageLOSSknown 
        End If 'If ISWH_FromCombi(objData.hotwater...

        ' Other sections later read the _fStoragePresent value set above; this check prints a
        ' blank verdict when there is no cylinder.
        If Not objCalc._fStoragePresent Then
            DrawString("No Cylinder", aCol(2), -1, 8, False) '-- Cylinder Volume
            DrawStringY(" ", aCol(9), -1, 8, False) '-- Compliant

        Else

            ' The permitted loss grows with volume to the power two thirds. For 120 litres,
            ' 120^(2/3) ≈ 24.33, so the base is 0.2 + 0.051 × 24.33 ≈ 1.44; the 1.15 factor gives
            ' 1.66 kWh/day and the 1.6 factor, used for CPSUs, thermal stores and solid or wood
            ' water heating, gives 2.31.
            If IsWH_FromCPSU(objData.HotWaterHeatingType) Or
                IsWH_FromElectricCPSU(objData.HotWaterHeatingType) Or
                IsWH_FromThermalStore(objData.HotWaterHeatingType) Then
                dblHW_CylinderLoss_max = _
                 1.6 * (0.2 + 0.051 * dblHW_StorageVol ^ (2 / 3))

            ElseIf IsMH_Fuel_Solid(objData.WaterHeatingFuel) Or IsMH_Fuel_Wood(objData.WaterHeatingFuel) Then
                dblHW_CylinderLoss_max = _
                    1.6 * (0.2 + 0.051 * dblHW_StorageVol ^ (2 / 3))

            Else
                dblHW_CylinderLoss_max = _
                1.15 * (0.2 + 0.051 * dblHW_StorageVol ^ (2 / 3))
            End If
            ' The maximum is rounded to two places like the loss above, and the comparison is
            ' inclusive.
            dblHW_CylinderLoss_max = RoundUp(dblHW_CylinderLoss_max, 2)

            '-- Cylinder Loss
            DrawStringY("Cylinder Loss = " & dblCylinderLoss & " kWh/day", aCol(2), -1, 8, False)
            '-- Maximum Permitted
            DrawString("Maximum Permitted = " & dblHW_CylinderLoss_max & " kWh/day", aCol(2), -1, 8, False)
            '-- Compliant
            DrawStringY(BooleanToYesNo(dblCylinderLoss <= dblHW_CylinderLoss_max), aCol(9), -1, 8, False)

            NewLine()

            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY),
                                     New Point(intX2, intY))

            NewLine()

            DrawString("Primary Pipework Insulated", aCol(1), -1, 8, False)


            ' For these water-heating types the printed answer and the verdict both come straight
            ' from PipeInsulationPresent.
            If IsWH_FromMainHeating(objData.HotWaterHeatingType) Or
                    IsWH_FromSecondaryHeating(objData.HotWaterHeatingType) Or
                    IsWH_FromHeatPump(objData.HotWaterHeatingType) Or
                    IsWH_FromThermalStore(objData.HotWaterHeatingType) Or
                    IsWH_FromCirculator(objData.HotWaterHeatingType) Or
                    IsWH_BoilerCirculator(objData.HotWaterHeatingType) Or
                    IsWH_RangeCooker(objData.HotWaterHeatingType) Or
                    IsWH_FromGasBackBoiler(objData.HotWaterHeatingType) Then


                '-- Table 2
                DrawString(BooleanToYesNo(objData.PipeInsulationPresent), aCol(2), -1, 8, False)
                '-- Compliant
                DrawStringY(BooleanToYesNo(objData.PipeInsulationPresent), aCol(9), -1, 8, False)

            Else
                ' Community hot water is assumed insulated and passes. Every other type prints "No
                ' Primary Pipework" with no verdict.
                If IsWH_FromCommunityScheme(objData.HotWaterHeatingType) Or IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
                    DrawString("Yes (Assumed)", aCol(2), -1, 8, False)
                    DrawStringY("Yes", aCol(9), -1, 8, False)
                Else
                    DrawStringY("No Primary Pipework", aCol(2), -1, 8, False)
                End If
            End If

        End If 'If Not objCalc._fStoragePresent


        NewLine()

        ' The dedicated solar volume must be at least 80% of dblField43, rounded to whole litres.
        ' For example, dblField43 = 150 gives a minimum of 120 litres, and exactly 120 passes.
        If objData.SolarHeatingPresent Then


            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY),
                                     New Point(intX2, intY))

            NewLine()

            dblHW_Cylinder_Descrim_Min_Iss = RoundUp(0.8 * objCalc.dblField43, 0)

            '-- Solar Hot Water Cylinder
            DrawString("Solar Hot Water Cylinder", aCol(1), 0, 8, False)

            '-- Volume
            DrawStringY("Dedicated Solar Volume = " & objData.SolarHeatingStorageVolume & " Litres", aCol(2), -1, 8, False)

            '-- Minimum Allowed
            DrawString("Minimum Allowed = " & dblHW_Cylinder_Descrim_Min_Iss & " Litres", aCol(2), -1, 8, False)

            '-- Compliant
            DrawStringY(BooleanToYesNo(objData.SolarHeatingStorageVolume >= dblHW_Cylinder_Descrim_Min_Iss), aCol(9), -1, 8, False)
            NewLine()

        End If

        ' Section 6 prints the control type text and category flag held in strMH_ControlType and
        ' booMH_CTL_Cat, so this call has to come before them.
        SaveBREGS_MainHeatingControls(objCalc,
                                    objData.DwellingType1,
                                    objData.PrimaryHeatingType,
                                    objData.PrimaryHeatingFuel,
                                    objData.BoilerOptions,
                                    objData.PrimaryHeatingGroup,
                                    objData.HeatingSystemControlType,
                                    objData.CommunityHeatingControlType,
                                    strMH_ControlType,
                                    booMH_CTL_Cat)


        DrawSectionHeading("6. Controls")
        If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then DrawString("Space Heating Controls (1)", aCol(1), 0, 8, False) Else DrawString("Space Heating Controls", aCol(1), 0, 8, False)

        '-- Control Type 
        DrawString(strMH_ControlType, aCol(2), -1, 8, False)

        '-- Compliant
        DrawStringY(BooleanToYesNo(booMH_CTL_Cat), aCol(9), -1, 8, False)

        NewLine()

        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY),
                                 New Point(intX2, intY))

        NewLine()

        If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then

            ' The second system reuses the same two variables, with the second system's fuel,
            ' options, group and control type but the shared dwelling type, heating type and
            ' community control type.
            SaveBREGS_MainHeatingControls(objCalc,
                                          objData.DwellingType1,
                                          objData.PrimaryHeatingType,
                                          objData.PrimaryHeatingFuel2,
                                          objData.BoilerOptions2,
                                          objData.PrimaryHeatingGroup2,
                                          objData.HeatingSystemControlType2,
                                          objData.CommunityHeatingControlType,
                                          strMH_ControlType,
                                          booMH_CTL_Cat)

            DrawString("Space Heating Controls (2)", aCol(1), 0, 8, False)

            '-- Control Type 
            DrawString(strMH_ControlType, aCol(2), -1, 8, False)

            '-- Compliant
            DrawStringY(BooleanToYesNo(booMH_CTL_Cat), aCol(9), -1, 8, False)

            NewLine()

            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY),
                                     New Point(intX2, intY))

            NewLine()
        End If

        DrawString("Hot Water Controls", aCol(1), 0, 8, False)

        ' Depends on the storage flag that section 5 wrote to objCalc earlier.
        If Not objCalc._fStoragePresent Then

            DrawString("No Cylinder", aCol(2), -1, 8, False)
            DrawStringY(" ", aCol(9), -1, 8, False)

        Else

            ' CPSUs always pass with a cylinderstat; for other stores the text and the verdict
            ' both follow CylinderStatPresent.
            If IsWH_FromCPSU(objData.HotWaterHeatingType) Or
                IsWH_FromElectricCPSU(objData.HotWaterHeatingType) Then
                DrawString("Cylinderstat", aCol(2), -1, 8, False)
                DrawStringY("Yes", aCol(9), -1, 8, False)
            Else
                DrawString(IIf(objData.CylinderStatPresent, "Cylinderstat", "No Cylinderstat"), aCol(2), -1, 8, False)
                DrawStringY(BooleanToYesNo(objData.CylinderStatPresent), aCol(9), -1, 8, False)
            End If

            '-- Independent Timer for DHW


            If (IsWH_FromMainHeating(objData.HotWaterHeatingType) And objData.PrimaryHeatingGroup <> 6 And objData.BoilerSelect <> BOILER_SOURCE_DATABASE_COGEN) Or
                IsWH_FromSecondaryHeating(objData.HotWaterHeatingType) Or
                (objData.HotWaterHeatingType = "From combi boiler" And objData.FGHRSCloseCoupledStore1) Or
                (objData.HotWaterHeatingType = "From combi boiler (second)" And objData.FGHRSCloseCoupledStore2) Or
                IsWH_FromStorageCombi(objData.HotWaterHeatingType) Or
                IsWH_FromCPSU(objData.HotWaterHeatingType) Or
                IsWH_FromElectricCPSU(objData.HotWaterHeatingType) Or
                (IsWH_FromHeatPump(objData.HotWaterHeatingType) And Not IsMH_HeatPumpDrySystem(objData.BoilerType)) Or
                IsWH_FromThermalStore(objData.HotWaterHeatingType) Then


                ' The independent timer row appears only for the water-heating cases listed in the
                ' condition above: main heating outside group 6 and not micro-cogeneration, combis
                ' only with the matching FGHRS close-coupled store, heat pumps except dry systems,
                ' and the listed store types. Otherwise no timer row is drawn. VB's And and Or
                ' evaluate every operand.
                DrawString(IIf(objData.TimerPresent, "Independent Timer for DHW", "No Independent Timer for DHW"), aCol(2), -1, 8, False)
                DrawStringY(BooleanToYesNo(objData.TimerPresent), aCol(9), -1, 8, False)

            End If
        End If

        NewLine()

        ' The interlock row depends on booCH_ManufData, the flag from the first heating system's
        ' call only.
        If booCH_ManufData Then
            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY),
                                     New Point(intX2, intY))

            NewLine()

            DrawString("Boiler Interlock", aCol(1), 0, 8, False)

            '-- Interlock
            DrawString(BooleanToYesNo(objData.BoilerInterlock), aCol(2), -1, 8, False)

            '-- Compliant
            DrawStringY(BooleanToYesNo(objData.BoilerInterlock), aCol(9), -1, 8, False)

            NewLine()

        End If


        DrawSectionHeading("7. Low Energy Lights")
        DrawString("Percentage of Fixed Lights with Low Energy Fittings", aCol(1), 0, 8, False)
        '-- Percentage
        DrawStringY(objData.PercentLowEnergyLights & "%", aCol(2), -1, 8, False)

        '-- Minimum Permitted
        DrawString("Minimum Permitted", aCol(1), -1, 8, False)
        ' The printed minimum and the test below both use intColWidthALTAZO, so they always agree.
        DrawString(intColWidthALTAZO & "%", aCol(2), -1, 8, False)

        '-- Compliant
        DrawStringY(BooleanToYesNo(objData.PercentLowEnergyLights >= intColWidthALTAZO), aCol(9), -1, 8, False)

        NewLine()

        ' Sets the fan-power limit, the text to print and the verdict for each ventilation kind.
        ' If none matches, dblMaxSFP keeps its default of 0, which section 8 reads as natural
        ' ventilation.
        If objData.VentilationType = "Mechanical extract (centralised)" Then
            dblMaxSFP = 0.7
            strMECDesc = objData.SFPValue
            booSFP_OK = objData.SFPValue <= dblMaxSFP
        ElseIf IsMEVdecentralised(objData.VentilationType) Then

            ' Decentralised extract lists every fan with a positive SFP and fails if any one
            ' exceeds 0.7; once booSFP_OK turns False the guards keep it False. Example: kitchen
            ' 0.5 and other 0.8 print "0.5, 0.8" with verdict No.
            dblMaxSFP = 0.7
            booSFP_OK = True

            If objData.KitchenSFP1 > 0 Then
                strMECDesc &= objData.KitchenSFP1
                booSFP_OK = objData.KitchenSFP1 <= dblMaxSFP
            End If

            If objData.KitchenSFP2 > 0 Then
                ' strMECDesc starts as Nothing, so the comma goes in only before the second and
                ' later values.
                If Not strMECDesc = Nothing Then strMECDesc &= ", "
                strMECDesc &= objData.KitchenSFP2
                If booSFP_OK Then booSFP_OK = objData.KitchenSFP2 <= dblMaxSFP
            End If

            If objData.KitchenSFP3 > 0 Then
                If Not strMECDesc = Nothing Then strMECDesc &= ", "
                strMECDesc &= objData.KitchenSFP3
                If booSFP_OK Then booSFP_OK = objData.KitchenSFP3 <= dblMaxSFP
            End If

            If objData.OtherSFP1 > 0 Then
                If Not strMECDesc = Nothing Then strMECDesc &= ", "
                strMECDesc &= objData.OtherSFP1
                If booSFP_OK Then booSFP_OK = objData.OtherSFP1 <= dblMaxSFP
            End If

            If objData.OtherSFP2 > 0 Then
                If Not strMECDesc = Nothing Then strMECDesc &= ", "
                strMECDesc &= objData.OtherSFP2
                If booSFP_OK Then booSFP_OK = objData.OtherSFP2 <= dblMaxSFP
            End If

            If objData.OtherSFP3 > 0 Then
                If Not strMECDesc = Nothing Then strMECDesc &= ", "
                strMECDesc &= objData.OtherSFP3
                If booSFP_OK Then booSFP_OK = objData.OtherSFP3 <= dblMaxSFP
            End If


        ElseIf objData.VentilationType = "Positive input (from outside)" Then

            dblMaxSFP = 0.5
            strMECDesc = objData.SFPValue
            booSFP_OK = objData.SFPValue <= dblMaxSFP
        ElseIf IsMVHR(objData.VentilationType) Then
            ' MVHR takes its SFP limit from dblBoxLineWidth and also needs a heat recovery
            ' efficiency of at least 70%, checked inclusively.
            dblMaxSFP = dblBoxLineWidth
            strMECDesc = objData.SFPValue
            booSFP_OK = objData.SFPValue <= dblMaxSFP

            booHRE_OK = (objData.MVHRValue >= 70) 'MVHR minimum efficiency = 70%

        End If


        '-- Ventilation
        DrawSectionHeading("8. Mechanical Ventilation")

        ' Mechanical ventilation without heat recovery is tested first and always marked No,
        ' before any fan-power figures are considered.
        If IsMVnoHR(objData.VentilationType) Then
            DrawString(objData.VentilationType, aCol(1), 0, 8, False)
            DrawStringY("No", aCol(9), -1, 8, False)
        Else
            ' A limit of zero means no branch above matched, so "None" is printed with a blank
            ' verdict.
            If dblMaxSFP = 0 Then

                '-- None, Natural Ventilation
                DrawString("None", aCol(1), 0, 8, False)
                DrawStringY(" ", aCol(9), -1, 8, False)
            Else
                '-- Ventilation
                DrawString(objData.VentilationType, aCol(1), 0, 8, False)

                '-- Specific Fan Power-------------
                DrawStringY("Specific Fan Power = " & strMECDesc, aCol(2), -1, 8, False)
                '-- Maximum Permitted
                DrawString("Maximum Permitted = " & dblMaxSFP, aCol(2), -1, 8, False)
                '-- Compliant
                DrawStringY(BooleanToYesNo(booSFP_OK), aCol(9), -1, 8, False)

                ' Only MVHR adds the efficiency row; the literal 70.0 turns into the text "70"
                ' when concatenated.
                If IsMVHR(objData.VentilationType) Then

                    NewLine()
                    objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
                    objGFX.DrawLine(objXPen, New Point(intX, intY),
                                               New Point(intX2, intY))
                    NewLine()

                    '-- Heat Recovery Efficiency
                    DrawStringY("MVHR Efficiency = " & objData.MVHRValue & "%", aCol(2), -1, 8, False)

                    '-- Minimum Permitted
                    DrawString("Minimum Permitted = " & 70.0 & "%", aCol(2), -1, 8, False)

                    '-- Compliant
                    DrawStringY(BooleanToYesNo(booHRE_OK), aCol(9), -1, 8, False)

                End If
            End If

        End If

        NewLine()

        '-- Summertime Temperature
        DrawSectionHeading("9. Summertime Temperature")

        DrawString("Overheating Risk (" & objData.ITRegion & ")", aCol(1), 0, 8, False)

        ' Without an assessment, the verdict column is left blank instead of marked No.
        If Not objData.ITPresent Then

            '-- Band
            DrawString("Not Assessed", aCol(2), -1, 8, False)
            DrawStringY(" ", aCol(9), -1, 8, False) '-- Compliant

        Else

            '-- Band
            DrawString(objData.ITBand, aCol(2), -1, 8, False)
            ' Only a band equal to "High", in any letter case, fails; any other band text passes.
            DrawStringY(BooleanToYesNo(IIf(objData.ITBand = "High", False, True)), aCol(9), -1, 8, False) '-- Compliant

        End If

        NewLine()

        'Key Features

        DrawSectionHeading("10. Key Features")

        'ENVELOPES 
        For Each objEnvelopeData In objData.Envelopes

            ' Each envelope element is checked on its own, so two walls below 0.2 give two rows.
            ' Roofs need a U-value below 0.13, the other listed types below 0.2, and the ElseIf
            ' chain gives each element at most one row.
            If (objEnvelopeData.EnvelopeTypeCode = SAP2009Calculations.sapEnvelopeType.sapEnvelopeType_ExternalWall And objEnvelopeData.UValue < 0.2) Then
                DrawString("External Wall U-Value", aCol(1), 0, 8, False)
                DrawStringY(objEnvelopeData.UValue & " W/m²K", aCol(2), -1, 8, False)
            ElseIf (objEnvelopeData.EnvelopeTypeCode = SAP2009Calculations.sapEnvelopeType.sapEnvelopeType_GroundFloor And objEnvelopeData.UValue < 0.2) Then
                DrawString("Floor U-Value", aCol(1), 0, 8, False)
                DrawStringY(objEnvelopeData.UValue & " W/m²K", aCol(2), -1, 8, False)
            ElseIf (objEnvelopeData.EnvelopeTypeCode = SAP2009Calculations.sapEnvelopeType.sapEnvelopeType_ExposedFloor And objEnvelopeData.UValue < 0.2) Then
                DrawString("Exposed Floor U-Value", aCol(1), 0, 8, False)
                DrawStringY(objEnvelopeData.UValue & " W/m²K", aCol(2), -1, 8, False)
            ElseIf (IsEnvelopeTypeRoof(objEnvelopeData.EnvelopeTypeCode) And objEnvelopeData.UValue < 0.13) Then
                DrawString("Roof U-Value", aCol(1), 0, 8, False)
                DrawStringY(objEnvelopeData.UValue & " W/m²K", aCol(2), -1, 8, False)
            ElseIf (objEnvelopeData.EnvelopeTypeCode = SAP2009Calculations.sapEnvelopeType.sapEnvelopeType_PartyWall And objEnvelopeData.UValue < 0.2) Then
                DrawString("Party Wall U-Value", aCol(1), 0, 8, False)
                DrawStringY(objEnvelopeData.UValue & " W/m²K", aCol(2), -1, 8, False)
            End If
        Next

        'OPENINGS
        For Each objOpeningsData In objData.Openings

            ' Each opening under the dblBoxLineWidth threshold is listed separately, as a door or
            ' as a window.
            If (objOpeningsData.UValue < dblBoxLineWidth) Then
                If (IsOpeningTypeDoor(objOpeningsData.OpeningTypeCode)) Then
                    DrawString("Door U-Value", aCol(1), 0, 8, False)
                Else
                    DrawString("Window U-Value", aCol(1), 0, 8, False)
                End If
                DrawStringY(objOpeningsData.UValue & " W/m²K", aCol(2), -1, 8, False)
            End If

        Next

        ' Both bounds are strict, so a zero Y-value or permeability, which may simply be unset,
        ' never shows as a key feature.
        If (objData.TBYValue > 0 And objData.TBYValue < 0.04) Then
            DrawString("Thermal Bridging Y-Value", aCol(1), 0, 8, False)
            DrawStringY(objData.TBYValue & " W/m²K", aCol(2), -1, 8, False)
        End If

        If (objCalc.dblField17 > 0 And objCalc.dblField17 < 5) Then
            DrawString("Design Air Permeability", aCol(1), 0, 8, False)
            DrawStringY(objCalc.dblField17 & " m³/m²h", aCol(2), -1, 8, False)
        End If

        If (Not objData.SecondaryHeatingType = "None") Then
            DrawStringY("Secondary Heating (" & objData.SecondaryHeatingType & ")", aCol(1), 0, 8, False)
        End If


        If (objData.FixedAirConditioningPresent) Then
            DrawStringY("Fixed Cooling System", aCol(1), 0, 8, False)
        End If

        If IsMH_Community(objData.PrimaryHeatingType) Then
            ' For community heating, each of the five heat sources with one of the listed fuels
            ' gets a row. If source 1 qualifies and is CHP, the flag is set so the CHP check
            ' further down does not print the same line again.
            If (booCHP1and2maxed = False And objData.CommunityHeatingSource1 <> "None" And (objData.CommunityHeatingFuel1 = "Waste combustion" Or objData.CommunityHeatingFuel1 = "Biomass" Or objData.CommunityHeatingFuel1 = "Biogass (landfill or sewage gas)" Or objData.CommunityHeatingFuel1 = "Wast heat from power stations" Or objData.CommunityHeatingFuel1 = "Geothermal heat source")) Then
                If (objData.CommunityHeatingSource1 = HeatSource_CHP) Then
                    booCHP1and2maxed = True
                End If
                DrawStringY("Community " & objData.CommunityHeatingSource1 & ", " & objData.CommunityHeatingFuel1, aCol(1), 0, 8, False)
            End If
            If (objData.CommunityHeatingSource2 <> "None" And (objData.CommunityHeatingFuel2 = "Waste combustion" Or objData.CommunityHeatingFuel2 = "Biomass" Or objData.CommunityHeatingFuel2 = "Biogass (landfill or sewage gas)" Or objData.CommunityHeatingFuel2 = "Wast heat from power stations" Or objData.CommunityHeatingFuel2 = "Geothermal heat source")) Then
                DrawStringY("Community " & objData.CommunityHeatingSource2 & ", " & objData.CommunityHeatingFuel2, aCol(1), 0, 8, False)
            End If
            If (objData.CommunityHeatingSource3 <> "None" And (objData.CommunityHeatingFuel3 = "Waste combustion" Or objData.CommunityHeatingFuel3 = "Biomass" Or objData.CommunityHeatingFuel3 = "Biogass (landfill or sewage gas)" Or objData.CommunityHeatingFuel3 = "Wast heat from power stations" Or objData.CommunityHeatingFuel3 = "Geothermal heat source")) Then
                DrawStringY("Community " & objData.CommunityHeatingSource3 & ", " & objData.CommunityHeatingFuel3, aCol(1), 0, 8, False)
            End If
            If (objData.CommunityHeatingSource4 <> "None" And (objData.CommunityHeatingFuel4 = "Waste combustion" Or objData.CommunityHeatingFuel4 = "Biomass" Or objData.CommunityHeatingFuel4 = "Biogass (landfill or sewage gas)" Or objData.CommunityHeatingFuel4 = "Wast heat from power stations" Or objData.CommunityHeatingFuel4 = "Geothermal heat source")) Then
                DrawStringY("Community " & objData.CommunityHeatingSource4 & ", " & objData.CommunityHeatingFuel4, aCol(1), 0, 8, False)
            End If
            If (objData.CommunityHeatingSource5 <> "None" And (objData.CommunityHeatingFuel5 = "Waste combustion" Or objData.CommunityHeatingFuel5 = "Biomass" Or objData.CommunityHeatingFuel5 = "Biogass (landfill or sewage gas)" Or objData.CommunityHeatingFuel5 = "Wast heat from power stations" Or objData.CommunityHeatingFuel5 = "Geothermal heat source")) Then
                DrawStringY("Community " & objData.CommunityHeatingSource5 & ", " & objData.CommunityHeatingFuel5, aCol(1), 0, 8, False)
            End If
        Else
            ' Outside community heating, only wood fuels and the listed bio-liquid fuels count as
            ' a key feature of the main heating.
            If (IsMH_Fuel_Wood(objData.PrimaryHeatingFuel) Or objData.PrimaryHeatingFuel = "Biodiesel from any biomass source" Or objData.PrimaryHeatingFuel = "Biodiesel from used cooking oil" Or objData.PrimaryHeatingFuel = "Rapeseed oil" Or objData.PrimaryHeatingFuel = "Bioethanol from any biomass source") Then
                DrawStringY("Main Heating Fuel (" & objData.PrimaryHeatingFuel & ")", aCol(1), 0, 8, False)
            End If
        End If

        If IsMH_Community(objData.PrimaryHeatingType) Then
            ' Prints community CHP from source 1 whatever its fuel, unless the renewable-fuel
            ' block above has already printed it.
            If (booCHP1and2maxed = False And objData.CommunityHeatingSource1 = HeatSource_CHP) Then
                DrawStringY("Community " & objData.CommunityHeatingSource1 & ", " & objData.CommunityHeatingFuel1, aCol(1), 0, 8, False)
            End If
        End If

        ' For community hot water only, the scheme is listed when its source is CHP.
        If IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
            If (objData.DHWonlySource = HeatSource_CHP) Then
                DrawStringY("Community " & objData.DHWonlySource & ", " & objData.DHWonlyFuel, aCol(1), 0, 8, False)
            End If
        End If

        If (objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN) Then
            DrawStringY("Main Heating by Micro-Cogeneration", aCol(1), 0, 8, False)
        End If

        If (objData.SolarHeatingPresent) Then
            DrawStringY("Solar Water Heating", aCol(1), 0, 8, False)
        End If

        If (objData.PVPresent Or objData.PVPresent2) Then
            DrawStringY("Photovoltaic Array", aCol(1), 0, 8, False)
        End If

        If (objData.MWT_Present) Then
            DrawStringY("Wind Turbine", aCol(1), 0, 8, False)
        End If

        If (objData.HEPresent) Then
            DrawStringY("Small Scale Hydro-Electric Generation", aCol(1), 0, 8, False)
        End If

        ' Each of the six Appendix Q slots prints independently, using its own flag and
        ' description.
        If (objData.NTPresent) Then
            DrawStringY("Appendix Q: " & objData.NTDescription, aCol(1), 0, 8, False)
        End If

        If (objData.NTPresent2) Then
            DrawStringY("Appendix Q: " & objData.NTDescription2, aCol(1), 0, 8, False)
        End If

        If (objData.NTPresent3) Then
            DrawStringY("Appendix Q: " & objData.NTDescription3, aCol(1), 0, 8, False)
        End If

        If (objData.NTPresent4) Then
            DrawStringY("Appendix Q: " & objData.NTDescription4, aCol(1), 0, 8, False)
        End If

        If (objData.NTPresent5) Then
            DrawStringY("Appendix Q: " & objData.NTDescription5, aCol(1), 0, 8, False)
        End If

        If (objData.NTPresent6) Then
            DrawStringY("Appendix Q: " & objData.NTDescription6, aCol(1), 0, 8, False)
        End If


    End Sub

#End Region

End Class
