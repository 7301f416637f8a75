' Writes the improvement-measures table of a PDF report through the class's drawing helpers, all
' of which share the vertical position intY. The table has a two-row column header, then the
' low-cost measure E, then potential SAP and EI ratings chosen by region. After that come further
' measures N, U and V, and finally the enhanced ratings. Each measure row always shows its name
' and status, but its cost, saving and rating-change columns are filled only when the status
' equals s_R. Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    Private Sub SaveImprovements(ByVal objData As SAP2009Data, ByVal objCalc As CalcResults, ByVal objIM As SAP2009Improvements)
        ' Adds a 10-unit gap before the header. Each later intY increase of 10 adds the same
        ' spacing before a row or a divider line.
        intY = intY + 10
        DrawString("Measure", aCol(1), XFontStyle.Bold, 8, False)
        DrawString("Status", aCol(2), CType(-1, XFontStyle), 8, False)
        DrawString("Indicative", aCol(5), CType(-1, XFontStyle), 8, False)
        DrawString("Saving", aCol(7), CType(-1, XFontStyle), 8, False)
        DrawString("SAP", aCol(8), CType(-1, XFontStyle), 8, False)
        DrawStringY("EI", aCol(9), CType(-1, XFontStyle), 8, False)


        ' Second header row, set in the same columns as the first row so that labels stack, for
        ' example "Indicative" over "Cost" in column 5. Column 5 holds the indicative cost, column
        ' 7 the saving in pounds per year, and columns 8 and 9 the SAP and EI changes.
        DrawString("Cost", aCol(5), CType(-1, XFontStyle), 8, False)
        DrawString("(£/year)", aCol(7), CType(-1, XFontStyle), 8, False)
        DrawString("Change", aCol(8), CType(-1, XFontStyle), 8, False)
        DrawStringY("Change", aCol(9), CType(-1, XFontStyle), 8, False)

        DrawSectionHeading("Low Cost Measures")

        DrawString("E. Low energy lighting for all fixed outlets", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.E_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        ' Case-insensitive match against s_R. For any other status, including an empty one, only
        ' the name and status are drawn, and columns 5 to 9 stay blank.
        If objIM.E_Status = s_R Then
            DrawString(objIM.E_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(CStr(objIM.E_CostSaving), aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(CStr(objIM.E_SAPchange), aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(CStr(objIM.E_EIchange), aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawLine()

        ' Only a case-insensitive match on "Scotland" uses the S_-prefixed potential ratings.
        ' Every other region value, including an empty one, uses the general potential ratings.
        If objData.Region = "Scotland" Then
            DrawStringC2("Potential SAP Rating", CStr(objIM.S_Potential_SAPrating), Nothing)
            DrawStringC2("Potential EI Rating", CStr(objIM.S_Potential_EIrating), Nothing)
        Else
            DrawStringC2("Potential SAP Rating", CStr(objIM.Potential_SAPrating), Nothing)
            DrawStringC2("Potential EI Rating", CStr(objIM.Potential_EIrating), Nothing)
        End If
        DrawLine()

        intY = intY + 10
        DrawSectionHeading("Further Cost Measures")

        DrawString("N. Solar water heating", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.N_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        ' Same conditional pattern as measure E. The N, U and V rows differ only in label and
        ' fields.
        If objIM.N_Status = s_R Then
            DrawString(objIM.N_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(CStr(objIM.N_CostSaving), aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(CStr(objIM.N_SAPchange), aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(CStr(objIM.N_EIchange), aCol(9), CType(-1, XFontStyle), 8, False)
        End If


        intY = intY + 10
        DrawString("U. Solar photovoltaic panels, 2.5 kWp", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.U_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.U_Status = s_R Then
            DrawString(objIM.U_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(CStr(objIM.U_CostSaving), aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(CStr(objIM.U_SAPchange), aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(CStr(objIM.U_EIchange), aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawString("V. Wind turbine", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.V_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.V_Status = s_R Then
            DrawString(objIM.V_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(CStr(objIM.V_CostSaving), aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(CStr(objIM.V_SAPchange), aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(CStr(objIM.V_EIchange), aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawLine()
        ' The enhanced ratings are drawn whatever the N, U and V statuses are.
        DrawStringC2("Enhanced SAP Rating", CStr(objIM.Enhanced_SAPrating), Nothing)
        DrawStringC2("Enhanced EI Rating", CStr(objIM.Enhanced_EIrating), Nothing)
        DrawLine()
    End Sub


End Class
