' Draws the overheating assessment section of a SAP 2009 PDF report from the entered dwelling data
' and results that have already been calculated. Rows go onto the shared PdfSharp graphics surface
' at a cursor (intX, intY) that moves down as each row is written. The first part shows the inputs
' and the second shows the calculation, with one table row for each glazed opening and three
' monthly columns. In the per-opening tables, objData.Openings is filtered to glazing types, but
' values are read from objCalc arrays by a separate counter that advances only on glazed openings.
' Those arrays must therefore hold one entry per glazed opening, in the same order as Openings.
Option Compare Text

Imports RdSAP2009.SAP2009Calculations
Imports RdSAP2009Common

Imports System.Xml

Imports PdfSharp.Drawing
Imports PdfSharp.Pdf


'==============================================================================================================
' Filename: SAP2009Outputs
' Description: Handles the generation of SAP certificates and output of XML data for SAP 2009
'==============================================================================================================
Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    ''' <summary>
    ''' Writes both overheating blocks in order, section 1 with the input data and then section 2
    ''' with the calculation. objCalc must already hold the overheating results, because every
    ''' figure shown here is read from it and nothing is recomputed.
    ''' </summary>
    Private Sub SaveOverheating(ByVal objData As SAP2009Calculations.SAP2009Data, ByVal objCalc As SAP2009Calculations.SAP2009Calc)

        DrawSectionHeading("1. Overheating Assessment Data")

        DrawStringC2("Region", objData.ITRegion)
        DrawStringC2("Overshading", objData.Shading)

        NewLine()
        ' Separator pattern used throughout: a blank line, then a thin Gainsboro rule from intX to
        ' intX2 at the current intY, then another blank line.
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
        NewLine()

        ' The shown text is the entered orientation followed directly by
        ' objCalc.WorstCaseOrientation, with no separator added between them.
        DrawStringC2("Front of Dwelling Orientation", objData.ITOrientation & objCalc.WorstCaseOrientation)

        DrawStringC2("Night Ventilation", BooleanToYesNo(objData.ITNightVentilation))

        NewLine()
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
        NewLine()

        ' Each table row draws its earlier cells with DrawString and its last cell with
        ' DrawStringY. Rows that end with a blue reference instead move intY by hand.
        DrawStringY("Effective Air Change Rate", aCol(1), XFontStyle.Bold)
        DrawStringC2("Effective Air Change Rate Known", BooleanToYesNo(objData.ITACHKnown))
        ' The dwelling type and window opening used to derive the rate are shown only when the
        ' rate was not known. The rate itself is shown in both cases.
        If Not objData.ITACHKnown Then
            DrawStringC2("Dwelling Type", objData.ITWindowOpening1)
            DrawStringC2("Window Opening", objData.ITWindowOpening2)
        End If
        DrawValueC2("Effective Air Change Rate (ach)", objData.ITACHValue)

        NewLine()
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
        NewLine()

        DrawStringY("Curtains and Blinds", aCol(1), XFontStyle.Bold)
        DrawStringC2("Curtains and Blinds", objData.ITCurtains)
        DrawStringC2("Percent of Daylight Hours Curtains and Blinds Closed", (objData.ITPercentage))

        NewLine()
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
        NewLine()

        ' The thermal mass parameter comes from worksheet field 35 and is shown to one decimal
        ' place.
        DrawStringC2("Thermal Mass Parameter (kJ/m²K)", RoundUp(objCalc.dblField35, 1))

        NewLine()
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
        ' Only 10/3 is added to intY here instead of calling NewLine, so the Overhangs heading
        ' sits closer to the rule above it.
        intY += 10 / 3

        DrawStringY("Overhangs", aCol(1), XFontStyle.Bold)
        DrawString("Orientation", aCol(1), XFontStyle.Underline)
        DrawString("Overhang Type", aCol(2))
        DrawStringY("Overhang Ratio", aCol(6))

        ' intIndex counts glazed openings only. For Openings ordered door, window, rooflight,
        ' where the door is not glazing, the window reads index 0 and the rooflight reads index 1
        ' of the objCalc arrays.
        intIndex = 0
        Dim objOpening As SAP2009Calculations.SAP2009Data_Openings
        For Each objOpening In objData.Openings
            If Me.IsOpeningTypeGlazing(objOpening.OpeningTypeCode) = True Then
                ' The orientation name is looked up by code on each pass. When no row matches,
                ' strOrientation is reset to Nothing so the value from an earlier opening is not
                ' carried over.
                strTableName = "SAP_Orientation"
                strFieldName = "Orientation"
                strCriteria = "OrientationCode = " & objOpening.OrientationCode
                If sqlFindField(strTableName, strFieldName, objResult, strCriteria) = True Then
                    strOrientation = objResult
                Else
                    strOrientation = Nothing
                End If

                strTableName = "SAP_OverhangWidth"
                strFieldName = "OverhangWidth"
                strCriteria = "OverhangWidthCode = " & objOpening.OverhangWidthCode
                ' The overhang width name comes from SAP_OverhangWidth. If the code has no match,
                ' the column is drawn with Nothing.
                If sqlFindField(strTableName, strFieldName, objResult, strCriteria) = True Then
                    strOverhangWidth = objResult
                Else
                    strOverhangWidth = Nothing
                End If

                ' The orientation column is taken from objCalc.aOrientation, not from the table
                ' lookup above.
                DrawString(objCalc.aOrientation(intIndex), aCol(1), XFontStyle.Regular)
                DrawString(strOverhangWidth, aCol(2))
                DrawStringY(objOpening.OverhangRatio, aCol(6))

                intIndex += 1
            End If
        Next

        NewLine()
        ' Each figure in this section is labelled with its worksheet reference (P1, 37, P2, P3 and
        ' so on), so the printout can be matched against the SAP worksheet.
        DrawSectionHeading("2. Overheating Assessment Calculation")

        DrawStringC2("Summer Ventilation Heat Loss", RoundUp(objCalc.dblP1, 2), "P1")
        DrawStringC2("Transmission Heat Loss Coefficient", RoundUp(objCalc.dblField37, 2), "37")
        DrawStringC2("Summer Heat Loss Coefficient", RoundUp(objCalc.dblP2, 2), "P2")

        NewLine()
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
        NewLine()

        DrawStringY("Solar Shading", aCol(1), XFontStyle.Bold)
        DrawString("Orientation", aCol(1), XFontStyle.Underline)
        DrawString("Zblinds", aCol(2))
        DrawString("Solar Access", aCol(3))
        DrawString("Zoverhangs", aCol(5))
        DrawStringY("Zsummer", aCol(7))

        intIndex = 0
        For Each objOpening In objData.Openings
            If Me.IsOpeningTypeGlazing(objOpening.OpeningTypeCode) = True Then
                strTableName = "SAP_Orientation"
                strFieldName = "Orientation"
                strCriteria = "OrientationCode = " & objOpening.OrientationCode
                If sqlFindField(strTableName, strFieldName, objResult, strCriteria) = True Then
                    strOrientation = objResult
                Else
                    strOrientation = Nothing
                End If

                ' Openings of the window type use the blinds factor dblZBlinds. Every other
                ' glazing type uses dblZBlindsR.
                If objOpening.OpeningTypeCode = sapOpeningType.sapOpeningType_Window Then
                    dblZBlinds = objCalc.dblZBlinds
                Else
                    dblZBlinds = objCalc.dblZBlindsR
                End If

                DrawString(objCalc.aOrientation(intIndex), aCol(1), XFontStyle.Regular)
                DrawString(dblZBlinds, aCol(2))
                ' Solar access is drawn in column 3 and Zoverhangs in column 5, leaving column 4
                ' empty to give these values extra width.
                DrawString(objCalc.aZ(intIndex), aCol(3))
                DrawString(objCalc.aZOverhangs(intIndex), aCol(5))
                DrawString(RoundUp(objCalc.aZSummer(intIndex), 3), aCol(7))

                ' The row ends with the blue reference and not with DrawStringY, so intY is moved
                ' down by 10 here to start the next row.
                DrawStringBlue("(P8)", aCol(8))
                intY += 10

                intIndex += 1
            End If
        Next

        NewLine()
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
        NewLine()

        ' The July solar gains table repeats Zsummer from the table above as its shading factor.
        ' It also shows the inputs that combine into the gains for each opening.
        DrawStringY("Solar Gains (Calculation for July)", aCol(1), XFontStyle.Bold)
        DrawString("Orientation", aCol(1), XFontStyle.Underline)
        DrawString("Multiplier", aCol(2))
        DrawString("Area (m²)", aCol(3))
        DrawString("Flux", aCol(4))
        DrawString("g", aCol(5))
        DrawString("FF", aCol(6))
        DrawString("Shading", aCol(7))
        DrawStringY("Gains (W)", aCol(8))

        intIndex = 0
        For Each objOpening In objData.Openings
            If Me.IsOpeningTypeGlazing(objOpening.OpeningTypeCode) = True Then
                strTableName = "SAP_Orientation"
                strFieldName = "Orientation"
                strCriteria = "OrientationCode = " & objOpening.OrientationCode
                If sqlFindField(strTableName, strFieldName, objResult, strCriteria) = True Then
                    strOrientation = objResult
                Else
                    strOrientation = Nothing
                End If

                If objOpening.OpeningTypeCode = sapOpeningType.sapOpeningType_Window Then
                    dblZBlinds = objCalc.dblZBlinds
                Else
                    dblZBlinds = objCalc.dblZBlindsR
                End If

                DrawString(objCalc.aOrientation(intIndex), aCol(1), XFontStyle.Regular)
                DrawString(objCalc.aMultiplier(intIndex), aCol(2))
                DrawString(objOpening.Area, aCol(3))
                ' Flux and gains are rounded to whole numbers, g uses RoundSAP, and the frame
                ' factor is shown as stored.
                DrawString(RoundUp(objCalc.aSF(intIndex), 0), aCol(4))
                DrawString(RoundSAP(objCalc.aG(intIndex)), aCol(5))
                DrawString(objCalc.aFF(intIndex), aCol(6))
                DrawString(RoundUp(objCalc.aZSummer(intIndex), 3), aCol(7))
                DrawString(RoundUp(objCalc.aGSummerSolar(intIndex), 0), aCol(8))
                DrawStringBlue("(P3)", aCol(9))
                intY += 10

                intIndex += 1
            End If
        Next

        NewLine()
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
        NewLine()

        ' The monthly arrays are read at index 0, 1 and 2, which are drawn under Jun, Jul and Aug
        ' in that order.
        DrawString("Jun", aCol(2), XFontStyle.Underline)
        DrawString("Jul", aCol(3))
        DrawStringY("Aug", aCol(4))

        DrawString("Solar Gains (W)", aCol(1), XFontStyle.Regular)
        DrawString(RoundUp(objCalc.aP3(0), 0), aCol(2))
        DrawString(RoundUp(objCalc.aP3(1), 0), aCol(3))
        DrawString(RoundUp(objCalc.aP3(2), 0), aCol(4))
        DrawStringBlue("(P3)", aCol(5))
        intY += 10
        ' PageHandler is called after each manual intY advance, because at those points the cursor
        ' has moved without going through DrawStringY.
        PageHandler()

        DrawString("Internal Gains (W)", aCol(1))
        DrawString(RoundUp(objCalc.aInternalGains(0), 0), aCol(2))
        DrawString(RoundUp(objCalc.aInternalGains(1), 0), aCol(3))
        DrawStringY(RoundUp(objCalc.aInternalGains(2), 0), aCol(4))

        DrawString("Total Summer Gains (W)", aCol(1))
        DrawString(RoundUp(objCalc.aP5(0), 0), aCol(2))
        DrawString(RoundUp(objCalc.aP5(1), 0), aCol(3))
        DrawString(RoundUp(objCalc.aP5(2), 0), aCol(4))
        DrawStringBlue("(P5)", aCol(5))
        intY += 10
        PageHandler()

        DrawString("Summer Gain/Loss Ratio", aCol(1))
        DrawString(RoundUp(objCalc.aP6(0), 2), aCol(2))
        DrawString(RoundUp(objCalc.aP6(1), 2), aCol(3))
        DrawString(RoundUp(objCalc.aP6(2), 2), aCol(4))
        DrawStringBlue("(P6)", aCol(5))
        intY += 10
        PageHandler()

        DrawString("Mean Summer External Temperature (°C)", aCol(1))
        DrawString(RoundSAP(objCalc.aTESummer(0)), aCol(2))
        DrawString(RoundSAP(objCalc.aTESummer(1)), aCol(3))
        DrawStringY(RoundSAP(objCalc.aTESummer(2)), aCol(4))

        DrawString("Thermal Mass Temperature Increment (°C)", aCol(1))
        ' One thermal mass increment, dblTMass, applies to all three months, so the same value is
        ' repeated in each column.
        DrawString(RoundUp(objCalc.dblTMass, 2), aCol(2))
        DrawString(RoundUp(objCalc.dblTMass, 2), aCol(3))
        DrawStringY(RoundUp(objCalc.dblTMass, 2), aCol(4))

        DrawString("Threshold Temperature (°C)", aCol(1))
        DrawString(RoundUp(objCalc.aP7(0), 2), aCol(2))
        DrawString(RoundUp(objCalc.aP7(1), 2), aCol(3))
        DrawString(RoundUp(objCalc.aP7(2), 2), aCol(4))
        DrawStringBlue("(P7)", aCol(5))
        intY += 10
        PageHandler()

        DrawString("Likelihood of High Internal Temperature", aCol(1))
        ' A band of "Not Significant" is abbreviated to "Not Sig." in the monthly columns. Any
        ' other band text is shown unchanged.
        DrawString(Replace(objCalc.aITBand(0), "Not Significant", "Not Sig."), aCol(2))
        DrawString(Replace(objCalc.aITBand(1), "Not Significant", "Not Sig."), aCol(3))
        DrawStringY(Replace(objCalc.aITBand(2), "Not Significant", "Not Sig."), aCol(4))

        NewLine()
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
        NewLine()

        ' The overall likelihood comes from objCalc.ITBand, kept separately from the three monthly
        ' bands, and is highlighted in red as the section's result.
        DrawStringRed("Overall Likelihood of High Internal Temperature", aCol(1), XFontStyle.Bold)
        DrawStringRed(objCalc.ITBand, aCol(2))

    End Sub


    Private Sub SaveZCHCertificate(ByVal objData As SAP2009Calculations.SAP2009Data,
                                   ByVal objCalc As SAP2009Calculations.SAP2009Calc)

    End Sub

End Class
