Option Compare Text

Imports PdfSharp
Imports PdfSharp.Drawing

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

#Region "Variables"

#End Region

#Region "Subroutines & Functions"

    ''' <summary>
    ''' Draws the ALTAZO summary table downwards from intY on objGFX. It changes SelectedIndex on both
    ''' arguments, so they are left on measure 21 when it returns. intBottom must already hold the
    ''' table's final bottom, because the gridlines are drawn first.
    ''' </summary>
    Private Sub SaveALTAZO_Summary(ByVal objDef As sCarbonInHomes_Def, ByVal objALTAZO As sCarbonInHomes_Results)
        Dim intIndex As Integer

        'Draw the table
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        ' The vertical gridlines sit 3 points left of columns 3, 5, 7, 9, 11 and 12. They split
        ' the table into the pairs emissions/reduction, cost/saving, SAP value/change and EI
        ' value/change, then energy use. aCol must therefore have at least 13 entries.
        objGFX.DrawLine(objXPen, New Point(aCol(3) - 3, intY + 10), New Point(aCol(3) - 3, intBottom + 5))
        objGFX.DrawLine(objXPen, New Point(aCol(5) - 3, intY + 10), New Point(aCol(5) - 3, intBottom + 5))
        objGFX.DrawLine(objXPen, New Point(aCol(7) - 3, intY + 10), New Point(aCol(7) - 3, intBottom + 5))
        objGFX.DrawLine(objXPen, New Point(aCol(9) - 3, intY + 10), New Point(aCol(9) - 3, intBottom + 5))
        objGFX.DrawLine(objXPen, New Point(aCol(11) - 3, intY + 10), New Point(aCol(11) - 3, intBottom + 5))
        objGFX.DrawLine(objXPen, New Point(aCol(12) - 3, intY + 10), New Point(aCol(12) - 3, intBottom + 5))
        ' The gridlines were placed at intY + 10 before this step, so they start level with the
        ' first header row.
        intY += 10
        DrawString("Improvement Measures", aCol(1), XFontStyle.Bold, 8, False)
        DrawString("Total", aCol(2), CType(-1, XFontStyle), 8, False)
        DrawString("CO₂", aCol(3), CType(-1, XFontStyle), 8, False)
        DrawString("CO₂", aCol(4), CType(-1, XFontStyle), 8, False)
        DrawString("Energy", aCol(5), CType(-1, XFontStyle), 8, False)
        DrawString("Cost", aCol(6), CType(-1, XFontStyle), 8, False)
        DrawString("Mean", aCol(7), CType(-1, XFontStyle), 8, False)
        DrawString("Mean", aCol(8), CType(-1, XFontStyle), 8, False)
        DrawString("Mean", aCol(9), CType(-1, XFontStyle), 8, False)
        DrawString("Mean", aCol(10), CType(-1, XFontStyle), 8, False)
        ' Column 11 is written with DrawStringY in the header and total rows. In measure rows it
        ' is written with DrawString, and the loop steps intY itself.
        DrawStringY("Energy", aCol(11), CType(-1, XFontStyle), 8, False)
        DrawString("Dwellings", aCol(2), CType(-1, XFontStyle), 8, False)
        DrawString("Emissions", aCol(3), CType(-1, XFontStyle), 8, False)
        DrawString("Reduction", aCol(4), CType(-1, XFontStyle), 8, False)
        DrawString("Cost", aCol(5), CType(-1, XFontStyle), 8, False)
        DrawString("Saving", aCol(6), CType(-1, XFontStyle), 8, False)
        DrawString("SAP", aCol(7), CType(-1, XFontStyle), 8, False)
        DrawString("SAP", aCol(8), CType(-1, XFontStyle), 8, False)
        DrawString("EI", aCol(9), CType(-1, XFontStyle), 8, False)
        DrawString("EI", aCol(10), CType(-1, XFontStyle), 8, False)
        DrawStringY("Use", aCol(11), CType(-1, XFontStyle), 8, False)
        DrawString("Affected", aCol(2), CType(-1, XFontStyle), 8, False)               'Dwellings Affected (number)
        DrawString("(t/year)", aCol(3), CType(-1, XFontStyle), 8, False)              'Total CO2 Emissions (t/year)
        DrawString("(t/year)", aCol(4), CType(-1, XFontStyle), 8, False)              'Total CO2 Reduction (t/year)
        DrawString("(£/year)", aCol(5), CType(-1, XFontStyle), 8, False)              'Total Energy Cost for Heating (£/year)
        DrawString("(£/year)", aCol(6), CType(-1, XFontStyle), 8, False)              'Total Energy Cost for Heating Saving (£/year)
        DrawString("Value", aCol(7), CType(-1, XFontStyle), 8, False)                 'Quotient of SAPrating 
        DrawString("Change", aCol(8), CType(-1, XFontStyle), 8, False)                'SAP Change Value 
        DrawString("Value", aCol(9), CType(-1, XFontStyle), 8, False)                 'Quotient of EI Value
        DrawString("Change", aCol(10), CType(-1, XFontStyle), 8, False)                'EI Change Value 
        DrawStringY("(kWh/year)", aCol(11), CType(-1, XFontStyle), 8, False)    'Total Primary Energy (kWh/year)
        DrawLine()

        'Current Data Reference
        If objALTAZO.DatasetType = strDatasetType_Actual Then
            ' The reference row shows objDef.AssessmentDate, while the potential and enhanced rows
            ' show objALTAZO.DatasetDate.
            DrawString("Reference Values at : " & objDef.AssessmentDate, aCol(1), CType(-1, XFontStyle), 8, False)
        Else
            DrawString("Current Values :", aCol(1), CType(-1, XFontStyle), 8, False)
        End If
        ' The current row fills only columns 3, 5, 7, 9 and 11, so the dwellings, reduction,
        ' saving and change cells stay blank. N1, N0 and N2 use the current culture, so 1234.56
        ' shows as "1,234.6" under en-GB.
        DrawString(objALTAZO.Current_CO2emissions.ToString("N1"), aCol(3), CType(-1, XFontStyle), 8, False)                     'Total CO2 Emissions (t/year)
        DrawString(objALTAZO.Current_EnergyCost.ToString("N0"), aCol(5), CType(-1, XFontStyle), 8, False)                      'Total Energy Cost for Heating (£/year)
        DrawString(objALTAZO.Current_SAPvalue.ToString("N2"), aCol(7), CType(-1, XFontStyle), 8, False)                       'Quotient of SAPrating 
        DrawString(objALTAZO.Current_EIvalue.ToString("N2"), aCol(9), CType(-1, XFontStyle), 8, False)                         'Quotient of EI Value
        DrawStringY(objALTAZO.Current_PrimaryEnergy.ToString("N0"), aCol(11), CType(-1, XFontStyle), 8, False)             'Total Primary Energy (kWh/year)
        DrawLine()
        intY += 10
        ' Measures are addressed by fixed index: 0–7 low cost, 8–12 higher cost and 13–21 further
        ' cost. objDef and objALTAZO share the same numbering.
        DrawSectionHeading("Low Cost Measures")
        For intIndex = 0 To 7
            ' Both objects must point at the same measure before any property is read. Otherwise
            ' the name and the figures in a row come from different measures.
            objDef.SelectedIndex = intIndex
            objALTAZO.SelectedIndex = intIndex

            DrawString(FormatSelected(objDef.Selected) & objDef.Letter & ". " & objDef.Measure, aCol(1), XFontStyle.Regular, 8, False)
            ' A measure with no affected dwellings still gets a named row, but its figure cells
            ' are blank. intY advances either way, so every measure keeps its line.
            If objALTAZO.AffectedCount > 0 Then
                If fCIHdwellingsSelected Then
                    ' This shows affected and selected counts together, for example 1250 affected
                    ' with 300 selected gives "1,250 (300)".
                    DrawString(objALTAZO.AffectedCount.ToString("N0") & " (" & objALTAZO.SelectedCount.ToString("N0") & ")", aCol(2), CType(-1, XFontStyle), 8, False)              'Dwellings Affected (number)
                Else
                    DrawString(objALTAZO.AffectedCount.ToString("N0"), aCol(2), CType(-1, XFontStyle), 8, False)              'Dwellings Affected (number)
                End If
                DrawString(objALTAZO.CO2emissions.ToString("N1"), aCol(3), CType(-1, XFontStyle), 8, False)                    'Total CO2 Emissions (t/year)
                ' Every reduction percentage, including the potential and enhanced totals, is
                ' measured against Current_CO2emissions, not the previous row.
                DrawString(objALTAZO.CO2reduction.ToString("N1") & GetCO2Percentage(objALTAZO.Current_CO2emissions, objALTAZO.CO2reduction), aCol(4), CType(-1, XFontStyle), 8, False)          'Total CO2 Reduction (t/year)
                DrawString(objALTAZO.EnergyCost.ToString("N0"), aCol(5), CType(-1, XFontStyle), 8, False)                     'Total Energy Cost for Heating (£/year)
                ' Cost saving percentages likewise use Current_EnergyCost as their base.
                DrawString(objALTAZO.CostSaving.ToString("N0") & GetCostPercentage(objALTAZO.Current_EnergyCost, objALTAZO.CostSaving), aCol(6), CType(-1, XFontStyle), 8, False)               'Total Energy Cost for Heating Saving (£/year)
                DrawString(objALTAZO.SAPvalue.ToString("N2"), aCol(7), CType(-1, XFontStyle), 8, False)                   'Quotient of SAPrating 
                DrawString(objALTAZO.SAPchange.ToString("N2"), aCol(8), CType(-1, XFontStyle), 8, False)                   'SAP Change Value 
                DrawString(objALTAZO.EIvalue.ToString("N2"), aCol(9), CType(-1, XFontStyle), 8, False)           'Quotient of EI Value
                DrawString(objALTAZO.EIchange.ToString("N2"), aCol(10), CType(-1, XFontStyle), 8, False)           'EI Change Value 
                DrawString(objALTAZO.PrimaryEnergy.ToString("N0"), aCol(11), CType(-1, XFontStyle), 8, False)           'Total Primary Energy (kWh/year)
            End If
            intY += 10
        Next
        intY += 10
        DrawSectionHeading("Higher Cost Measures")
        For intIndex = 8 To 12
            objDef.SelectedIndex = intIndex
            objALTAZO.SelectedIndex = intIndex

            ' For index 10, fixed text is used in place of objDef.Measure and is split over two
            ' lines. The second half is drawn after the row step below. If the measure order
            ' changes, this index and the one in the continuation test must change together.
            If intIndex = 10 Then
                DrawString(FormatSelected(objDef.Selected) & objDef.Letter & ". Replace Solid Fuel Heating with Biomass Stove", aCol(1), XFontStyle.Regular, 8, False)
            Else : DrawString(FormatSelected(objDef.Selected) & objDef.Letter & ". " & objDef.Measure, aCol(1), XFontStyle.Regular, 8, False)
            End If
            If objALTAZO.AffectedCount > 0 Then
                If fCIHdwellingsSelected Then
                    DrawString(objALTAZO.AffectedCount.ToString("N0") & " (" & objALTAZO.SelectedCount.ToString("N0") & ")", aCol(2), CType(-1, XFontStyle), 8, False)              'Dwellings Affected (number)
                Else
                    DrawString(objALTAZO.AffectedCount.ToString("N0"), aCol(2), CType(-1, XFontStyle), 8, False)              'Dwellings Affected (number)
                End If
                DrawString(objALTAZO.CO2emissions.ToString("N1"), aCol(3), CType(-1, XFontStyle), 8, False)                    'Total CO2 Emissions (t/year)
                DrawString(objALTAZO.CO2reduction.ToString("N1") & GetCO2Percentage(objALTAZO.Current_CO2emissions, objALTAZO.CO2reduction), aCol(4), CType(-1, XFontStyle), 8, False)          'Total CO2 Reduction (t/year)
                DrawString(objALTAZO.EnergyCost.ToString("N0"), aCol(5), CType(-1, XFontStyle), 8, False)                     'Total Energy Cost for Heating (£/year)
                DrawString(objALTAZO.CostSaving.ToString("N0") & GetCostPercentage(objALTAZO.Current_EnergyCost, objALTAZO.CostSaving), aCol(6), CType(-1, XFontStyle), 8, False)               'Total Energy Cost for Heating Saving (£/year)
                DrawString(objALTAZO.SAPvalue.ToString("N2"), aCol(7), CType(-1, XFontStyle), 8, False)                   'Quotient of SAPrating 
                DrawString(objALTAZO.SAPchange.ToString("N2"), aCol(8), CType(-1, XFontStyle), 8, False)                   'SAP Change Value 
                DrawString(objALTAZO.EIvalue.ToString("N2"), aCol(9), CType(-1, XFontStyle), 8, False)           'Quotient of EI Value
                DrawString(objALTAZO.EIchange.ToString("N2"), aCol(10), CType(-1, XFontStyle), 8, False)           'EI Change Value 
                DrawString(objALTAZO.PrimaryEnergy.ToString("N0"), aCol(11), CType(-1, XFontStyle), 8, False)           'Total Primary Energy (kWh/year)
            End If
            intY += 10
            ' The continuation text is indented with leading spaces. It is drawn after intY += 10,
            ' so it lands on the next line under the measure name.
            If intIndex = 10 Then DrawStringY("          with Boiler", aCol(1), XFontStyle.Regular, 8, False)
        Next
        DrawLine()

        'Potential Data Reference
        If objALTAZO.DatasetType = strDatasetType_Actual Then
            ' The potential totals sit between the higher and further cost groups. The enhanced
            ' totals come after the further group.
            DrawString("Potential Values at : " & objALTAZO.DatasetDate, aCol(1), XFontStyle.Bold, 8, False)
        Else
            DrawString("Potential Values :", aCol(1), XFontStyle.Bold, 8, False)
        End If
        DrawString(objALTAZO.Potential_CO2emissions.ToString("N1"), aCol(3), CType(-1, XFontStyle), 8, False)                     'Total CO2 Emissions (t/year)
        DrawString(objALTAZO.Potential_CO2reduction.ToString("N1") & GetCO2Percentage(objALTAZO.Current_CO2emissions, objALTAZO.Potential_CO2reduction), aCol(4), CType(-1, XFontStyle), 8, False)               'Total CO2 Reduction (t/year)
        DrawString(objALTAZO.Potential_EnergyCost.ToString("N0"), aCol(5), CType(-1, XFontStyle), 8, False)                        'Total Energy Cost for Heating (£/year)
        DrawString(objALTAZO.Potential_CostSaving.ToString("N0") & GetCostPercentage(objALTAZO.Current_EnergyCost, objALTAZO.Potential_CostSaving), aCol(6), CType(-1, XFontStyle), 8, False)             'Total Energy Cost for Heating Saving (£/year)
        DrawString(objALTAZO.Potential_SAPvalue.ToString("N2"), aCol(7), CType(-1, XFontStyle), 8, False)                        'Quotient of SAPrating 
        DrawString(objALTAZO.Potential_SAPchange.ToString("N2"), aCol(8), CType(-1, XFontStyle), 8, False)                       'SAP Change Value 
        DrawString(objALTAZO.Potential_EIvalue.ToString("N2"), aCol(9), CType(-1, XFontStyle), 8, False)                         'Quotient of EI Value
        DrawString(objALTAZO.Potential_EIchange.ToString("N2"), aCol(10), CType(-1, XFontStyle), 8, False)                         'EI Change Value 
        DrawStringY(objALTAZO.Potential_PrimaryEnergy.ToString("N0"), aCol(11), CType(-1, XFontStyle), 8, False)             'Total Primary Energy (kWh/year)
        DrawLine()
        intY += 10
        DrawSectionHeading("Further Cost Measures")
        For intIndex = 13 To 21
            objDef.SelectedIndex = intIndex
            objALTAZO.SelectedIndex = intIndex

            ' Indexes 14, 17 and 18 have wrapped names whose second lines are drawn after the row
            ' step. Keep this list and the continuation list below in step.
            If intIndex = 14 Then
                DrawString(FormatSelected(objDef.Selected) & objDef.Letter & ". Replace Single Glazed Windows with", aCol(1), XFontStyle.Regular, 8, False)
            ElseIf intIndex = 17 Then
                DrawString(FormatSelected(objDef.Selected) & objDef.Letter & ". Replace Oil Warm Air Unit with", aCol(1), XFontStyle.Regular, 8, False)
            ElseIf intIndex = 18 Then
                DrawString(FormatSelected(objDef.Selected) & objDef.Letter & ". Replace Gas Room Heaters with", aCol(1), XFontStyle.Regular, 8, False)
            Else : DrawString(FormatSelected(objDef.Selected) & objDef.Letter & ". " & objDef.Measure, aCol(1), XFontStyle.Regular, 8, False)
            End If
            If objALTAZO.AffectedCount > 0 Then
                If fCIHdwellingsSelected Then
                    DrawString(objALTAZO.AffectedCount.ToString("N0") & " (" & objALTAZO.SelectedCount.ToString("N0") & ")", aCol(2), CType(-1, XFontStyle), 8, False)              'Dwellings Affected (number)
                Else
                    DrawString(objALTAZO.AffectedCount.ToString("N0"), aCol(2), CType(-1, XFontStyle), 8, False)              'Dwellings Affected (number)
                End If
                DrawString(objALTAZO.CO2emissions.ToString("N1"), aCol(3), CType(-1, XFontStyle), 8, False)                    'Total CO2 Emissions (t/year)
                DrawString(objALTAZO.CO2reduction.ToString("N1") & GetCO2Percentage(objALTAZO.Current_CO2emissions, objALTAZO.CO2reduction), aCol(4), CType(-1, XFontStyle), 8, False)          'Total CO2 Reduction (t/year)
                DrawString(objALTAZO.EnergyCost.ToString("N0"), aCol(5), CType(-1, XFontStyle), 8, False)                     'Total Energy Cost for Heating (£/year)
                DrawString(objALTAZO.CostSaving.ToString("N0") & GetCostPercentage(objALTAZO.Current_EnergyCost, objALTAZO.CostSaving), aCol(6), CType(-1, XFontStyle), 8, False)               'Total Energy Cost for Heating Saving (£/year)
                DrawString(objALTAZO.SAPvalue.ToString("N2"), aCol(7), CType(-1, XFontStyle), 8, False)                   'Quotient of SAPrating 
                DrawString(objALTAZO.SAPchange.ToString("N2"), aCol(8), CType(-1, XFontStyle), 8, False)                   'SAP Change Value 
                DrawString(objALTAZO.EIvalue.ToString("N2"), aCol(9), CType(-1, XFontStyle), 8, False)           'Quotient of EI Value
                DrawString(objALTAZO.EIchange.ToString("N2"), aCol(10), CType(-1, XFontStyle), 8, False)           'EI Change Value 
                DrawString(objALTAZO.PrimaryEnergy.ToString("N0"), aCol(11), CType(-1, XFontStyle), 8, False)           'Total Primary Energy (kWh/year)
            End If
            ' Continuation lines for the wrapped names above. Each is indented to sit under its
            ' first line.
            intY += 10
            If intIndex = 14 Then
                DrawStringY("          Low-E Double Glazing", aCol(1), XFontStyle.Regular, 8, False)
            ElseIf intIndex = 17 Then
                DrawStringY("          Band A Oil Condensing Boiler", aCol(1), XFontStyle.Regular, 8, False)
            ElseIf intIndex = 18 Then
                DrawStringY("          Band A Gas Condensing Boiler", aCol(1), XFontStyle.Regular, 8, False)
            End If
        Next
        DrawLine()

        'Enhanced Data Reference
        If objALTAZO.DatasetType = strDatasetType_Actual Then
            DrawString("Enhanced Values at : " & objALTAZO.DatasetDate, aCol(1), XFontStyle.Bold, 8, False)
        Else
            DrawString("Enhanced Values :", aCol(1), XFontStyle.Bold, 8, False)
        End If
        DrawString(objALTAZO.Enhanced_CO2emissions.ToString("N1"), aCol(3), CType(-1, XFontStyle), 8, False)                     'Total CO2 Emissions (t/year)
        DrawString(objALTAZO.Enhanced_CO2reduction.ToString("N1") & GetCO2Percentage(objALTAZO.Current_CO2emissions, objALTAZO.Enhanced_CO2reduction), aCol(4), CType(-1, XFontStyle), 8, False)               'Total CO2 Reduction (t/year)
        DrawString(objALTAZO.Enhanced_EnergyCost.ToString("N0"), aCol(5), CType(-1, XFontStyle), 8, False)                        'Total Energy Cost for Heating (£/year)
        DrawString(objALTAZO.Enhanced_CostSaving.ToString("N0") & GetCostPercentage(objALTAZO.Current_EnergyCost, objALTAZO.Enhanced_CostSaving), aCol(6), CType(-1, XFontStyle), 8, False)             'Total Energy Cost for Heating Saving (£/year)
        DrawString(objALTAZO.Enhanced_SAPvalue.ToString("N2"), aCol(7), CType(-1, XFontStyle), 8, False)                        'Quotient of SAPrating 
        DrawString(objALTAZO.Enhanced_SAPchange.ToString("N2"), aCol(8), CType(-1, XFontStyle), 8, False)                       'SAP Change Value 
        DrawString(objALTAZO.Enhanced_EIvalue.ToString("N2"), aCol(9), CType(-1, XFontStyle), 8, False)                         'Quotient of EI Value
        DrawString(objALTAZO.Enhanced_EIchange.ToString("N2"), aCol(10), CType(-1, XFontStyle), 8, False)                         'EI Change Value 
        DrawStringY(objALTAZO.Enhanced_PrimaryEnergy.ToString("N0"), aCol(11), CType(-1, XFontStyle), 8, False)             'Total Primary Energy (kWh/year)
        ' SelectedIndex on objDef and objALTAZO stays at 21 from here on. Anything that reads
        ' Selected or Measure after this call sees the last further-cost measure.
        DrawLine()

    End Sub


#End Region

End Class
