Option Compare Text

Imports System.Data.SqlClient
Imports System.Math
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports Aspose.Pdf.Kit
Imports Aspose.Pdf


Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

#Region "Save Recommendations Page"

    ''' <summary>
    ''' Values from objIM are passed to DrawString as they are, with no rounding or formatting, so
    ''' each status, cost, saving and change field must already hold its final display text. Of
    ''' objData, only Region is read, and only to choose which potential ratings to show. The caller
    ''' must position intY where the table should begin, because every row is placed relative to it.
    ''' </summary>
    Private Sub SaveImprovementsRDSAP(ByVal objData As SAP2009Data, ByVal objCalc As SAP2009Calc, ByVal objIM As SAP2009Improvements)

        ' Leaves a gap of 10 above the header before any text is drawn.
        intY = intY + 10

        ' In the first header row only "Measure" is bold. The other headings pass CType(-1,
        ' XFontStyle), as the data cells below do. The headings in columns 5, 7, 8 and 9 are split
        ' over two rows: "Indicative" sits above "Cost", "Saving" above "(£/year)", and "SAP" and
        ' "EI" above "Change". Columns 3, 4 and 6 are not used in this table.
        DrawString("Measure", aCol(1), XFontStyle.Bold, 8, False)
        DrawString("Status", aCol(2), CType(-1, XFontStyle), 8, False)
        DrawString("Indicative", aCol(5), CType(-1, XFontStyle), 8, False)
        DrawString("Saving", aCol(7), CType(-1, XFontStyle), 8, False)
        DrawString("SAP", aCol(8), CType(-1, XFontStyle), 8, False)
        ' Each header row ends with a DrawStringY call, and no intY step sits between the two
        ' rows. So the move down to the "Cost"/"Change" row relies on that call. The same pairing
        ' sets the position of the second-line texts under measures A, B, K, O, Q, R and S.
        DrawStringY("EI", aCol(9), CType(-1, XFontStyle), 8, False)
        DrawString("Cost", aCol(5), CType(-1, XFontStyle), 8, False)
        DrawString("(£/year)", aCol(7), CType(-1, XFontStyle), 8, False)
        DrawString("Change", aCol(8), CType(-1, XFontStyle), 8, False)
        DrawStringY("Change", aCol(9), CType(-1, XFontStyle), 8, False)
        DrawLine()

        ' The current ratings are shown ahead of every measure and do not depend on region.
        DrawStringC2("Current SAP Rating", objIM.Current_SAPrating, Nothing)
        DrawStringC2("Current EI Rating", objIM.Current_EIrating, Nothing)
        DrawLine()

        ' Adds an extra 10 so the first section heading is set apart from the current-ratings
        ' block.
        intY = intY + 10

        DrawSectionHeading("Low Cost Measures")
        DrawString("A. Increase Loft Insulation to 270mm", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.A_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        ' Cost, saving and both rating changes are drawn only when the status matches s_R. Any
        ' other status, including an empty one, leaves columns 5 to 9 blank, and the row shows
        ' just the label and the status text. Every lettered measure below repeats this test, so a
        ' new measure needs the same four fields and the same check to fit the table.
        If objIM.A_Status = s_R Then
            DrawString(objIM.A_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.A_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.A_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.A_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If
        ' Ends the A row before the optional second line, so the Affects text sits below the
        ' measure name instead of overprinting it.
        intY = intY + 10
        ' In VB, comparing a String with Nothing treats Nothing as an empty string, so both a
        ' Nothing and an empty A_Affects skip the line. The five leading spaces indent the text
        ' under the label.
        If objIM.A_Affects <> Nothing Then
            DrawStringY("     " & objIM.A_Affects, aCol(1), XFontStyle.Regular, 8, False)
        End If

        ' If A had no Affects text, B is drawn exactly one step of 10 below A. Otherwise B follows
        ' below the extra line.
        DrawString("B. Install Cavity Wall Insulation", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.B_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.B_Status = s_R Then
            DrawString(objIM.B_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.B_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.B_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.B_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If
        intY = intY + 10
        If objIM.B_Affects <> Nothing Then
            DrawStringY("     " & objIM.B_Affects, aCol(1), XFontStyle.Regular, 8, False)
        End If

        ' C has no second line. Its row step is taken just before D, which keeps the spacing at 10
        ' per row like the measures before it.
        DrawString("C. Install/Increase Hot Water Cylinder Insulation", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.C_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.C_Status = s_R Then
            DrawString(objIM.C_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.C_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.C_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.C_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawString("D. Draughtproof Single Glazed Windows", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.D_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.D_Status = s_R Then
            DrawString(objIM.D_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.D_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.D_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.D_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawString("E. Low energy lighting for all fixed outlets", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.E_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.E_Status = s_R Then
            DrawString(objIM.E_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.E_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.E_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.E_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawString("F. Install Hot Water Cylinder Thermostat", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.F_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.F_Status = s_R Then
            DrawString(objIM.F_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.F_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.F_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.F_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawString("G. Upgrade Heating Controls (For Wet System)", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.G_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.G_Status = s_R Then
            DrawString(objIM.G_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.G_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.G_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.G_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawString("H. Upgrade Heating Controls (For Warm Air System)", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.H_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.H_Status = s_R Then
            DrawString(objIM.H_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.H_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.H_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.H_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        ' This step ends the H row. The step after it adds a further gap of 10, so a total of 20
        ' separates H from the Higher Cost heading.
        intY = intY + 10

        intY = intY + 10
        DrawSectionHeading("Higher Cost Measures")
        DrawString("I. Replace Boiler with Band A Condensing Boiler", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.I_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.I_Status = s_R Then
            DrawString(objIM.I_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.I_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.I_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.I_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawString("J. Replace Solid Fuel Boiler with Biomass Boiler", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.J_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.J_Status = s_R Then
            DrawString(objIM.J_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.J_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.J_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.J_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawString("K. Replace Solid Fuel Heating with Biomass Stove", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.K_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.K_Status = s_R Then
            DrawString(objIM.K_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.K_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.K_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.K_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        ' This fixed text finishes the K label. It is drawn after K's row step, so it sits under
        ' K, and L then starts below it.
        DrawStringY("     with Boiler", aCol(1), XFontStyle.Regular, 8, False)

        DrawString("L. Replacement Fan Assisted Storage Heaters", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.L_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.L_Status = s_R Then
            DrawString(objIM.L_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.L_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.L_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.L_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawString("M. Replacement Warm Air Unit", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.M_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.M_Status = s_R Then
            DrawString(objIM.M_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.M_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.M_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.M_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawLine()
        ' Because of Option Compare Text, "Scotland" matches in any letter case. A matching region
        ' shows the S_Potential_* values, and every other region, including an empty one, shows
        ' Potential_*. Only the potential ratings change with region. The current and enhanced
        ' ratings do not.
        If objData.Region = "Scotland" Then
            DrawStringC2("Potential SAP Rating", objIM.S_Potential_SAPrating, Nothing)
            DrawStringC2("Potential EI Rating", objIM.S_Potential_EIrating, Nothing)
        Else
            DrawStringC2("Potential SAP Rating", objIM.Potential_SAPrating, Nothing)
            DrawStringC2("Potential EI Rating", objIM.Potential_EIrating, Nothing)
        End If
        DrawLine()

        ' Leaves a gap of 10 after the potential-ratings line before the next heading.
        intY = intY + 10

        ' Measures N to V use the same s_R-gated columns. O, R and S each have a fixed second line
        ' that completes the label, and Q has an optional one taken from Q_Affects.
        DrawSectionHeading("Further Cost Measures")
        DrawString("N. Solar water heating", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.N_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.N_Status = s_R Then
            DrawString(objIM.N_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.N_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.N_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.N_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        ' The label ends in "with" on purpose. The remaining text is drawn as a separate indented
        ' line after the row step.
        DrawString("O. Replace Single Glazed Windows with", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.O_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.O_Status = s_R Then
            DrawString(objIM.O_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.O_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.O_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.O_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        ' Completes O's label on its own line. P then starts below it, with no extra step.
        DrawStringY("     Low-E Double Glazing", aCol(1), XFontStyle.Regular, 8, False)

        DrawString("P. Secondary Glazing to Single Glazed Windows", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.P_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.P_Status = s_R Then
            DrawString(objIM.P_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.P_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.P_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.P_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawString("Q. Add 50mm Internal or External Wall Insulation", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.Q_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.Q_Status = s_R Then
            DrawString(objIM.Q_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.Q_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.Q_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.Q_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If
        intY = intY + 10
        ' Same rule as for A: a Nothing or empty Q_Affects draws nothing, so R follows directly
        ' one step below Q.
        If objIM.Q_Affects <> Nothing Then
            DrawStringY("     " & objIM.Q_Affects, aCol(1), XFontStyle.Regular, 8, False)
        End If

        DrawString("R. Replace Oil Warm Air Unit with", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.R_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.R_Status = s_R Then
            DrawString(objIM.R_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.R_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.R_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.R_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If
        intY = intY + 10
        ' The label of R continues on this line, drawn after the row step so it does not overlap
        ' the cost columns of R.
        DrawStringY("     Band A Oil Condensing Boiler", aCol(1), XFontStyle.Regular, 8, False)

        DrawString("S. Replace Gas Room Heaters with", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.S_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.S_Status = s_R Then
            DrawString(objIM.S_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.S_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.S_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.S_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If
        intY = intY + 10
        ' Completes S's label in the same way. T is drawn directly below it.
        DrawStringY("     Band A Gas Condensing Boiler", aCol(1), XFontStyle.Regular, 8, False)

        DrawString("T. Replace Heating with Band A Condensing Boiler", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.T_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.T_Status = s_R Then
            DrawString(objIM.T_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.T_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.T_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.T_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        ' The size is part of the fixed label. The cost and rating values come from objIM and are
        ' not derived from this text.
        DrawString("U. Solar photovoltaic panels, 2.5 kWp", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.U_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.U_Status = s_R Then
            DrawString(objIM.U_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.U_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.U_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.U_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        intY = intY + 10
        DrawString("V. Wind turbine", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objIM.V_Status, aCol(2), CType(-1, XFontStyle), 8, False)
        If objIM.V_Status = s_R Then
            DrawString(objIM.V_IndicativeCost, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.V_CostSaving, aCol(7), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.V_SAPchange, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawString(objIM.V_EIchange, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        ' Ends the V row before the closing rule, so the enhanced ratings sit under the last
        ' measure.
        intY = intY + 10
        DrawLine()
        ' The enhanced ratings are drawn with no region branch, unlike the potential ratings, and
        ' they close the table.
        DrawStringC2("Enhanced SAP Rating", objIM.Enhanced_SAPrating, Nothing)
        DrawStringC2("Enhanced EI Rating", objIM.Enhanced_EIrating, Nothing)
        DrawLine()

    End Sub

#End Region

End Class
