' Renders the SAP worksheet results for sections 1 to 8 onto a PdfSharp document, reading inputs
' from SAP2009Data and computed values from SAP2009Calc. All drawing goes through state shared by
' the partial class: objDoc, objPage, objGFX, objFont, objXPen and the position fields intX, intX2
' and intY. Rows, separators and headings move intY down the page, so the order of the steps below
' is the order of the printed worksheet and must be kept. Each numbered section adds a PDF
' bookmark after its heading. After section 8 the output type picks the ending: RHI prints rounded
' demands, FEE prints item (109), and other types start a new page and hand on to the individual
' or community heating routines. Option Compare Text makes the string comparisons and the Select
' Case in this file case-insensitive.
Option Compare Text

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

#Region "SheetSAP"

    ''' <summary>
    ''' Writes the whole worksheet body in one pass. objCalc must already hold the results, because
    ''' nothing is computed here except the chimney and flue totals. The intOutputType argument
    ''' chooses which tail sections follow section 8.
    ''' </summary>
    Private Sub SaveCalculations( _
        ByVal intOutputType As sapOutputType, _
        ByVal objData As SAP2009Data, _
        ByRef objCalc As SAP2009Calc)

        DrawSectionHeading("1. Overall Dwelling Dimensions")
        ' The third argument opens the bookmark expanded. It is added after the heading is drawn,
        ' so it points at whatever page objPage refers to at that moment.
        objDoc.Outlines.Add("1. Overall Dwelling Dimensions", objPage, True)

        ' Header row: the first cell carries XFontStyle.Bold and the row ends with DrawStringY in
        ' the last column. Each table row in this method follows this DrawString...DrawStringY
        ' pattern.
        DrawString("Floor Name", aCol(1), XFontStyle.Bold)
        DrawString("Area (m²)", aCol(2))
        DrawString("Height (m)", aCol(3))
        DrawStringY("Volume (m³)", aCol(4))

        ' objFont is replaced with an 8-point regular font so the body rows do not keep the bold
        ' style set for the header row.
        objFont = New XFont(strFontName, 8, XFontStyle.Regular)
        ' The loop is bounded by aField1, so aFieldFloorName, aField2 and aField3 must be at least
        ' as long. An empty aField1 prints no floor rows, but the totals (4) and (5) are still
        ' drawn.
        For i = 0 To objCalc.aField1.Length - 1
            DrawString(objCalc.aFieldFloorName(i), aCol(1))
            DrawString(objCalc.aField1(i), aCol(2))
            DrawString(objCalc.aField2(i), aCol(3))
            DrawStringY(objCalc.aField3(i), aCol(4))
        Next

        DrawValueC2("Total Floor Area (TFA)", objCalc.dblField4, "4")
        DrawValueC4("Dwelling Volume", objCalc.dblField5, "5")

        NewLine()

        DrawSectionHeading("2. Ventilation Rate")
        objDoc.Outlines.Add("2. Ventilation Rate", objPage, True)

        DrawString("Main", aCol(2), XFontStyle.Bold)
        DrawString("Secondary", aCol(3))
        DrawString(TB_SOURCE_OTHER, aCol(4))
        DrawString("Total", aCol(5))
        DrawStringY("m³ per hour", aCol(6))

        DrawString("Heating", aCol(2), XFontStyle.Bold)
        DrawStringY("Heating", aCol(3))

        DrawString("Number of Chimneys", aCol(1), XFontStyle.Regular)
        DrawString(objData.NoOfChimneysMH, aCol(2))
        DrawString(objData.NoOfChimneysSH, aCol(3))
        DrawString(objData.NoOfChimneysOther, aCol(4))
        ' The Total column is worked out here from the three per-heating-source counts, while
        ' column 6 shows the ventilation figure already computed in objCalc (6a).
        DrawString(objData.NoOfChimneysMH + objData.NoOfChimneysSH + objData.NoOfChimneysOther, aCol(5))
        DrawString(objCalc.intField6a, aCol(6))
        DrawStringYBlue("(6a)", aCol(7))

        DrawString("Number of Open Flues", aCol(1))
        DrawString(objData.NoOfFluesMH, aCol(2))
        DrawString(objData.NoOfFluesSH, aCol(3))
        DrawString(objData.NoOfFluesOther, aCol(4))
        DrawString(objData.NoOfFluesMH + objData.NoOfFluesSH + objData.NoOfFluesOther, aCol(5))
        DrawString(objCalc.intField6b, aCol(6))
        DrawStringYBlue("(6b)", aCol(7))

        DrawString("Number of Intermittent Fans", aCol(1))
        DrawString(objData.NoOfFans, aCol(5))
        DrawString(objCalc.intField7a, aCol(6))
        DrawStringYBlue("(7a)", aCol(7))

        DrawString("Number of Passive Vents", aCol(1))
        DrawString(objData.NoOfVents, aCol(5))
        DrawString(objCalc.intField7b, aCol(6))
        DrawStringYBlue("(7b)", aCol(7))

        DrawString("Number of Flueless Gas Fires", aCol(1))
        DrawString(objData.NoOfGasFires, aCol(5))
        DrawString(objCalc.intField7c, aCol(6))
        DrawStringYBlue("(7c)", aCol(7))

        DrawString("Infiltration Due to Chimneys, Flues, Fans, PSVs (ach)", aCol(1))
        ' Only the display value is passed through RoundSAP. objCalc.dblField8 itself is left as
        ' it is.
        DrawString(RoundSAP(objCalc.dblField8), aCol(6))
        DrawStringYBlue("(8)", aCol(7))

        DrawString("Pressure Test Type", aCol(1))
        DrawStringY(objData.PressureTestType, aCol(2))

        ' With a pressure test, only the q50 result (17) is shown. Without one, the itemised
        ' structural estimate (9) to (16) is printed instead. Because of Option Compare Text, a
        ' test type that differs from PRESSURE_TEST_NONE only in letter case still counts as no
        ' test.
        If objData.PressureTestType <> PRESSURE_TEST_NONE Then
            DrawString("Pressure Test Value (q50)", aCol(1))
            DrawString(objCalc.dblField17, aCol(6))
            DrawStringYBlue("(17)", aCol(7))
        Else
            DrawValueC2("Number of Storeys", objCalc.intField9, "9")
            DrawValueC2("Additional Infiltration", objCalc.dblField10, "10")
            DrawValueC2("Structural Infiltration", objCalc.dblField11, "11")
            DrawValueC2("Suspended Wooden Floor", objCalc.dblField12, "12")
            DrawValueC2("Draught Lobby", objCalc.dblField13, "13")
            DrawValueC2("Percent Draught Stripped", objCalc.intField14, "14")
            DrawValueC2("Window Infiltration", objCalc.dblField15, "15")
            DrawValueC2("Infiltration Rate", objCalc.dblField16, "16")
        End If

        ' Items (18) to (21) are printed on both branches above.
        DrawValueC6("Infiltration Rate", RoundSAP(objCalc.dblField18), "18")
        DrawValueC2("Number of Sheltered Sides", objCalc.dblField19, "19")
        DrawValueC2("Shelter Factor", objCalc.dblField20, "20")
        DrawValueC6("Infiltration Rate Incorporating Shelter Factor", objCalc.dblField21, "21")

        DrawMonthlyHeadings(True)

        ' These three rows pass an annual or average value as the fourth argument. Effective air
        ' change rate (25) further down omits it.
        DrawMonthlyValues("Wind Speed", objCalc.aField22, "22", objCalc.dblField22)
        DrawMonthlyValues("Wind Factor", objCalc.aField22a, "22a", objCalc.dblField22a)
        DrawMonthlyValues("Adjusted Infiltration Rate", objCalc.aField22b, "22b", objCalc.dblField22b)

        DrawString("Ventilation Type", aCol(1))
        DrawStringY(objData.VentilationType, aCol(2))

        ' The two checks are independent: the MEV extract rate (23b) and the MVHR efficiency (23c)
        ' are each drawn whenever its own test holds.
        If IsMEV(objData.VentilationType) Then DrawValueC6("Air Change Rate Through System", objCalc.dblField23b, "23b")
        If IsMVHR(objData.VentilationType) Then DrawValueC6("MVHR Efficiency (%)", objCalc.dblField23c, "23c")

        DrawMonthlyValues("Effective Air Change Rate", objCalc.aField25, "25")

        NewLine()

        DrawSectionHeading("3. Heat Losses and Heat Loss Parameter")
        objDoc.Outlines.Add("3. Heat Losses and Heat Loss Parameter", objPage, True)

        DrawString("Element Name", aCol(1), XFontStyle.Bold)

        DrawString("Gross", aCol(2))
        DrawString("Openings", aCol(3))
        DrawString("Net", aCol(4))
        DrawString("U-Value", aCol(5))
        DrawString("A x U", aCol(6))
        DrawString("k-Value", aCol(7))
        DrawStringY("A x K", aCol(8))

        DrawString("Area (m²)", aCol(2))
        DrawString("(m²)", aCol(3))
        DrawString("Area (m²)", aCol(4))
        DrawString("(W/m²K)", aCol(5))
        DrawString("(W/K)", aCol(6))
        DrawString("(kJ/m²K)", aCol(7))
        DrawStringY("(kJ/K)", aCol(8))

        objFont = New XFont(strFontName, 8, XFontStyle.Regular)
        ' One row per fabric element. All aField26 arrays are read at the same index, so they must
        ' be at least as long as aField26ElementName.
        For i = 0 To objCalc.aField26ElementName.Length - 1
            DrawString(objCalc.aField26ElementName(i), aCol(1))
            ' Zero or negative gross, openings, U, AU, k and AK values are left blank. Net area
            ' and the bracketed reference are always drawn, so every element still gets a full
            ' row.
            If objCalc.aField26AreaGross(i) > 0 Then DrawString(objCalc.aField26AreaGross(i), aCol(2))
            If objCalc.aField26AreaOpenings(i) > 0 Then DrawString(objCalc.aField26AreaOpenings(i), aCol(3))
            DrawString(objCalc.aField26AreaNet(i), aCol(4))
            If objCalc.aField26UValue(i) > 0 Then DrawString(RoundSAP(objCalc.aField26UValue(i)), aCol(5))
            If objCalc.aField26AU(i) > 0 Then DrawString(RoundSAP(objCalc.aField26AU(i)), aCol(6))
            If objCalc.aField26KValue(i) > 0 Then DrawString(RoundSAP(objCalc.aField26KValue(i)), aCol(7))
            If objCalc.aField26AK(i) > 0 Then DrawString(RoundSAP(objCalc.aField26AK(i)), aCol(8))
            ' The worksheet reference is built per element. For example, an element whose field
            ' number is 29a prints as "(29a)".
            DrawStringYBlue("(" & objCalc.aField26SAPFieldNumber(i) & ")", aCol(9))
        Next

        DrawValueC2("Total Area of External Elements (m²)", objCalc.dblField31, "31")
        DrawValueC2("Fabric Heat Loss (W/K)", objCalc.dblField33, "33")
        DrawValueC2("Heat Capacity (Cm)", objCalc.dblField34, "34")
        DrawValueC2("Thermal Mass Parameter (TMP)", objCalc.dblField35, "35")
        DrawValueC2("Thermal Bridges", objCalc.dblField36, "36")
        DrawValueC2("Total Fabric Heat Loss", objCalc.dblField37, "37")

        ' "Average" is passed to the heading, and (39) and (40) supply a fourth value for that
        ' column. (38) and (41) do not.
        DrawMonthlyHeadings(True, "Average")

        DrawMonthlyValues("Ventilation Heat Loss", objCalc.aField38, "38")
        DrawMonthlyValues("Heat Transfer Coefficient (W/K)", objCalc.aField39, "39", objCalc.dblField39)
        DrawMonthlyValues("Heat Loss Parameter (HLP)", objCalc.aField40, "40", objCalc.dblField40)
        ' Days per month are printed through the integer variant of the monthly row helper.
        DrawMonthlyValuesInt("Number of Days in Month", objCalc.aField41, "41", 0)

        NewLine()

        ' The plant block is printed only for heat pump or micro-cogeneration package efficiency
        ' sources, and never for the FEE output type.
        If intType <> sapOutputType.sapOutputType_FEE And IsBoilerEfficiencySourcePackage(objData.BoilerSelect) Then

            ' The duration code is turned into readable text. A code matching no Case leaves
            ' strHeatingDuration with whatever value it held before, because it is not reset here.
            ' With Option Compare Text, "v" also matches "V".
            Select Case objCalc.strHeatingDuration
                Case "24"
                    strHeatingDuration = "24 hours per day"

                Case "16"
                    strHeatingDuration = "16 hours per day"

                Case "11"
                    strHeatingDuration = "9 hours during week days, 24 hours during weekend days"

                Case "V"
                    strHeatingDuration = "Variable"
            End Select

            ' Any package source other than BOILER_SOURCE_DATABASE_HEAT_PUMP is labelled
            ' Micro-Cogeneration.
            If objData.BoilerSelect = BOILER_SOURCE_DATABASE_HEAT_PUMP Then
                DrawStringY("Heat Pump", aCol(1), XFontStyle.Bold)
            Else
                DrawStringY("Micro-Cogeneration", aCol(1), XFontStyle.Bold)
            End If
            DrawValueC2("Design Heat Loss (W)", objCalc.dblDesignHeatLoss)
            DrawValueC2("Plant Size Ratio", objCalc.dblPSR)
            DrawStringC2("Service Provision", objCalc.strServiceProvision)
            DrawStringC2("DHW Vessel", objCalc.strHWVessel)
            DrawStringC2("Heating Duration", strHeatingDuration)
            ' Running hours appear only for heat pumps with a positive dblHhp. Math.Round with no
            ' mode rounds halves to even, so 2500.5 prints as 2500 and 2501.5 prints as 2502.
            If objData.BoilerSelect = BOILER_SOURCE_DATABASE_HEAT_PUMP And objCalc.dblHhp > 0 Then DrawValueC2("Running Hours per Year", Math.Round(objCalc.dblHhp, 0))
            DrawValueC2("Space Heating Efficiency", objCalc.dblField206)
            NewLine()
        End If

        DrawSectionHeading("4. Water Heating Energy Requirement")
        objDoc.Outlines.Add("4. Water Heating Energy Requirement", objPage, True)

        DrawValueC2("Assumed Occupancy", objCalc.dblField42, "42")
        DrawValueC2("Average Hot Water Usage (litres/day)", objCalc.dblField43, "43")

        DrawMonthlyHeadings(True)

        DrawMonthlyValues("Hot Water Usage (Monthly)", objCalc.aField44, "44", objCalc.dblField44)
        DrawMonthlyValues("Energy Content (Monthly)", objCalc.aField45, "45", objCalc.dblField45)
        ' Monthly distribution loss (46) is omitted when aSum of the array is not positive.
        If aSum(objCalc.aField46) > 0 Then DrawMonthlyValues("Distribution Loss (Monthly)", objCalc.aField46, "46")

        ' The storage-loss block depends on the annual loss (55). When it is zero, none of (47) to
        ' (57) is printed.
        If objCalc.dblField55 > 0 Then

            ' The manufacturer-loss route (47)-(49) is taken when the loss is flagged as known or
            ' when (47) already holds a positive factor. Otherwise the cylinder-volume route
            ' (50)-(54) is shown.
            If objData.HotWaterStorageLossKnown Or objCalc.dblField47 > 0 Then

                DrawValueC2("Hot Water Storage Loss Factor", objCalc.dblField47, "47")
                DrawValueC2("Temperature Factor", objCalc.dblField48, "48")
                DrawValueC2("Energy Lost from Water Storage (kWh/day)", objCalc.dblField49, "49")
            Else
                DrawValueC2("Cylinder Volume (litres)", objCalc.dblField50, "50")
                DrawValueC2("Hot Water Storage Loss Factor", objCalc.dblField51, "51")
                DrawValueC2("Volume Factor", objCalc.dblField52, "52")
                DrawValueC2("Temperature Factor", objCalc.dblField53, "53")
                DrawValueC2("Energy Lost from Water Storage (kWh/day)", objCalc.dblField54, "54")
            End If

            DrawValueC2("Hot Water Storage Loss (Annual)", objCalc.dblField55, "55")

            DrawMonthlyHeadings()

            DrawMonthlyValues("Hot Water Storage Loss (Monthly)", objCalc.aField57, "57")
        End If

        ' With a summer immersion heater, (58) is split into winter and summer annual equivalents.
        ' The summer line is always drawn, but the winter line is drawn only when positive.
        If objData.SummerImmersionPresent Then
            If objCalc.dblField58 > 0 Then DrawValueC2("Primary Circuit Loss (Winter) - Annual Equivalent", objCalc.dblField58, "58")
            DrawValueC2("Primary Circuit Loss (Summer) - Annual Equivalent", objCalc.dblField58Summer, "58")
        Else
            If objCalc.dblField58 > 0 Then DrawValueC2("Primary Circuit Loss (Annual)", objCalc.dblField58, "58")
        End If

        ' The primary circuit loss factor, (59) and (61) are each drawn only when their aSum is
        ' positive. The factor row has no worksheet reference.
        If aSum(objCalc.aPrimaryCircuitLossFactor) > 0 Then DrawMonthlyValues("Primary Circuit Loss Factor (Monthly)", objCalc.aPrimaryCircuitLossFactor)
        If aSum(objCalc.aField59) > 0 Then DrawMonthlyValues("Primary Circuit Loss (Monthly)", objCalc.aField59, "59")
        If aSum(objCalc.aField61) > 0 Then DrawMonthlyValues("Combi Loss (Monthly)", objCalc.aField61, "61")

        DrawMonthlyValues("Total Heat Required (Monthly)", objCalc.aField62, "62")

        ' The waste water heat recovery savings are labelled with the appendix reference G10
        ' rather than a main worksheet number.
        If objData.WWHRSPresent1 Then DrawMonthlyValues("Waste Water Heat Recovery (Monthly)", objCalc.aWWHRSsavings, "G10")

        If objData.SolarHeatingPresent Then
            ' A thin gainsboro rule sets the solar block apart. intY then moves down by 10 / 3,
            ' which is floating-point division giving about 3.33.
            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
            intY = intY + 10 / 3

            ' The underlined sub-heading is drawn with the font left from earlier rows, so objFont
            ' is reset to regular 8-point afterwards for the H-lines.
            DrawStringY("Solar DHW Input", intX, XFontStyle.Underline)

            objFont = New XFont(strFontName, 8, XFontStyle.Regular)

            ' The leading spaces indent the appendix H lines under the sub-heading. Each value is
            ' printed exactly as held in objCalc.
            DrawValueC2("   Solar Collector Aperture Area (m²)", objCalc.dblH1, "H1")
            DrawValueC2("   Zero-Loss Collector Efficiency", objCalc.dblH2, "H2")
            DrawValueC2("   Collector Heat Loss Coefficient", objCalc.dblH3, "H3")
            DrawValueC2("   Collector Performance Ratio", objCalc.dblH4, "H4")
            DrawValueC2("   Annual Solar Radiation per m²", objCalc.dblH5, "H5")
            DrawValueC2("   Overshading Factor", objCalc.dblH6, "H6")
            DrawValueC2("   Solar Energy Available", objCalc.dblH7, "H7")
            DrawValueC2("   Solar-to-Load Ratio", objCalc.dblH8, "H8")
            DrawValueC2("   Solar Utilisation Factor", objCalc.dblH9, "H9")
            DrawValueC2("   Collector Performance Factor", objCalc.dblH10, "H10")
            DrawValueC2("   Dedicated Solar Storage Volume (litres)", objCalc.dblH11, "H11")
            DrawValueC2("   Total Volume of Cylinder (litres)", objCalc.dblH12, "H12")
            DrawValueC2("   Effective Solar Volume", objCalc.dblH13, "H13")
            DrawValueC2("   Daily Hot Water Demand", objCalc.dblH14, "H14")
            DrawValueC2("   Volume Ratio", objCalc.dblH15, "H15")
            DrawValueC2("   Solar Storage Volume Factor", objCalc.dblH16, "H16")
            DrawValueC2("   Solar DHW Input (Annual)", objCalc.dblH17, "H17")
            DrawMonthlyValues("Solar DHW Input (Monthly)", objCalc.aField63, "63")

            ' A closing rule mirrors the opening one, so the block is framed top and bottom.
            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
            intY = intY + 10 / 3
        End If

        ' Flue gas heat recovery savings are shown if either heating system has FGHRS.
        If objData.FGHRSPresent1 Or objData.FGHRSPresent2 Then DrawMonthlyValues("Flue Gas Heat Recovery (Monthly)", objCalc.aFGHRSsavings, "G6")

        ' The full appendix G solar worksheet (G1 to G13 plus monthly 63b) is printed only for the
        ' first system's PV-assisted FGHRS. The second system's flag at the end of this section
        ' prints only the monthly 63b row.
        If objData.FGHRSPVPresent1 Then
            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
            intY = intY + 10 / 3

            DrawStringY("FGHRS Solar Input", intX, XFontStyle.Underline)

            objFont = New XFont(strFontName, 8, XFontStyle.Regular)

            DrawValueC2("   Peak Power of PV Array", objCalc.dblG1a, "G1")
            DrawValueC2("   Annual Solar Radiation per m²", objCalc.dblG2a, "G2")
            DrawValueC2("   Overshading Factor", objCalc.dblG3a, "G3")
            DrawValueC2("   Cable Loss", objCalc.dblG4a, "G4")
            DrawValueC2("   Solar Energy Available", objCalc.dblG5a, "G5")
            DrawValueC2("   Solar-to-Load Ratio", objCalc.dblG6a, "G6")
            DrawValueC2("   Solar Utilisation Factor", objCalc.dblG7a, "G7")
            DrawValueC2("   Volume of Store (litres)", objCalc.dblG8a, "G8")
            DrawValueC2("   Effective Solar Volume", objCalc.dblG9a, "G9")
            DrawValueC2("   Daily Hot Water Demand", objCalc.dblG10a, "G10")
            DrawValueC2("   Volume Ratio", objCalc.dblG11a, "G11")
            DrawValueC2("   Solar Storage Volume Factor", objCalc.dblG12a, "G12")
            DrawValueC2("   Solar Input (Annual)", objCalc.dblG13a, "G13")

            DrawMonthlyValues("FGHRS Solar Input (Monthly)", objCalc.aField63b, "63b")

            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
            intY = intY + 10 / 3
        End If

        If objData.FGHRSPVPresent2 Then DrawMonthlyValues("FGHRS Solar DHW Input (Monthly)", objCalc.aField63b, "63b")

        ' With a summer immersion heater, water heater output (64) is printed as separate winter
        ' and summer rows without an annual total. Otherwise it is a single row with dblField64 as
        ' its total.
        If objData.SummerImmersionPresent Then
            DrawMonthlyValues("Output from Water Heater (Monthly)", objCalc.aField64Winter, "64")
            DrawMonthlyValues("Output from Immersion Heater (Monthly)", objCalc.aField64Summer, "64")
        Else
            DrawMonthlyValues("Output from Water Heater (Monthly)", objCalc.aField64, "64", objCalc.dblField64)
        End If
        DrawMonthlyValues("Heat Gains from Water Heating (Monthly)", objCalc.aField65, "65")

        NewLine()

        DrawSectionHeading("5. Internal Gains (Watts)")
        objDoc.Outlines.Add("5. Internal Gains (Watts)", objPage, True)

        DrawMonthlyHeadings()

        DrawMonthlyValues("Metabolic", objCalc.aField66, "66")
        DrawMonthlyValues("Lighting", objCalc.aField67, "67")
        DrawMonthlyValues("Appliances", objCalc.aField68, "68")
        DrawMonthlyValues("Cooking", objCalc.aField69, "69")
        DrawMonthlyValues("Pumps and Fans", objCalc.aField70, "70")
        DrawMonthlyValues("Losses", objCalc.aField71, "71")
        DrawMonthlyValues("Water Heating", objCalc.aField72, "72")
        DrawMonthlyValues("Total Internal Gains", objCalc.aField73, "73")

        ' Lighting detail follows the gains table. Rows L1 to L6 are single values and L7 is
        ' monthly, each tagged with its own short reference instead of a worksheet number.
        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
        intY = intY + 10 / 3

        DrawStringY("Lighting Gains", intX, XFontStyle.Underline)

        ' The font is reset again after the underlined sub-heading, for the same reason as in the
        ' solar block.
        objFont = New XFont(strFontName, 8, XFontStyle.Regular)

        DrawValueC2("L1", objCalc.dblLightingEB, "EB")
        DrawValueC2("L2", objCalc.dblLightingC1, "C1")
        DrawValueC2("L3/L4", objCalc.dblLightingC2, "C2")
        DrawValueC2("L5", objCalc.dblLightingGL, "GL")
        DrawValueC2("L6", objCalc.dblLightingEL, "EL")
        DrawMonthlyValues("L7", objCalc.aEL, "EL")

        NewLine()

        DrawSectionHeading("6. Solar Gains")
        objDoc.Outlines.Add("6. Solar Gains", objPage, True)

        DrawString("Opening Name", aCol(1), XFontStyle.Bold)

        DrawString("Orientation", aCol(2))
        DrawString("Month", aCol(3))
        DrawString("Access", aCol(4))
        DrawString("Area (m²)", aCol(5))
        DrawString("Solar", aCol(6))
        DrawString("g-Value", aCol(7))
        DrawString("Frame", aCol(8))
        DrawStringY("Gains (W)", aCol(9))

        DrawString("Factor", aCol(4))
        DrawString("Flux", aCol(6))
        DrawStringY("Factor", aCol(8))

        objFont = New XFont(strFontName, 8, XFontStyle.Regular)
        ' One block per opening. Rules are drawn between openings but not before the first, so the
        ' header row sits directly above opening 0.
        For i = 0 To objCalc.aField74Name.Length - 1

            If i > 0 Then
                objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
                objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
                intY = intY + 10 / 3
            End If

            ' The orientation code is looked up as a display name. The two 30-degree wordings are
            ' shortened to North and Not North, and any other name is printed unchanged.
            strOrientation = GetNameFrom_SAPTable("Orientation", objCalc.aField74OrientationCode(i))

            If strOrientation = "Inside 30 Degrees of North" Then
                strOrientation = "North"
            ElseIf strOrientation = "Outside 30 Degrees of North" Then
                strOrientation = "Not North"
            End If

            DrawString(objCalc.aField74Name(i), aCol(1))
            DrawString(strOrientation, aCol(2))

            ' The month count comes from the second dimension of aField74, so aField74Flux must be
            ' at least as wide. MonthName(intMonth + 1, True) turns index 0 into the abbreviated
            ' name of month 1.
            For intMonth = 0 To objCalc.aField74.GetUpperBound(1)
                DrawString(MonthName(intMonth + 1, True), aCol(3))
                ' Access factor, area, g-value and frame factor are constant for an opening, so
                ' they are printed only on its first month row. Flux and gains are printed for
                ' every month.
                If intMonth = 0 Then
                    DrawString(RoundSAP(objCalc.aField74Factor(i)), aCol(4))
                    DrawString(RoundSAP(objCalc.aField74Area(i)), aCol(5))
                End If
                DrawString(RoundSAP(objCalc.aField74Flux(i, intMonth)), aCol(6))
                If intMonth = 0 Then
                    DrawString(RoundSAP(objCalc.aField74G(i)), aCol(7))
                    DrawString(RoundSAP(objCalc.aField74FF(i)), aCol(8))
                End If
                DrawStringY(RoundSAP(objCalc.aField74(i, intMonth)), aCol(9))
            Next
        Next

        DrawMonthlyHeadings()

        ' The monthly totals come after all opening blocks, under fresh month headings.
        DrawMonthlyValues("Solar Gains (Monthly)", objCalc.aField83, "83")
        DrawMonthlyValues("Total Gains (Monthly)", objCalc.aField84, "84")

        NewLine()

        DrawSectionHeading("7. Mean Internal Temperature (Heating Season)")
        objDoc.Outlines.Add("7. Mean Internal Temperature (Heating Season)", objPage, True)

        DrawValueC2("Temperature During Heating Periods (Living Area)", objCalc.dblField85, "85")

        DrawMonthlyHeadings()

        ' The U1, U2 and T rows for weekdays and weekends have no worksheet reference.
        DrawMonthlyValues("Utilisation Factor (Living Area)", objCalc.aField86, "86")
        DrawMonthlyValues("U1 weekday", objCalc.aU1weekDay1)
        DrawMonthlyValues("U2 weekday", objCalc.aU2weekDay1)
        DrawMonthlyValues("Tweekday", objCalc.aTweekDay1)
        DrawMonthlyValues("U1 weekend", objCalc.aU1weekEnd1)
        DrawMonthlyValues("U2 weekend", objCalc.aU2weekEnd1)
        DrawMonthlyValues("Tweekend", objCalc.aTweekEnd1)

        ' The hour-substitution rows are shown only for package efficiency sources, the same test
        ' as the plant block.
        If IsBoilerEfficiencySourcePackage(objData.BoilerSelect) Then
            DrawMonthlyValues("24 hours instead of 16", objCalc.a24_16)
            DrawMonthlyValues("24 hours instead of 9", objCalc.a24_9)
            DrawMonthlyValues("16 hours instead of 9", objCalc.a16_9)
        End If

        DrawMonthlyValues("Mean Internal Temperature (Living Area)", objCalc.aField87, "87")

        ' And binds tighter than Or in Visual Basic, so this reads as not separate, or separate
        ' with both (90a) and (90b) zero for January. Neither operator short-circuits, so
        ' aField90a and aField90b must have an element 0 even when the systems are not separate.
        ' For example, separate systems with aField90a(0) = 18.5 take the Else branch and show the
        ' MH1 and MH2 detail.
        If objData.NoOfHeatingSystems <> HeatingSystem_Separate _
            Or objData.NoOfHeatingSystems = HeatingSystem_Separate And objCalc.aField90a(0) = 0 And objCalc.aField90b(0) = 0 Then
            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
            intY = intY + 10 / 3

            DrawMonthlyValues("Temp During Heating Periods (Rest of Dwelling)", objCalc.aField88, "88")
            DrawMonthlyValues("Utilisation Factor (Rest of Dwelling)", objCalc.aField89, "89")
        Else
            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
            intY = intY + 10 / 3

            ' The MH1 and MH2 blocks reuse the plain (88) and (89) arrays for MH1 but relabel them
            ' 88a and 89a. MH2 uses its own b arrays.
            DrawMonthlyValues("Temp During Heating Periods (Rest of Dwelling MH1)", objCalc.aField88, "88a")
            DrawMonthlyValues("Utilisation Factor (Rest of Dwelling MH1)", objCalc.aField89, "89a")

            DrawMonthlyValues("U1 weekday", objCalc.aU1weekDay1R1)
            DrawMonthlyValues("U2 weekday", objCalc.aU2weekDay1R1)
            DrawMonthlyValues("Tweekday", objCalc.aTweekDay1R1)
            DrawMonthlyValues("U1 weekend", objCalc.aU1weekEnd1R1)
            DrawMonthlyValues("U2 weekend", objCalc.aU2weekEnd1R1)
            DrawMonthlyValues("Tweekend", objCalc.aTweekEnd1R1)

            DrawMonthlyValues("Mean Internal Temperature (Rest of Dwelling MH1)", objCalc.aField90a, "90a")

            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
            intY = intY + 10 / 3

            DrawMonthlyValues("Temp During Heating Periods (Rest of Dwelling MH2)", objCalc.aField88b, "88b")
            DrawMonthlyValues("Utilisation Factor (Rest of Dwelling MH2)", objCalc.aField89b, "89b")

            DrawMonthlyValues("U1 weekday", objCalc.aU1weekDay1R2)
            DrawMonthlyValues("U2 weekday", objCalc.aU2weekDay1R2)
            DrawMonthlyValues("Tweekday", objCalc.aTweekDay1R2)
            DrawMonthlyValues("U1 weekend", objCalc.aU1weekEnd1R2)
            DrawMonthlyValues("U2 weekend", objCalc.aU2weekEnd1R2)
            DrawMonthlyValues("Tweekend", objCalc.aTweekEnd1R2)

            DrawMonthlyValues("Mean Internal Temperature (Rest of Dwelling MH2)", objCalc.aField90b, "90b")

            objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
            objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
            intY = intY + 10 / 3
        End If

        ' The second set of package rows for the rest of the dwelling is printed only under the
        ' same package test. (90) follows either way.
        If IsBoilerEfficiencySourcePackage(objData.BoilerSelect) Then
            DrawMonthlyValues("Tweekday", objCalc.aTweekDay2)
            DrawMonthlyValues("Tweekend", objCalc.aTweekEnd2)
        End If
        DrawMonthlyValues("Mean Internal Temperature (Rest of Dwelling)", objCalc.aField90, "90")

        objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
        objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
        intY = intY + 10 / 3

        ' Living area fraction (91) comes before the whole-dwelling temperatures (92) and (93).
        DrawValueC2("Living Area Fraction", objCalc.dblField91, "91")
        DrawMonthlyValues("Mean Internal Temperature (Whole Dwelling)", objCalc.aField92, "92")
        DrawMonthlyValues("Adjusted Mean Internal Temperature (Whole Dwelling)", objCalc.aField93, "93")

        NewLine()

        DrawSectionHeading("8. Space Heating Requirement")
        objDoc.Outlines.Add("8. Space Heating Requirement", objPage, True)

        DrawMonthlyHeadings(True)

        DrawMonthlyValues("Utilisation Factor for Gains", objCalc.aField94, "94")
        DrawMonthlyValues("Useful Gains", objCalc.aField95, "95")
        DrawMonthlyValues("Monthly Average External Temperature", objCalc.aField96, "96")
        DrawMonthlyValues("Heat Loss Rate for MIT", objCalc.aField97, "97")
        ' dblField98 is passed as the annual value for the space heating row.
        DrawMonthlyValues("Space Heating Requirement (kWh/month)", objCalc.aField98, "98", objCalc.dblField98)

        ' RHI output ends the worksheet here. It shows only water (64) and space (98) heating
        ' demands passed through RoundUp with 0 digits. The bookmark is added after those rows and
        ' is bold, unlike the section bookmarks.
        If intOutputType = sapOutputType.sapOutputType_RHI Then
            NewLine()

            DrawThickLine()

            DrawStringY("Renewable Heat Incentive", intX, XFontStyle.Bold Or XFontStyle.Underline)

            DrawValueC2("RHI Water Heating Demand", RoundUp(objCalc.dblField64, 0), "64")
            DrawValueC2("RHI Space Heating Demand", RoundUp(objCalc.dblField98, 0), "98")

            objDoc.Outlines.Add("Renewable Heat Incentive", objPage, True, PdfOutlineStyle.Bold)
        Else
            ' All non-RHI output types print (99) before the optional cooling section.
            DrawValueC2("Space Heating Requirement (kWh/m²/year)", objCalc.dblField99, "99")
            NewLine()

            ' The cooling section is printed only when fixed air conditioning is present. Its
            ' gains block repeats the section 5 rows using the cooling-season c arrays.
            If objData.FixedAirConditioningPresent Then
                DrawSectionHeading("8c. Space Cooling Requirement")
                objDoc.Outlines.Add("8c. Space Cooling Requirement", objPage, True)

                DrawMonthlyHeadings(True)

                DrawMonthlyValues("Heat Loss Rate", objCalc.aField100, "100")
                DrawMonthlyValues("Utilisation Factor for Loss", objCalc.aField101, "101")
                DrawMonthlyValues("Useful Loss", objCalc.aField102, "102")

                ' The condition is the literal True, so this block always runs.
                If True Then
                    objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
                    objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
                    intY = intY + 10 / 3

                    DrawStringY("Internal Gains (Watts)", intX, XFontStyle.Bold)

                    ' The font is reset after the bold sub-heading so the c-array rows print in
                    ' regular 8-point.
                    objFont = New XFont(strFontName, 8, XFontStyle.Regular)

                    DrawMonthlyValues("Metabolic", objCalc.aField66c, "66c")
                    DrawMonthlyValues("Lighting", objCalc.aField67c, "67c")
                    DrawMonthlyValues("Appliances", objCalc.aField68c, "68c")
                    DrawMonthlyValues("Cooking", objCalc.aField69c, "69c")
                    DrawMonthlyValues("Pumps and Fans", objCalc.aField70c, "70c")
                    DrawMonthlyValues("Losses", objCalc.aField71c, "71c")
                    DrawMonthlyValues("Water Heating", objCalc.aField72c, "72c")
                    DrawMonthlyValues("Total Internal Gains", objCalc.aField73c, "73c")

                    objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
                    objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
                    intY = intY + 10 / 3

                    DrawMonthlyValues("Solar Gains", objCalc.aField83c, "83c")
                End If

                DrawMonthlyValues("Total Gains", objCalc.aField103, "103")

                ' This block is also unconditional, drawing the rule before the cooling
                ' requirement rows.
                If True Then
                    objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gainsboro), 0.5)
                    objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
                    intY = intY + 10 / 3
                End If

                ' (104), (106) and (107) pass annual values, and (108) gives the per-area result.
                DrawMonthlyValues("Space Cooling Requirement (Whole Dwelling)", objCalc.aField104, "104", objCalc.dblField104)
                DrawValueC2("Cooled Fraction", objCalc.dblField105, "105")
                DrawMonthlyValues("Intermittency Factor", objCalc.aField106, "106", objCalc.dblField106)
                DrawMonthlyValues("Space Cooling Requirement", objCalc.aField107, "107", objCalc.dblField107)
                DrawValueC2("Space Cooling Requirement (kWh/m²/year)", objCalc.dblField108, "108")

                NewLine()
            End If

            ' The FEE output type stops after (109) with a bold bookmark. Every other non-RHI type
            ' goes on to a new page.
            If intOutputType = sapOutputType.sapOutputType_FEE Then
                DrawThickLine()

                DrawStringY("8f. Fabric Energy Efficiency", intX, XFontStyle.Bold Or XFontStyle.Underline)
                DrawValueC2("Fabric Energy Efficiency", objCalc.dblField109, "109")

                objDoc.Outlines.Add("8f. Fabric Energy Efficiency", objPage, True, PdfOutlineStyle.Bold)
            Else
                NewPage()

                ' The new page is started before the hand-off, so the individual or community
                ' routine begins at the top of a fresh page. The same arguments are passed through
                ' unchanged.
                If IsMH_Individual(objData.PrimaryHeatingType) Then
                    SaveCalculationsIndividual(intOutputType, objData, objCalc)
                Else
                    SaveCalculationsCommunity(intOutputType, objData, objCalc)
                End If
            End If
        End If

    End Sub

#End Region

End Class
