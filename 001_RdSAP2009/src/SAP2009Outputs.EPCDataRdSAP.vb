' Lays out a dwelling's assessment results as rows of text on a PDF page: ratings, estimated
' energy use and costs, recommended measures, a summary of each building element, and heat-demand
' figures. SaveEPCDataRDSAP only reads results that were already computed into its data,
' energy-use, banding, improvement and heat-demand objects, and it draws them from top to bottom,
' so the order of its steps is the order on the page. Every cell is placed at an x position taken
' from aCol. All rows share the running vertical position intY, which the drawing helpers advance
' and which this method also bumps directly to leave gaps between sections. Each printed row is a
' run of DrawString calls ended by a single DrawStringY call, and that pairing must be kept when
' cells are added or moved. The only input it changes is the wall, roof and floor info text on the
' banding object, which it trims in place.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.math
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

#Region "Save EPC Data"

    ''' <summary>
    ''' Drawing starts at whatever intY holds on entry and finishes below the water-heating row.
    ''' Column 3 is never used, and columns 8 and 9 appear only in the feature summary and the
    ''' current-rating lines. The Scotland choice, the recommendation blocks and the optional
    ''' element rows are what make the page length vary from one dwelling to the next.
    ''' </summary>
    Private Sub SaveEPCDataRDSAP(ByVal objData As SAP2009Calculations.SAP2009Data, ByVal objCalc As SAP2009Calculations.SAP2009Calc, ByVal objEnergyUse As SAP2009Calculations.SAP2009EnergyUse, ByVal objBanding As SAP2009Calculations.SAP2009EnergyBanding, ByVal objIM As SAP2009Calculations.SAP2009Improvements, ByVal objHeatDemand As SAP2009Calculations.SAP2009HeatDemand)
        Dim arrSplit() As String
        Dim strInfo As String
        Dim dblSaving As Double
        Dim blnRec As Boolean = False
        ' Captured once so that element names and the green and red note lines line up with the
        ' Element column, whatever later code does with aCol.
        Dim intX As Integer = aCol(1)

        ' The column header row puts "Current" in column 2 and "Potential" in column 4, and each
        ' of the two rating rows below follows the same layout.
        DrawSectionHeading("Ratings")
        DrawString("Current", aCol(2), Drawing.XFontStyle.Bold, 8, False)
        DrawStringY("Potential", aCol(4), CType(-1, XFontStyle), 8, False)

        DrawString("Energy Efficiency Rating", aCol(1), Drawing.XFontStyle.Regular, 8, False)
        DrawString(objIM.Current_SAPrating, aCol(2), CType(-1, XFontStyle), 8, False)

        ' Because Option Compare Text is set, this match ignores case, so "scotland" also selects
        ' the S_ potential values; any other region, including an empty one, uses the plain
        ' potential values.
        If objData.Region = "Scotland" Then
            DrawStringY(objIM.S_Potential_SAPrating, aCol(4), CType(-1, XFontStyle), 8, False)
        Else
            DrawStringY(objIM.Potential_SAPrating, aCol(4), CType(-1, XFontStyle), 8, False)
        End If

        DrawString("Environmental Impact (CO2) Rating", aCol(1), Drawing.XFontStyle.Regular, 8, False)
        DrawString(objIM.Current_EIrating, aCol(2), CType(-1, XFontStyle), 8, False)

        If objData.Region = "Scotland" Then
            DrawStringY(objIM.S_Potential_EIrating, aCol(4), CType(-1, XFontStyle), 8, False)
        Else
            DrawStringY(objIM.Potential_EIrating, aCol(4), CType(-1, XFontStyle), 8, False)
        End If
        ' The section gaps are manual steps of 10 on intY; the headings themselves do not add
        ' space before the next section.
        intY += 10


        DrawSectionHeading("Estimated energy use, carbon dioxide (CO2) emissions and fuel costs of this home")
        DrawString("Current", aCol(2), Drawing.XFontStyle.Bold, 8, False)
        DrawStringY("Potential", aCol(4), CType(-1, XFontStyle), 8, False)

        DrawString("Energy use", aCol(1), Drawing.XFontStyle.Regular, 8, False)
        DrawString(objEnergyUse.Current_EnergyUse, aCol(2), CType(-1, XFontStyle), 8, False)
        DrawStringY(objEnergyUse.Potential_EnergyUse, aCol(4), CType(-1, XFontStyle), 8, False)

        DrawString("Carbon dioxide emissions", aCol(1), CType(-1, XFontStyle), 8, False)
        DrawString(objEnergyUse.Current_CO2Emissions, aCol(2), CType(-1, XFontStyle), 8, False)
        DrawStringY(objEnergyUse.Potential_CO2Emissions, aCol(4), CType(-1, XFontStyle), 8, False)

        DrawString("Lighting", aCol(1), CType(-1, XFontStyle), 8, False)
        DrawString(objEnergyUse.Current_LightingCost, aCol(2), CType(-1, XFontStyle), 8, False)
        DrawStringY(objEnergyUse.Potential_LightingCost, aCol(4), CType(-1, XFontStyle), 8, False)

        DrawString("Heating", aCol(1), CType(-1, XFontStyle), 8, False)
        DrawString(objEnergyUse.Current_HeatingCost, aCol(2), CType(-1, XFontStyle), 8, False)
        DrawStringY(objEnergyUse.Potential_HeatingCost, aCol(4), CType(-1, XFontStyle), 8, False)

        DrawString("Hot water", aCol(1), CType(-1, XFontStyle), 8, False)
        DrawString(objEnergyUse.Current_HWCost, aCol(2), CType(-1, XFontStyle), 8, False)
        DrawStringY(objEnergyUse.Potential_HWCost, aCol(4), CType(-1, XFontStyle), 8, False)

        ' Only measures A to M count toward this total, so the further measures N to V never
        ' change it. Every term is added whatever its status, so a measure that is not recommended
        ' still counts if it carries a saving. For example, A = 50, C = 120 and all others 0 gives
        ' 170.
        dblSaving = objIM.A_CostSaving + objIM.B_CostSaving + objIM.C_CostSaving + objIM.D_CostSaving + objIM.E_CostSaving + objIM.F_CostSaving + _
                                objIM.G_CostSaving + objIM.H_CostSaving + objIM.I_CostSaving + objIM.J_CostSaving + objIM.K_CostSaving + objIM.L_CostSaving + _
                                objIM.M_CostSaving

        ' The total and its rule line appear only when the sum is positive. The Double is joined
        ' to the text with its default formatting, so 170.5 prints as "Annual Cost Saving = 170.5"
        ' with no rounding and no currency sign.
        If dblSaving > 0 Then
            DrawLine()
            DrawStringY("Annual Cost Saving = " & dblSaving, aCol(1), CType(-1, XFontStyle), 8, False)
        End If
        intY += 10

        DrawSectionHeading("Recommendations")
        ' "None" depends only on the ratings and not on the measure statuses, so it can appear
        ' above a table of recommended rows. It always compares the non-Scotland potential, and a
        ' potential lower than the current rating prints nothing here.
        If objIM.Potential_SAPrating = objIM.Current_SAPrating Then
            DrawString("None", aCol(1), Drawing.XFontStyle.Regular, 8, False)
            intY += 10
        End If


        ' The lower-cost block opens when any of A to H has status s_R, and each row is then
        ' checked again on its own. Plain Or evaluates all eight comparisons.
        If objIM.A_Status = s_R Or objIM.B_Status = s_R Or objIM.C_Status = s_R Or objIM.D_Status = s_R Or objIM.E_Status = s_R Or objIM.F_Status = s_R Or _
            objIM.G_Status = s_R Or objIM.H_Status = s_R Then

            ' blnRec records that a column header has been drawn, so the higher-cost and further
            ' blocks can skip drawing a second full header.
            blnRec = True
            ' The header spans two rows: "Indicative Cost" in column 2, "Saving (£/year)" in
            ' column 4, "SAP Rating" in column 5 and "EI Rating" in column 6. Every measure row
            ' below fills the same five columns.
            DrawString("Lower cost Measures", aCol(1), XFontStyle.Bold, 8, False)
            DrawString("Indicative", aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString("Saving", aCol(4), CType(-1, XFontStyle), 8, False)
            DrawString("SAP", aCol(5), CType(-1, XFontStyle), 8, False)
            DrawStringY("EI", aCol(6), CType(-1, XFontStyle), 8, False)

            DrawString("Cost", aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString("(£/year)", aCol(4), CType(-1, XFontStyle), 8, False)
            DrawString("Rating", aCol(5), CType(-1, XFontStyle), 8, False)
            DrawStringY("Rating", aCol(6), CType(-1, XFontStyle), 8, False)
            DrawLine()

            ' Each measure letter has the same five-cell row. A new letter needs its own block
            ' here, a term in its block's opening condition, and a term in the saving sum if it
            ' should count toward the total.
            If objIM.A_Status = s_R Then
                DrawString(objIM.A_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.A_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.A_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.A_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.A_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If
            If objIM.B_Status = s_R Then
                DrawString(objIM.B_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.B_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.B_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.B_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.B_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If
            If objIM.C_Status = s_R Then
                DrawString(objIM.C_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.C_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.C_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.C_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.C_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.D_Status = s_R Then
                DrawString(objIM.D_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.D_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.D_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.D_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.D_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.E_Status = s_R Then
                DrawString(objIM.E_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.E_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.E_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.E_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.E_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.F_Status = s_R Then
                DrawString(objIM.F_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.F_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.F_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.F_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.F_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.G_Status = s_R Then
                DrawString(objIM.G_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.G_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.G_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.G_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.G_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.H_Status = s_R Then
                DrawString(objIM.H_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.H_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.H_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.H_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.H_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If
        End If

        If objIM.I_Status = s_R Or objIM.J_Status = s_R Or objIM.K_Status = s_R Or objIM.L_Status = s_R Or objIM.M_Status = s_R Then
            ' If no lower-cost rows came first, this block draws the full two-row header under the
            ' title "Higher cost Measures". Otherwise it reuses the columns already drawn and adds
            ' only a bold sub-heading between two rules.
            If Not blnRec Then
                blnRec = True
                DrawString("Higher cost Measures", aCol(1), XFontStyle.Bold, 8, False)
                DrawString("Indicative", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString("Saving", aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString("SAP", aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY("EI", aCol(6), CType(-1, XFontStyle), 8, False)

                DrawString("Cost", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString("(£/year)", aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString("Rating", aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY("Rating", aCol(6), CType(-1, XFontStyle), 8, False)
                DrawLine()
            Else
                DrawLine()
                DrawStringY("Higher cost Measures", aCol(1), XFontStyle.Bold, 8, False)
                DrawLine()
            End If

            If objIM.I_Status = s_R Then
                DrawString(objIM.I_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.I_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.I_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.I_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.I_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If
            If objIM.J_Status = s_R Then
                DrawString(objIM.J_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.J_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.J_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.J_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.J_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If
            If objIM.K_Status = s_R Then
                DrawString(objIM.K_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.K_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.K_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.K_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.K_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.L_Status = s_R Then
                DrawString(objIM.L_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.L_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.L_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.L_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.L_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.M_Status = s_R Then
                DrawString(objIM.M_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.M_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.M_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.M_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.M_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

        End If

        ' These lines appear only when the non-Scotland potential rating is above the current one.
        ' The value printed still switches to the S_ figures for Scotland. The ratings sit in
        ' columns 5 and 6, under the SAP and EI rating headers.
        If objIM.Potential_SAPrating > objIM.Current_SAPrating Then

            DrawLine()
            DrawString("Potential SAP Rating", aCol(1), CType(-1, XFontStyle), 8, False)
            If objData.Region = "Scotland" Then
                DrawStringY(objIM.S_Potential_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
            Else
                DrawStringY(objIM.Potential_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
            End If
            DrawString("Potential EI Rating", aCol(1), CType(-1, XFontStyle), 8, False)
            If objData.Region = "Scotland" Then
                DrawStringY(objIM.S_Potential_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            Else
                DrawStringY(objIM.Potential_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If
        End If

        ' The further-measures section opens whenever the enhanced rating beats the non-Scotland
        ' potential, whatever the statuses of N to V. It can therefore show its heading and
        ' enhanced totals with no measure rows between them.
        If objIM.Enhanced_SAPrating > objIM.Potential_SAPrating Then

            NewLine()
            DrawSectionHeading("Further measures to achieve even higher standards")

            ' A header is drawn here only when neither earlier block drew one, and in that case it
            ' is titled "Further cost Measures".
            If Not blnRec Then
                blnRec = True
                DrawString("Further cost Measures", aCol(1), XFontStyle.Bold, 8, False)
                DrawString("Indicative", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString("Saving", aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString("SAP", aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY("EI", aCol(6), CType(-1, XFontStyle), 8, False)

                DrawString("Cost", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString("(£/year)", aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString("Rating", aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY("Rating", aCol(6), CType(-1, XFontStyle), 8, False)
                DrawLine()
            End If

            ' Rows N to V use the same five-cell layout as the earlier measures, but their savings
            ' are not part of the annual total.
            If objIM.N_Status = s_R Then
                DrawString(objIM.N_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.N_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.N_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.N_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.N_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If
            If objIM.O_Status = s_R Then
                DrawString(objIM.O_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.O_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.O_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.O_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.O_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If
            If objIM.P_Status = s_R Then
                DrawString(objIM.P_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.P_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.P_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.P_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.P_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.Q_Status = s_R Then
                DrawString(objIM.Q_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.Q_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.Q_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.Q_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.Q_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.R_Status = s_R Then
                DrawString(objIM.R_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.R_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.R_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.R_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.R_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.S_Status = s_R Then
                DrawString(objIM.S_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.S_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.S_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.S_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.S_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.T_Status = s_R Then
                DrawString(objIM.T_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.T_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.T_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.T_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.T_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.U_Status = s_R Then
                DrawString(objIM.U_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.U_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.U_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.U_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.U_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            If objIM.V_Status = s_R Then
                DrawString(objIM.V_Measure, aCol(1), Drawing.XFontStyle.Regular, 8, False)
                DrawString(objIM.V_IndicativeCost, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.V_CostSaving, aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString(objIM.V_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
                DrawStringY(objIM.V_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
            End If

            ' The enhanced ratings have no Scotland variant, unlike the current and potential
            ' lines.
            DrawLine()
            DrawString("Enhanced SAP Rating", aCol(1), CType(-1, XFontStyle), 8, False)
            DrawStringY(objIM.Enhanced_SAPrating, aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString("Enhanced EI Rating", aCol(1), CType(-1, XFontStyle), 8, False)
            DrawStringY(objIM.Enhanced_EIrating, aCol(6), CType(-1, XFontStyle), 8, False)
        End If

        ' The summary table uses column 1 for the element, column 2 for the description, column 8
        ' for the energy rating and column 9 for the environmental rating.
        intY += 10
        DrawSectionHeading("Summary of this home's energy performance related features")
        DrawString("Element", aCol(1), XFontStyle.Bold, 8, False)
        DrawString("Description", aCol(2), CType(-1, XFontStyle), 8, False)
        DrawString("Energy", aCol(8), CType(-1, XFontStyle), 8, False)
        DrawStringY("Environmental", aCol(9), CType(-1, XFontStyle), 8, False)

        DrawLine()

        ' Element(0) serves as the single underlined heading for all wall rows, so RdWallsElement
        ' needs at least one entry. The loop then indexes the name, description and two rating
        ' arrays with the same i, so each of them must be at least as long as RdWallsElement.
        DrawStringY(objBanding.RdWallsElement(0), aCol(1), XFontStyle.Underline, 8, False)
        For i = 0 To objBanding.RdWallsElement.Length - 1
            DrawStringNavy(objBanding._RdWallsName(i), intX, XFontStyle.Regular, 8, False)
            DrawString(objBanding.RdWallsDescription(i), aCol(2), CType(-1, XFontStyle), 8, False)

            ' A cost rating of zero or below prints dashes in both columns. The CO2 rating is
            ' therefore hidden whenever the cost rating is not positive, even if the CO2 rating
            ' itself is positive.
            If objBanding.RdWallsCostRating(i) > 0 Then
                DrawString(objBanding.RdWallsCostRating(i), aCol(8), CType(-1, XFontStyle), 8, False)
                DrawStringY(objBanding.RdWallsCO2Rating(i), aCol(9), CType(-1, XFontStyle), 8, False)
            Else
                DrawString("-", aCol(8), CType(-1, XFontStyle), 8, False)
                DrawStringY("-", aCol(9), CType(-1, XFontStyle), 8, False)
            End If

        Next
        ' When the info text contains "Area Too Small", a green line with the total wall area in
        ' m² is printed before the red notes.
        If Contains(objBanding._RdWallsInfo, "Area Too Small") Then
            DrawStringYGreen("Total Wall Area = " & objBanding._RdTotalWallsArea & "m²", intX, CType(-1, XFontStyle), 8, False)
        End If
        ' In VB, a string compared with Nothing treats Nothing as an empty string, so this block
        ' runs only for non-empty text, which also keeps Len at least 1 for Left. Each entry is
        ' expected to be followed by "|". Dropping the last character removes the final separator,
        ' so "Note A|Note B|" becomes "Note A|Note B" and prints as two red lines.
        If objBanding._RdWallsInfo <> Nothing Then
            ' The trimmed text is written back to objBanding, so calling this method again on the
            ' same object would cut one more character from it.
            objBanding._RdWallsInfo = Left(objBanding._RdWallsInfo, (Len(objBanding._RdWallsInfo) - 1))
            arrSplit = objBanding._RdWallsInfo.Split("|")

            For Each strInfo In arrSplit
                DrawStringYRed(strInfo, intX, CType(-1, XFontStyle), 8, False)
            Next
        End If


        DrawLine()

        ' Roof rows follow exactly the wall pattern: an underlined heading from Element(0),
        ' parallel arrays indexed by i, dashes for ratings of zero or below, then the area and
        ' note lines.
        DrawStringY(objBanding.RdRoofElement(0), aCol(1), XFontStyle.Underline, 8, False)
        For i = 0 To objBanding.RdRoofElement.Length - 1

            DrawStringNavy(objBanding._RdRoofName(i), intX, XFontStyle.Regular, 8, False)
            DrawString(objBanding.RdRoofDescription(i), aCol(2), CType(-1, XFontStyle), 8, False)

            If objBanding.RdRoofCostRating(i) > 0 Then
                DrawString(objBanding.RdRoofCostRating(i), aCol(8), CType(-1, XFontStyle), 8, False)
                DrawStringY(objBanding.RdRoofCO2Rating(i), aCol(9), CType(-1, XFontStyle), 8, False)
            Else
                DrawString("-", aCol(8), CType(-1, XFontStyle), 8, False)
                DrawStringY("-", aCol(9), CType(-1, XFontStyle), 8, False)
            End If

        Next

        If Contains(objBanding._RdRoofInfo, "Area Too Small") Then
            DrawStringYGreen("Total Roof Area = " & objBanding._RdTotalRoofArea & "m²", intX, CType(-1, XFontStyle), 8, False)
        End If
        If objBanding._RdRoofInfo <> Nothing Then
            objBanding._RdRoofInfo = Left(objBanding._RdRoofInfo, (Len(objBanding._RdRoofInfo) - 1))
            arrSplit = objBanding._RdRoofInfo.Split("|")

            For Each strInfo In arrSplit
                DrawStringYRed(strInfo, intX, CType(-1, XFontStyle), 8, False)
            Next
        End If

        DrawLine()

        ' When this check fails, the whole floor block is skipped, including its closing rule, so
        ' no empty floor rows or extra line are drawn.
        If Not IsNull(objBanding.RdFloorDescription) Then
            DrawStringY(objBanding.RdFloorElement(0), aCol(1), XFontStyle.Underline, 8, False)

            For i = 0 To objBanding.RdFloorElement.Length - 1

                DrawStringNavy(objBanding._RdFloorName(i), intX, XFontStyle.Regular, 8, False)
                DrawString(objBanding.RdFloorDescription(i), aCol(2), CType(-1, XFontStyle), 8, False)

                If objBanding.RdFloorCostRating(i) > 0 Then
                    DrawString(objBanding.RdFloorCostRating(i), aCol(8), CType(-1, XFontStyle), 8, False)
                    DrawStringY(objBanding.RdFloorCO2Rating(i), aCol(9), CType(-1, XFontStyle), 8, False)
                Else
                    DrawString("-", aCol(8), CType(-1, XFontStyle), 8, False)
                    DrawStringY("-", aCol(9), CType(-1, XFontStyle), 8, False)
                End If

            Next
            If Contains(objBanding._RdFloorInfo, "Area Too Small") Then
                DrawStringYGreen("Total Floor Area = " & objBanding._RdTotalFloorArea & "m²", intX, CType(-1, XFontStyle), 8, False)
            End If
            If objBanding._RdFloorInfo <> Nothing Then
                objBanding._RdFloorInfo = Left(objBanding._RdFloorInfo, (Len(objBanding._RdFloorInfo) - 1))
                arrSplit = objBanding._RdFloorInfo.Split("|")

                For Each strInfo In arrSplit
                    DrawStringYRed(strInfo, intX, CType(-1, XFontStyle), 8, False)
                Next
            End If

            DrawLine()
        End If


        ' Windows are a single row, and their ratings are printed as they are, without the dash
        ' substitution used for the other elements.
        DrawString(objBanding.WindowsElement, aCol(1), CType(-1, XFontStyle), 8, False)
        DrawString(objBanding.WindowsDescription, aCol(2), CType(-1, XFontStyle), 8, False)

        DrawString(objBanding.WindowsCostRating, aCol(8), CType(-1, XFontStyle), 8, False)
        DrawStringY(objBanding.WindowsCO2Rating, aCol(9), CType(-1, XFontStyle), 8, False)

        DrawLine()

        DrawString(objBanding.MHElement, aCol(1), CType(-1, XFontStyle), 8, False)
        DrawString(objBanding.MHDescription, aCol(2), CType(-1, XFontStyle), 8, False)

        DrawString(objBanding.MHCostRating, aCol(8), CType(-1, XFontStyle), 8, False)
        DrawStringY(objBanding.MHCO2Rating, aCol(9), CType(-1, XFontStyle), 8, False)

        ' A second main-heating line appears only when MHElement2 is non-empty. It leaves the
        ' element column blank so that it reads as a continuation of the first line.
        If objBanding.MHElement2 <> Nothing Then
            DrawString(objBanding.MHDescription2, aCol(2), CType(-1, XFontStyle), 8, False)

            DrawString(objBanding.MHCostRating2, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawStringY(objBanding.MHCO2Rating2, aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        DrawLine()

        DrawString(objBanding.MHControlsElement, aCol(1), CType(-1, XFontStyle), 8, False)
        DrawString(objBanding.MHControlsDescription, aCol(2), CType(-1, XFontStyle), 8, False)

        ' Heating controls use the same rule as walls: a cost rating of zero or below replaces
        ' both ratings with dashes.
        If objBanding.MHControlsCostRating > 0 Then
            DrawString(objBanding.MHControlsCostRating, aCol(8), CType(-1, XFontStyle), 8, False)
            DrawStringY(objBanding.MHControlsCO2Rating, aCol(9), CType(-1, XFontStyle), 8, False)
        Else
            DrawString("-", aCol(8), CType(-1, XFontStyle), 8, False)
            DrawStringY("-", aCol(9), CType(-1, XFontStyle), 8, False)
        End If

        ' The second controls line is skipped for the DHW-only text and when it matches the first
        ' description, and with Option Compare Text both of those comparisons ignore case. Plain
        ' And evaluates all three conditions.
        If objBanding.MHControlsElement2 <> Nothing And objBanding.MHControlsDescription2 <> "Not relevant (supplies DHW only)" And objBanding.MHControlsDescription2 <> objBanding.MHControlsDescription Then
            DrawString(objBanding.MHControlsDescription2, aCol(2), CType(-1, XFontStyle), 8, False)
            If objBanding.MHControlsCostRating2 > 0 Then
                DrawString(objBanding.MHControlsCostRating2, aCol(8), CType(-1, XFontStyle), 8, False)
                DrawStringY(objBanding.MHControlsCO2Rating2, aCol(9), CType(-1, XFontStyle), 8, False)
            Else
                DrawString("-", aCol(8), CType(-1, XFontStyle), 8, False)
                DrawStringY("-", aCol(9), CType(-1, XFontStyle), 8, False)
            End If
        End If

        DrawLine()

        ' Secondary heating always shows dashes in both rating columns, whatever values the
        ' banding object holds.
        DrawString(objBanding.SHElement, aCol(1), CType(-1, XFontStyle), 8, False)
        DrawString(objBanding.SHDescription, aCol(2), CType(-1, XFontStyle), 8, False)
        DrawString("-", aCol(8), CType(-1, XFontStyle), 8, False)
        DrawStringY("-", aCol(9), CType(-1, XFontStyle), 8, False)

        DrawLine()

        DrawString(objBanding.HWElement, aCol(1), CType(-1, XFontStyle), 8, False)
        DrawString(objBanding.HWDescription, aCol(2), CType(-1, XFontStyle), 8, False)

        DrawString(objBanding.HWCostRating, aCol(8), CType(-1, XFontStyle), 8, False)
        DrawStringY(objBanding.HWCO2Rating, aCol(9), CType(-1, XFontStyle), 8, False)

        DrawLine()

        DrawString(objBanding.LightingElement, aCol(1), CType(-1, XFontStyle), 8, False)
        DrawString(objBanding.LightingDescription, aCol(2), CType(-1, XFontStyle), 8, False)

        DrawString(objBanding.LightingCostRating, aCol(8), CType(-1, XFontStyle), 8, False)
        DrawStringY(objBanding.LightingCO2Rating, aCol(9), CType(-1, XFontStyle), 8, False)

        DrawLine()

        ' The current ratings are printed in columns 8 and 9, so they line up under the Energy and
        ' Environmental headers of the summary.
        DrawString("Current SAP Rating", aCol(1), CType(-1, XFontStyle), 8, False)
        DrawStringY(objIM.Current_SAPrating, aCol(8), CType(-1, XFontStyle), 8, False)

        DrawString("Current EI Rating", aCol(1), CType(-1, XFontStyle), 8, False)
        DrawStringY(objIM.Current_EIrating, aCol(9), CType(-1, XFontStyle), 8, False)

        intY += 10
        DrawSectionHeading("Renewable Heat Incentive")

        ' The loft and cavity status texts are joined with ", " into one full-width line above the
        ' heat-demand table.
        DrawStringY(objHeatDemand.RHILoftStatus & ", " & objHeatDemand.RHICavityStatus, aCol(1), XFontStyle.Regular, 8, False)

        DrawLine()

        ' The heat-demand table has a two-row header: SAP_SYSTEM_EXISTING heads column 2, and the
        ' loft-only, cavity-only and combined scenarios take columns 4, 6 and 8.
        DrawString("Heat demand for RHI", aCol(1), XFontStyle.Bold, 8, False)
        DrawString(SAP_SYSTEM_EXISTING, aCol(2), CType(-1, XFontStyle), 8, False)
        DrawString("With Loft", aCol(4), CType(-1, XFontStyle), 8, False)
        DrawString("With Cavity", aCol(6), CType(-1, XFontStyle), 8, False)
        DrawStringY("With Loft and", aCol(8), CType(-1, XFontStyle), 8, False)

        DrawString("Insulation Only", aCol(4), CType(-1, XFontStyle), 8, False)
        DrawString("Insulation Only", aCol(6), CType(-1, XFontStyle), 8, False)
        DrawStringY("Cavity Insulation", aCol(8), CType(-1, XFontStyle), 8, False)
        DrawLine()

        ' Space heating is shown for all four scenarios, one value per header column.
        DrawString("Space heating (kWh per year)", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(objHeatDemand.RHISpaceHeating, aCol(2), CType(-1, XFontStyle), 8, False)
        DrawString(objHeatDemand.RHISpaceHeating_LoftOnly, aCol(4), CType(-1, XFontStyle), 8, False)
        DrawString(objHeatDemand.RHISpaceHeating_CavityOnly, aCol(6), CType(-1, XFontStyle), 8, False)
        DrawStringY(objHeatDemand.RHISpaceHeating_LoftAndCavity, aCol(8), CType(-1, XFontStyle), 8, False)

        ' Water heating has only the existing-system value, in column 2, and the scenario columns
        ' stay empty. This row's DrawStringY leaves intY below the last line the method draws.
        DrawString("Water heating (kWh per year)", aCol(1), CType(-1, XFontStyle), 8, False)
        DrawStringY(objHeatDemand.RHIWaterHeating, aCol(2), CType(-1, XFontStyle), 8, False)

    End Sub

#End Region

End Class
