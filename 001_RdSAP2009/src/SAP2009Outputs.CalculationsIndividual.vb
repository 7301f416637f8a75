' Renders the individual-heating part of a SAP 2009 worksheet into a PDF: energy requirements,
' fuel costs, SAP rating, CO2 emissions and primary energy, in that order. Every figure comes from
' a SAP2009Calc that must already hold computed results, and only display arithmetic is done here.
' Flags and names in SAP2009Data choose which rows appear, and the same presence tests are
' repeated in each section. The Draw helpers share the cursor fields intX, intY, aCol, objGFX and
' objPage, so the order of calls is the page layout. The output type selects sections: costs and
' primary energy are drawn only for SAP, SAPI and RHI.
Option Compare Text

Imports Aspose.Pdf
Imports Aspose.Pdf.Generator
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Imports RdSAP.RdSAPShared


Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    ''' <summary>
    ''' Takes the output type, the dwelling inputs and the finished calculation, and writes rows
    ''' from top to bottom with no return value. Nothing is stored back into objCalc, so changing a
    ''' figure means changing the calculation, not this method. Example of row selection: with one
    ''' heating system, SecondaryHeatingType "None" and a BoilerSelect that
    ''' IsBoilerEfficiencySourcePackage rejects, the opening block shows only 202, 204 and 206. The
    ''' 213, 215, 241, 242, 262 and 263 rows are then skipped in every later section.
    ''' </summary>
    Private Sub SaveCalculationsIndividual( _
   ByVal intOutputType As sapOutputType, _
   ByVal objData As SAP2009Data, _
   ByVal objCalc As SAP2009Calculations.SAP2009Calc)


        ' The outline entry added next is created after the heading and targets objPage as it
        ' stands at that moment. PdfSharp's Outlines.Add takes a title, a destination page and an
        ' opened flag, so the heading and its bookmark stay on the same page only if this order is
        ' kept.
        DrawSectionHeading("9a. Energy Requirements - Individual Heating Systems")

        'Bookmark
        objDoc.Outlines.Add("9a. Energy Requirements - Individual Heating Systems", objPage, True)

        'Space Heating Requirement
        'Table title
        DrawStringY("Space Heating", intX, XFontStyle.Bold, 8)
        ' NOT RdSAP -------------------------------------------------------------

        If (objData.SecondaryHeatingType <> "None") Or (IsBoilerEfficiencySourcePackage(objData.BoilerSelect)) Then
            ' Drawn when a secondary system is named or when the main boiler's efficiency is
            ' package-sourced, as decided by IsBoilerEfficiencySourcePackage. Option Compare Text
            ' at the top makes the "None" test case-insensitive, so "none" also hides the row. The
            ' same two-part test gates the 215 monthly and annual rows, the 242 cost and both 263
            ' rows.
            DrawValueC2("Fraction of Space Heat from Secondary System", objCalc.dblField201, "201")

        End If


        ' Always drawn, even when 201 is hidden, so every dwelling lists its main-system fraction.
        DrawValueC2("Fraction of Space Heat from Main System(s)", objCalc.dblField202, "202")

        'Fig.9b, 203 MHS 2, Table 11 Most Heating Systems
        If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            ' IsMH_TwoHeatingSystems decides from NoOfHeatingSystems whether a second main system
            ' is reported. The same test guards 205, 207, the 213 fuel rows, the 241 cost and both
            ' 262 rows, so a change to it moves all of them together.
            DrawValueC2("Fraction of Main Heating from Main System 2", objCalc.dblField203, "203")
        End If

        ' Unlike 203, row 204 is drawn whatever the number of main systems.
        DrawValueC2("Fraction of Total Space Heat from Main System  1", objCalc.dblField204, "204")

        'Fig.9b, 205 MHS 2, Table 11 Most Heating Systems
        If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            DrawValueC2("Fraction of Total Space Heat from Main System  2", objCalc.dblField205, "205")
        End If


        DrawValueC2("Efficiency of Main Heating System 1 (%)", objCalc.dblField206, "206")

        'Fig.9b, 207 MHS 2, Table 11
        If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            ' The second-system efficiency uses the same two-system test as 203 and 205.
            DrawValueC2("Efficiency of Main Heating System 2 (%)", objCalc.dblField207, "207")
        End If

        If (objData.SecondaryHeatingType <> "None") Then
            ' Unlike 201 and the 215 rows, this row is tied only to SecondaryHeatingType. With
            ' type "None" and a package-sourced boiler, the secondary fraction and fuel rows
            ' appear but 208 does not. The value is read from intField208 rather than from a
            ' dblField like its neighbours.
            DrawValueC2("Efficiency of Secondary Heating System (%)", objCalc.intField208, "208")
        End If
        If objData.FixedAirConditioningPresent Then
            ' FixedAirConditioningPresent is the only switch for cooling. It also gates the 221
            ' monthly and annual rows, the 248 cost and both 266 rows.
            DrawValueC2("Cooling System Energy Efficiency Ratio", objCalc.dblField209, "209")
        End If


        ' The month column headings are drawn once, before the monthly rows that follow. Every
        ' DrawMonthlyValues call up to the next NewLine comes after them.
        DrawMonthlyHeadings(True, "Total")
        ' DrawMonthlyValues takes a label, the monthly array, the worksheet reference and,
        ' optionally, an annual total. Here each row is followed by its total from the matching
        ' dblField.
        DrawMonthlyValues("Space Heating Requirement (kWh/month)", objCalc.aField98, "98", objCalc.dblField98)
        DrawMonthlyValues("Space Heating Fuel (Main System 1)", objCalc.aField211, "211", objCalc.dblField211)

        ' For an electric CPSU, main system 1 fuel is broken into high-rate and low-rate units.
        ' The block is drawn straight after the 211 row it breaks down. It is fenced by two thin
        ' Gainsboro rules, each drawn from intX to intX2 at the current intY and followed by a
        ' small intY step, so the next text starts below the line.
        If IsWH_FromElectricCPSU(objData.HotWaterHeatingType) Then
            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))

            ' In VB, / is floating-point division, so the step is about 3.33. If intY is an
            ' integral type, the sum is rounded on assignment: intY = 100 gives 103.33, which is
            ' stored as 103.
            intY += 10 / 3
            DrawStringY("Electric CPSU Space Heating", intX, XFontStyle.Underline, 8, False)
            ' Cmax, Tmin and the high-rate fraction are drawn with no reference argument. Only the
            ' two unit rows below carry "211".
            DrawValueC2("Low Rate Heat Available (Cmax)", objCalc.dblCmax)
            DrawMonthlyValues("Tmin", objCalc.aTmin)
            DrawMonthlyValues("High Rate Fraction", objCalc.aOnPeakFraction)
            ' Both unit rows carry reference 211 because together they split the 211 fuel drawn
            ' above. Their annual totals come from dblField211OnPeak and dblField211OffPeak, which
            ' the fuel cost section prices as separate lines.
            DrawMonthlyValues("High Rate Units", objCalc.aField211OnPeak, "211", objCalc.dblField211OnPeak)
            DrawMonthlyValues("Low Rate Units", objCalc.aField211OffPeak, "211", objCalc.dblField211OffPeak)
            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
            intY += 10 / 3

        End If

        'Fig.9b, 213 MHS 2, Table 11
        If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            ' Main system 2 fuel comes after the CPSU block, so the CPSU detail always sits
            ' directly under system 1.
            DrawMonthlyValues("Space Heating Fuel (Main System 2)", objCalc.aField213, "213", objCalc.dblField213)
        End If

        '215 Secondary Heating
        If (objData.SecondaryHeatingType <> "None") Or (IsBoilerEfficiencySourcePackage(objData.BoilerSelect)) Then
            ' This is the same gate as 201: the secondary monthly fuel and its annual total are
            ' drawn only when a secondary type is named or the boiler efficiency is
            ' package-sourced.
            DrawMonthlyValues("Space Heating Fuel (Secondary)", objCalc.aField215, "215", objCalc.dblField215)
        End If

        ' Ends the space heating table. The water heating table below draws its own month
        ' headings.
        NewLine()

        '219 Water Heating 
        If Not IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
            ' Dwellings whose hot water comes only from a community scheme skip the monthly water
            ' table and get the annual community breakdown in the Else branch.
            ' IsWH_CommunityHotWaterOnly is the single switch for this, and it is tested again in
            ' the cost, CO2 and primary energy sections.
            DrawString("Water Heating", intX, XFontStyle.Bold, 8)
            DrawMonthlyHeadings(True, "Total")

            ' With a summer immersion the water table is drawn twice, once for the main heater and
            ' once for the immersion, with a thin rule between them. Neither half passes an annual
            ' total to DrawMonthlyValues, whereas the single-heater branch passes dblField219. The
            ' annual figures for both halves appear later under Annual Totals.
            If objData.SummerImmersionPresent = True Then

                'WINTER
                DrawMonthlyValues("Water Heating Requirement", objCalc.aField64Winter, "64")


                'SAP09 (216)-(219)
                DrawValueC2("Efficiency of Water Heater (%)", objCalc.dblField216, "216")
                ' 216 is a single efficiency value and 217 is its month-by-month form. Both are
                ' drawn, the value through DrawValueC2 and the months through DrawMonthlyValues.
                DrawMonthlyValues("Efficiency of Water Heater (%)", objCalc.aField217, "217")

                'SAP09 (219)
                DrawMonthlyValues("Water Heating Fuel (kWh/Month)", objCalc.aField219, "219")
                ' The separator rule and the intY step mark where the main-heater rows end and the
                ' summer immersion rows begin.
                objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
                objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
                intY += 10 / 3




                ' The summer rows reuse references 64, 216, 217 and 219 but read the
                ' Summer-suffixed fields, so two rows in the report share each of those
                ' references.
                DrawMonthlyValues("Water Heating Requirement (Summer Immersion)", objCalc.aField64Summer, "64")


                DrawValueC2("Efficiency of Water Heater (Summer Immersion)", objCalc.dblField216Summer, "216")

                DrawMonthlyValues("Efficiency of Water Heater (Summer Immersion)", objCalc.aField217Summer, "217")


                'SAP09 (219)
                DrawMonthlyValues("Water Heating Fuel (Summer Immersion)", objCalc.aField219Summer, "219")


            Else
                'NO SUMMER IMMERSION
                DrawMonthlyValues("Water Heating Requirement" & "", objCalc.aField64, "64")


                'SAP09 (216)-(219)
                DrawValueC2("Efficiency of Water Heater (%)", objCalc.dblField216, "216")
                DrawMonthlyValues("Efficiency of Water Heater (%)", objCalc.aField217, "217")

                'SAP09 (219)
                DrawMonthlyValues("Water Heating Fuel (kWh/Month)", objCalc.aField219, "219", objCalc.dblField219)

            End If


        Else
            'Table 4c
            DrawStringY("Community Water Heating", intX, XFontStyle.Bold)
            ' For community-only hot water, only the annual requirement is shown. It is followed
            ' by the split across up to two heat sources, named by DHWonlySource and
            ' DHWonlySource2.
            DrawValueC2("Annual Water Heating Requirement", objCalc.dblField64, "64")

            'Fraction from CHP - Table 4c

            If objData.DHWonlySource = HeatSource_CHP Then
                ' Slot a is reserved for CHP. With CHP as the first source its share is 303a and a
                ' second source, if any, is 303b. Otherwise the first source moves into 303b and
                ' the second into 303c. Example: a boiler as first source with DHWonlySource2
                ' "None" shows only 303b. The same slot rule is kept for the 310 heat rows, the
                ' 342 costs, and the 365 to 369 emission and primary rows.
                DrawValueC2("Fraction of Community Heat from " & objData.DHWonlySource, objCalc.dblField303a_DHW, "303a")
                ' A second source is shown whenever its name is not "None", compared
                ' case-insensitively. The source names are concatenated into the labels exactly as
                ' stored.
                If objData.DHWonlySource2 <> "None" Then
                    DrawValueC2("Fraction of Community Heat from " & objData.DHWonlySource2, objCalc.dblField303b_DHW, "303b")


                End If
            Else
                DrawValueC2("Fraction of Community Heat from " & objData.DHWonlySource, objCalc.dblField303b_DHW, "303b")

                If objData.DHWonlySource2 <> "None" Then
                    DrawValueC2("Fraction of Community Heat from " & objData.DHWonlySource2, objCalc.dblField303c_DHW, "303c")

                End If
            End If

            'SAP09 Table 12c - 305a. 'Factor for Control and Charging'
            DrawValueC2("Factor for Control and Charging Method", objCalc.dblField305a_DHW, "305a")

            'SAP09 Table 12c - 306. Only relevant for Hot Water only
            DrawValueC2("Distribution Loss Factor", objCalc.dblField306_DHW, "306")

            ' Water heat delivered per source follows the same a, b and c slot rule as the
            ' fractions above.
            If objData.DHWonlySource = HeatSource_CHP Then
                DrawValueC2("Water Heat from " & objData.DHWonlySource, objCalc.dblField310a_DHW, "310a")
                If objData.DHWonlySource2 <> "None" Then
                    DrawValueC2("Water Heat from " & objData.DHWonlySource2, objCalc.dblField310b_DHW, "310b")
                End If
            Else
                DrawValueC2("Water Heat from " & objData.DHWonlySource, objCalc.dblField310b_DHW, "310b")
                If objData.DHWonlySource2 <> "None" Then
                    DrawValueC2("Water Heat from " & objData.DHWonlySource2, objCalc.dblField310c_DHW, "310c")
                End If
            End If

            ' 313 is the distribution electricity. The 372 rows in the CO2 and primary energy
            ' sections use it as their kWh figure.
            DrawValueC2("Electricity Used for Heat Distribution", objCalc.dblField313_DHW, "313")


        End If

        ' This test sits outside the community branch, so the CPSU water split is drawn after
        ' whichever water branch ran. Its two rows split 219 into high-rate and low-rate units,
        ' and the same on-peak and off-peak fields feed the 245 and 246 cost lines.
        If IsWH_FromElectricCPSU(objData.HotWaterHeatingType) Then
            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))

            intY += 10 / 3
            DrawStringY("Electric CPSU Water Heating", intX, XFontStyle.Underline, 8, False)
            objFont = New XFont(strFontName, 8, XFontStyle.Regular)
            DrawMonthlyValues("High Rate Units", objCalc.aField219OnPeak, "219", objCalc.dblField219OnPeak)
            DrawMonthlyValues("Low Rate Units", objCalc.aField219OffPeak, "219", objCalc.dblField219OffPeak)
            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
            intY += 10 / 3

        End If

        NewLine()

        If objData.FixedAirConditioningPresent Then
            ' Cooling gets its own title and one monthly row. No DrawMonthlyHeadings call comes
            ' before it, unlike the heating and water tables.
            DrawStringY("Space Cooling", intX, XFontStyle.Bold, 8, False)
            objFont = New XFont(strFontName, 8, XFontStyle.Regular)
            DrawMonthlyValues("Space Cooling Fuel (kWh/Month)", objCalc.aField221, "221", objCalc.dblField221)
            NewLine()

        End If


        'Show annual totals
        DrawString("Annual Totals", aCol(1), XFontStyle.Bold)
        ' This is the header row: the title goes in aCol(1) through DrawString and the unit in
        ' aCol(2) through DrawStringY. Rows throughout this method follow that pattern, with cells
        ' drawn by DrawString and the last cell by a Y variant. A new cell must therefore go
        ' before that final call to share the row.
        DrawStringY("kWh/year", aCol(2))

        ' The annual fuel totals repeat the monthly totals under the same presence tests, so this
        ' list mirrors the monthly rows above.
        DrawValueC2("Space Heating Fuel (Main System 1)", objCalc.dblField211, "211")

        'Fig.9b, 213 MHS 2, Table 11 - Most Heating types
        If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            DrawValueC2("Space Heating Fuel (Main System 2)", objCalc.dblField213, "213")

        End If

        '215 Secondary Heating
        If (objData.SecondaryHeatingType <> "None") Or (IsBoilerEfficiencySourcePackage(objData.BoilerSelect)) Then
            DrawValueC2("Space Heating Fuel (Secondary)", objCalc.dblField215, "215")
        End If


        '219 Water Heating 
        If objData.SummerImmersionPresent = True Then

            ' With a summer immersion both annual water totals appear, each labelled 219. Without
            ' one, only dblField219 is drawn.
            DrawValueC2("Water Heating Fuel", objCalc.dblField219, "219")

            DrawValueC2("Water Heating Fuel (Summer Immersion)", objCalc.dblField219Summer, "219")

        Else
            DrawValueC2("Water Heating Fuel", objCalc.dblField219, "219")
        End If
        'Space Cooling
        If objData.FixedAirConditioningPresent Then
            DrawValueC2("Space Cooling Fuel", objCalc.dblField221, "221")
        End If


        'Pumps, fans and keep-hot
        If (objCalc.dblField230a > 0 Or objCalc.dblField230b > 0 Or objCalc.dblField230c > 0 _
        Or objCalc.dblField230d > 0 Or objCalc.dblField230e > 0 Or objCalc.dblField230f > 0 _
        Or objCalc.dblField230g > 0 Or objCalc.dblField230h > 0) Then
            ' The pumps and fans block is drawn only if at least one of 230a to 230h is positive.
            ' Each sub-row is then shown only when it is positive, so zero or negative items drop
            ' out. Example: 230c = 120 and 230e = 45 with the rest 0 gives two sub-rows plus the
            ' 231 total. 231 itself is not tested and is drawn whenever the block is.
            DrawStringY("Electricity for Pumps, Fans and Electric Keep-Hot", aCol(1), XFontStyle.Underline)

            'SAP09 Table10 for Main Heating Systems and Combi Systems
            If (objCalc.dblField230a > 0) Then DrawValueC2("   Mechanical Ventilation Fans", objCalc.dblField230a, "230a")
            If (objCalc.dblField230b > 0) Then DrawValueC2("   Warm Air Heating System Fans", objCalc.dblField230b, "230b")
            If (objCalc.dblField230c > 0) Then DrawValueC2("   Central Heating Pump", objCalc.dblField230c, "230c")
            If (objCalc.dblField230d > 0) Then DrawValueC2("   Oil Boiler Pump", objCalc.dblField230d, "230d")
            If (objCalc.dblField230e > 0) Then DrawValueC2("   Boiler Flue Fan", objCalc.dblField230e, "230e")
            If (objCalc.dblField230f > 0) Then DrawValueC2("   Maintaining Electric Keep-Hot for Gas Combi Boiler", objCalc.dblField230f, "230f")
            If (objCalc.dblField230g > 0) Then DrawValueC2("   Solar Water Heating Pump", objCalc.dblField230g, "230g")
            If (objCalc.dblField230h > 0) Then DrawValueC2("   Electricity for FGHRS", objCalc.dblField230h, "230h")

            'SAP09 Table10 & 11
            DrawValueC2("Total Electricity for the Above", objCalc.dblField231, "231")
        End If

        'Lighting
        DrawValueC2("Electricity for Lighting", objCalc.dblField232, "232")
        ' Lighting electricity is listed for every dwelling, outside the pumps test.
        NewLine()

        '233 - PV in Table 20

        If (objData.PVPresent) Or (objData.PVPresent2) Or objData.MWT_Present Or (objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN) Then
            ' The test is either PV flag, MWT_Present, or a BoilerSelect of
            ' BOILER_SOURCE_DATABASE_COGEN. It is repeated for the 252 costs, the 269 emissions
            ' and the 269 primary energy blocks, which keeps those sections in step with this one.
            DrawStringY("Energy Saving/Generation Technologies", intX, XFontStyle.Bold, 8)


            'Table 18 in SAP09
            If (objData.PVPresent) Or (objData.PVPresent2) Then
                ' PVPresent and PVPresent2 share one row and one figure, dblField233.
                DrawValueC2("Electricity Generated by PVs", objCalc.dblField233, "233")

            End If


            If objData.MWT_Present Then
                DrawValueC2("Electricity Generated by Wind Turbine", objCalc.dblField234, "234")

            End If

            'SAP Table 19
            If (objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN) Then
                ' Micro-cogeneration is detected through BoilerSelect, not through a flag of its
                ' own.
                DrawValueC2("Electricity Used or Generated by Micro-Cogeneration", objCalc.dblField235, "235")

            End If


            ' NewLine runs only inside the block, so no blank gap is left when nothing is
            ' generated.
            NewLine()

        End If

        'Energy from Hydro-Electric Generation
        ' NOT RdSAP -------------------------------------------------------------

        If (objData.HEPresent) Or (objData.NTPresent) Or (objData.NTPresent2) Or (objData.NTPresent3) Or (objData.NTPresent4) Or (objData.NTPresent5) Or (objData.NTPresent6) Then
            ' Special features cover hydro-electric generation and up to six further items,
            ' NTPresent to NTPresent6. The header has three cells: the title, "Fuel" in aCol(2)
            ' and "kWh/Year" in aCol(3), the last of which ends the row.
            DrawString("Special Features", aCol(1), XFontStyle.Bold)
            DrawString("Fuel", aCol(2), XFontStyle.Underline, 8, False)
            DrawStringY("kWh/Year", aCol(3), , , False)


            If objData.HEPresent Then
                DrawString("Electricity Generated by Hydro-Electric Generators", aCol(1), XFontStyle.Regular, 8, False)
                ' In this energy table the price goes in aCol(2) and the kWh in aCol(3). The cost,
                ' CO2 and primary tables do the reverse, putting kWh in aCol(2).
                DrawString(CStr(RoundSAP(objCalc.dblProducedPriceHE)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236a)), aCol(3), , , False)
                DrawStringYBlue("(236a)", aCol(4), , , False)
            End If

            If (objData.NTPresent) Then
                ' Each item prints its free-text description on a row of its own, then a
                ' saved-or-generated row and a used row. The letter suffix maps item to field:
                ' hydro is a, NTPresent is b, NTPresent2 is c, and so on through NTPresent6 as g.
                ' The 253/254 costs and the 270/271 emission and primary rows use the same
                ' letters. Each item is tested on its own, so NTPresent3 can show without
                ' NTPresent2.
                DrawStringY(objData.NTDescription, aCol(1), XFontStyle.Regular, 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedPriceNT)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236b)), aCol(3), , , False)
                DrawStringYBlue("(236b)", aCol(4), , , False)
                DrawString("   Energy Used", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblUsedPriceNT)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField237b)), aCol(3), , , False)
                DrawStringYBlue("(237b)", aCol(4), , , False)
            End If
            If (objData.NTPresent2) Then
                DrawStringY(objData.NTDescription2, aCol(1), XFontStyle.Regular, 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedPriceNT2)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236c)), aCol(3), , , False)
                DrawStringYBlue("(236c)", aCol(4), , , False)
                DrawString("   Energy Used", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblUsedPriceNT2)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField237c)), aCol(3), , , False)
                DrawStringYBlue("(237c)", aCol(4), , , False)
            End If

            If (objData.NTPresent3) Then
                DrawStringY(objData.NTDescription3, aCol(1), XFontStyle.Regular, 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedPriceNT3)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236d)), aCol(3), , , False)
                DrawStringYBlue("(236d)", aCol(4), , , False)
                DrawString("   Energy Used", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblUsedPriceNT3)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField237d)), aCol(3), , , False)
                DrawStringYBlue("(237d)", aCol(4), , , False)
            End If

            If (objData.NTPresent4) Then
                DrawStringY(objData.NTDescription4, aCol(1), XFontStyle.Regular, 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedPriceNT4)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236e)), aCol(3), , , False)
                DrawStringYBlue("(236e)", aCol(4), , , False)
                DrawString("   Energy Used", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblUsedPriceNT4)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField237e)), aCol(3), , , False)
                DrawStringYBlue("(237e)", aCol(4), , , False)
            End If
            If (objData.NTPresent5) Then
                DrawStringY(objData.NTDescription5, aCol(1), XFontStyle.Regular, 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedPriceNT5)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236f)), aCol(3), , , False)
                DrawStringYBlue("(236f)", aCol(4), , , False)
                DrawString("   Energy Used", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblUsedPriceNT5)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField237f)), aCol(3), , , False)
                DrawStringYBlue("(237f)", aCol(4), , , False)
            End If
            If (objData.NTPresent6) Then
                DrawStringY(objData.NTDescription6, aCol(1), XFontStyle.Regular, 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedPriceNT6)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236g)), aCol(3), , , False)
                DrawStringYBlue("(236g)", aCol(4), , , False)
                DrawString("   Energy Used", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblUsedPriceNT6)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField237g)), aCol(3), , , False)
                DrawStringYBlue("(237g)", aCol(4), , , False)
            End If


            NewLine()
        End If

        ' Fuel costs and the SAP rating apply only to the SAP, SAPI and RHI outputs. DER, TER and
        ' any other type go straight to CO2 emissions, and within this block the rating is further
        ' withheld for RHI.
        If intOutputType = sapOutputType.sapOutputType_SAP _
        Or intOutputType = sapOutputType.sapOutputType_SAPI _
        Or intOutputType = sapOutputType.sapOutputType_RHI Then


            'SECTION 10a - Fuel Costs
            DrawSectionHeading("10a. Fuel Costs - Individual Heating Systems")
            'Bookmark
            objDoc.Outlines.Add("10a. Fuel Costs - Individual Heating Systems", objPage, True)
            ' This is a two-row column header: kWh in aCol(2), price in aCol(3) and yearly cost in
            ' aCol(4). References go in aCol(5) throughout the cost section.
            DrawString("Fuel", aCol(2), XFontStyle.Bold, 8, False)
            DrawString("Fuel", aCol(3), , , False)
            DrawStringY("Fuel Cost", aCol(4), , , False)
            DrawString("(kWh/Year)", aCol(2), , , False)
            DrawString("Price", aCol(3), , , False)
            DrawStringY("(£/Year)", aCol(4), , , False)

            '240 - Main heating system 1


            If IsWH_FromElectricCPSU(objData.HotWaterHeatingType) Then
                ' With an electric CPSU, main system 1 cost is shown as a high-rate line and a
                ' low-rate line. They use the 211 on-peak and off-peak units with their matching
                ' prices, and both lines carry (240). Otherwise one line pairs 211 with
                ' dblFuelPriceMH and 240. The CPSU heading is drawn with DrawStringY and followed
                ' by sub-rows, while the single-line case uses DrawString so its figures share the
                ' heading's row.
                DrawStringY("Space Heating (Main System 1)", aCol(1), XFontStyle.Regular)
                DrawString("   High Rate Cost", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField211OnPeak)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblFuelPriceOnPeak)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField240OnPeak)), aCol(4), , , False)
                DrawStringYBlue("(240)", aCol(5), , , False)
                DrawString("   Low Rate Cost", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField211OffPeak)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblFuelPriceOffPeak)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField240OffPeak)), aCol(4), , , False)
                DrawStringYBlue("(240)", aCol(5), , , False)
            Else
                DrawString("Space Heating (Main System 1)", aCol(1), XFontStyle.Regular)
                DrawString(CStr(RoundSAP(objCalc.dblField211)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblFuelPriceMH)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField240)), aCol(4), , , False)
                DrawStringYBlue("(240)", aCol(5), , , False)

            End If


            '241 For main heating system 2
            If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
                ' 241 pairs the system 2 fuel, 213, with its own price, dblFuelPriceMH2.
                DrawString("Space Heating (Main System 2)", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField213)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblFuelPriceMH2)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField241)), aCol(4), , , False)
                DrawStringYBlue("(241)", aCol(5), , , False)

            End If


            '242 secondary costs
            If (objData.SecondaryHeatingType <> "None") Or (IsBoilerEfficiencySourcePackage(objData.BoilerSelect)) Then
                ' 242 pairs the secondary fuel, 215, with dblFuelPriceSH.
                DrawString("Space Heating (Secondary)", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField215)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblFuelPriceSH)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField242)), aCol(4), , , False)
                DrawStringYBlue("(242)", aCol(5), , , False)
            End If


            '243 to 247 water heating
            If Not IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
                ' Off-peak water heating is chosen from the results, not the inputs: it is shown
                ' when 245 or 246 is positive. In that case the summer immersion cost lines are
                ' not drawn, even if SummerImmersionPresent is set. Example: with 245 = 0, 246 = 0
                ' and a summer immersion present, the code falls through to the summer branch
                ' below.
                If objCalc.dblField245 > 0 Or objCalc.dblField246 > 0 Then
                    DrawStringY("Water Heating (Electric Off-Peak)", aCol(1), XFontStyle.Underline)
                    ' The 243 and 244 rate fractions are left out for a CPSU. The high-rate and
                    ' low-rate cost lines after this test are drawn in both cases.
                    If Not IsWH_FromElectricCPSU(objData.HotWaterHeatingType) Then
                        DrawString("   High Rate Fraction", aCol(1), XFontStyle.Regular, 8, False)
                        DrawString(CStr(RoundSAP(objCalc.dblField243)), aCol(2), , , False)
                        DrawStringYBlue("(243)", aCol(3), , , False)


                        DrawString("   Low Rate Fraction", aCol(1), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField244)), aCol(2), , , False)
                        DrawStringYBlue("(244)", aCol(3), , , False)


                    End If
                    'Independent of main space heating system
                    DrawString("   High Rate Cost", aCol(1), XFontStyle.Regular, 8, False)
                    ' These cost lines use the 219 high-rate and low-rate units with the same
                    ' on-peak and off-peak prices used for CPSU space heating.
                    DrawString(CStr(RoundSAP(objCalc.dblField219OnPeak)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblFuelPriceOnPeak)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField245)), aCol(4), , , False)
                    DrawStringYBlue("(245)", aCol(5), , , False)
                    DrawString("   Low Rate Cost", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField219OffPeak)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblFuelPriceOffPeak)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField246)), aCol(4), , , False)
                    DrawStringYBlue("(246)", aCol(5), , , False)
                Else

                    ' With a summer immersion, the main water cost (247) is shown first. The
                    ' immersion cost follows, either split by rate when 245Summer or 246Summer is
                    ' positive, or as a single 247Summer line.
                    If objData.SummerImmersionPresent = True Then


                        DrawString("Water Heating", aCol(1), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField219)), aCol(2), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblFuelPriceDHW)), aCol(3), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField247)), aCol(4), , , False)
                        DrawStringYBlue("(247)", aCol(5), , , False)

                        If objCalc.dblField245Summer > 0 Or objCalc.dblField246Summer > 0 Then

                            If Not IsWH_FromElectricCPSU(objData.HotWaterHeatingType) Then
                                ' Both branches draw the same underlined heading, and only the
                                ' non-CPSU branch adds the 243 and 244 summer fractions.
                                DrawStringY("Water Heating (Summer Immersion)", aCol(1), XFontStyle.Underline)
                                DrawString("   High Rate Fraction", aCol(1), XFontStyle.Regular, 8, False)
                                DrawString(CStr(RoundSAP(objCalc.dblField243Summer)), aCol(2), , , False)
                                DrawStringYBlue("(243)", aCol(3), , , False)


                                DrawString("   Low Rate Fraction", aCol(1), , , False)
                                DrawString(CStr(RoundSAP(objCalc.dblField244Summer)), aCol(2), , , False)
                                DrawStringYBlue("(244)", aCol(3), , , False)


                            Else
                                DrawStringY("Water Heating (Summer Immersion)", aCol(1), XFontStyle.Underline)
                            End If

                            'Independent of main space heating system
                            DrawString("   High Rate Cost", aCol(1), XFontStyle.Regular, 8, False)
                            ' The summer split uses the summer-suffixed 219 units and costs, with
                            ' the shared on-peak and off-peak prices.
                            DrawString(CStr(RoundSAP(objCalc.dblField219OnPeakSummer)), aCol(2), , , False)
                            DrawString(CStr(RoundSAP(objCalc.dblFuelPriceOnPeak)), aCol(3), , , False)
                            DrawString(CStr(RoundSAP(objCalc.dblField245Summer)), aCol(4), , , False)
                            DrawStringYBlue("(245)", aCol(5), , , False)
                            DrawString("   Low Rate Cost", aCol(1), , , False)
                            DrawString(CStr(RoundSAP(objCalc.dblField219OffPeakSummer)), aCol(2), , , False)
                            DrawString(CStr(RoundSAP(objCalc.dblFuelPriceOffPeak)), aCol(3), , , False)
                            DrawString(CStr(RoundSAP(objCalc.dblField246Summer)), aCol(4), , , False)
                            DrawStringYBlue("(246)", aCol(5), , , False)

                        Else
                            ' The single summer line is priced at dblFuelPriceDHWSummer and
                            ' labelled (247), the same as the main water line.
                            DrawString("Water Heating (Summer Immersion)", aCol(1), , , False)
                            DrawString(CStr(RoundSAP(objCalc.dblField219Summer)), aCol(2), , , False)
                            DrawString(CStr(RoundSAP(objCalc.dblFuelPriceDHWSummer)), aCol(3), , , False)
                            DrawString(CStr(RoundSAP(objCalc.dblField247Summer)), aCol(4), , , False)
                            DrawStringYBlue("(247)", aCol(5), , , False)
                        End If

                    Else
                        ' With no summer immersion and no off-peak cost there is one water line:
                        ' 219 at dblFuelPriceDHW.
                        DrawString("Water Heating", aCol(1), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField219)), aCol(2), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblFuelPriceDHW)), aCol(3), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField247)), aCol(4), , , False)
                        DrawStringYBlue("(247)", aCol(5), , , False)


                    End If


                End If
            Else
                'Table 12c - Community water heating
                If objData.DHWonlySource = HeatSource_CHP Then
                    ' Community water cost keeps the slot rule from the energy section: CHP in
                    ' slot a at dblFuelPriceDHW_CHP, then b at dblFuelPriceDHW_C2 and c at
                    ' dblFuelPriceDHW_C3, with kWh taken from the matching 310 field. Example: a
                    ' non-CHP first source plus a second source gives a 342b line at the C2 price
                    ' and a 342c line at the C3 price.
                    DrawString("Water Heating from " & objData.DHWonlySource, aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField310a_DHW)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblFuelPriceDHW_CHP)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField342a_DHW)), aCol(4), , , False)
                    DrawStringYBlue("(342a)", aCol(5), , , False)
                    If objData.DHWonlySource2 <> "None" Then
                        DrawString("Water Heating from " & objData.DHWonlySource2, aCol(1), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField310b_DHW)), aCol(2), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblFuelPriceDHW_C2)), aCol(3), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField342b_DHW)), aCol(4), , , False)
                        DrawStringYBlue("(342b)", aCol(5), , , False)
                    End If
                Else
                    DrawString("Water Heating from " & objData.DHWonlySource, aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField310b_DHW)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblFuelPriceDHW_C2)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField342b_DHW)), aCol(4), , , False)
                    DrawStringYBlue("(342b)", aCol(5), , , False)
                    If objData.DHWonlySource2 <> "None" Then
                        DrawString("Water Heating from " & objData.DHWonlySource2, aCol(1), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField310c_DHW)), aCol(2), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblFuelPriceDHW_C3)), aCol(3), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField342c_DHW)), aCol(4), , , False)
                        DrawStringYBlue("(342c)", aCol(5), , , False)
                    End If
                End If


            End If


            If objData.FixedAirConditioningPresent Then
                ' 248 pairs the 221 cooling fuel with dblFuelPriceCooling.
                DrawString("Space Cooling", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField221)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblFuelPriceCooling)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField248)), aCol(4), , , False)
                DrawStringYBlue("(248)", aCol(5), , , False)
            End If

            'Pumps and fans, excluding mechanical ventilation fans
            DrawString("Pumps, Fans and Electric Keep-Hot", aCol(1), , , False)
            ' The kWh shown is 231 minus 230a, so mechanical ventilation fans are left out of this
            ' line and costed on their own below. Example: 231 = 180 and 230a = 60 shows 120 here.
            ' The 249 cost itself is read directly from the results, not worked out from this
            ' difference.
            DrawString(CStr(RoundSAP(objCalc.dblField231 - objCalc.dblField230a)), aCol(2), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblFuelPricePumpsAndFans)), aCol(3), , , False)

            'SAP09 Table 14a
            DrawString(CStr(RoundSAP(objCalc.dblField249)), aCol(4), , , False)
            DrawStringYBlue("(249)", aCol(5), , , False)

            ' The ventilation line appears only when its cost, 249MV, is positive, and it shows
            ' 230a as kWh. With both lines drawn, the two kWh figures add back to 231 (120 + 60 =
            ' 180 in the example above). Both lines carry (249).
            If (objCalc.dblField249MV > 0) Then

                DrawString("Mechanical Ventilation Fans", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField230a)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblFuelPriceMV)), aCol(3), , , False)

                'SAP09 Table 14a
                DrawString(CStr(RoundSAP(objCalc.dblField249MV)), aCol(4), , , False)
                DrawStringYBlue("(249)", aCol(5), , , False)
            End If


            DrawString("Lighting", aCol(1), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField232)), aCol(2), , , False)
            ' Lighting is priced with dblFuelPricePumpsAndFans, the same price field as the pumps
            ' line.
            DrawString(CStr(RoundSAP(objCalc.dblFuelPricePumpsAndFans)), aCol(3), , , False)

            'SAP09 Table 14a
            DrawString(CStr(RoundSAP(objCalc.dblField250)), aCol(4), , , False)
            DrawStringYBlue("(250)", aCol(5), , , False)

            'SAP09 from Table 5 - electricity tariff
            DrawString("Additional Standing Charges", aCol(1), , , False)
            ' Standing charges have only a cost, so aCol(2) and aCol(3) are left blank on this
            ' row.
            DrawString(CStr(RoundSAP(objCalc.dblField251)), aCol(4), , , False)
            DrawStringYBlue("(251)", aCol(5), , , False)

            NewLine()


            'SECTION 12
            If (objData.PVPresent Or objData.PVPresent2) Or objData.MWT_Present Or (objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN) Then

                ' Generation credits reuse the four-part test from the energy section. The kWh
                ' come from 233, 234 and 235, and the values from 252PV, 252MWT and 252MC,
                ' labelled 252a to 252c.
                DrawStringY("Energy Saving/Generation Technologies", intX, XFontStyle.Bold, 8)

                If (objData.PVPresent Or objData.PVPresent2) Then
                    DrawString("Photovoltaics", aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(CStr(RoundSAP(objCalc.dblField233)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblProducedPricePV)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField252PV)), aCol(4), , , False)
                    DrawStringYBlue("(252a)", aCol(5), , , False)

                End If


                If objData.MWT_Present Then
                    DrawString("Wind Turbines", aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(CStr(RoundSAP(objCalc.dblField234)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblProducedPriceMWT)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField252MWT)), aCol(4), , , False)
                    DrawStringYBlue("(252b)", aCol(5), , , False)

                End If


                If (objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN) Then
                    DrawString("Micro-Cogeneration", aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(CStr(RoundSAP(objCalc.dblField235)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblProducedPriceMC)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField252MC)), aCol(4), , , False)
                    DrawStringYBlue("(252c)", aCol(5), , , False)
                End If

                NewLine()

            End If
            'End of Section 12

            'SECTION 13 - Hydro-Electric Generation
            If (objData.HEPresent) Or (objData.NTPresent) Or (objData.NTPresent2) Or (objData.NTPresent3) Or (objData.NTPresent4) Or (objData.NTPresent5) Or (objData.NTPresent6) Then
                ' Special feature costs use the a-to-g letter mapping, with kWh in aCol(2) and
                ' price in aCol(3). 253 rows are for energy saved or generated and 254 rows for
                ' energy used. No separate column header is drawn; the fuel cost header above
                ' applies.
                DrawStringY("Special Features", aCol(1), XFontStyle.Bold)

                If objData.HEPresent Then

                    DrawString("Hydro-Electric Generators", aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236a)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblProducedPriceHE)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField253a)), aCol(4), , , False)
                    DrawStringYBlue("(253a)", aCol(5), , , False)

                End If


                If (objData.NTPresent) Then
                    DrawStringY(objData.NTDescription, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236b)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPriceNT)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField253b)), aCol(4), , , False)
                    DrawStringYBlue("(253b)", aCol(5), , , False)

                    DrawString("   Energy Used", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField237b)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblUsedPriceNT)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField254b)), aCol(4), , , False)
                    DrawStringYBlue("(254b)", aCol(5), , , False)

                End If
                If (objData.NTPresent2) Then
                    DrawStringY(objData.NTDescription2, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236c)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPriceNT2)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField253c)), aCol(4), , , False)
                    DrawStringYBlue("(253c)", aCol(5), , , False)

                    DrawString("   Energy Used", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField237c)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblUsedPriceNT2)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField254c)), aCol(4), , , False)
                    DrawStringYBlue("(254c)", aCol(5), , , False)

                End If
                If (objData.NTPresent3) Then
                    DrawStringY(objData.NTDescription3, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236d)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPriceNT3)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField253d)), aCol(4), , , False)
                    DrawStringYBlue("(253d)", aCol(5), , , False)

                    DrawString("   Energy Used", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField237d)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblUsedPriceNT3)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField254d)), aCol(4), , , False)
                    DrawStringYBlue("(254d)", aCol(5), , , False)

                End If

                If (objData.NTPresent4) Then
                    DrawStringY(objData.NTDescription4, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236e)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPriceNT4)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField253e)), aCol(4), , , False)
                    DrawStringYBlue("(253e)", aCol(5), , , False)

                    DrawString("   Energy Used", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField237e)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblUsedPriceNT4)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField254e)), aCol(4), , , False)
                    DrawStringYBlue("(254e)", aCol(5), , , False)

                End If
                If (objData.NTPresent5) Then
                    DrawStringY(objData.NTDescription5, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236f)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPriceNT5)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField253f)), aCol(4), , , False)
                    DrawStringYBlue("(253f)", aCol(5), , , False)

                    DrawString("   Energy Used", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField237f)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblUsedPriceNT5)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField254f)), aCol(4), , , False)
                    DrawStringYBlue("(254f)", aCol(5), , , False)

                End If
                If (objData.NTPresent6) Then
                    DrawStringY(objData.NTDescription6, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236g)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPriceNT6)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField253g)), aCol(4), , , False)
                    DrawStringYBlue("(253g)", aCol(5), , , False)

                    DrawString("   Energy Used", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField237g)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblUsedPriceNT6)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField254g)), aCol(4), , , False)
                    DrawStringYBlue("(254g)", aCol(5), , , False)

                End If


                NewLine()
            End If

            'SECTION 14c - Total Energy Cost
            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))

            intY += 10 / 3
            DrawString("Total Energy Cost", aCol(1), , , False)
            'SAP09 Table14a total 255
            DrawString(CStr(RoundSAP(objCalc.dblField255)), aCol(4), , , False)
            DrawStringYBlue("(255)", aCol(5), , , False)
            NewLine()

            ' RHI output gets costs but no rating, so only SAP and SAPI continue into the rating
            ' block.
            If intOutputType <> sapOutputType.sapOutputType_RHI Then
                'SAP Rating
                DrawSectionHeading("11a. SAP Rating - Individual Heating Systems")

                'Bookmark
                objDoc.Outlines.Add("11a. SAP Rating - Individual Heating Systems", objPage, True, PdfOutlineStyle.Bold)

                'Energy Cost Deflator (256) & Energy Cost Factor (257)

                DrawValueC2("Energy Cost Deflator", objCalc.dblField256, "256")
                ' 256 and 257 are drawn with references. The SAP value, 258, is drawn without one,
                ' and the (258) reference is attached to the rating row instead.
                DrawValueC2("Energy Cost Factor", objCalc.dblField257, "257")
                DrawValueC2("SAP Value", objCalc.dblField258)

                DrawStringRed("SAP Rating", aCol(1), XFontStyle.Bold)
                ' SAPrating and SAPBand are drawn in red as they are, without RoundSAP.
                DrawStringRed(CStr(objCalc.SAPrating), aCol(2))
                DrawStringYBlue("(258)", aCol(3), , , False)
                DrawStringRed("SAP Band", aCol(1), , , False)
                DrawStringYRed(objCalc.SAPBand, aCol(2), , , False)
            End If


            'Start a new page
            NewPage()

        End If

        'CO2 Emissions
        DrawSectionHeading("12a. CO2 Emissions - Individual Heating Systems")
        'Bookmark
        objDoc.Outlines.Add("12a. CO2 Emissions - Individual Heating Systems", objPage, True, PdfOutlineStyle.Bold)

        ' The emissions columns are kWh in aCol(2), emission factor in aCol(3), kg CO2 per year in
        ' aCol(4) and reference in aCol(5), down to the 272 total. This section is drawn for every
        ' output type. NewPage runs at the end of the cost block only for SAP, SAPI and RHI, so
        ' emissions start a fresh page for those types and follow straight on for DER and TER.
        DrawString("Energy", aCol(2), XFontStyle.Bold, 8, False)
        DrawString("Emission", aCol(3), , , False)
        DrawStringY("Emissions", aCol(4), , , False)

        DrawString("(kWh/Year)", aCol(2), , , False)
        DrawString("Factor", aCol(3), , , False)
        DrawStringY("(kg CO2/Year)", aCol(4), , , False)

        ' Each heating line pairs a fuel total from the energy section with its own factor field:
        ' dblField261Factor, 262Factor, 263Factor or 264Factor.
        DrawString("Space Heating (Main System 1)", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(CStr(RoundSAP(objCalc.dblField211)), aCol(2), , , False)
        DrawString(CStr(RoundSAP(objCalc.dblField261Factor)), aCol(3), , , False)
        DrawString(CStr(RoundSAP(objCalc.dblField261)), aCol(4), , , False)
        'SAP09  Table14a (261)                    = (211) * Table12a (B5)
        DrawStringYBlue("(261)", aCol(5), , , False)

        If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            DrawString("Space Heating (Main System 2)", aCol(1), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField213)), aCol(2), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField262Factor)), aCol(3), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField262)), aCol(4), , , False)
            DrawStringYBlue("(262)", aCol(5), , , False)

        End If

        'SAP09  Table14a (263)                    = (215) * Table12a (B12)
        If (objData.SecondaryHeatingType <> "None") Or (IsBoilerEfficiencySourcePackage(objData.BoilerSelect)) Then
            DrawString("Space Heating (Secondary)", aCol(1), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField215)), aCol(2), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField263Factor)), aCol(3), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField263)), aCol(4), , , False)
            DrawStringYBlue("(263)", aCol(5), , , False)
        End If


        'SAP09  Table14a (264)  = (219) * Table12a
        If Not IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
            ' For non-community hot water, the 264 line uses 219. With a summer immersion, a
            ' second 264 line uses 219Summer with its own factor. The off-peak split shown in the
            ' cost section is not repeated here.
            DrawString("Water Heating", aCol(1), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField219)), aCol(2), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField264Factor)), aCol(3), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField264)), aCol(4), , , False)
            DrawStringYBlue("(264)", aCol(5), , , False)

            If objData.SummerImmersionPresent = True Then
                DrawString("Water Heating (Summer Immersion)", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField219Summer)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField264SummerFactor)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField264Summer)), aCol(4), , , False)
                DrawStringYBlue("(264)", aCol(5), , , False)
            End If
        Else
            'Community water heating (365, 366, 368-369)
            DrawStringY("Community Water Heating", aCol(1), XFontStyle.Underline)

            ' This block covers community hot water emissions. For CHP, 361 and 362 are the
            ' electrical and heat efficiencies in percent. The fuel into the CHP is 310a × 100 /
            ' 362, and the electricity credited is −310a × 361 / 362. Example: 310a = 3000, 362 =
            ' 60 and 361 = 30 give 5000 kWh of fuel and −1500 kWh of electricity.
            If objData.DHWonlySource = HeatSource_CHP Then
                DrawValueC2("    Electrical Efficiency of CHP Unit", objCalc.dblField361_DHW, "361")
                DrawValueC2("    Heat Efficiency of CHP Unit", objCalc.dblField362_DHW, "362")

                DrawString("    Water Heated by CHP", aCol(1), , , False)
                ' Both derived kWh figures are worked out here for display only; the 365 and 366
                ' emissions are read from the results. A zero efficiency makes the Double division
                ' return Infinity, or NaN when 310a is also 0, rather than raising an error.
                DrawString(CStr(RoundSAP(objCalc.dblField310a_DHW * 100 / objCalc.dblField362_DHW)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField365Factor_DHW)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField365_DHW)), aCol(4), , , False)
                DrawStringYBlue("(365)", aCol(5), , , False)

                DrawString("        Less Credit Emissions for Electricity", aCol(1), , , False)
                DrawString(CStr(RoundSAP(-objCalc.dblField310a_DHW * objCalc.dblField361_DHW / objCalc.dblField362_DHW)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField366Factor_DHW)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField366_DHW)), aCol(4), , , False)
                DrawStringYBlue("(366)", aCol(5), , , False)


                ' A second source behind CHP sits in slot b. Its efficiency, 367b, turns 310b into
                ' fuel input by the same × 100 / efficiency step, and the emissions line is 368.
                If objData.DHWonlySource2 <> "None" Then
                    DrawValueC2("    Efficiency of " & objData.DHWonlySource2, objCalc.dblField367b_DHW, "367b")

                    DrawString("    CO2 Associated with " & objData.DHWonlySource2, aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField310b_DHW * 100 / objCalc.dblField367b_DHW)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField368Factor_DHW)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField368_DHW)), aCol(4), , , False)
                    DrawStringYBlue("(368)", aCol(5), , , False)

                End If
            Else
                ' Without CHP, the first source uses slot b (367b, 368) and a second source uses
                ' slot c (367c, 369). Example: 310b = 4000 at 367b = 80 shows 5000 kWh.
                DrawValueC2("    Efficiency of " & objData.DHWonlySource, objCalc.dblField367b_DHW, "367b")

                DrawString("    CO2 Associated with " & objData.DHWonlySource, aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField310b_DHW * 100 / objCalc.dblField367b_DHW)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField368Factor_DHW)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField368_DHW)), aCol(4), , , False)
                DrawStringYBlue("(368)", aCol(5), , , False)

                If objData.DHWonlySource2 <> "None" Then
                    DrawValueC2("    Efficiency of " & objData.DHWonlySource2, objCalc.dblField367c_DHW, "367c")

                    DrawString("    CO2 Associated with " & objData.DHWonlySource2, aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField310c_DHW * 100 / objCalc.dblField367c_DHW)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField369Factor_DHW)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField369_DHW)), aCol(4), , , False)
                    DrawStringYBlue("(369)", aCol(5), , , False)

                End If
            End If

            '(372) heat distribution
            DrawString("    CO2 from Heat Distribution", aCol(1), , , False)
            ' Distribution electricity, 313, gets its own factor and line, 372, in every
            ' community-only case.
            DrawString(CStr(RoundSAP(objCalc.dblField313_DHW)), aCol(2), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField372Factor_DHW)), aCol(3), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField372_DHW)), aCol(4), , , False)
            DrawStringYBlue("(372)", aCol(5), , , False)

            ' 373 is read from the results, not summed from the lines above, and it is drawn
            ' through DrawValueC4 rather than DrawValueC2.
            DrawValueC4("    Total CO2 Associated with Community DHW", objCalc.dblField373_DHW, "373")

        End If

        'SAP09 Table 14   (265)           = (211+213+215 + 219) * Table12(B18)                                
        DrawString("Space and Water Heating", aCol(1), , , False)
        ' 265 fills only the emissions column. It is read from the results, with no kWh or factor
        ' shown beside it.
        DrawString(CStr(RoundSAP(objCalc.dblField265)), aCol(4), , , False)
        DrawStringYBlue("(265)", aCol(5), , , False)

        'SAP09  Table 14   (266)           = (221) * Table12(B18)
        If objData.FixedAirConditioningPresent Then
            DrawString("Space Cooling", aCol(1), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField221)), aCol(2), , , False)
            ' Cooling uses dblEmissionsCooling as its factor, separate from the electricity factor
            ' used below.
            DrawString(CStr(RoundSAP(objCalc.dblEmissionsCooling)), aCol(3), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField266)), aCol(4), , , False)
            DrawStringYBlue("(266)", aCol(5), , , False)

        End If

        'SAP09  Table 14   (267)           = (231) * Table12(B20)                                
        DrawString("Electricity for Pumps, Fans and Electric Keep-Hot", aCol(1), , , False)
        ' Unlike the pumps cost line, emissions use the full 231, including the 230a ventilation
        ' fans, with dblEmissionsElectricity as the factor. The lighting line uses that same
        ' factor.
        DrawString(CStr(RoundSAP(objCalc.dblField231)), aCol(2), , , False)
        DrawString(CStr(RoundSAP(objCalc.dblEmissionsElectricity)), aCol(3), , , False)
        DrawString(CStr(RoundSAP(objCalc.dblField267)), aCol(4), , , False)
        DrawStringYBlue("(267)", aCol(5), , , False)

        'SAP09  Table 14   (268)           = (232) * Table12(B20)  B20 - lighting electricity
        DrawString("Electricity for Lighting", aCol(1), , , False)
        DrawString(CStr(RoundSAP(objCalc.dblField232)), aCol(2), , , False)
        DrawString(CStr(RoundSAP(objCalc.dblEmissionsElectricity)), aCol(3), , , False)
        'SAP09 Table 14 (268)    
        DrawString(CStr(RoundSAP(objCalc.dblField268)), aCol(4), , , False)
        DrawStringYBlue("(268)", aCol(5), , , False)


        NewLine()

        ' Generation savings use the shared four-part test. The factors are the dblSavedEmissions
        ' fields for each technology, and the results are 269PV, 269MWT and 269MC, labelled 269a
        ' to 269c.
        If (objData.PVPresent Or objData.PVPresent2) Or objData.MWT_Present Or (objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN) Then

            DrawStringY("Energy Saving/Generation Technologies", intX, XFontStyle.Bold, 8)

            If (objData.PVPresent Or objData.PVPresent2) Then
                DrawString("Photovoltaics", aCol(1), XFontStyle.Regular, 8, False)
                DrawString(CStr(RoundSAP(objCalc.dblField233)), aCol(2), , , False)
                'SAP09 Table14   (269)           = (233|234|235) * Table12(A18)
                DrawString(CStr(RoundSAP(objCalc.dblSavedEmissionsPV)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField269PV)), aCol(4), , , False)
                DrawStringYBlue("(269a)", aCol(5), , , False)

            End If


            If objData.MWT_Present Then
                DrawString("Wind Turbines", aCol(1), XFontStyle.Regular, 8, False)
                DrawString(CStr(RoundSAP(objCalc.dblField234)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedEmissionsMWT)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField269MWT)), aCol(4), , , False)
                DrawStringYBlue("(269b)", aCol(5), , , False)

            End If


            If (objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN) Then
                DrawString("Micro-Cogeneration", aCol(1), XFontStyle.Regular, 8, False)
                DrawString(CStr(RoundSAP(objCalc.dblField235)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedEmissionsMC)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField269MC)), aCol(4), , , False)
                DrawStringYBlue("(269c)", aCol(5), , , False)
            End If
            NewLine()

        End If


        'Special features - Hydro-Electric Generation
        If (objData.HEPresent) Or (objData.NTPresent) Or (objData.NTPresent2) Or (objData.NTPresent3) Or (objData.NTPresent4) Or (objData.NTPresent5) Or (objData.NTPresent6) Then
            ' Special feature emissions use the a-to-g letters again: 270 for energy saved or
            ' generated and 271 for energy used, each with its own saved or used factor field.
            DrawStringY("Special Features", aCol(1), XFontStyle.Bold)

            If objData.HEPresent Then
                DrawString("Hydro-Electric Generators", aCol(1), XFontStyle.Regular, 8, False)
                DrawString(CStr(RoundSAP(objCalc.dblField236a)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedEmissionsHE)), aCol(3), , , False)
                'SAP09 Table14   (270a)           = (236a) * Table12(A18)
                DrawString(CStr(RoundSAP(objCalc.dblField270a)), aCol(4), , , False)
                DrawStringYBlue("(270a)", aCol(5), , , False)

            End If


            If (objData.NTPresent) Then
                DrawStringY(objData.NTDescription, aCol(1), XFontStyle.Regular, 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236b)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedEmissionsNT)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField270b)), aCol(4), , , False)
                DrawStringYBlue("(270b)", aCol(5), , , False)
                DrawString("   Energy Used", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField237b)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblUsedEmissionsNT)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField271b)), aCol(4), , , False)
                DrawStringYBlue("(271b)", aCol(5), , , False)

            End If
            If (objData.NTPresent2) Then
                DrawStringY(objData.NTDescription2, aCol(1), XFontStyle.Regular, 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236c)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedEmissionsNT2)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField270c)), aCol(4), , , False)
                DrawStringYBlue("(270c)", aCol(5), , , False)

                DrawString("   Energy Used", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField237c)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblUsedEmissionsNT2)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField271c)), aCol(4), , , False)
                DrawStringYBlue("(271c)", aCol(5), , , False)

            End If
            If (objData.NTPresent3) Then
                DrawStringY(objData.NTDescription3, aCol(1), XFontStyle.Regular, 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236d)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedEmissionsNT3)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField270d)), aCol(4), , , False)
                DrawStringYBlue("(270d)", aCol(5), , , False)
                DrawString("   Energy Used", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField237d)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblUsedEmissionsNT3)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField271d)), aCol(4), , , False)
                DrawStringYBlue("(271d)", aCol(5), , , False)

            End If

            If (objData.NTPresent4) Then
                DrawStringY(objData.NTDescription4, aCol(1), XFontStyle.Regular, 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236e)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedEmissionsNT4)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField270e)), aCol(4), , , False)
                DrawStringYBlue("(270e)", aCol(5), , , False)

                DrawString("   Energy Used", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField237e)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblUsedEmissionsNT4)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField271e)), aCol(4), , , False)
                DrawStringYBlue("(271e)", aCol(5), , , False)

            End If
            If (objData.NTPresent5) Then
                DrawStringY(objData.NTDescription5, aCol(1), XFontStyle.Regular, 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236f)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedEmissionsNT5)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField270f)), aCol(4), , , False)
                DrawStringYBlue("(270f)", aCol(5), , , False)

                DrawString("   Energy Used", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField237f)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblUsedEmissionsNT5)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField271f)), aCol(4), , , False)
                DrawStringYBlue("(271f)", aCol(5), , , False)

            End If
            If (objData.NTPresent6) Then
                DrawStringY(objData.NTDescription6, aCol(1), XFontStyle.Regular, 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField236g)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblSavedEmissionsNT6)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField270g)), aCol(4), , , False)
                DrawStringYBlue("(270g)", aCol(5), , , False)

                DrawString("   Energy Used", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField237g)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblUsedEmissionsNT6)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField271g)), aCol(4), , , False)
                DrawStringYBlue("(271g)", aCol(5), , , False)

            End If


            NewLine()

        End If
        'Total CO2
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        ' The rule, the intY step and the 272 total are drawn for every output type.
        objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))

        intY += 10 / 3
        'SAP09 Table 14c (272)
        DrawString("Total CO2 kg/Year", aCol(1), , , False)
        DrawString(CStr(RoundSAP(objCalc.dblField272)), aCol(4), , , False)
        DrawStringYBlue("(272)", aCol(5), , , False)
        NewLine()

        ' The closing lines depend on the output type. SAP and SAPI show 273 per square metre, the
        ' 274 EI value, and the rating and band. RHI shows only 273. DER shows 273 as the dwelling
        ' rate through RoundUp with 2. TER shows the heating and lighting per-m² figures and the
        ' target rate. Any other type draws nothing here.
        If intOutputType = sapOutputType.sapOutputType_SAP Or intOutputType = sapOutputType.sapOutputType_SAPI Then
            'SAP09 Table 14 (273) and (274)

            DrawStringRed("CO2 Emissions per M²", aCol(1), XFontStyle.Bold)
            DrawStringRed(CStr(RoundSAP(objCalc.dblField273)), aCol(2), , , False)
            DrawStringYBlue("(273)", aCol(3), , , False)

            DrawString("EI Value", aCol(1), XFontStyle.Regular, 8, False)
            ' The EI value row ends with DrawStringY, so the rating row starts below it. EIRating
            ' and EIBand are drawn without RoundSAP.
            DrawStringY(CStr(RoundSAP(objCalc.dblField274)), aCol(2), , , False)
            DrawStringRed("EI Rating", aCol(1), XFontStyle.Bold)
            DrawStringRed(CStr(objCalc.EIRating), aCol(2), , , False)
            DrawStringYBlue("(274)", aCol(3), , , False)
            DrawStringRed("EI Band", aCol(1), , , False)
            DrawStringYRed(objCalc.EIBand, aCol(2), , , False)

        ElseIf intOutputType = sapOutputType.sapOutputType_RHI Then
            DrawStringRed("CO2 Emissions per M²", aCol(1), XFontStyle.Bold)
            DrawStringRed(CStr(RoundSAP(objCalc.dblField273)), aCol(2), , , False)
            DrawStringYBlue("(273)", aCol(3), , , False)

        ElseIf intOutputType = sapOutputType.sapOutputType_DER Then
            ' NOT RdSAP -------------------------------------------------------------

            DrawStringRed("Dwelling CO2 Emission Rate (DER)", aCol(1), XFontStyle.Bold)
            ' DER passes 273 through RoundUp with argument 2 instead of RoundSAP. Its bookmark is
            ' added after the value row, so it targets objPage as it stands after that row.
            DrawStringRed(CStr(RoundUp(objCalc.dblField273, 2)), aCol(2), , , False)
            DrawStringYBlue("(273)", aCol(3), , , False)
            'Bookmark
            objDoc.Outlines.Add("Dwelling CO2 Emission Rate (DER)", objPage, True, PdfOutlineStyle.Bold)

        ElseIf intOutputType = sapOutputType.sapOutputType_TER Then
            ' NOT RdSAP -------------------------------------------------------------

            DrawStringRed("Emissions per m² for Space and Water Heating", aCol(1), XFontStyle.Bold)
            ' The TER rows read the EmissionsHeating, EmissionsLighting and TERRating properties
            ' rather than numbered fields. The target goes through RoundUp with 2, as the DER
            ' does, and these rows call the helpers with default arguments, unlike most rows here.
            DrawStringRed(CStr(RoundSAP(objCalc.EmissionsHeating)), aCol(2))
            DrawStringYBlue("(272a)", aCol(3))

            DrawStringRed("Emissions per m² for Lighting", aCol(1))
            DrawStringRed(CStr(RoundSAP(objCalc.EmissionsLighting)), aCol(2))
            DrawStringYBlue("(272b)", aCol(3))

            DrawStringRed("Target CO2 Emission Rate (TER)", aCol(1))
            DrawStringRed(CStr(RoundUp(objCalc.TERRating, 2)), aCol(2))
            DrawStringYBlue("(273)", aCol(3))


            'Bookmark
            objDoc.Outlines.Add("Target CO2 Emission Rate (TER)", objPage, True, PdfOutlineStyle.Bold)
        End If

        ' Separates the emission rating lines from the primary energy section. For DER and TER
        ' this is the last thing the method draws.
        NewLine()

        'Primary Energy
        If intOutputType = sapOutputType.sapOutputType_SAP _
        Or intOutputType = sapOutputType.sapOutputType_SAPI _
        Or intOutputType = sapOutputType.sapOutputType_RHI Then

            ' Primary energy mirrors the CO2 section line for line. Each factor and result is
            ' swapped for its PrimaryFactor and PrimaryEnergy counterpart, and the same references
            ' and presence tests are kept. A row added to one of these two sections normally needs
            ' its twin in the other.
            DrawSectionHeading("13a. Primary Energy - Individual Heating Systems")
            'Bookmark
            objDoc.Outlines.Add("13a. Primary Energy - Individual Heating Systems", objPage, True, PdfOutlineStyle.Bold)

            ' The column header is as for CO2, but with primary factor and primary energy in kWh
            ' per year.
            DrawString("Energy", aCol(2), XFontStyle.Bold, 8, False)
            DrawString("Primary", aCol(3), , , False)
            DrawStringY("Primary Energy", aCol(4), , , False)

            DrawString("(kWh/Year)", aCol(2), , , False)
            DrawString("Factor", aCol(3), , , False)
            DrawStringY("(kWh/Year)", aCol(4), , , False)

            DrawString("Space Heating (Main System 1)", aCol(1), XFontStyle.Regular, 8, False)
            DrawString(CStr(RoundSAP(objCalc.dblField211)), aCol(2), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField261PrimaryFactor)), aCol(3), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField261PrimaryEnergy)), aCol(4), , , False)
            DrawStringYBlue("(261)", aCol(5), , , False)

            If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
                DrawString("Space Heating (Main System 2)", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField213)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField262PrimaryFactor)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField262PrimaryEnergy)), aCol(4), , , False)
                DrawStringYBlue("(262)", aCol(5), , , False)

            End If

            'Secondary heating (263)
            If (objData.SecondaryHeatingType <> "None") Or (IsBoilerEfficiencySourcePackage(objData.BoilerSelect)) Then
                DrawString("Space Heating (Secondary)", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField215)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField263PrimaryFactor)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField263PrimaryEnergy)), aCol(4), , , False)
                DrawStringYBlue("(263)", aCol(5), , , False)

            End If


            'SAP09  Table14a  (264) = (219) * Table12a
            If Not IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
                DrawString("Water Heating", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField219)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField264PrimaryFactor)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField264PrimaryEnergy)), aCol(4), , , False)
                DrawStringYBlue("(264)", aCol(5), , , False)
                If objData.SummerImmersionPresent = True Then
                    DrawString("Water Heating (Summer Immersion)", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField219Summer)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField264SummerPrimaryFactor)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField264SummerPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(264)", aCol(5), , , False)

                End If
            Else
                'Community water heating (365, 366, 368-369)
                DrawStringY("Community Water Heating", aCol(1), XFontStyle.Underline)

                If objData.DHWonlySource = HeatSource_CHP Then
                    DrawValueC2("    Electrical Efficiency of CHP Unit", objCalc.dblField361_DHW, "361")
                    DrawValueC2("    Heat Efficiency of CHP Unit", objCalc.dblField362_DHW, "362")

                    DrawString("    Water Heated by CHP", aCol(1), , , False)
                    ' These are the same display-only derivations as the CO2 community rows: fuel
                    ' = 310a × 100 / 362 and electricity = −310a × 361 / 362. The figures beside
                    ' them are the 365 and 366 primary factors and primary energies.
                    DrawString(CStr(RoundSAP(objCalc.dblField310a_DHW * 100 / objCalc.dblField362_DHW)), aCol(2), , , False)

                    DrawString(CStr(RoundSAP(objCalc.dblField365PrimaryFactor_DHW)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField365PrimaryEnergy_DHW)), aCol(4), , , False)
                    DrawStringYBlue("(365)", aCol(5), , , False)

                    DrawString("        Less Credit Emissions for Electricity", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(-objCalc.dblField310a_DHW * objCalc.dblField361_DHW / objCalc.dblField362_DHW)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField366PrimaryFactor_DHW)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField366PrimaryEnergy_DHW)), aCol(4), , , False)
                    DrawStringYBlue("(366)", aCol(5), , , False)



                    If objData.DHWonlySource2 <> "None" Then
                        DrawValueC2("    Efficiency of " & objData.DHWonlySource2, objCalc.dblField367b_DHW, "367b")

                        ' The second-source and non-CHP rows follow the slot rule of the CO2
                        ' block, using the 368 and 369 primary energy fields.
                        DrawString("    Primary Energy for " & objData.DHWonlySource2, aCol(1), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField310b_DHW * 100 / objCalc.dblField367b_DHW)), aCol(2), , , False)

                        DrawString(CStr(RoundSAP(objCalc.dblField368PrimaryFactor_DHW)), aCol(3), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField368PrimaryEnergy_DHW)), aCol(4), , , False)
                        DrawStringYBlue("(368)", aCol(5), , , False)

                    End If
                Else
                    DrawValueC2("    Efficiency of " & objData.DHWonlySource, objCalc.dblField367b_DHW, "367b")

                    DrawString("    Primary Energy for " & objData.DHWonlySource, aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField310b_DHW * 100 / objCalc.dblField367b_DHW)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField368PrimaryFactor_DHW)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField368PrimaryEnergy_DHW)), aCol(4), , , False)
                    DrawStringYBlue("(368)", aCol(5), , , False)


                    If objData.DHWonlySource2 <> "None" Then
                        DrawValueC2("    Efficiency of " & objData.DHWonlySource2, objCalc.dblField367c_DHW, "367c")

                        DrawString("    Primary Energy for " & objData.DHWonlySource2, aCol(1), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField310c_DHW * 100 / objCalc.dblField367c_DHW)), aCol(2), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField369PrimaryFactor_DHW)), aCol(3), , , False)
                        DrawString(CStr(RoundSAP(objCalc.dblField369PrimaryEnergy_DHW)), aCol(4), , , False)
                        DrawStringYBlue("(369)", aCol(5), , , False)

                    End If

                End If


                ' Distribution electricity, 313, with its primary factor gives 372. The 373
                ' community total is read from the results.
                DrawString("    Primary Energy for Heat Distribution", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField313_DHW)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField372PrimaryFactor_DHW)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField372PrimaryEnergy_DHW)), aCol(4), , , False)
                DrawStringYBlue("(372)", aCol(5), , , False)

                DrawValueC4("    Total Primary Energy Community DHW", objCalc.dblField373PrimaryEnergy_DHW, "373")

            End If

            'SAP09  Table 14   (265)           = (211+213+215 + 219) * Table12(B18)
            DrawString("Space and Water Heating", aCol(1), , , False)
            ' The 265 primary energy is a single result figure, with no kWh or factor shown.
            DrawString(CStr(RoundSAP(objCalc.dblField265PrimaryEnergy)), aCol(4), , , False)
            DrawStringYBlue("(265)", aCol(5), , , False)

            'SAP09  Table 14   (266)           = (221) * Table12(B18)                                
            If objData.FixedAirConditioningPresent Then
                DrawString("Space Cooling", aCol(1), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField221)), aCol(2), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblPrimaryEnergyCooling)), aCol(3), , , False)
                DrawString(CStr(RoundSAP(objCalc.dblField266PrimaryEnergy)), aCol(4), , , False)
                DrawStringYBlue("(266)", aCol(5), , , False)

            End If

            'SAP09  Table 14   (267)           = (231) * Table12(B20)                                
            DrawString("Electricity for Pumps, Fans and Electric Keep-Hot", aCol(1), , , False)
            ' Pumps and lighting both use dblPrimaryEnergyElectricity as their factor, and the
            ' pumps line again takes the full 231.
            DrawString(CStr(RoundSAP(objCalc.dblField231)), aCol(2), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblPrimaryEnergyElectricity)), aCol(3), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField267PrimaryEnergy)), aCol(4), , , False)

            DrawStringYBlue("(267)", aCol(5), , , False)

            'SAP09  Table 14   (268)           = (232) * Table12(B20) B20 - lighting electricity                                
            DrawString("Electricity for Lighting", aCol(1), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField232)), aCol(2), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblPrimaryEnergyElectricity)), aCol(3), , , False)
            DrawString(CStr(RoundSAP(objCalc.dblField268PrimaryEnergy)), aCol(4), , , False)
            DrawStringYBlue("(268)", aCol(5), , , False)

            NewLine()

            If (objData.PVPresent Or objData.PVPresent2) Or objData.MWT_Present Or (objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN) Then


                ' Generation rows use the dblSavedPrimaryEnergy factors, under the same four-part
                ' test as the other sections.
                DrawStringY("Energy Saving/Generation Technologies", intX, XFontStyle.Bold, 8)

                'SAP09 Table14 (269a)              = (233|234|235) * Table12(A18)
                If (objData.PVPresent Or objData.PVPresent2) Then
                    DrawString("Photovoltaics", aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(CStr(RoundSAP(objCalc.dblField233)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPrimaryEnergyPV)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField269PVPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(269a)", aCol(5), , , False)

                End If


                If objData.MWT_Present Then
                    DrawString("Wind Turbines", aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(CStr(RoundSAP(objCalc.dblField234)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPrimaryEnergyMWT)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField269MWTPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(269b)", aCol(5), , , False)

                End If

                If (objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN) Then
                    DrawString("Micro-Cogeneration", aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(CStr(RoundSAP(objCalc.dblField235)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPrimaryEnergyMC)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField269MCPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(269c)", aCol(5), , , False)


                End If
                NewLine()


            End If

            'Special features - Hydro-Electric Generation
            If (objData.HEPresent) Or (objData.NTPresent) Or (objData.NTPresent2) Or (objData.NTPresent3) Or (objData.NTPresent4) Or (objData.NTPresent5) Or (objData.NTPresent6) Then
                DrawStringY("Special Features", aCol(1), XFontStyle.Bold)

                ' Special feature primary energy keeps the a-to-g letters: 270 rows for energy
                ' saved or generated and 271 rows for energy used.
                If objData.HEPresent Then

                    DrawString("Hydro-Electric Generators", aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236a)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPrimaryEnergyHE)), aCol(3), , , False)
                    'SAP09 Table14   (270a)           = (236a) * Table12(A18)
                    DrawString(CStr(RoundSAP(objCalc.dblField270aPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(270a)", aCol(5), , , False)

                End If


                If (objData.NTPresent) Then

                    DrawStringY(objData.NTDescription, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236b)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPrimaryEnergyNT)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField270bPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(270b)", aCol(5), , , False)

                    DrawString("   Energy Used", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField237b)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblUsedPrimaryEnergyNT)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField271bPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(271b)", aCol(5), , , False)

                End If
                If (objData.NTPresent2) Then
                    DrawStringY(objData.NTDescription2, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236c)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPrimaryEnergyNT2)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField270cPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(270c)", aCol(5), , , False)

                    DrawString("   Energy Used", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField237c)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblUsedPrimaryEnergyNT2)), aCol(3), , , False)

                    DrawString(CStr(RoundSAP(objCalc.dblField271cPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(271c)", aCol(5), , , False)

                End If
                If (objData.NTPresent3) Then
                    DrawStringY(objData.NTDescription3, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236d)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPrimaryEnergyNT3)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField270dPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(270d)", aCol(5), , , False)

                    DrawString("   Energy Used", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField237d)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblUsedPrimaryEnergyNT3)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField271dPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(271d)", aCol(5), , , False)

                End If

                If (objData.NTPresent4) Then
                    DrawStringY(objData.NTDescription4, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236e)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPrimaryEnergyNT4)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField270ePrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(270e)", aCol(5), , , False)

                    DrawString("   Energy Used", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField237e)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblUsedPrimaryEnergyNT4)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField271ePrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(271e)", aCol(5), , , False)

                End If

                If (objData.NTPresent5) Then
                    DrawStringY(objData.NTDescription5, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236f)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPrimaryEnergyNT5)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField270fPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(270f)", aCol(5), , , False)

                    DrawString("   Energy Used", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField237f)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblUsedPrimaryEnergyNT5)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField271fPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(271f)", aCol(5), , , False)

                End If

                If (objData.NTPresent6) Then
                    DrawStringY(objData.NTDescription6, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField236g)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblSavedPrimaryEnergyNT6)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField270gPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(270g)", aCol(5), , , False)

                    DrawString("   Energy Used", aCol(1), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField237g)), aCol(2), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblUsedPrimaryEnergyNT6)), aCol(3), , , False)
                    DrawString(CStr(RoundSAP(objCalc.dblField271gPrimaryEnergy)), aCol(4), , , False)
                    DrawStringYBlue("(271g)", aCol(5), , , False)

                End If

                NewLine()

            End If


            'Total Primary Energy
            DrawStringRed("Primary Energy kWh/Year", aCol(1), XFontStyle.Bold)
            'SAP09 Table 16c (272) - Primary Energy
            DrawStringRed(CStr(RoundSAP(objCalc.PrimaryEnergy)), aCol(2))
            ' The totals come from PrimaryEnergy and PrimaryEnergyM2 and reuse references (272)
            ' and (273). These are the same numbers as the CO2 totals, so only the section tells
            ' the two apart.
            DrawStringYBlue("(272)", aCol(3))

            DrawStringRed("Primary Energy kWh/m²/Year", aCol(1))
            'SAP09 Table 16c (273) - Primary Energy By m²
            DrawStringRed(CStr(RoundSAP(objCalc.PrimaryEnergyM2)), aCol(2))
            DrawStringYBlue("(273)", aCol(3))

        End If

    End Sub

End Class
