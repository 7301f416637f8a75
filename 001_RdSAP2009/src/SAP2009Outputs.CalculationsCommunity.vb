Option Compare Text

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    ''' <summary>
    ''' Writes sections 9b to 13b of the worksheet for a dwelling on a community heating scheme.
    ''' Every figure is read from objData and objCalc, and none of them is assigned. Sections 9b and
    ''' 12b are always drawn. 10b and 13b appear only for the SAP, SAPI and RHI output types, and
    ''' 11b only for SAP and SAPI. The order of calls is the order of rows on the page, because each
    ''' call draws at the shared Y position and some also move it down.
    ''' </summary>
    Private Sub SaveCalculationsCommunity(ByVal intOutputType As sapOutputType, ByVal objData As SAP2009Data, ByVal objCalc As SAP2009Calc)
        ' The heading text here and the outline title on the next line are separate string
        ' literals, so renaming section 9b means changing both. The same pairing of heading and
        ' bookmark is repeated for 10b, 11b, 12b and 13b further down.
        DrawSectionHeading("9b. Energy Requirements - Community Heating Scheme")
        ' Adds a bookmark for the section to the PDF outline, pointing at objPage; True leaves the
        ' entry open.
        objDoc.Outlines.Add("9b. Energy Requirements - Community Heating Scheme", objPage, True)
        ' Option Compare Text is set for this file, so every test against "None" ignores letter
        ' case: "none" or "NONE" also hides the row.
        If objData.SecondaryHeatingType <> "None" Then DrawValueC2("Fraction of Space Heat from Secondary System", objCalc.dblField301, "301")
        ' The community fraction 302 is printed in every case, even when 301 above is hidden
        ' because the secondary system is "None". The two rows are not drawn as a pair.
        DrawValueC2("Fraction of Space Heat from Community System", objCalc.dblField302, "302")
        ' Community source 1 is never tested against "None" and always gets a row. Sources 2 to 5
        ' print only when they are set, and their field suffixes b to e follow the source number.
        DrawValueC2("Fraction of Community Heat from " + objData.CommunityHeatingSource1, objCalc.dblField303a, "303a")
        ' Each optional source is tested on its own, so a source 3 that is set while source 2 is
        ' "None" still prints, with suffix c and no b row. The label is plain concatenation of the
        ' source string, so whatever text the data holds appears in the row.
        If objData.CommunityHeatingSource2 <> "None" Then DrawValueC2("Fraction of Community Heat from " + objData.CommunityHeatingSource2, objCalc.dblField303b, "303b")
        If objData.CommunityHeatingSource3 <> "None" Then DrawValueC2("Fraction of Community Heat from " + objData.CommunityHeatingSource3, objCalc.dblField303c, "303c")
        If objData.CommunityHeatingSource4 <> "None" Then DrawValueC2("Fraction of Community Heat from " + objData.CommunityHeatingSource4, objCalc.dblField303d, "303d")
        If objData.CommunityHeatingSource5 <> "None" Then DrawValueC2("Fraction of Community Heat from " + objData.CommunityHeatingSource5, objCalc.dblField303e, "303e")
        ' Going by the labels, 303 is a share of the community heat and 304 a share of the whole
        ' space heat. Both use the same source numbering.
        DrawValueC2("Fraction of Total Space Heat from " + objData.CommunityHeatingSource1, objCalc.dblField304a, "304a")
        ' The 304 rows repeat the 303 guards exactly, so a source that prints a 303 row also
        ' prints its 304 row. Changing one guard without the other would leave the two lists out
        ' of step.
        If objData.CommunityHeatingSource2 <> "None" Then DrawValueC2("Fraction of Total Space Heat from " + objData.CommunityHeatingSource2, objCalc.dblField304b, "304b")
        If objData.CommunityHeatingSource3 <> "None" Then DrawValueC2("Fraction of Total Space Heat from " + objData.CommunityHeatingSource3, objCalc.dblField304c, "304c")
        If objData.CommunityHeatingSource4 <> "None" Then DrawValueC2("Fraction of Total Space Heat from " + objData.CommunityHeatingSource4, objCalc.dblField304d, "304d")
        If objData.CommunityHeatingSource5 <> "None" Then DrawValueC2("Fraction of Total Space Heat from " + objData.CommunityHeatingSource5, objCalc.dblField304e, "304e")
        ' The control and charging factor 305 and the distribution loss factor 306 print for every
        ' community scheme, with no test on the sources or on the hot water type.
        DrawValueC2("Factor for Control and Charging (Space Heating)", objCalc.dblField305, "305")
        DrawValueC2("Distribution Loss Factor", objCalc.dblField306, "306")
        ' This blank line closes the fractions block. The Space Heating, Water Heating and Other
        ' Energy headings that follow are drawn at intX, the same left edge the grey rules start
        ' from further down.
        NewLine()

        ' DrawStringY with a single cell makes the bold heading a row of its own, so the value
        ' rows below start on the next line.
        DrawStringY("Space Heating", intX, XFontStyle.Bold, 8, False)
        ' The annual requirement 98 comes first, then its split by source in 307a to 307e. 307a is
        ' printed without a guard, matching 303a and 304a.
        DrawValueC2("Annual Space Heating Requirement", objCalc.dblField98, "98")
        DrawValueC2("Space Heat from " + objData.CommunityHeatingSource1, objCalc.dblField307a, "307a")
        ' Sources 2 to 5 use the same "None" test as the fraction rows, so the 307 list always has
        ' the same members as the 303 and 304 lists.
        If objData.CommunityHeatingSource2 <> "None" Then DrawValueC2("Space Heat from " + objData.CommunityHeatingSource2, objCalc.dblField307b, "307b")
        If objData.CommunityHeatingSource3 <> "None" Then DrawValueC2("Space Heat from " + objData.CommunityHeatingSource3, objCalc.dblField307c, "307c")
        If objData.CommunityHeatingSource4 <> "None" Then DrawValueC2("Space Heat from " + objData.CommunityHeatingSource4, objCalc.dblField307d, "307d")
        If objData.CommunityHeatingSource5 <> "None" Then DrawValueC2("Space Heat from " + objData.CommunityHeatingSource5, objCalc.dblField307e, "307e")
        ' Only the efficiency 308 depends on there being a secondary system. The fuel row 309
        ' below is drawn in every case.
        If objData.SecondaryHeatingType <> "None" Then DrawValueC2("Efficiency of Secondary Heating System (%)", objCalc.dblField308, "308")
        DrawValueC2("Space Heating Fuel for Secondary Heating System", objCalc.dblField309, "309")
        ' The blank line is drawn even when both secondary rows are hidden, so the gap before
        ' Water Heating does not depend on the secondary system.
        NewLine()

        DrawStringY("Water Heating", intX, XFontStyle.Bold, 8, False)
        ' The requirement 64 is drawn before the branch on the hot water type, so it appears
        ' whichever layout follows, including when none of them matches.
        DrawValueC2("Annual Water Heating Requirement", objCalc.dblField64, "64")
        ' There are three separate layouts for water heating: heat from the community scheme split
        ' by source, a community hot-water-only scheme with its own sources, or an electric
        ' immersion or instantaneous heater. A type that matches none of these prints only the
        ' annual requirement 64.
        If IsWH_FromCommunityScheme(objData.HotWaterHeatingType) Then
            ' In this branch water heat reuses the space heating source list and suffixes: 310a
            ' goes with source 1, and 310b to 310e go with sources 2 to 5. Sections 12b and 13b
            ' add 307x and 310x for each source, so these suffixes have to stay paired with the
            ' 307 ones.
            DrawValueC2("Water Heat from " + objData.CommunityHeatingSource1, objCalc.dblField310a, "310a")
            ' The guards for sources 2 to 5 are the same as for the 307 rows, so every source with
            ' a space heat row also has a water heat row in this branch.
            If objData.CommunityHeatingSource2 <> "None" Then DrawValueC2("Water Heat from " + objData.CommunityHeatingSource2, objCalc.dblField310b, "310b")
            If objData.CommunityHeatingSource3 <> "None" Then DrawValueC2("Water Heat from " + objData.CommunityHeatingSource3, objCalc.dblField310c, "310c")
            If objData.CommunityHeatingSource4 <> "None" Then DrawValueC2("Water Heat from " + objData.CommunityHeatingSource4, objCalc.dblField310d, "310d")
            If objData.CommunityHeatingSource5 <> "None" Then DrawValueC2("Water Heat from " + objData.CommunityHeatingSource5, objCalc.dblField310e, "310e")
        Else
            ' The hot-water-only scheme has its own fractions, control factor, distribution loss
            ' and distribution electricity in the _DHW fields. They are kept apart from the space
            ' heating values that carry the same number.
            If Me.IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
                ' The subheading is underlined, and the rows under it are indented only by the
                ' leading spaces in their labels. They stay in the same columns as the other rows.
                DrawStringY("Community Water Heating", intX, XFontStyle.Underline, 8, False)
                ' Slot a is kept for CHP. When the first hot-water source is CHP, the two sources
                ' use slots a and b; otherwise they move to b and c. For example, a boiler plus a
                ' second source prints 303b and 303c, and 303a_DHW is not shown. The cost, CO2 and
                ' primary energy blocks further down repeat this same split and have to stay in
                ' step with it.
                If objData.DHWonlySource = HeatSource_CHP Then
                    DrawValueC2("   Fraction of Community Heat from " + objData.DHWonlySource, objCalc.dblField303a_DHW, "303a")
                    If objData.DHWonlySource2 <> "None" Then DrawValueC2("   Fraction of Community Heat from " + objData.DHWonlySource2, objCalc.dblField303b_DHW, "303b")
                Else
                    DrawValueC2("   Fraction of Community Heat from " + objData.DHWonlySource, objCalc.dblField303b_DHW, "303b")
                    If objData.DHWonlySource2 <> "None" Then DrawValueC2("   Fraction of Community Heat from " + objData.DHWonlySource2, objCalc.dblField303c_DHW, "303c")
                End If
                ' The water-only control factor 305a_DHW and distribution loss 306_DHW print for
                ' every hot-water-only scheme, whichever slot split was used above. They are
                ' tagged 305a and 306, the same references as the space heating rows.
                DrawValueC2("   Factor for Control and Charging Method", objCalc.dblField305a_DHW, "305a")
                ' The reference "306" matches the space heating distribution loss row earlier in
                ' this section. Only the field, 306_DHW, tells the two apart.
                DrawValueC2("   Distribution Loss Factor", objCalc.dblField306_DHW, "306")

                ' This uses the same slot split as the fractions above: a and b when CHP comes
                ' first, b and c otherwise.
                If objData.DHWonlySource = HeatSource_CHP Then
                    DrawValueC2("   Water Heat from " + objData.DHWonlySource, objCalc.dblField310a_DHW, "310a")
                    If objData.DHWonlySource2 <> "None" Then DrawValueC2("   Water Heat from " + objData.DHWonlySource2, objCalc.dblField310b_DHW, "310b")
                Else
                    DrawValueC2("   Water Heat from " + objData.DHWonlySource, objCalc.dblField310b_DHW, "310b")
                    If objData.DHWonlySource2 <> "None" Then DrawValueC2("   Water Heat from " + objData.DHWonlySource2, objCalc.dblField310c_DHW, "310c")
                End If
                ' This is the distribution electricity for the hot-water-only scheme. In that case
                ' the space heating figure 313 is labelled "(Space)" further down.
                DrawValueC2("   Electricity Used for Heat Distribution (Water)", objCalc.dblField313_DHW, "313")
            ElseIf IsWH_ElectricImmersion(objData.HotWaterHeatingType) Or IsWH_Instantaneous(objData.HotWaterHeatingType) Then
                ' Immersion and instantaneous heaters share 311 and 312 in this section. Section
                ' 10b later splits them: immersion is costed at off-peak high and low rates, and
                ' instantaneous at a single rate.
                DrawValueC2("Efficiency of Immersion or Instantaneous Water Heater (%)", objCalc.dblField311, "311")
                ' 312 is the kWh figure that the 10b off-peak rows multiply by 343 and 344, and
                ' that the 12b and 13b immersion rows use directly.
                DrawValueC2("Water Heated by Immersion or Instantaneous Heater", objCalc.dblField312, "312")
            End If
        End If

        ' The blank line and the Other Energy heading sit outside the water heating branches, so
        ' they are drawn for every hot water type.
        NewLine()
        DrawStringY("Other Energy", intX, XFontStyle.Bold, 8, False)
        ' With a hot-water-only scheme, 313 covers space heating distribution only, because the
        ' water side was printed as 313_DHW.
        If Me.IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
            DrawValueC2("Electricity Used for Heat Distribution (Space)", objCalc.dblField313, "313")
        Else
            DrawValueC2("Electricity Used for Heat Distribution", objCalc.dblField313, "313")
        End If
        ' Cooling rows appear only with fixed air conditioning. The cost, CO2 and primary energy
        ' sections use the same test.
        If objData.FixedAirConditioningPresent = True Then
            ' 314 and 315 print together. 315 comes back as the kWh column of the cooling rows in
            ' 10b, 12b and 13b, under the same FixedAirConditioningPresent test.
            DrawValueC2("Cooling System Energy Efficiency Ratio", objCalc.dblField314, "314")
            DrawValueC2("Space Cooling", objCalc.dblField315, "315")
        End If
        ' The pumps and fans block appears only when 330a, 330b or 330g is positive, and each of
        ' them prints only when it is positive. The total 331 is inside this block, so it is not
        ' shown when all three are zero or negative.
        If objCalc.dblField330a > 0 Or objCalc.dblField330b > 0 Or objCalc.dblField330g > 0 Then
            ' This subheading is placed at aCol(1) rather than intX, unlike the bold headings, and
            ' is underlined to mark a group within Other Energy.
            DrawStringY("Electricity for Pumps and Fans", aCol(1), XFontStyle.Underline, 8, False)
            ' Each fan or pump row has its own positive test, so a zero value just drops that row.
            ' For example, 330a = 0, 330b = 120 and 330g = 40 prints only the warm air and solar
            ' rows, followed by 331.
            If (objCalc.dblField330a > 0) Then
                DrawValueC2("   Mechanical Ventilation Fans", objCalc.dblField330a, "330a")
            End If
            If (objCalc.dblField330b > 0) Then
                DrawValueC2("   Warm Air Heating System Fans", objCalc.dblField330b, "330b")
            End If
            ' The solar pump 330g is one of the three values in the block guard above, so a
            ' dwelling whose only pump or fan load is solar still gets the block.
            If (objCalc.dblField330g > 0) Then
                DrawValueC2("   Solar Water Heating Pump", objCalc.dblField330g, "330g")
            End If
            DrawValueC2("Total Electricity for the Above", objCalc.dblField331, "331")
        End If
        ' Lighting 332 is printed in every case.
        DrawValueC2("Electricity for Lighting", objCalc.dblField332, "332")
        ' Two NewLine calls in a row leave a wider gap before the generation block than the single
        ' ones between the sub-blocks above.
        NewLine()
        NewLine()

        ' In VB "= True" binds tighter than Or, so only the last flag is compared with True. With
        ' Boolean flags the test still means that the PV array, the second PV array or the wind
        ' turbine is present.
        If objData.PVPresent Or objData.PVPresent2 Or objData.MWT_Present = True Then
            ' The bold heading is inside the guard, so with no PV array and no wind turbine
            ' neither the heading nor its trailing blank line appears.
            DrawStringY("Energy Saving/Generation Technologies", intX, XFontStyle.Bold, 8, False)
            ' Either PV flag gives one combined PV row, 333.
            If objData.PVPresent Or objData.PVPresent2 = True Then
                DrawValueC2("Electricity Generated by PVs", objCalc.dblField333, "333")
            End If
            ' The wind turbine row 334 does not depend on the PV test. A dwelling with a turbine
            ' but no PV shows the heading and this row only.
            If objData.MWT_Present = True Then
                DrawValueC2("Electricity Generated by Wind Turbine", objCalc.dblField334, "334")
            End If
            ' This NewLine belongs to the guarded block, so the spacing after it goes away
            ' together with the rows when nothing is present.
            NewLine()
        End If

        ' Special features are one hydro-electric row and up to six numbered technologies. Suffix
        ' a belongs to hydro, and b to g belong to technologies 1 to 6. This holds in every block
        ' that lists them: 336/337 energy, 353/354 cost, 381/382 CO2 and primary energy.
        If objData.HEPresent Or objData.NTPresent Or objData.NTPresent2 Or objData.NTPresent3 Or objData.NTPresent4 Or objData.NTPresent5 Or objData.NTPresent6 = True Then
            ' Throughout this routine, one row is a run of DrawString cells ended by a DrawStringY
            ' or DrawStringYBlue cell. That last call has to stay at the end of its row, here and
            ' in every multi-column row below.
            DrawString("Special Features", aCol(1), XFontStyle.Bold, 8, False)
            ' This header has only two value columns, unlike sections 10b to 13b. Column 2 is
            ' titled Fuel and holds prices in the rows below, and column 3 is titled kWh/Year.
            DrawString("Fuel", aCol(2), XFontStyle.Underline, 8, False)
            ' DrawStringY on the last header cell ends the header row, so the rows that follow
            ' start again from aCol(1).
            DrawStringY("kWh/Year", aCol(3), CType(-1, XFontStyle), 8, False)

            ' In the hydro row, column 2 holds the price and column 3 holds the generated energy
            ' with its reference written after it.
            If objData.HEPresent = True Then
                DrawString("Electricity Generated by Hydro-Electric Generators", aCol(1), XFontStyle.Regular, 8, False)
                DrawString(RoundSAP(objCalc.dblProducedPriceHE), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField336a) & "  (336a)", aCol(3), CType(-1, XFontStyle), 8, False)
            End If

            ' Each technology takes three lines. Its description comes first on its own line, then
            ' the energy saved or generated (336x), then the energy used (337x), each with its
            ' price in column 2.
            If objData.NTPresent = True Then
                ' The technology description is printed as stored, without RoundSAP, on its own
                ' line above the two value rows. An empty description still takes up a line.
                DrawStringY(objData.NTDescription, aCol(1), CType(-1, XFontStyle), 8, False)
                ' Each of the two value rows fills three columns: the label, the price from
                ' dblSavedPriceNT or dblUsedPriceNT, and the energy with its reference. The energy
                ' cell ends the row.
                DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedPriceNT), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField336b) & "  (336b)", aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblUsedPriceNT), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField337b) & "  (337b)", aCol(3), CType(-1, XFontStyle), 8, False)
            End If

            ' Technology 2 repeats technology 1's three-line layout, with every field replaced by
            ' its 2-suffixed counterpart and references 336c and 337c. The six blocks are written
            ' out separately, so a layout change has to be made in each of them.
            If objData.NTPresent2 = True Then
                DrawStringY(objData.NTDescription2, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedPriceNT2), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField336c) & "  (336c)", aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblUsedPriceNT2), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField337c) & "  (337c)", aCol(3), CType(-1, XFontStyle), 8, False)
            End If

            ' Technology 3 maps to suffix d, so its rows print 336d and 337d with the NT3 prices.
            If objData.NTPresent3 = True Then
                DrawStringY(objData.NTDescription3, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedPriceNT3), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField336d) & "  (336d)", aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblUsedPriceNT3), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField337d) & "  (337d)", aCol(3), CType(-1, XFontStyle), 8, False)
            End If

            If objData.NTPresent4 = True Then
                DrawStringY(objData.NTDescription4, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedPriceNT4), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField336e) & "  (336e)", aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblUsedPriceNT4), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField337e) & "  (337e)", aCol(3), CType(-1, XFontStyle), 8, False)
            End If

            If objData.NTPresent5 = True Then
                DrawStringY(objData.NTDescription5, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedPriceNT5), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField336f) & "  (336f)", aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblUsedPriceNT5), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField337f) & "  (337f)", aCol(3), CType(-1, XFontStyle), 8, False)
            End If

            If objData.NTPresent6 = True Then
                DrawStringY(objData.NTDescription6, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedPriceNT6), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField336g) & "  (336g)", aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblUsedPriceNT6), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField337g) & "  (337g)", aCol(3), CType(-1, XFontStyle), 8, False)
            End If

            ' The trailing blank line is inside the special features guard, as in the generation
            ' block above.
            NewLine()
        End If

        ' Fuel costs are drawn for the SAP, SAPI and RHI output types. DER, TER and any other type
        ' go straight to CO2 emissions.
        If intOutputType = sapOutputType.sapOutputType_SAP Or intOutputType = sapOutputType.sapOutputType_SAPI Or intOutputType = sapOutputType.sapOutputType_RHI Then
            ' This heading and its bookmark are inside the output type test, so DER and TER
            ' reports have no 10b entry in the PDF outline.
            DrawSectionHeading("10b. Fuel Costs - Community Heating Scheme")
            ' This outline entry passes no style argument, while the 11b, 12b, 13b, DER and TER
            ' entries pass PdfOutlineStyle.Bold.
            objDoc.Outlines.Add("10b. Fuel Costs - Community Heating Scheme", objPage, True)

            ' There are two header rows: "Fuel / Fuel / Fuel Cost", then "(kWh/Year) / Price /
            ' (£/Year)". Column 5 holds each row's reference in blue.
            DrawString("Fuel", aCol(2), XFontStyle.Bold, 8, False)
            DrawString("Fuel", aCol(3), CType(-1, XFontStyle), 8, False)
            DrawStringY("Fuel Cost", aCol(4), CType(-1, XFontStyle), 8, False)
            ' The second header line starts again at aCol(2) because the first line was ended by
            ' DrawStringY on the Fuel Cost cell.
            DrawString("(kWh/Year)", aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString("Price", aCol(3), CType(-1, XFontStyle), 8, False)
            DrawStringY("(£/Year)", aCol(4), CType(-1, XFontStyle), 8, False)

            ' Source 1 always has a cost row and is priced from dblFuelPriceMH_CHP. Sources 2 to 5
            ' use dblFuelPriceMH_C2 to _C5. The kWh column repeats 307x from section 9b.
            DrawString("Space Heating from " + objData.CommunityHeatingSource1, aCol(1), XFontStyle.Regular, 8, False)
            ' The cost in column 4 is read from 340a, not worked out from the kWh and price shown
            ' beside it, so the three cells show figures calculated elsewhere.
            DrawString(RoundSAP(objCalc.dblField307a), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblFuelPriceMH_CHP), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField340a), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(340a)", aCol(5), CType(-1, XFontStyle), 8, False)


            ' Sources 2 to 5 use the same "None" guards as in section 9b, so every source with a
            ' 307 row also gets a 340 row, priced at its own MH_C price field.
            If objData.CommunityHeatingSource2 <> "None" Then
                DrawString("Space Heating from " + objData.CommunityHeatingSource2, aCol(1), XFontStyle.Regular, 8, False)
                DrawString(RoundSAP(objCalc.dblField307b), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblFuelPriceMH_C2), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField340b), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(340b)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            If objData.CommunityHeatingSource3 <> "None" Then
                DrawString("Space Heating from " + objData.CommunityHeatingSource3, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField307c), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblFuelPriceMH_C3), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField340c), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(340c)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            If objData.CommunityHeatingSource4 <> "None" Then
                DrawString("Space Heating from " + objData.CommunityHeatingSource4, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField307d), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblFuelPriceMH_C4), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField340d), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(340d)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            If objData.CommunityHeatingSource5 <> "None" Then
                DrawString("Space Heating from " + objData.CommunityHeatingSource5, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField307e), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblFuelPriceMH_C5), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField340e), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(340e)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            ' The secondary space heating row uses 309 from section 9b, and its cost is 341.
            If objData.SecondaryHeatingType <> "None" Then
                ' Section 9b printed 309 without a guard, but here the row is hidden together with
                ' the secondary system. Its cost 341 is read, not computed.
                DrawString("Space Heating (Secondary)", aCol(1), XFontStyle.Regular, 8, False)
                DrawString(RoundSAP(objCalc.dblField309), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblFuelPriceSH), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField341), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(341)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            ' Water from the community scheme uses the same per-source MH_ prices as space
            ' heating. The hot-water-only scheme below uses the HWO_ prices.
            If Me.IsWH_FromCommunityScheme(objData.HotWaterHeatingType) Then
                DrawString("Water Heating from " + objData.CommunityHeatingSource1, aCol(1), XFontStyle.Regular, 8, False)
                DrawString(RoundSAP(objCalc.dblField310a), aCol(2), CType(-1, XFontStyle), 8, False)
                ' Water heat from source 1 is priced from dblFuelPriceMH_CHP, the same field as
                ' its space heating row, so both rows for one source use the same price. The cost
                ' is 342a.
                DrawString(RoundSAP(objCalc.dblFuelPriceMH_CHP), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField342a), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(342a)", aCol(5), CType(-1, XFontStyle), 8, False)

                ' The guards and price fields match the space heating rows above, with 342b to
                ' 342e as the costs for sources 2 to 5.
                If objData.CommunityHeatingSource2 <> "None" Then
                    DrawString("Water Heating from " + objData.CommunityHeatingSource2, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField310b), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblFuelPriceMH_C2), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField342b), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(342b)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If

                If objData.CommunityHeatingSource3 <> "None" Then
                    DrawString("Water Heating from " + objData.CommunityHeatingSource3, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField310c), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblFuelPriceMH_C3), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField342c), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(342c)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If

                If objData.CommunityHeatingSource4 <> "None" Then
                    DrawString("Water Heating from " + objData.CommunityHeatingSource4, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField310d), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblFuelPriceMH_C4), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField342d), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(342d)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If

                If objData.CommunityHeatingSource5 <> "None" Then
                    DrawString("Water Heating from " + objData.CommunityHeatingSource5, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField310e), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblFuelPriceMH_C5), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField342e), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(342e)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If
            ElseIf Me.IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
                ' This is the same slot split as in section 9b. The price field follows the slot
                ' (HWO_CHP, HWO_C2, HWO_C3), not the order of the sources.
                If objData.DHWonlySource = HeatSource_CHP Then
                    DrawString("Water Heating from " + objData.DHWonlySource, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(RoundSAP(objCalc.dblField310a_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblFuelPriceHWO_CHP), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField342a_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(342a)", aCol(5), CType(-1, XFontStyle), 8, False)
                    If objData.DHWonlySource2 <> "None" Then
                        DrawString("Water Heating from " + objData.DHWonlySource2, aCol(1), CType(-1, XFontStyle), 8, False)
                        DrawString(RoundSAP(objCalc.dblField310b_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                        DrawString(RoundSAP(objCalc.dblFuelPriceHWO_C2), aCol(3), CType(-1, XFontStyle), 8, False)
                        DrawString(RoundSAP(objCalc.dblField342b_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                        DrawStringYBlue("(342b)", aCol(5), CType(-1, XFontStyle), 8, False)
                    End If
                Else
                    ' When the first water-only source is not CHP, it takes slot b: energy
                    ' 310b_DHW, price HWO_C2 and cost 342b_DHW. A second source then goes to slot
                    ' c.
                    DrawString("Water Heating from " + objData.DHWonlySource, aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(RoundSAP(objCalc.dblField310b_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblFuelPriceHWO_C2), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField342b_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(342b)", aCol(5), CType(-1, XFontStyle), 8, False)
                    If objData.DHWonlySource2 <> "None" Then
                        DrawString("Water Heating from " + objData.DHWonlySource2, aCol(1), CType(-1, XFontStyle), 8, False)
                        DrawString(RoundSAP(objCalc.dblField310c_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                        DrawString(RoundSAP(objCalc.dblFuelPriceHWO_C3), aCol(3), CType(-1, XFontStyle), 8, False)
                        DrawString(RoundSAP(objCalc.dblField342c_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                        DrawStringYBlue("(342c)", aCol(5), CType(-1, XFontStyle), 8, False)
                    End If
                End If
            ElseIf IsWH_ElectricImmersion(objData.HotWaterHeatingType) Then
                ' Only electric immersion gets the off-peak breakdown. The two fraction rows have
                ' three cells with the reference in column 3, and the two cost rows below use all
                ' five columns.
                DrawStringY("Water Heating (Electric Off-Peak)", aCol(1), XFontStyle.Underline, 8, False)
                DrawString("   High Rate Fraction", aCol(1), XFontStyle.Regular, 8, False)
                ' 343 and 344 are printed as given. The cost rows below use them only as
                ' multipliers on 312 for the kWh cell.
                DrawString(RoundSAP(objCalc.dblField343), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(343)", aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString("   Low Rate Fraction", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField344), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(344)", aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString("   High Rate Cost", aCol(1), CType(-1, XFontStyle), 8, False)
                ' This kWh figure is worked out here, not stored: 312 times the high-rate fraction
                ' 343. For example, 312 = 2000 kWh and 343 = 0.3 gives 600 kWh at the on-peak
                ' price.
                DrawString(RoundSAP(objCalc.dblField312 * objCalc.dblField343), aCol(2), CType(-1, XFontStyle), 8, False)
                ' The high-rate kWh is shown with dblFuelPriceOnPeak, and the cost is 345 from
                ' objCalc, not the product of the two cells beside it.
                DrawString(RoundSAP(objCalc.dblFuelPriceOnPeak), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField345), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(345)", aCol(5), CType(-1, XFontStyle), 8, False)
                DrawString("   Low Rate Cost", aCol(1), CType(-1, XFontStyle), 8, False)
                ' Low-rate kWh is 312 times 344. With 312 = 2000 kWh and 344 = 0.7 that is 1400
                ' kWh at the off-peak price.
                DrawString(RoundSAP(objCalc.dblField312 * objCalc.dblField344), aCol(2), CType(-1, XFontStyle), 8, False)
                ' The low-rate row works the same way, with dblFuelPriceOffPeak and cost 346.
                DrawString(RoundSAP(objCalc.dblFuelPriceOffPeak), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField346), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(346)", aCol(5), CType(-1, XFontStyle), 8, False)
            ElseIf IsWH_Instantaneous(objData.HotWaterHeatingType) Then
                ' The instantaneous heater gets one row: all of 312 at dblFuelPriceDHW, with cost
                ' 347 and no split by rate. A water type that matches none of the four branches
                ' prints no water heating cost row.
                DrawString("Water Heating", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField312), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblFuelPriceDHW), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField347), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(347)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            ' The cooling cost uses 315 from 9b, under the same FixedAirConditioningPresent test
            ' as the 9b cooling rows.
            If objData.FixedAirConditioningPresent = True Then
                DrawString("Space Cooling", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField315), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblFuelPriceCooling), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField348), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(348)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            ' The ventilation fan row depends on its cost 349MV being positive, not on its energy
            ' 330a. It shares the (349) tag with the pumps and fans row below.
            If (objCalc.dblField349MV > 0) Then
                ' The kWh cell shows 330a from 9b, the same amount the pumps and fans row below
                ' takes out of its own figure.
                DrawString("Mechanical Ventilation Fans", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField330a), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblFuelPriceMV), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField349MV), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(349)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            ' This row has no guard, so it prints even when section 9b hid its pumps and fans
            ' block. In that case it shows 331 less 330a, whatever those fields hold.
            DrawString("Pumps and Fans", aCol(1), CType(-1, XFontStyle), 8, False)
            ' Ventilation fan electricity 330a is taken out of the total 331 because it is costed
            ' on its own row above. For example, 331 = 250 kWh with 330a = 100 kWh leaves 150 kWh
            ' here.
            DrawString(RoundSAP(objCalc.dblField331 - objCalc.dblField330a), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblFuelPricePumpsAndFans), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField349), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(349)", aCol(5), CType(-1, XFontStyle), 8, False)

            ' Lighting is always costed here, matching the unguarded 332 row in 9b. Its cost is
            ' 350.
            DrawString("Lighting", aCol(1), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField332), aCol(2), CType(-1, XFontStyle), 8, False)
            ' Lighting uses the dblFuelPricePumpsAndFans price field, the same one as the row
            ' above.
            DrawString(RoundSAP(objCalc.dblFuelPricePumpsAndFans), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField350), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(350)", aCol(5), CType(-1, XFontStyle), 8, False)

            ' Standing charges have no kWh or price; only the cost column is filled in.
            DrawString("Additional Standing Charges", aCol(1), CType(-1, XFontStyle), 8, False)
            ' The row jumps straight to aCol(4), leaving columns 2 and 3 empty. It still ends with
            ' the blue reference in column 5.
            DrawString(RoundSAP(objCalc.dblField351), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(351)", aCol(5), CType(-1, XFontStyle), 8, False)
            ' This blank line separates the fuel rows from the generation and special feature
            ' blocks, and it is drawn whether or not those blocks follow.
            NewLine()

            ' The generation rows follow section 9b. The PV cost goes to 352a and the wind cost to
            ' 352b.
            If objData.PVPresent Or objData.PVPresent2 Or objData.MWT_Present = True Then
                DrawStringY("Energy Saving/Generation Technologies", intX, XFontStyle.Bold, 8, False)
                If objData.PVPresent Or objData.PVPresent2 = True Then
                    ' The combined PV figure 333 is shown with dblProducedPricePV and the cost
                    ' dblField352PV, which is tagged 352a.
                    DrawString("PVs", aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(RoundSAP(objCalc.dblField333), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblProducedPricePV), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField352PV), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(352a)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If
                ' Wind uses 334 with dblProducedPriceMWT and cost dblField352MWT, tagged 352b. It
                ' does not depend on the PV test above.
                If objData.MWT_Present = True Then
                    DrawString("Wind Turbines", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField334), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblProducedPriceMWT), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField352MWT), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(352b)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If
                NewLine()
            End If

            If objData.HEPresent Or objData.NTPresent Or objData.NTPresent2 Or objData.NTPresent3 Or objData.NTPresent4 Or objData.NTPresent5 Or objData.NTPresent6 = True Then
                ' Unlike 9b, this heading row has no Fuel or kWh/Year titles. The two-line header
                ' at the top of 10b already names the columns.
                DrawStringY("Special Features", aCol(1), XFontStyle.Bold, 8, False)
                If objData.HEPresent = True Then
                    ' The hydro row puts energy in column 2 and price in column 3, one place to
                    ' the right of the 9b layout, so that it lines up with the 10b header. Its
                    ' cost 353a has a normal blue reference.
                    DrawString("Hydro-Electric Generators", aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(RoundSAP(objCalc.dblField336a), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblProducedPriceHE), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField353a), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(353a)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If

                ' Each row here has two references, so both are written after their values in
                ' columns 2 and 4, and the blue column 5 is left empty.
                If objData.NTPresent = True Then
                    DrawStringY(objData.NTDescription, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField336b) & "  (336b)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPriceNT), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField353b) & "  (353b)", aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField337b) & "  (337b)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblUsedPriceNT), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField354b) & "  (354b)", aCol(4), CType(-1, XFontStyle), 8, False)
                End If

                ' Technology 2 follows the same pattern, with suffix c on 336, 337, 353 and 354
                ' and the NT2 prices.
                If objData.NTPresent2 = True Then
                    DrawStringY(objData.NTDescription2, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField336c) & "  (336c)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPriceNT2), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField353c) & "  (353c)", aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField337c) & "  (337c)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblUsedPriceNT2), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField354c) & "  (354c)", aCol(4), CType(-1, XFontStyle), 8, False)
                End If

                If objData.NTPresent3 = True Then
                    DrawStringY(objData.NTDescription3, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField336d) & "  (336d)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPriceNT3), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField353d) & "  (353d)", aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField337d) & "  (337d)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblUsedPriceNT3), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField354d) & "  (354d)", aCol(4), CType(-1, XFontStyle), 8, False)
                End If

                If objData.NTPresent4 = True Then
                    DrawStringY(objData.NTDescription4, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField336e) & "  (336e)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPriceNT4), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField353e) & "  (353e)", aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField337e) & "  (337e)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblUsedPriceNT4), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField354e) & "  (354e)", aCol(4), CType(-1, XFontStyle), 8, False)
                End If

                If objData.NTPresent5 = True Then
                    DrawStringY(objData.NTDescription5, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField336f) & "  (336f)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPriceNT5), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField353f) & "  (353f)", aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField337f) & "  (337f)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblUsedPriceNT5), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField354f) & "  (354f)", aCol(4), CType(-1, XFontStyle), 8, False)
                End If

                If objData.NTPresent6 = True Then
                    DrawStringY(objData.NTDescription6, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField336g) & "  (336g)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPriceNT6), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField353g) & "  (353g)", aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField337g) & "  (337g)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblUsedPriceNT6), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField354g) & "  (354g)", aCol(4), CType(-1, XFontStyle), 8, False)
                End If
                ' This blank line is inside the special features guard, so the rule above the
                ' total follows it directly when there are no special features.
                NewLine()
            End If

            ' Draws a thin grey rule across the full width, from intX to intX2, at the current Y,
            ' above the total.
            objXPen = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New System.Drawing.Point(intX, intY), New System.Drawing.Point(intX2, intY))
            ' Moves Y down by a fixed step so the total row does not sit on the rule.
            intY = intY + 3.3333333333333335
            ' The total row leaves columns 2 and 3 empty and puts 355 in the cost column, under
            ' the fuel costs above.
            DrawString("Total Energy Cost", aCol(1), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField355), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(355)", aCol(5), CType(-1, XFontStyle), 8, False)
            NewLine()

            ' RHI output gets fuel costs but no SAP rating.
            If intOutputType <> sapOutputType.sapOutputType_RHI Then
                ' This heading is reached only for SAP and SAPI: the outer test admits SAP, SAPI
                ' and RHI, and this test removes RHI.
                DrawSectionHeading("11b. SAP Rating - Community Heating Scheme")
                ' The bookmark for the rating section is shown in bold.
                objDoc.Outlines.Add("11b. SAP Rating - Community Heating Scheme", objPage, True, PdfOutlineStyle.Bold)

                ' The deflator 356 and cost factor 357 come before the SAP value. All three are
                ' read from objCalc, not computed here.
                DrawValueC2("Energy Cost Deflator", objCalc.dblField356, "356")
                DrawValueC2("Energy Cost Factor", objCalc.dblField357, "357")
                ' The SAP value is drawn without a reference; the rating row beneath it carries
                ' the (358) tag.
                DrawValueC2("SAP Value", objCalc.dblField358, Nothing)

                ' The rating rows use the red text helpers, while their reference stays in the
                ' blue DrawStringYBlue cell at column 3.
                DrawStringRed("SAP Rating", aCol(1), XFontStyle.Bold, 8, False)
                ' SAPrating and SAPBand are printed as they are, not passed through RoundSAP.
                DrawStringRed(objCalc.SAPrating, aCol(2), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(358)", aCol(3), CType(-1, XFontStyle), 8, False)

                ' The band row carries no reference. It ends with DrawStringYRed on the value cell
                ' instead of a blue tag.
                DrawStringRed("SAP Band", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawStringYRed(objCalc.SAPBand, aCol(2), CType(-1, XFontStyle), 8, False)
            End If

            ' Only SAP, SAPI and RHI reports break the page here. For them 12b starts on a fresh
            ' page; for DER and TER it follows straight on from section 9b.
            NewPage()
        End If

        ' CO2 emissions are drawn for every output type.
        DrawSectionHeading("12b. CO2 Emissions - Community Heating Scheme")
        ' The CO2 bookmark is bold, like 11b, while the 9b and 10b entries are not.
        objDoc.Outlines.Add("12b. CO2 Emissions - Community Heating Scheme", objPage, True, PdfOutlineStyle.Bold)

        ' This uses the same two-line header pattern as 10b, with an emission factor in column 3
        ' and kg CO2 per year in column 4.
        DrawString("Energy", aCol(2), XFontStyle.Bold, 8, False)
        DrawString("Emission", aCol(3), CType(-1, XFontStyle), 8, False)
        DrawStringY("Emissions", aCol(4), CType(-1, XFontStyle), 8, False)
        DrawString("(kWh/Year)", aCol(2), CType(-1, XFontStyle), 8, False)
        DrawString("Factor", aCol(3), CType(-1, XFontStyle), 8, False)
        DrawStringY("(kg CO2/Year)", aCol(4), CType(-1, XFontStyle), 8, False)

        ' Only source 1 is tested for CHP. When it is CHP, its fuel and its electricity credit
        ' come from the efficiencies 361 and 362. Otherwise source 1 is listed with the other
        ' sources below and uses efficiency 367a.
        If objData.CommunityHeatingSource1 = HeatSource_CHP Then
            ' Sources 2 to 5 are never tested for CHP, so they always go through the efficiency
            ' rows under Other Sources, even if one of them names CHP.
            DrawStringY("CO2 from CHP (Space and Water Heating)", aCol(1), XFontStyle.Underline, 8, False)
            ' 361 and 362 are printed with DrawValueC2, and the rows below use them as
            ' percentages: each energy formula divides by 362 and multiplies by 100 or by 361.
            DrawValueC2("   Electrical Efficiency of CHP Unit", objCalc.dblField361, "361")
            DrawValueC2("   Heat Efficiency of CHP Unit", objCalc.dblField362, "362")
            DrawString("   Space Heating from CHP", aCol(1), XFontStyle.Regular, 8, False)
            ' Fuel input is the heat delivered divided by the heat efficiency, taken as a
            ' percentage. For example, 307a = 6000 kWh at 362 = 50 gives 12000 kWh. This needs 362
            ' to be non-zero, and no check is made here.
            DrawString(RoundSAP(objCalc.dblField307a * 100 / objCalc.dblField362), aCol(2), CType(-1, XFontStyle), 8, False)
            ' Only the kWh cell on this row is worked out here. The factor 363Factor and the
            ' emissions 363 are read from objCalc, so changing the formula above changes what is
            ' shown but not 363.
            DrawString(RoundSAP(objCalc.dblField363Factor), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField363), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(363)", aCol(5), CType(-1, XFontStyle), 8, False)
            DrawString("       Less Credit Emissions for Electricity", aCol(1), CType(-1, XFontStyle), 8, False)
            ' The electricity credit is printed as negative energy: heat times electrical
            ' efficiency over heat efficiency. With 307a = 6000 kWh, 361 = 30 and 362 = 50 this is
            ' -3600 kWh.
            DrawString(RoundSAP(-objCalc.dblField307a * objCalc.dblField361 / objCalc.dblField362), aCol(2), CType(-1, XFontStyle), 8, False)
            ' The factor and emissions for the credit come from 364Factor and 364, and they are
            ' printed as they are. Only the kWh cell is given a minus sign here.
            DrawString(RoundSAP(objCalc.dblField364Factor), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField364), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(364)", aCol(5), CType(-1, XFontStyle), 8, False)
            ' CHP water rows appear only when water comes from the community scheme. A
            ' hot-water-only scheme is handled in its own block further down.
            If IsWH_FromCommunityScheme(objData.HotWaterHeatingType) Then
                DrawString("   Water Heated by CHP", aCol(1), CType(-1, XFontStyle), 8, False)
                ' This is the same fuel formula as the space heating row, applied to water heat
                ' 310a. For example, 310a = 3000 kWh with 362 = 50 gives 6000 kWh.
                DrawString(RoundSAP(objCalc.dblField310a * 100 / objCalc.dblField362), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField365Factor), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField365), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(365)", aCol(5), CType(-1, XFontStyle), 8, False)
                DrawString("       Less Credit Emissions for Electricity", aCol(1), CType(-1, XFontStyle), 8, False)
                ' The water-side credit works the same way: 310a = 3000, 361 = 30 and 362 = 50
                ' give -1800 kWh.
                DrawString(RoundSAP(-objCalc.dblField310a * objCalc.dblField361 / objCalc.dblField362), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField366Factor), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField366), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(366)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If
            ' This blank line belongs to the CHP block. When source 1 is not CHP, the Other
            ' Sources heading follows the column header directly.
            NewLine()
        End If
        ' This heading is drawn in every case. If source 1 is CHP and sources 2 to 5 are all
        ' "None", it has no rows of its own under it.
        DrawStringY("CO2 from Other Sources of Space and Water Heating", aCol(1), XFontStyle.Underline, 8, False)
        ' Source 1 gets an efficiency row only when it is not CHP, because CHP was covered by 361
        ' and 362 above.
        If objData.CommunityHeatingSource1 <> HeatSource_CHP Then DrawValueC2("   Efficiency of " + objData.CommunityHeatingSource1, objCalc.dblField367a, "367a")
        ' The efficiency rows for sources 2 to 5 use the same "None" guards as elsewhere. All
        ' efficiencies are listed before the CO2 rows that divide by them.
        If objData.CommunityHeatingSource2 <> "None" Then DrawValueC2("   Efficiency of " + objData.CommunityHeatingSource2, objCalc.dblField367b, "367b")
        If objData.CommunityHeatingSource3 <> "None" Then DrawValueC2("   Efficiency of " + objData.CommunityHeatingSource3, objCalc.dblField367c, "367c")
        If objData.CommunityHeatingSource4 <> "None" Then DrawValueC2("   Efficiency of " + objData.CommunityHeatingSource4, objCalc.dblField367d, "367d")
        If objData.CommunityHeatingSource5 <> "None" Then DrawValueC2("   Efficiency of " + objData.CommunityHeatingSource5, objCalc.dblField367e, "367e")

        ' Under Option Compare Text, this <> test and the = test on the CHP group both ignore
        ' case. For any value of source 1, exactly one of the two paths prints its rows.
        If objData.CommunityHeatingSource1 <> HeatSource_CHP Then
            DrawString("   CO2 from " + objData.CommunityHeatingSource1, aCol(1), XFontStyle.Regular, 8, False)
            ' Space and water heat for the source are added together before dividing by the
            ' efficiency, taken as a percentage. For example, 307a = 8000 kWh, 310a = 3000 kWh and
            ' 367a = 80 give 13750 kWh. 367a must be non-zero.
            DrawString(RoundSAP((objCalc.dblField307a + objCalc.dblField310a) * 100 / objCalc.dblField367a), aCol(2), CType(-1, XFontStyle), 8, False)
            ' This row reads dblField366Factor and dblField366 and is tagged (366), the same
            ' fields as the CHP water credit row. The two never print together, because that row
            ' needs source 1 to be CHP and this one needs it not to be.
            DrawString(RoundSAP(objCalc.dblField366Factor), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField366), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(366)", aCol(5), CType(-1, XFontStyle), 8, False)
        End If

        If objData.CommunityHeatingSource2 <> "None" Then
            DrawString("   CO2 from " + objData.CommunityHeatingSource2, aCol(1), XFontStyle.Regular, 8, False)
            ' Source 2 uses 367b and the 368 fields. For example, 307b = 4000, 310b = 1000 and
            ' 367b = 90 give 5000 × 100 / 90, about 5555.6 kWh before RoundSAP.
            DrawString(RoundSAP((objCalc.dblField307b + objCalc.dblField310b) * 100 / objCalc.dblField367b), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField368Factor), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField368), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(368)", aCol(5), CType(-1, XFontStyle), 8, False)
        End If

        ' The CO2 field number rises with the source: source 2 uses 368, 3 uses 369, 4 uses 370
        ' and 5 uses 371. The efficiency keeps the letter suffix: c, d, e.
        If objData.CommunityHeatingSource3 <> "None" Then
            DrawString("   CO2 from " + objData.CommunityHeatingSource3, aCol(1), XFontStyle.Regular, 8, False)
            ' For example, 307c = 1500, 310c = 500 and 367c = 100 give 2000 kWh.
            DrawString(RoundSAP((objCalc.dblField307c + objCalc.dblField310c) * 100 / objCalc.dblField367c), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField369Factor), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField369), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(369)", aCol(5), CType(-1, XFontStyle), 8, False)
        End If

        ' Source 4 pairs efficiency 367d with the 370 fields, so the number and the letter do not
        ' line up one to one.
        If objData.CommunityHeatingSource4 <> "None" Then
            DrawString("   CO2 from " + objData.CommunityHeatingSource4, aCol(1), XFontStyle.Regular, 8, False)
            DrawString(RoundSAP((objCalc.dblField307d + objCalc.dblField310d) * 100 / objCalc.dblField367d), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField370Factor), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField370), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(370)", aCol(5), CType(-1, XFontStyle), 8, False)
        End If

        If objData.CommunityHeatingSource5 <> "None" Then
            DrawString("   CO2 from " + objData.CommunityHeatingSource5, aCol(1), XFontStyle.Regular, 8, False)
            DrawString(RoundSAP((objCalc.dblField307e + objCalc.dblField310e) * 100 / objCalc.dblField367e), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField371Factor), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField371), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(371)", aCol(5), CType(-1, XFontStyle), 8, False)
        End If

        ' This is the hot-water-only scheme in CO2 terms, with the same slot rules as section 9b.
        ' CHP uses 361_DHW and 362_DHW; other sources use 367b_DHW or 367c_DHW depending on their
        ' slot.
        If Me.IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
            ' A blank line separates the hot-water-only group from the space heating sources
            ' above. It appears only with this water type.
            NewLine()
            DrawStringY("Community Water Heating", aCol(1), XFontStyle.Underline, 8, False)
            If objData.DHWonlySource = HeatSource_CHP Then
                ' The _DHW CHP efficiencies are tagged 361 and 362, the same references as the
                ' space heating CHP rows. The values come from separate fields.
                DrawValueC2("    Electrical Efficiency of CHP Unit", objCalc.dblField361_DHW, "361")
                DrawValueC2("    Heat Efficiency of CHP Unit", objCalc.dblField362_DHW, "362")
                DrawString("    Water Heated by CHP", aCol(1), CType(-1, XFontStyle), 8, False)
                ' This is the same arithmetic as the space heating CHP rows, applied to the _DHW
                ' fields. 362_DHW must be non-zero.
                DrawString(RoundSAP(objCalc.dblField310a_DHW * 100 / objCalc.dblField362_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                ' The fuel energy is worked out here, while 365Factor_DHW and 365_DHW are read
                ' from objCalc.
                DrawString(RoundSAP(objCalc.dblField365Factor_DHW), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField365_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(365)", aCol(5), CType(-1, XFontStyle), 8, False)
                DrawString("        Less Credit Emissions for Electricity", aCol(1), CType(-1, XFontStyle), 8, False)
                ' For example, 310a_DHW = 2500, 361_DHW = 25 and 362_DHW = 50 give -1250 kWh.
                DrawString(RoundSAP(-objCalc.dblField310a_DHW * objCalc.dblField361_DHW / objCalc.dblField362_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField366Factor_DHW), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField366_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(366)", aCol(5), CType(-1, XFontStyle), 8, False)
                ' With CHP first, a second water source goes to slot b: efficiency 367b_DHW and
                ' CO2 fields 368_DHW, tagged (368) like space heating source 2.
                If objData.DHWonlySource2 <> "None" Then
                    DrawValueC2("    Efficiency of " + objData.DHWonlySource2, objCalc.dblField367b_DHW, "367b")
                    DrawString("    CO2 Associated with " + objData.DHWonlySource2, aCol(1), CType(-1, XFontStyle), 8, False)
                    ' For example, 310b_DHW = 2000 with 367b_DHW = 80 gives 2500 kWh. 367b_DHW
                    ' must be non-zero for the row to show a finite figure.
                    DrawString(RoundSAP(objCalc.dblField310b_DHW * 100 / objCalc.dblField367b_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField368Factor_DHW), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField368_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(368)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If
            Else
                ' Without CHP, the first water source also lands in slot b. So 367b_DHW and
                ' 368_DHW serve whichever source sits in slot b, in both branches.
                DrawValueC2("    Efficiency of " + objData.DHWonlySource, objCalc.dblField367b_DHW, "367b")
                DrawString("    CO2 Associated with " + objData.DHWonlySource, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField310b_DHW * 100 / objCalc.dblField367b_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField368Factor_DHW), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField368_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(368)", aCol(5), CType(-1, XFontStyle), 8, False)
                If objData.DHWonlySource2 <> "None" Then
                    ' The second non-CHP source uses slot c, with 367c_DHW and 369_DHW. 369 is
                    ' also the tag of source 3's space heating CO2 row.
                    DrawValueC2("    Efficiency of " + objData.DHWonlySource2, objCalc.dblField367c_DHW, "367c")
                    DrawString("    CO2 Associated " + objData.DHWonlySource2, aCol(1), CType(-1, XFontStyle), 8, False)
                    ' For example, 310c_DHW = 900 and 367c_DHW = 90 give 1000 kWh.
                    DrawString(RoundSAP(objCalc.dblField310c_DHW * 100 / objCalc.dblField367c_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField369Factor_DHW), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField369_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(369)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If
            End If
            ' Water-side distribution electricity carries the (372) tag, like the space-side row
            ' printed after the blank line.
            DrawString("    Electrical Energy for Heat Distribution (Water)", aCol(1), XFontStyle.Regular, 8, False)
            ' The water distribution row uses 313_DHW, the figure printed in 9b, with its own
            ' factor 372Factor_DHW and emissions 372_DHW.
            DrawString(RoundSAP(objCalc.dblField313_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField372Factor_DHW), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField372_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(372)", aCol(5), CType(-1, XFontStyle), 8, False)
        End If
        ' This blank line has no guard, so it separates the source rows from the distribution row
        ' in every case.
        NewLine()

        ' This uses the same label choice as section 9b: "(Space)" only when water distribution
        ' has its own row.
        If Me.IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
            DrawString("Electrical Energy for Heat Distribution (Space)", aCol(1), XFontStyle.Regular, 8, False)
        Else
            DrawString("Electrical Energy for Heat Distribution", aCol(1), XFontStyle.Regular, 8, False)
        End If
        ' The distribution electricity 313 is the same figure as in 9b. The factor and emissions
        ' come from 372Factor and 372.
        DrawString(RoundSAP(objCalc.dblField313), aCol(2), CType(-1, XFontStyle), 8, False)
        DrawString(RoundSAP(objCalc.dblField372Factor), aCol(3), CType(-1, XFontStyle), 8, False)
        DrawString(RoundSAP(objCalc.dblField372), aCol(4), CType(-1, XFontStyle), 8, False)
        DrawStringYBlue("(372)", aCol(5), CType(-1, XFontStyle), 8, False)
        ' The community total 373 is read from objCalc and placed after the distribution row. It
        ' is not added up here from the rows above.
        DrawValueC2("Total CO2 Associated with Community Systems", objCalc.dblField373, "373")
        ' Secondary heating emissions use 309 from 9b, under the same "None" test as its cost row
        ' in 10b.
        If objData.SecondaryHeatingType <> "None" Then
            DrawString("Space Heating (Secondary)", aCol(1), XFontStyle.Regular, 8, False)
            DrawString(RoundSAP(objCalc.dblField309), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField374Factor), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField374), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(374)", aCol(5), CType(-1, XFontStyle), 8, False)
        End If
        ' Immersion and instantaneous heaters share one CO2 row here, using 312 and
        ' dblEmissionsElectricity. That factor is also used by the pumps, fans and lighting rows
        ' below.
        If IsWH_ElectricImmersion(objData.HotWaterHeatingType) Or IsWH_Instantaneous(objData.HotWaterHeatingType) Then
            DrawString("Water Heating By Immersion or Instantaneous Heater", aCol(1), XFontStyle.Regular, 8, False)
            DrawString(RoundSAP(objCalc.dblField312), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblEmissionsElectricity), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField375), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(375)", aCol(5), CType(-1, XFontStyle), 8, False)
        End If
        ' 376 is read, not summed. It comes after 373 and after the secondary and immersion rows.
        DrawValueC2("Total CO2 Associated with Space and Water Heating", objCalc.dblField376, "376")
        ' Cooling emissions use dblEmissionsCooling rather than the electricity factor used by the
        ' rows that follow.
        If objData.FixedAirConditioningPresent = True Then
            DrawString("Space Cooling", aCol(1), XFontStyle.Regular, 8, False)
            DrawString(RoundSAP(objCalc.dblField315), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblEmissionsCooling), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField377), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(377)", aCol(5), CType(-1, XFontStyle), 8, False)
        End If
        ' The CO2 row uses all of 331, ventilation fans included. The cost section instead prices
        ' 330a on a row of its own.
        DrawString("Electricity for Pumps and Fans", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(RoundSAP(objCalc.dblField331), aCol(2), CType(-1, XFontStyle), 8, False)
        DrawString(RoundSAP(objCalc.dblEmissionsElectricity), aCol(3), CType(-1, XFontStyle), 8, False)
        DrawString(RoundSAP(objCalc.dblField378), aCol(4), CType(-1, XFontStyle), 8, False)
        DrawStringYBlue("(378)", aCol(5), CType(-1, XFontStyle), 8, False)

        ' Lighting uses 332 and dblEmissionsElectricity, and it is printed for every output type.
        DrawString("Electricity for Lighting", aCol(1), XFontStyle.Regular, 8, False)
        DrawString(RoundSAP(objCalc.dblField332), aCol(2), CType(-1, XFontStyle), 8, False)
        DrawString(RoundSAP(objCalc.dblEmissionsElectricity), aCol(3), CType(-1, XFontStyle), 8, False)
        DrawString(RoundSAP(objCalc.dblField379), aCol(4), CType(-1, XFontStyle), 8, False)
        DrawStringYBlue("(379)", aCol(5), CType(-1, XFontStyle), 8, False)
        NewLine()

        ' The generation rows follow the 10b layout, with saved emission factors in place of
        ' prices and 380a/380b in place of 352a/352b.
        If objData.PVPresent Or objData.PVPresent2 Or objData.MWT_Present = True Then
            DrawStringY("Energy Saving/Generation Technologies", intX, XFontStyle.Bold, 8, False)
            If objData.PVPresent Or objData.PVPresent2 = True Then
                DrawString("PVs", aCol(1), XFontStyle.Regular, 8, False)
                DrawString(RoundSAP(objCalc.dblField333), aCol(2), CType(-1, XFontStyle), 8, False)
                ' The PV factor is dblSavedEmissionsPV and the result is dblField380PV, tagged
                ' 380a. Wind uses the MWT counterparts, tagged 380b.
                DrawString(RoundSAP(objCalc.dblSavedEmissionsPV), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField380PV), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(380a)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If
            If objData.MWT_Present = True Then
                DrawString("Wind Turbines", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField334), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedEmissionsMWT), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField380MWT), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(380b)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If
            NewLine()
        End If

        ' These are the special features in CO2 terms, with savings in 381x and usage in 382x. The
        ' suffix letters are the same as in section 9b.
        If objData.HEPresent Or objData.NTPresent Or objData.NTPresent2 Or objData.NTPresent3 Or objData.NTPresent4 Or objData.NTPresent5 Or objData.NTPresent6 = True Then
            ' Special features use the two-reference layout from 10b: energy with its 336x or 337x
            ' tag in column 2, the factor in column 3, and emissions with its 381x or 382x tag in
            ' column 4.
            DrawStringY("Special Features", aCol(1), XFontStyle.Bold, 8, False)
            If objData.HEPresent = True Then
                DrawString("Hydro-Electric Generators", aCol(1), XFontStyle.Regular, 8, False)
                DrawString(RoundSAP(objCalc.dblField336a), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedEmissionsHE), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField381a), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(381a)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            ' Technology 1 uses suffix b with dblSavedEmissionsNT and dblUsedEmissionsNT.
            ' Technologies 2 to 6 repeat the block with their own suffixes and numbered fields.
            If objData.NTPresent = True Then
                DrawStringY(objData.NTDescription, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField336b) & "  (336b)", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedEmissionsNT), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField381b) & "  (381b)", aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField337b) & "  (337b)", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblUsedEmissionsNT), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField382b) & "  (382b)", aCol(4), CType(-1, XFontStyle), 8, False)
            End If

            If objData.NTPresent2 = True Then
                DrawStringY(objData.NTDescription2, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField336c) & "  (336c)", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedEmissionsNT2), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField381c) & "  (381c)", aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField337c) & "  (337c)", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblUsedEmissionsNT2), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField382c) & "  (382c)", aCol(4), CType(-1, XFontStyle), 8, False)
            End If

            If objData.NTPresent3 = True Then
                DrawStringY(objData.NTDescription3, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField336d) & "  (336d)", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedEmissionsNT3), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField381d) & "  (381d)", aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField337d) & "  (337d)", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblUsedEmissionsNT3), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField382d) & "  (382d)", aCol(4), CType(-1, XFontStyle), 8, False)
            End If

            If objData.NTPresent4 = True Then
                DrawStringY(objData.NTDescription4, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField336e) & "  (336e)", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedEmissionsNT4), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField381e) & "  (381e)", aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField337e) & "  (337e)", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblUsedEmissionsNT4), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField382e) & "  (382e)", aCol(4), CType(-1, XFontStyle), 8, False)
            End If

            If objData.NTPresent5 = True Then
                DrawStringY(objData.NTDescription5, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField336f) & "  (336f)", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedEmissionsNT5), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField381f) & "  (381f)", aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField337f) & "  (337f)", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblUsedEmissionsNT5), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField382f) & "  (382f)", aCol(4), CType(-1, XFontStyle), 8, False)
            End If

            If objData.NTPresent6 = True Then
                DrawStringY(objData.NTDescription6, aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField336g) & "  (336g)", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblSavedEmissionsNT6), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField381g) & "  (381g)", aCol(4), CType(-1, XFontStyle), 8, False)
                DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField337g) & "  (337g)", aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblUsedEmissionsNT6), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawStringY(RoundSAP(objCalc.dblField382g) & "  (382g)", aCol(4), CType(-1, XFontStyle), 8, False)
            End If
            NewLine()
        End If

        ' This is the same rule and Y step as above the cost total.
        objXPen = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New System.Drawing.Point(intX, intY), New System.Drawing.Point(intX2, intY))
        intY = intY + 3.3333333333333335
        ' The total 383 goes in column 4 under the emissions, with its reference in column 5, the
        ' same shape as the 355 cost total.
        DrawString("Total CO2 kg/Year", aCol(1), CType(-1, XFontStyle), 8, False)
        DrawString(RoundSAP(objCalc.dblField383), aCol(4), CType(-1, XFontStyle), 8, False)
        DrawStringYBlue("(383)", aCol(5), CType(-1, XFontStyle), 8, False)
        NewLine()

        ' The closing figures depend on the output type. SAP and SAPI show 384 per m² plus the EI
        ' value and rating. RHI shows 384 alone. DER shows 384 as the dwelling rate and adds a
        ' bookmark. TER shows the heating and lighting split and the target rate. Any other type
        ' prints nothing here.
        If intOutputType = sapOutputType.sapOutputType_SAP Or intOutputType = sapOutputType.sapOutputType_SAPI Then
            ' 384 is drawn in red with a blue reference in column 3, a three-cell row rather than
            ' the five-cell layout above.
            DrawStringRed("CO2 Emissions per M²", aCol(1), XFontStyle.Bold, 8, False)
            DrawStringRed(RoundSAP(objCalc.dblField384), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(384)", aCol(3), CType(-1, XFontStyle), 8, False)
            ' The EI value row ends with DrawStringY on the value and carries no reference. The
            ' (385) tag is on the rating row below, as the (358) tag was for the SAP rating.
            DrawString("EI Value", aCol(1), XFontStyle.Regular, 8, False)
            DrawStringY(RoundSAP(objCalc.dblField385), aCol(2), CType(-1, XFontStyle), 8, False)
            ' EIRating and EIBand, like SAPrating and SAPBand, are printed without RoundSAP.
            DrawStringRed("EI Rating", aCol(1), XFontStyle.Bold, 8, False)
            DrawStringRed(objCalc.EIRating, aCol(2), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(385)", aCol(3), CType(-1, XFontStyle), 8, False)
            DrawStringRed("EI Band", aCol(1), CType(-1, XFontStyle), 8, False)
            DrawStringYRed(objCalc.EIBand, aCol(2), CType(-1, XFontStyle), 8, False)
        ElseIf intOutputType = sapOutputType.sapOutputType_RHI Then
            ' RHI shows the same 384 row as SAP, but none of the EI figures.
            DrawStringRed("CO2 Emissions per M²", aCol(1), XFontStyle.Bold, 8, False)
            DrawStringRed(RoundSAP(objCalc.dblField384), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(384)", aCol(3), CType(-1, XFontStyle), 8, False)
        ElseIf intOutputType = sapOutputType.sapOutputType_DER Then
            ' DER shows the same 384 figure under the DER label.
            DrawStringRed("Dwelling CO2 Emission Rate (DER)", aCol(1), XFontStyle.Bold, 8, False)
            DrawStringRed(RoundSAP(objCalc.dblField384), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(384)", aCol(3), CType(-1, XFontStyle), 8, False)
            ' The bookmark is added after the DER row is drawn, so it points at the page that
            ' holds the rate.
            objDoc.Outlines.Add("Dwelling CO2 Emission Rate (DER)", objPage, True, PdfOutlineStyle.Bold)
        ElseIf intOutputType = sapOutputType.sapOutputType_TER Then
            ' TER reads EmissionsHeating, EmissionsLighting and TERRating rather than any
            ' dblField. The values are drawn with plain DrawString while their labels are red.
            DrawStringRed("Emissions per m² for Space and Water Heating", aCol(1), XFontStyle.Bold, 8, False)
            DrawString(RoundSAP(objCalc.EmissionsHeating), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(383a)", aCol(3), CType(-1, XFontStyle), 8, False)
            DrawStringRed("Emissions per m² for Lighting", aCol(1), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.EmissionsLighting), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawStringY("(383b)", aCol(3), CType(-1, XFontStyle), 8, False)
            DrawStringRed("Target CO2 Emission Rate (TER)", aCol(1), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.TERRating), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(384)", aCol(3), CType(-1, XFontStyle), 8, False)
            ' As with DER, the TER bookmark is added after its rows are drawn.
            objDoc.Outlines.Add("Target CO2 Emission Rate (TER)", objPage, True, PdfOutlineStyle.Bold)
        End If
        ' This blank line is outside the type branches, so it is drawn even for a type that prints
        ' no closing figures.
        NewLine()

        ' Primary energy is drawn for the same three output types as the fuel costs.
        If intOutputType = sapOutputType.sapOutputType_SAP Or intOutputType = sapOutputType.sapOutputType_SAPI Or intOutputType = sapOutputType.sapOutputType_RHI Then
            ' Section 13b uses the same output type test as 10b, so for DER and TER this routine
            ' draws nothing after the CO2 figures.
            DrawSectionHeading("13b. Primary Energy - Community Heating Scheme")
            objDoc.Outlines.Add("13b. Primary Energy - Community Heating Scheme", objPage, True, PdfOutlineStyle.Bold)

            ' This is the same two-line header as 12b, with the primary factor and primary energy
            ' in columns 3 and 4.
            DrawString("Energy", aCol(2), XFontStyle.Bold, 8, False)
            DrawString("Primary", aCol(3), CType(-1, XFontStyle), 8, False)
            DrawStringY("Primary Energy", aCol(4), CType(-1, XFontStyle), 8, False)
            DrawString("(kWh/Year)", aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString("Factor", aCol(3), CType(-1, XFontStyle), 8, False)
            DrawStringY("(kWh/Year)", aCol(4), CType(-1, XFontStyle), 8, False)

            ' This block follows the CO2 layout of section 12b, with primary energy factors in
            ' place of emission factors. Keep the two blocks in step.
            If objData.CommunityHeatingSource1 = HeatSource_CHP Then
                DrawStringY("Primary Energy for CHP (Space and Water Heating)", aCol(1), XFontStyle.Underline, 8, False)
                ' The CHP efficiencies are printed again here, so a report that has both sections
                ' shows 361 and 362 twice.
                DrawValueC2("   Electrical Efficiency of CHP Unit", objCalc.dblField361, "361")
                DrawValueC2("   Heat Efficiency of CHP Unit", objCalc.dblField362, "362")
                DrawString("   Space Heating from CHP", aCol(1), XFontStyle.Regular, 8, False)
                ' This is the same fuel input as in section 12b: 307a times 100 over 362. 362 must
                ' be non-zero.
                DrawString(RoundSAP(objCalc.dblField307a * 100 / objCalc.dblField362), aCol(2), CType(-1, XFontStyle), 8, False)
                ' Only the kWh cell is computed. 363PrimaryFactor and 363PrimaryEnergy are read
                ' from objCalc.
                DrawString(RoundSAP(objCalc.dblField363PrimaryFactor), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField363PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(363)", aCol(5), CType(-1, XFontStyle), 8, False)
                DrawString("       Less Credit Emissions for Electricity", aCol(1), CType(-1, XFontStyle), 8, False)
                ' For example, 307a = 4000, 361 = 25 and 362 = 50 give -2000 kWh.
                DrawString(RoundSAP(-objCalc.dblField307a * objCalc.dblField361 / objCalc.dblField362), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField364PrimaryFactor), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField364PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(364)", aCol(5), CType(-1, XFontStyle), 8, False)
                If IsWH_FromCommunityScheme(objData.HotWaterHeatingType) Then
                    DrawString("   Water Heated by CHP", aCol(1), CType(-1, XFontStyle), 8, False)
                    ' For example, 310a = 2500 and 362 = 50 give 5000 kWh.
                    DrawString(RoundSAP(objCalc.dblField310a * 100 / objCalc.dblField362), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField365PrimaryFactor), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField365PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(365)", aCol(5), CType(-1, XFontStyle), 8, False)
                    DrawString("       Less Credit Emissions for Electricity", aCol(1), CType(-1, XFontStyle), 8, False)
                    ' With 361 = 25, the credit on the same 2500 kWh is -1250 kWh.
                    DrawString(RoundSAP(-objCalc.dblField310a * objCalc.dblField361 / objCalc.dblField362), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField366PrimaryFactor), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField366PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(366)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If
                ' This blank line belongs to the CHP group, as in 12b.
                NewLine()
            End If
            ' These are the non-CHP sources in primary energy terms, following the CO2 rows. 367a
            ' is shown only when source 1 is not CHP.
            DrawStringY("Primary Energy for Other Space and Water Heating", aCol(1), XFontStyle.Underline, 8, False)
            ' The efficiency rows repeat those in 12b, with the same guards.
            If objData.CommunityHeatingSource1 <> HeatSource_CHP Then DrawValueC2("   Efficiency of " + objData.CommunityHeatingSource1, objCalc.dblField367a, "367a")
            If objData.CommunityHeatingSource2 <> "None" Then DrawValueC2("   Efficiency of " + objData.CommunityHeatingSource2, objCalc.dblField367b, "367b")
            If objData.CommunityHeatingSource3 <> "None" Then DrawValueC2("   Efficiency of " + objData.CommunityHeatingSource3, objCalc.dblField367c, "367c")
            If objData.CommunityHeatingSource4 <> "None" Then DrawValueC2("   Efficiency of " + objData.CommunityHeatingSource4, objCalc.dblField367d, "367d")
            If objData.CommunityHeatingSource5 <> "None" Then DrawValueC2("   Efficiency of " + objData.CommunityHeatingSource5, objCalc.dblField367e, "367e")

            If objData.CommunityHeatingSource1 <> HeatSource_CHP Then
                DrawString("   Primary Energy for " + objData.CommunityHeatingSource1, aCol(1), XFontStyle.Regular, 8, False)
                ' For example, 307a = 5000, 310a = 2000 and 367a = 70 give 10000 kWh. As in 12b,
                ' this row and the CHP water credit both use the 366 primary fields, and only one
                ' of them can print.
                DrawString(RoundSAP((objCalc.dblField307a + objCalc.dblField310a) * 100 / objCalc.dblField367a), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField366PrimaryFactor), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField366PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(366)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            If objData.CommunityHeatingSource2 <> "None" Then
                DrawString("   Primary Energy for " + objData.CommunityHeatingSource2, aCol(1), XFontStyle.Regular, 8, False)
                ' For example, 307b = 3000, 310b = 600 and 367b = 90 give 4000 kWh.
                DrawString(RoundSAP((objCalc.dblField307b + objCalc.dblField310b) * 100 / objCalc.dblField367b), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField368PrimaryFactor), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField368PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(368)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            If objData.CommunityHeatingSource3 <> "None" Then
                DrawString("   Primary Energy for " + objData.CommunityHeatingSource3, aCol(1), XFontStyle.Regular, 8, False)
                ' Source 3 maps to the 369 primary fields, source 4 to 370 and source 5 to 371, as
                ' in 12b.
                DrawString(RoundSAP((objCalc.dblField307c + objCalc.dblField310c) * 100 / objCalc.dblField367c), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField369PrimaryFactor), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField369PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(369)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            If objData.CommunityHeatingSource4 <> "None" Then
                DrawString("   Primary Energy for " + objData.CommunityHeatingSource4, aCol(1), XFontStyle.Regular, 8, False)
                DrawString(RoundSAP((objCalc.dblField307d + objCalc.dblField310d) * 100 / objCalc.dblField367d), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField370PrimaryFactor), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField370PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(370)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            If objData.CommunityHeatingSource5 <> "None" Then
                DrawString("   Primary Energy for " + objData.CommunityHeatingSource5, aCol(1), XFontStyle.Regular, 8, False)
                DrawString(RoundSAP((objCalc.dblField307e + objCalc.dblField310e) * 100 / objCalc.dblField367e), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField371PrimaryFactor), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField371PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(371)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If

            ' This is the hot-water-only scheme, with the same a/b or b/c slot split as in
            ' sections 9b and 12b.
            If Me.IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
                NewLine()
                DrawStringY("Community Water Heating", aCol(1), XFontStyle.Underline, 8, False)
                ' This uses the same slot split as 12b, with the _DHW primary factors and energies
                ' in place of the emission ones.
                If objData.DHWonlySource = HeatSource_CHP Then
                    DrawValueC2("    Electrical Efficiency of CHP Unit", objCalc.dblField361_DHW, "361")
                    DrawValueC2("    Heat Efficiency of CHP Unit", objCalc.dblField362_DHW, "362")
                    DrawString("    Water Heated by CHP", aCol(1), CType(-1, XFontStyle), 8, False)
                    ' For example, 310a_DHW = 1500 and 362_DHW = 60 give 2500 kWh.
                    DrawString(RoundSAP(objCalc.dblField310a_DHW * 100 / objCalc.dblField362_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField365PrimaryFactor_DHW), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField365PrimaryEnergy_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(365)", aCol(5), CType(-1, XFontStyle), 8, False)
                    DrawString("        Less Credit Emissions for Electricity", aCol(1), CType(-1, XFontStyle), 8, False)
                    ' With 361_DHW = 30, the credit on the same 1500 kWh is -750 kWh.
                    DrawString(RoundSAP(-objCalc.dblField310a_DHW * objCalc.dblField361_DHW / objCalc.dblField362_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField366PrimaryFactor_DHW), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField366PrimaryEnergy_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(366)", aCol(5), CType(-1, XFontStyle), 8, False)
                    If objData.DHWonlySource2 <> "None" Then
                        DrawValueC2("    Efficiency of " + objData.DHWonlySource2, objCalc.dblField367b_DHW, "367b")
                        DrawString("    Primary Energy for " + objData.DHWonlySource2, aCol(1), CType(-1, XFontStyle), 8, False)
                        ' For example, 310b_DHW = 1000 and 367b_DHW = 80 give 1250 kWh.
                        DrawString(RoundSAP(objCalc.dblField310b_DHW * 100 / objCalc.dblField367b_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                        DrawString(RoundSAP(objCalc.dblField368PrimaryFactor_DHW), aCol(3), CType(-1, XFontStyle), 8, False)
                        DrawString(RoundSAP(objCalc.dblField368PrimaryEnergy_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                        DrawStringYBlue("(368)", aCol(5), CType(-1, XFontStyle), 8, False)
                    End If
                Else
                    DrawValueC2("    Efficiency of " + objData.DHWonlySource, objCalc.dblField367b_DHW, "367b")
                    DrawString("    Primary Energy for " + objData.DHWonlySource, aCol(1), CType(-1, XFontStyle), 8, False)
                    ' The first non-CHP source uses slot b and the 368 primary fields, the same
                    ' ones a CHP scheme's second source uses.
                    DrawString(RoundSAP(objCalc.dblField310b_DHW * 100 / objCalc.dblField367b_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField368PrimaryFactor_DHW), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField368PrimaryEnergy_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(368)", aCol(5), CType(-1, XFontStyle), 8, False)
                    If objData.DHWonlySource2 <> "None" Then
                        DrawValueC2("    Efficiency of " + objData.DHWonlySource2, objCalc.dblField367c_DHW, "367c")
                        DrawString("    Primary Energy for " + objData.DHWonlySource2, aCol(1), CType(-1, XFontStyle), 8, False)
                        ' The second non-CHP source uses slot c, with 367c_DHW and the 369 primary
                        ' fields.
                        DrawString(RoundSAP(objCalc.dblField310c_DHW * 100 / objCalc.dblField367c_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                        DrawString(RoundSAP(objCalc.dblField369PrimaryFactor_DHW), aCol(3), CType(-1, XFontStyle), 8, False)
                        DrawString(RoundSAP(objCalc.dblField369PrimaryEnergy_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                        DrawStringYBlue("(369)", aCol(5), CType(-1, XFontStyle), 8, False)
                    End If
                End If
                ' The water distribution row uses 313_DHW with 372PrimaryFactor_DHW, tagged (372)
                ' like the space row after the blank line.
                DrawString("    Electrical Energy for Heat Distribution (Water)", aCol(1), XFontStyle.Regular, 8, False)
                DrawString(RoundSAP(objCalc.dblField313_DHW), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField372PrimaryFactor_DHW), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField372PrimaryEnergy_DHW), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(372)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If
            NewLine()

            ' The label choice matches 9b and 12b: "(Space)" only when water distribution has its
            ' own row above.
            If Me.IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
                DrawString("Electrical Energy for Heat Distribution (Space)", aCol(1), XFontStyle.Regular, 8, False)
            Else
                DrawString("Electrical Energy for Heat Distribution", aCol(1), XFontStyle.Regular, 8, False)
            End If
            DrawString(RoundSAP(objCalc.dblField313), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField372PrimaryFactor), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField372PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(372)", aCol(5), CType(-1, XFontStyle), 8, False)
            ' 373PrimaryEnergy is read from objCalc, not summed from the rows above.
            DrawValueC2("Total Primary Energy for Community Systems", objCalc.dblField373PrimaryEnergy, "373")
            If objData.SecondaryHeatingType <> "None" Then
                DrawString("Space Heating (Secondary)", aCol(1), XFontStyle.Regular, 8, False)
                DrawString(RoundSAP(objCalc.dblField309), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField374PrimaryFactor), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField374PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(374)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If
            ' Immersion and instantaneous heaters share one row, with the factor
            ' dblPrimaryEnergyElectricity.
            If IsWH_ElectricImmersion(objData.HotWaterHeatingType) Or IsWH_Instantaneous(objData.HotWaterHeatingType) Then
                DrawString("Water Heating By Immersion or Instantaneous Heater", aCol(1), XFontStyle.Regular, 8, False)
                DrawString(RoundSAP(objCalc.dblField312), aCol(2), CType(-1, XFontStyle), 8, False)
                ' dblPrimaryEnergyElectricity is also the factor for the pumps and fans and
                ' lighting rows below.
                DrawString(RoundSAP(objCalc.dblPrimaryEnergyElectricity), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField375PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(375)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If
            DrawValueC2("Total Primary Energy for Space and Water Heating", objCalc.dblField376PrimaryEnergy, "376")
            ' Cooling uses dblPrimaryEnergyCooling rather than the electricity factor.
            If objData.FixedAirConditioningPresent = True Then
                DrawString("Space Cooling", aCol(1), XFontStyle.Regular, 8, False)
                DrawString(RoundSAP(objCalc.dblField315), aCol(2), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblPrimaryEnergyCooling), aCol(3), CType(-1, XFontStyle), 8, False)
                DrawString(RoundSAP(objCalc.dblField377PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                DrawStringYBlue("(377)", aCol(5), CType(-1, XFontStyle), 8, False)
            End If
            ' As in 12b, the full 331 is used here, ventilation fans included.
            DrawString("Electricity for Pumps and Fans", aCol(1), XFontStyle.Regular, 8, False)
            DrawString(RoundSAP(objCalc.dblField331), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblPrimaryEnergyElectricity), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField378PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(378)", aCol(5), CType(-1, XFontStyle), 8, False)

            DrawString("Electricity for Lighting", aCol(1), XFontStyle.Regular, 8, False)
            DrawString(RoundSAP(objCalc.dblField332), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblPrimaryEnergyElectricity), aCol(3), CType(-1, XFontStyle), 8, False)
            DrawString(RoundSAP(objCalc.dblField379PrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(379)", aCol(5), CType(-1, XFontStyle), 8, False)
            NewLine()

            ' The generation rows use dblSavedPrimaryEnergyPV and dblSavedPrimaryEnergyMWT as
            ' factors, with their PrimaryEnergy results tagged 380a and 380b.
            If objData.PVPresent Or objData.PVPresent2 Or objData.MWT_Present = True Then
                DrawStringY("Energy Saving/Generation Technologies", intX, XFontStyle.Bold, 8, False)
                If objData.PVPresent Or objData.PVPresent2 = True Then
                    DrawString("PVs", aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(RoundSAP(objCalc.dblField333), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPrimaryEnergyPV), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField380PVPrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(380a)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If
                If objData.MWT_Present = True Then
                    DrawString("Wind Turbines", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField334), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPrimaryEnergyMWT), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField380MWTPrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(380b)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If
                NewLine()
            End If

            ' These are the special features in primary energy terms, using the PrimaryEnergy
            ' variants of 381x and 382x with the same suffix letters.
            If objData.HEPresent Or objData.NTPresent Or objData.NTPresent2 Or objData.NTPresent3 Or objData.NTPresent4 Or objData.NTPresent5 Or objData.NTPresent6 = True Then
                DrawStringY("Special Features", aCol(1), XFontStyle.Bold, 8, False)
                If objData.HEPresent = True Then
                    DrawString("Hydro-Electric Generators", aCol(1), XFontStyle.Regular, 8, False)
                    DrawString(RoundSAP(objCalc.dblField336a), aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPrimaryEnergyHE), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField381aPrimaryEnergy), aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawStringYBlue("(381a)", aCol(5), CType(-1, XFontStyle), 8, False)
                End If

                ' Technology 1 uses the saved and used primary energy factors with
                ' 381bPrimaryEnergy and 382bPrimaryEnergy. The other five blocks follow with their
                ' own suffixes.
                If objData.NTPresent = True Then
                    DrawStringY(objData.NTDescription, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField336b) & "  (336b)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPrimaryEnergyNT), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField381bPrimaryEnergy) & "  (381b)", aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField337b) & "  (337b)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblUsedPrimaryEnergyNT), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField382bPrimaryEnergy) & "  (382b)", aCol(4), CType(-1, XFontStyle), 8, False)
                End If

                If objData.NTPresent2 = True Then
                    DrawStringY(objData.NTDescription2, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField336c) & "  (336c)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPrimaryEnergyNT2), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField381cPrimaryEnergy) & "  (381c)", aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField337c) & "  (337c)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblUsedPrimaryEnergyNT2), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField382cPrimaryEnergy) & "  (382c)", aCol(4), CType(-1, XFontStyle), 8, False)
                End If

                If objData.NTPresent3 = True Then
                    DrawStringY(objData.NTDescription3, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField336d) & "  (336d)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPrimaryEnergyNT3), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField381dPrimaryEnergy) & "  (381d)", aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField337d) & "  (337d)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblUsedPrimaryEnergyNT3), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField382dPrimaryEnergy) & "  (382d)", aCol(4), CType(-1, XFontStyle), 8, False)
                End If

                If objData.NTPresent4 = True Then
                    DrawStringY(objData.NTDescription4, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField336e) & "  (336e)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPrimaryEnergyNT4), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField381ePrimaryEnergy) & "  (381e)", aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField337e) & "  (337e)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblUsedPrimaryEnergyNT4), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField382ePrimaryEnergy) & "  (382e)", aCol(4), CType(-1, XFontStyle), 8, False)
                End If

                If objData.NTPresent5 = True Then
                    DrawStringY(objData.NTDescription5, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField336f) & "  (336f)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPrimaryEnergyNT5), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField381fPrimaryEnergy) & "  (381f)", aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField337f) & "  (337f)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblUsedPrimaryEnergyNT5), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField382fPrimaryEnergy) & "  (382f)", aCol(4), CType(-1, XFontStyle), 8, False)
                End If

                If objData.NTPresent6 = True Then
                    DrawStringY(objData.NTDescription6, aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Saved or Generated", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField336g) & "  (336g)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblSavedPrimaryEnergyNT6), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField381gPrimaryEnergy) & "  (381g)", aCol(4), CType(-1, XFontStyle), 8, False)
                    DrawString("   Energy Used", aCol(1), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblField337g) & "  (337g)", aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawString(RoundSAP(objCalc.dblUsedPrimaryEnergyNT6), aCol(3), CType(-1, XFontStyle), 8, False)
                    DrawStringY(RoundSAP(objCalc.dblField382gPrimaryEnergy) & "  (382g)", aCol(4), CType(-1, XFontStyle), 8, False)
                End If
                NewLine()
            End If

            ' Closing primary energy totals, per year and per m².
            DrawStringRed("Primary Energy kWh/Year", aCol(1), XFontStyle.Bold, 8, False)
            ' The annual total is tagged (383) and the per-m² figure (384), the same references as
            ' the CO2 totals in 12b. Both are read from PrimaryEnergy and PrimaryEnergyM2 with no
            ' further arithmetic here.
            DrawStringRed(RoundSAP(objCalc.PrimaryEnergy), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(383)", aCol(3), CType(-1, XFontStyle), 8, False)

            DrawStringRed("Primary Energy kWh/m²/Year", aCol(1), CType(-1, XFontStyle), 8, False)
            DrawStringRed(RoundSAP(objCalc.PrimaryEnergyM2), aCol(2), CType(-1, XFontStyle), 8, False)
            DrawStringYBlue("(384)", aCol(3), CType(-1, XFontStyle), 8, False)
        End If
    End Sub

End Class
