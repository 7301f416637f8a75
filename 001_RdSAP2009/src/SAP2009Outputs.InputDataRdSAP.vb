' Writes one dwelling's survey inputs into the report as numbered sections, running from survey
' details through to water heating. It uses the class's drawing helpers and PdfSharp font styles,
' and all of it happens in one method that runs top to bottom. Each optional row or block is
' chosen by comparing a field with the s_NA marker, with the text "None", or with an exact label
' such as "Ground Floor". Option Compare Text makes every = and <> string comparison here ignore
' case, so removing it would change which blocks appear. Class-level fields hold the state for the
' single database lookup (strTableName, strFieldName, strCriteria, objResult) and the column
' positions in aCol.
Option Compare Text

Imports RdSAP2009.SAP2009Calculations
Imports PdfSharp.Drawing

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

#Region " Other Sections (Input)"
    ''' <summary>
    ''' Draws every input section in a single pass, so the order of calls below is the order of the
    ''' printed report. Section headings carry fixed numbers, so when an optional section (8, 10,
    ''' 11, 13 or 14) is skipped the numbering keeps a gap and later sections are not renumbered.
    ''' objProject supplies only the certificate date, and every other printed value comes from
    ''' objData.
    ''' </summary>
    Private Sub SaveInputDataRDSAP(ByVal objProject As SAP2009Project, ByVal objData As RdSAP2009Data, ByVal objCalc As SAP2009CalcResults)
        ' determine the related party code
        strTableName = "ED_RPD"
        ' strTableName, strFieldName, strCriteria and objResult are not declared in this method,
        ' so the lookup runs through class-level fields that sqlFindField is given. Its Boolean
        ' result alone decides whether objResult is read afterwards.
        strFieldName = "EnglishText"
        ' The RPD value is appended without quotes, so the criteria becomes a plain comparison
        ' such as Code = 3 when RPD holds 3. The value must therefore read as a literal that suits
        ' the Code column.
        strCriteria = "Code = " & objData.RPD
        Dim blnRPD As Boolean = sqlFindField(strTableName, strFieldName, objResult, strCriteria)
        Dim strRPD As String
        If blnRPD Then
            ' A found field can still hold a database null, so NullToZLS is applied to objResult
            ' before the value becomes the disclosure text.
            strRPD = NullToZLS(objResult)
        Else
            ' If the lookup fails, the Related Party Disclosure row is still drawn below with
            ' Nothing as its value. Section 1 therefore always has its four rows, whatever the
            ' lookup returns.
            strRPD = Nothing
        End If

        ' *************
        ' Building Data
        ' *************
        DrawSectionHeading("1. Survey Details")
        ' The four survey-detail rows are drawn for every survey. Only the addenda group that
        ' follows is optional.
        DrawStringC2("Assessment Date", CStr(objData.SurveyDate))
        DrawStringC2("Certificate Date", CStr(objProject.CertificateDate))
        DrawStringC2("Evidence of Competency", objData.Competency)
        DrawStringC2("Related Party Disclosure", strRPD)
        ' The test uses Or rather than OrElse, so all ten addenda fields are evaluated even after
        ' a positive one is found. A slot counts as filled only when its value is above zero, so
        ' zero or a negative value means empty.
        Dim blnPrintAddenda As Boolean = (objData.Addenda1 > 0) Or (objData.Addenda2 > 0) Or (objData.Addenda3 > 0) Or (objData.Addenda4 > 0) Or (objData.Addenda5 > 0) _
            Or (objData.Addenda6 > 0) Or (objData.Addenda7 > 0) Or (objData.Addenda8 > 0) Or (objData.Addenda9 > 0) Or (objData.Addenda10 > 0)
        ' The separator and the bold "Addenda to EPC" heading are drawn once for the whole group,
        ' and only when at least one slot is filled. A survey with no addenda therefore shows no
        ' empty heading.
        If blnPrintAddenda Then
            DrawLine()
            DrawStringY("Addenda to EPC", aCol(1), XFontStyle.Bold, 8)
            ' Slots are tested one at a time in order 1 to 10, and GetAddenda turns each stored
            ' number into text after CInt. Empty slots are passed over with no blank line.
            ' Example: with Addenda1 = 0, Addenda3 = 5 and the rest 0, only the text from
            ' GetAddenda(5) appears under the heading.
            If (objData.Addenda1 > 0) Then DrawStringY(GetAddenda(CInt(objData.Addenda1)), aCol(1), XFontStyle.Regular, 8)
            If (objData.Addenda2 > 0) Then DrawStringY(GetAddenda(CInt(objData.Addenda2)), aCol(1), XFontStyle.Regular, 8)
            If (objData.Addenda3 > 0) Then DrawStringY(GetAddenda(CInt(objData.Addenda3)), aCol(1), XFontStyle.Regular, 8)
            If (objData.Addenda4 > 0) Then DrawStringY(GetAddenda(CInt(objData.Addenda4)), aCol(1), XFontStyle.Regular, 8)
            If (objData.Addenda5 > 0) Then DrawStringY(GetAddenda(CInt(objData.Addenda5)), aCol(1), XFontStyle.Regular, 8)
            If (objData.Addenda6 > 0) Then DrawStringY(GetAddenda(CInt(objData.Addenda6)), aCol(1), XFontStyle.Regular, 8)
            If (objData.Addenda7 > 0) Then DrawStringY(GetAddenda(CInt(objData.Addenda7)), aCol(1), XFontStyle.Regular, 8)
            If (objData.Addenda8 > 0) Then DrawStringY(GetAddenda(CInt(objData.Addenda8)), aCol(1), XFontStyle.Regular, 8)
            If (objData.Addenda9 > 0) Then DrawStringY(GetAddenda(CInt(objData.Addenda9)), aCol(1), XFontStyle.Regular, 8)
            If (objData.Addenda10 > 0) Then DrawStringY(GetAddenda(CInt(objData.Addenda10)), aCol(1), XFontStyle.Regular, 8)
        End If

        NewLine()           ' Blank line

        DrawSectionHeading("2. Classification")
        ' The "Country" row is filled from Region and the "Region" row from Region2. Labels and
        ' fields are paired only by their position in these calls, so renaming a field means
        ' checking the label beside it.
        DrawStringC2("Country", objData.Region)
        DrawStringC2("Region", objData.Region2)
        DrawStringC2("Transaction Type", objData.TransactionType)
        DrawStringC2("Dwelling Type", objData.DwellingType1)
        DrawStringC2("Detachment/Position", objData.DwellingType2)
        ' BooleanToYesNo converts the stored flag into the Yes/No text used for boolean rows
        ' throughout this report.
        DrawStringC2("Welsh Language EPC", BooleanToYesNo(objData.WelshEPC))

        ' Age-Band
        DrawLine()
        ' The main property's age band is always printed. Each extension row below is printed only
        ' when that extension's own age band differs from s_NA.
        DrawStringY("Age Band", aCol(1), XFontStyle.Bold, 8)
        DrawStringC2("Main Property", objData.AgeBandMain)
        ' An s_NA value in AgeBandExtensionN marks extension N as absent. The same test gates
        ' extension N in the floor count, walls, floors, roofs and dimensions, so all those
        ' sections agree on which extensions exist. The four checks are independent: with
        ' extension 1 at s_NA and extension 2 set, only "Extension (2)" is printed.
        If objData.AgeBandExtension <> s_NA Then DrawStringC2("Extension (1)", objData.AgeBandExtension)
        If objData.AgeBandExtension2 <> s_NA Then DrawStringC2("Extension (2)", objData.AgeBandExtension2)
        If objData.AgeBandExtension3 <> s_NA Then DrawStringC2("Extension (3)", objData.AgeBandExtension3)
        If objData.AgeBandExtension4 <> s_NA Then DrawStringC2("Extension (4)", objData.AgeBandExtension4)

        ' Dealwith Room-in-Roof
        If (objData.AgeBandRoof <> s_NA) Or (objData.AgeBandRoofExtension <> s_NA) Or (objData.AgeBandRoofExtension2 <> s_NA) Or (objData.AgeBandRoofExtension3 <> s_NA) Or (objData.AgeBandRoofExtension4 <> s_NA) Then
            ' This group is reached when any of the five room-in-roof age bands differs from s_NA.
            ' These bands are kept separate from the building bands above, so an extension can
            ' exist with its room-in-roof band at s_NA and then shows only its building age band.
            DrawLine()
            DrawStringY("Age Band (Rooms-in-Roof)", aCol(1), XFontStyle.Bold, 8)
            ' Here the main property row depends on AgeBandRoof alone, whereas the main building
            ' age band above is printed unconditionally.
            If (objData.AgeBandRoof <> s_NA) Then DrawStringC2("Main Property", objData.AgeBandRoof)
            If (objData.AgeBandRoofExtension <> s_NA) Then DrawStringC2("Extension (1)", objData.AgeBandRoofExtension)
            If (objData.AgeBandRoofExtension2 <> s_NA) Then DrawStringC2("Extension (2)", objData.AgeBandRoofExtension2)
            If (objData.AgeBandRoofExtension3 <> s_NA) Then DrawStringC2("Extension (3)", objData.AgeBandRoofExtension3)
            If (objData.AgeBandRoofExtension4 <> s_NA) Then DrawStringC2("Extension (4)", objData.AgeBandRoofExtension4)
        End If

        NewLine()           ' Blank line
        DrawSectionHeading("3. General")
        ' Section 3 opens with six rows that are always printed. Each group after them (floors,
        ' lighting, cooling, PV, wind) starts with DrawLine and a bold heading, which keeps the
        ' groups visually apart.
        DrawStringC2("Number of Open Fireplaces", CStr(objData.NoOfOpenChimneys))
        DrawStringC2("Number of Habitable Rooms", CStr(objData.NoOfRooms))
        DrawStringC2("Number of Heated Habitable Rooms", CStr(objData.NoOfHeatedRooms))
        DrawStringC2("Conservatory Type", objData.ConservatoryType)
        DrawStringC2("Ventilation Type", objData.VentilationType)
        DrawStringC2("Terrain Type", objData.TerrainType)

        ' Floors
        DrawLine()
        DrawStringY("Number of Floors", aCol(1), XFontStyle.Bold, 8)
        ' Extension storey counts are gated by the extension's age band, not by the count itself.
        ' An extension that exists but has a count of 0 still prints a row showing 0.
        DrawStringC2("Main Property", CStr(objData.NoOfStoreys))
        If objData.AgeBandExtension <> s_NA Then DrawStringC2("Extension (1)", CStr(objData.NoOfStoreysExtension))
        If objData.AgeBandExtension2 <> s_NA Then DrawStringC2("Extension (2)", CStr(objData.NoOfStoreysExtension2))
        If objData.AgeBandExtension3 <> s_NA Then DrawStringC2("Extension (3)", CStr(objData.NoOfStoreysExtension3))
        If objData.AgeBandExtension4 <> s_NA Then DrawStringC2("Extension (4)", CStr(objData.NoOfStoreysExtension4))

        ' Lighting
        DrawLine()
        DrawStringY("Lighting", aCol(1), XFontStyle.Bold, 8)
        ' The three lighting figures are printed exactly as stored. The percentage is not
        ' recomputed from the two counts here, so the printed percentage is only as consistent as
        ' the data that set LELPercentage.
        DrawStringC2("Number of Fixed Lighting Outlets", CStr(objData.NoOfLights))
        DrawStringC2("Number of Fixed Low-Energy Lighting Outlets", CStr(objData.NoOfLEL))
        DrawStringC2("Percentage of Fixed Low-Energy Lighting Outlets", CStr(objData.LELPercentage))

        ' Cooling System
        DrawLine()
        ' Cooling and wind turbines print only a presence row with no detail rows, unlike the
        ' photovoltaic group between them.
        DrawStringY("Cooling System", aCol(1), XFontStyle.Bold, 8)
        DrawStringC2("Cooling System Present", BooleanToYesNo(objData.FixedAirConditioningPresent))

        ' PVs
        DrawLine()
        DrawStringY("Photovoltaic Unit", aCol(1), XFontStyle.Bold, 8)
        DrawStringC2("PV Unit Present", BooleanToYesNo(objData.PVPresent))
        ' PV detail depends on two flags. With PVPresent false, only the presence row appears.
        ' With PVPresent true, PVKnown chooses between four measured rows (power, angle,
        ' orientation, shading) and a single roof-coverage percentage row.
        If (objData.PVPresent) Then
            If objData.PVKnown Then
                ' Example: PVPresent true and PVKnown true print five rows in total, namely
                ' presence plus the four measured values. PVPresent true and PVKnown false print
                ' two rows.
                DrawStringC2("PV Unit Power (kWp)", CStr(objData.PVPower))
                DrawStringC2("Angle", objData.PVAngle)
                DrawStringC2("Orientation", objData.PVOrientation)
                DrawStringC2("Shading", objData.PVShading)
            Else
                DrawStringC2("Percentage of External Roof Area with PVs", CStr(objData.PVPercentage))
            End If
        End If

        ' Wind Turbines
        DrawLine()
        DrawStringY("Wind Turbines", aCol(1), XFontStyle.Bold, 8)
        DrawStringC2("Wind Turbine Present", BooleanToYesNo(objData.WTPresent))

        ' *************
        ' Walls 
        ' *************
        NewLine()           ' Blank line
        ' The main property's wall block has no DrawLine above it because the section heading
        ' already separates it. Each extension block starts with its own DrawLine.
        DrawSectionHeading("4. Walls")
        DrawStringY("Main Property", aCol(1), XFontStyle.Bold, 8)
        DrawStringC2("Construction", objData.WallConstructionMain)
        DrawStringC2("Insulation Type", objData.WallInsulationMain)
        DrawStringC2("Insulation Evidence", objData.WallInsulationEvidenceMain)

        ' Extension 1
        If objData.AgeBandExtension <> s_NA Then
            ' Each extension block repeats the main property's three wall rows using the
            ' ExtensionN fields. The five blocks differ only in field suffix and label, so a new
            ' wall field has to be added to all five.
            DrawLine()
            DrawStringY("Extension (1)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Construction", objData.WallConstructionExtension)
            DrawStringC2("Insulation Type", objData.WallInsulationExtension)
            DrawStringC2("Insulation Evidence", objData.WallInsulationEvidenceExtension)
        End If

        ' Extension 2
        If objData.AgeBandExtension2 <> s_NA Then
            ' Extension 2 is gated only by its own age band, so it prints even when extension 1 is
            ' absent.
            DrawLine()
            DrawStringY("Extension (2)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Construction", objData.WallConstructionExtension2)
            DrawStringC2("Insulation Type", objData.WallInsulationExtension2)
            DrawStringC2("Insulation Evidence", objData.WallInsulationEvidenceExtension2)
        End If

        ' Extension 3
        If objData.AgeBandExtension3 <> s_NA Then
            DrawLine()
            DrawStringY("Extension (3)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Construction", objData.WallConstructionExtension3)
            DrawStringC2("Insulation Type", objData.WallInsulationExtension3)
            DrawStringC2("Insulation Evidence", objData.WallInsulationEvidenceExtension3)
        End If

        ' Extension 4
        If objData.AgeBandExtension4 <> s_NA Then
            DrawLine()
            DrawStringY("Extension (4)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Construction", objData.WallConstructionExtension4)
            DrawStringC2("Insulation Type", objData.WallInsulationExtension4)
            DrawStringC2("Insulation Evidence", objData.WallInsulationEvidenceExtension4)
        End If

        ' Alternative Wall
        DrawLine()
        DrawStringY("Alternative", aCol(1), XFontStyle.Bold, 8)
        ' The alternative wall's Location row is printed even when it is s_NA, which shows in the
        ' report that no alternative wall was recorded. Construction, insulation, evidence and
        ' area follow only for a real location.
        DrawStringC2("Location", objData.WallLocationAlt)
        If objData.WallLocationAlt <> s_NA Then
            DrawStringC2("Construction", objData.WallConstructionAlt)
            DrawStringC2("Insulation", objData.WallInsulationAlt)
            DrawStringC2("Insulation Evidence", objData.WallInsulationEvidenceAlt)
            ' WallAreaAlt is numeric and converted with CStr, and its unit appears only in the
            ' label.
            DrawStringC2("Area (m²)", CStr(objData.WallAreaAlt))
        End If

        ' Windows
        NewLine()           ' Blank line
        DrawSectionHeading("5. Windows")
        ' Area Type is printed first because its value decides which of the two window layouts
        ' follows.
        DrawStringC2("Area Type", objData.WindowAreaMain)

        ' Only these two exact area-type texts, matched without regard to case, switch to the
        ' measured-window table. Any other value takes the multiple-glazing summary in the Else
        ' branch.
        If (objData.WindowAreaMain = "Much Less than Typical") Or (objData.WindowAreaMain = "Much Greater than Typical") Then
            DrawLine()
            ' The measured-window table has four columns at aCol(1), aCol(2), aCol(5) and aCol(7).
            ' Each row is written with DrawString for the leading cells and closed with
            ' DrawStringY for the last cell, the same call that draws the bold headings on their
            ' own, and every row in this method follows that shape.
            DrawStringY("Measured Windows", aCol(1), XFontStyle.Bold, 8)
            ' The first header cell passes Underline. The following cells pass CType(-1,
            ' XFontStyle), which is also what every later cell of the table passes after the first
            ' data cell.
            DrawString("Window Location", aCol(1), XFontStyle.Underline, 8)
            DrawString("Glazing Type", aCol(2), CType(-1, XFontStyle), 8)
            DrawString("Area (m²)", aCol(5), CType(-1, XFontStyle), 8)
            DrawStringY("Roof Window", aCol(7), CType(-1, XFontStyle), 8)
            ' Window 1 is printed without a location check, so once this branch is taken the table
            ' always has at least one data row, even if WindowLocation1 is s_NA. Its first cell
            ' passes Regular.
            DrawString(objData.WindowLocation1, aCol(1), XFontStyle.Regular, 8)
            DrawString(objData.WindowType1, aCol(2), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.WindowArea1), aCol(5), CType(-1, XFontStyle), 8)
            DrawStringY(BooleanToYesNo(objData.Rooflight1), aCol(7), CType(-1, XFontStyle), 8)

            ' Windows 2 to 12 each print only when their location differs from s_NA. Slots are
            ' checked independently, so with window 3 empty and window 4 filled, the table simply
            ' goes from the window 2 row to the window 4 row.
            If (objData.WindowLocation2 <> s_NA) Then
                DrawString(objData.WindowLocation2, aCol(1), CType(-1, XFontStyle), 8)
                DrawString(objData.WindowType2, aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.WindowArea2), aCol(5), CType(-1, XFontStyle), 8)
                DrawStringY(BooleanToYesNo(objData.Rooflight2), aCol(7), CType(-1, XFontStyle), 8)
            End If

            If (objData.WindowLocation3 <> s_NA) Then
                DrawString(objData.WindowLocation3, aCol(1), CType(-1, XFontStyle), 8)
                DrawString(objData.WindowType3, aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.WindowArea3), aCol(5), CType(-1, XFontStyle), 8)
                DrawStringY(BooleanToYesNo(objData.Rooflight3), aCol(7), CType(-1, XFontStyle), 8)
            End If

            If (objData.WindowLocation4 <> s_NA) Then
                DrawString(objData.WindowLocation4, aCol(1), CType(-1, XFontStyle), 8)
                DrawString(objData.WindowType4, aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.WindowArea4), aCol(5), CType(-1, XFontStyle), 8)
                DrawStringY(BooleanToYesNo(objData.Rooflight4), aCol(7), CType(-1, XFontStyle), 8)
            End If

            If (objData.WindowLocation5 <> s_NA) Then
                DrawString(objData.WindowLocation5, aCol(1), CType(-1, XFontStyle), 8)
                DrawString(objData.WindowType5, aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.WindowArea5), aCol(5), CType(-1, XFontStyle), 8)
                DrawStringY(BooleanToYesNo(objData.Rooflight5), aCol(7), CType(-1, XFontStyle), 8)
            End If

            If (objData.WindowLocation6 <> s_NA) Then
                DrawString(objData.WindowLocation6, aCol(1), CType(-1, XFontStyle), 8)
                DrawString(objData.WindowType6, aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.WindowArea6), aCol(5), CType(-1, XFontStyle), 8)
                DrawStringY(BooleanToYesNo(objData.Rooflight6), aCol(7), CType(-1, XFontStyle), 8)
            End If

            If (objData.WindowLocation7 <> s_NA) Then
                DrawString(objData.WindowLocation7, aCol(1), CType(-1, XFontStyle), 8)
                DrawString(objData.WindowType7, aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.WindowArea7), aCol(5), CType(-1, XFontStyle), 8)
                DrawStringY(BooleanToYesNo(objData.Rooflight7), aCol(7), CType(-1, XFontStyle), 8)
            End If

            If (objData.WindowLocation8 <> s_NA) Then
                DrawString(objData.WindowLocation8, aCol(1), CType(-1, XFontStyle), 8)
                DrawString(objData.WindowType8, aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.WindowArea8), aCol(5), CType(-1, XFontStyle), 8)
                DrawStringY(BooleanToYesNo(objData.Rooflight8), aCol(7), CType(-1, XFontStyle), 8)
            End If

            If (objData.WindowLocation9 <> s_NA) Then
                DrawString(objData.WindowLocation9, aCol(1), CType(-1, XFontStyle), 8)
                DrawString(objData.WindowType9, aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.WindowArea9), aCol(5), CType(-1, XFontStyle), 8)
                DrawStringY(BooleanToYesNo(objData.Rooflight9), aCol(7), CType(-1, XFontStyle), 8)
            End If

            If (objData.WindowLocation10 <> s_NA) Then
                DrawString(objData.WindowLocation10, aCol(1), CType(-1, XFontStyle), 8)
                DrawString(objData.WindowType10, aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.WindowArea10), aCol(5), CType(-1, XFontStyle), 8)
                DrawStringY(BooleanToYesNo(objData.Rooflight10), aCol(7), CType(-1, XFontStyle), 8)
            End If

            If (objData.WindowLocation11 <> s_NA) Then
                DrawString(objData.WindowLocation11, aCol(1), CType(-1, XFontStyle), 8)
                DrawString(objData.WindowType11, aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.WindowArea11), aCol(5), CType(-1, XFontStyle), 8)
                DrawStringY(BooleanToYesNo(objData.Rooflight11), aCol(7), CType(-1, XFontStyle), 8)
            End If

            ' Slot 12 is the last one, so the table has at most twelve data rows. The eleven
            ' checked slots differ only in their field suffix.
            If (objData.WindowLocation12 <> s_NA) Then
                DrawString(objData.WindowLocation12, aCol(1), CType(-1, XFontStyle), 8)
                DrawString(objData.WindowType12, aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.WindowArea12), aCol(5), CType(-1, XFontStyle), 8)
                DrawStringY(BooleanToYesNo(objData.Rooflight12), aCol(7), CType(-1, XFontStyle), 8)
            End If

        Else
            ' This is the summary layout for every area type other than the two above. The
            ' multiple-glazing flag and percentage are always printed.
            DrawStringC2("More than One Type of Multiple Glazing Installed", BooleanToYesNo(objData.DoubleGlazingMultipleMain))
            DrawStringC2("Percent Multiple Glazed", CStr(objData.DoubleGlazingPercentageMain))
            ' trap for No Double Glazing case
            If (objData.DoubleGlazingPercentageMain > 0) Then
                ' proceed with details
                DrawStringC2("Multiple Glazing Type", objData.DoubleGlazingTypeMain)
                ' With DoubleGlazingPercentageMain at 0, the type and installed rows are left out,
                ' leaving the flag and a 0 percentage. At 80, both extra rows are printed.
                DrawStringC2("Multiple Glazing Installed", objData.DoubleGlazingInstalledMain)
            End If
        End If

        ' *************
        ' Floors
        ' *************
        NewLine()           ' Blank line
        ' Floors follow the same order as walls (main property, then extensions 1 to 4) with the
        ' same AgeBandExtensionN gates.
        DrawSectionHeading("6. Floors")
        DrawStringY("Main Property", aCol(1), XFontStyle.Bold, 8)
        DrawStringC2("Type", objData.GroundFloorType)
        ' Construction and insulation rows are printed only for the floor type "Ground Floor". Any
        ' other floor type shows its Type row alone.
        If objData.GroundFloorType = "Ground Floor" Then
            DrawStringC2("Construction", objData.GroundFloorConstruction)
            DrawStringC2("Insulation Type", objData.GroundFloorInsulation)
            DrawStringC2("Insulation Evidence", objData.GroundFloorInsulationEvidence)
        End If

        ' Extension 1
        If objData.AgeBandExtension <> s_NA Then
            DrawLine()
            DrawStringY("Extension (1)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Type", objData.GroundFloorTypeExtension)
            ' Each extension applies the same rule to its own floor type, so the main property and
            ' an extension can differ in which floor rows appear.
            If objData.GroundFloorTypeExtension = "Ground Floor" Then
                DrawStringC2("Construction", objData.GroundFloorConstructionExtension)
                DrawStringC2("Insulation Type", objData.GroundFloorInsulationExtension)
                DrawStringC2("Insulation Evidence", objData.GroundFloorInsulationEvidenceExtension)
            End If
        End If

        ' Extension 2
        If objData.AgeBandExtension2 <> s_NA Then
            DrawLine()
            DrawStringY("Extension (2)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Type", objData.GroundFloorTypeExtension2)
            If objData.GroundFloorTypeExtension2 = "Ground Floor" Then
                DrawStringC2("Construction", objData.GroundFloorConstructionExtension2)
                DrawStringC2("Insulation Type", objData.GroundFloorInsulationExtension2)
                DrawStringC2("Insulation Evidence", objData.GroundFloorInsulationEvidenceExtension2)
            End If
        End If

        ' Extension 3
        If objData.AgeBandExtension3 <> s_NA Then
            DrawLine()
            DrawStringY("Extension (3)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Type", objData.GroundFloorTypeExtension3)
            If objData.GroundFloorTypeExtension3 = "Ground Floor" Then
                DrawStringC2("Construction", objData.GroundFloorConstructionExtension3)
                DrawStringC2("Insulation Type", objData.GroundFloorInsulationExtension3)
                DrawStringC2("Insulation Evidence", objData.GroundFloorInsulationEvidenceExtension3)
            End If
        End If

        ' Extension 4
        If objData.AgeBandExtension4 <> s_NA Then
            DrawLine()
            DrawStringY("Extension (4)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Type", objData.GroundFloorTypeExtension4)
            If objData.GroundFloorTypeExtension4 = "Ground Floor" Then
                DrawStringC2("Construction", objData.GroundFloorConstructionExtension4)
                DrawStringC2("Insulation Type", objData.GroundFloorInsulationExtension4)
                DrawStringC2("Insulation Evidence", objData.GroundFloorInsulationEvidenceExtension4)
            End If
        End If

        ' *************
        ' Roofs
        ' *************
        NewLine()           ' Blank line
        DrawSectionHeading("7. Roofs")
        DrawStringY("Main Property", aCol(1), XFontStyle.Bold, 8)
        DrawStringC2("Construction", objData.RoofConstructionMain)
        ' A roof with another dwelling or the same dwelling above prints only its Construction
        ' row. Both tests use And, so both are evaluated, and the block is entered only when the
        ' construction matches neither text.
        If (objData.RoofConstructionMain <> "Another Dwelling Above") And (objData.RoofConstructionMain <> "Same Dwelling Above") Then
            ' Loft access is printed only for the "Pitched (Slates or Tiles)" construction. Other
            ' roofs that reach this point go straight to insulation type.
            If objData.RoofConstructionMain = "Pitched (Slates or Tiles)" Then DrawStringC2("Access to Loft", BooleanToYesNo(objData.RoofAccessMain))
            DrawStringC2("Insulation Type", objData.RoofInsulationTypeMain)
            ' Thickness, additional insulation and evidence rows are skipped when the insulation
            ' type is "None" or equals the DistributionLossSource_Unknown constant. Example:
            ' construction "Pitched (Slates or Tiles)" with type "None" prints Construction,
            ' Access to Loft and Insulation Type only.
            If Not ((objData.RoofInsulationTypeMain = "None") Or (objData.RoofInsulationTypeMain = DistributionLossSource_Unknown)) Then
                DrawStringC2("Insulation Thickness", objData.RoofInsulationThicknessMain)
                DrawStringC2("Additional Insulation", BooleanToYesNo(objData.RoofInsulationExtraMain))
                DrawStringC2("Insulation Evidence", objData.RoofInsulationEvidenceMain)
            End If
        End If

        ' Extension 1
        If objData.AgeBandExtension <> s_NA Then
            DrawLine()
            DrawStringY("Extension (1)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Construction", objData.RoofConstructionExtension)
            ' Each extension roof repeats the main property's decision tree on its own fields. An
            ' extension with a dwelling above stops after Construction even when the main property
            ' prints the full set.
            If (objData.RoofConstructionExtension <> "Another Dwelling Above") And (objData.RoofConstructionExtension <> "Same Dwelling Above") Then
                If objData.RoofConstructionExtension = "Pitched (Slates or Tiles)" Then DrawStringC2("Access to Loft", BooleanToYesNo(objData.RoofAccessExtension))
                DrawStringC2("Insulation Type", objData.RoofInsulationTypeExtension)
                If Not ((objData.RoofInsulationTypeExtension = "None") Or (objData.RoofInsulationTypeExtension = DistributionLossSource_Unknown)) Then
                    DrawStringC2("Insulation Thickness", objData.RoofInsulationThicknessExtension)
                    DrawStringC2("Additional Insulation", BooleanToYesNo(objData.RoofInsulationExtraExtension))
                    DrawStringC2("Insulation Evidence", objData.RoofInsulationEvidenceExtension)
                End If
            End If
        End If

        ' Extension 2
        If objData.AgeBandExtension2 <> s_NA Then
            DrawLine()
            DrawStringY("Extension (2)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Construction", objData.RoofConstructionExtension2)
            If (objData.RoofConstructionExtension2 <> "Another Dwelling Above") And (objData.RoofConstructionExtension2 <> "Same Dwelling Above") Then
                If objData.RoofConstructionExtension2 = "Pitched (Slates or Tiles)" Then DrawStringC2("Access to Loft", BooleanToYesNo(objData.RoofAccessExtension2))
                DrawStringC2("Insulation Type", objData.RoofInsulationTypeExtension2)
                If Not ((objData.RoofInsulationTypeExtension2 = "None") Or (objData.RoofInsulationTypeExtension2 = DistributionLossSource_Unknown)) Then
                    DrawStringC2("Insulation Thickness", objData.RoofInsulationThicknessExtension2)
                    DrawStringC2("Additional Insulation", BooleanToYesNo(objData.RoofInsulationExtraExtension2))
                    DrawStringC2("Insulation Evidence", objData.RoofInsulationEvidenceExtension2)
                End If
            End If
        End If

        ' Extension 3
        If objData.AgeBandExtension3 <> s_NA Then
            DrawLine()
            DrawStringY("Extension (3)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Construction", objData.RoofConstructionExtension3)
            If (objData.RoofConstructionExtension3 <> "Another Dwelling Above") And (objData.RoofConstructionExtension3 <> "Same Dwelling Above") Then
                If objData.RoofConstructionExtension3 = "Pitched (Slates or Tiles)" Then DrawStringC2("Access to Loft", BooleanToYesNo(objData.RoofAccessExtension3))
                DrawStringC2("Insulation Type", objData.RoofInsulationTypeExtension3)
                If Not ((objData.RoofInsulationTypeExtension3 = "None") Or (objData.RoofInsulationTypeExtension3 = DistributionLossSource_Unknown)) Then
                    DrawStringC2("Insulation Thickness", objData.RoofInsulationThicknessExtension3)
                    DrawStringC2("Additional Insulation", BooleanToYesNo(objData.RoofInsulationExtraExtension3))
                    DrawStringC2("Insulation Evidence", objData.RoofInsulationEvidenceExtension3)
                End If
            End If
        End If

        ' Extension 4
        If objData.AgeBandExtension4 <> s_NA Then
            DrawLine()
            DrawStringY("Extension (4)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Construction", objData.RoofConstructionExtension4)
            If (objData.RoofConstructionExtension4 <> "Another Dwelling Above") And (objData.RoofConstructionExtension4 <> "Same Dwelling Above") Then
                If objData.RoofConstructionExtension4 = "Pitched (Slates or Tiles)" Then DrawStringC2("Access to Loft", BooleanToYesNo(objData.RoofAccessExtension4))
                DrawStringC2("Insulation Type", objData.RoofInsulationTypeExtension4)
                If Not ((objData.RoofInsulationTypeExtension4 = "None") Or (objData.RoofInsulationTypeExtension4 = DistributionLossSource_Unknown)) Then
                    DrawStringC2("Insulation Thickness", objData.RoofInsulationThicknessExtension4)
                    DrawStringC2("Additional Insulation", BooleanToYesNo(objData.RoofInsulationExtraExtension4))
                    DrawStringC2("Insulation Evidence", objData.RoofInsulationEvidenceExtension4)
                End If
            End If
        End If

        ' This blank line is drawn whether or not section 8 follows, so the roofs section is
        ' always separated from whatever comes next.
        NewLine()           ' Blank line

        ' *************
        ' Rooms-in-Roof
        ' *************
        If (objData.AgeBandRoof <> s_NA) Or (objData.AgeBandRoofExtension <> s_NA) Or (objData.AgeBandRoofExtension2 <> s_NA) Or (objData.AgeBandRoofExtension3 <> s_NA) Or (objData.AgeBandRoofExtension4 <> s_NA) Then DrawSectionHeading("8. Rooms-in-Roof")

        ' Deal with Main Property
        If objData.AgeBandRoof <> s_NA Then
            ' Section 8 uses the room-in-roof age bands, not the building bands. The main property
            ' block needs AgeBandRoof, and each extension block below needs its own
            ' AgeBandRoofExtensionN, whether or not AgeBandExtensionN is set.
            DrawStringY("Main Property", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Insulation Type", objData.RoomsInRoofInsulationTypeMain)
            ' As with roofs, "None" or the DistributionLossSource_Unknown constant suppresses the
            ' detail rows. Of the remaining types, only "All Elements" adds the
            ' walls-and-sloping-part thickness, so any other type prints ceiling thickness and
            ' evidence without it.
            If Not ((objData.RoomsInRoofInsulationTypeMain = "None") Or (objData.RoomsInRoofInsulationTypeMain = DistributionLossSource_Unknown)) Then
                DrawStringC2("Ceiling Insulation Thickness", objData.RoomsInRoofInsulationThicknessMain)
                If objData.RoomsInRoofInsulationTypeMain = "All Elements" Then DrawStringC2("Walls and Sloping Part Insulation Thickness", objData.RoomsInRoofWallInsulationThicknessMain)
                DrawStringC2("Insulation Evidence", objData.RoomsInRoofInsulationEvidenceMain)
            End If
        End If

        ' Extension 1
        If objData.AgeBandRoofExtension <> s_NA Then
            ' Extension room-in-roof blocks print in order 1 to 4, each gated on its own band.
            ' With only extension 2 set, the section shows its heading, one separator and the
            ' Extension (2) rows.
            DrawLine()
            DrawStringY("Extension (1)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Insulation Type", objData.RoomsInRoofInsulationTypeExtension)
            If Not ((objData.RoomsInRoofInsulationTypeExtension = "None") Or (objData.RoomsInRoofInsulationTypeExtension = DistributionLossSource_Unknown)) Then
                DrawStringC2("Ceiling Insulation Thickness", objData.RoomsInRoofInsulationThicknessExtension)
                If objData.RoomsInRoofInsulationTypeExtension = "All Elements" Then DrawStringC2("Walls and Sloping Part Insulation Thickness", objData.RoomsInRoofWallInsulationThicknessExtension)
                DrawStringC2("Insulation Evidence", objData.RoomsInRoofInsulationEvidenceExtension)
            End If
        End If

        ' Extension 2
        If objData.AgeBandRoofExtension2 <> s_NA Then
            DrawLine()
            DrawStringY("Extension (2)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Insulation Type", objData.RoomsInRoofInsulationTypeExtension2)
            If Not ((objData.RoomsInRoofInsulationTypeExtension2 = "None") Or (objData.RoomsInRoofInsulationTypeExtension2 = DistributionLossSource_Unknown)) Then
                DrawStringC2("Ceiling Insulation Thickness", objData.RoomsInRoofInsulationThicknessExtension2)
                If objData.RoomsInRoofInsulationTypeExtension2 = "All Elements" Then DrawStringC2("Walls and Sloping Part Insulation Thickness", objData.RoomsInRoofWallInsulationThicknessExtension2)
                DrawStringC2("Insulation Evidence", objData.RoomsInRoofInsulationEvidenceExtension2)
            End If
        End If

        ' Extension 3
        If objData.AgeBandRoofExtension3 <> s_NA Then
            DrawLine()
            DrawStringY("Extension (3)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Insulation Type", objData.RoomsInRoofInsulationTypeExtension3)
            If Not ((objData.RoomsInRoofInsulationTypeExtension3 = "None") Or (objData.RoomsInRoofInsulationTypeExtension3 = DistributionLossSource_Unknown)) Then
                DrawStringC2("Ceiling Insulation Thickness", objData.RoomsInRoofInsulationThicknessExtension3)
                If objData.RoomsInRoofInsulationTypeExtension3 = "All Elements" Then DrawStringC2("Walls and Sloping Part Insulation Thickness", objData.RoomsInRoofWallInsulationThicknessExtension3)
                DrawStringC2("Insulation Evidence", objData.RoomsInRoofInsulationEvidenceExtension3)
            End If
        End If

        ' Extension 4
        If objData.AgeBandRoofExtension4 <> s_NA Then
            DrawLine()
            DrawStringY("Extension (4)", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Insulation Type", objData.RoomsInRoofInsulationTypeExtension4)
            If Not ((objData.RoomsInRoofInsulationTypeExtension4 = "None") Or (objData.RoomsInRoofInsulationTypeExtension4 = DistributionLossSource_Unknown)) Then
                DrawStringC2("Ceiling Insulation Thickness", objData.RoomsInRoofInsulationThicknessExtension4)
                If objData.RoomsInRoofInsulationTypeExtension4 = "All Elements" Then DrawStringC2("Walls and Sloping Part Insulation Thickness", objData.RoomsInRoofWallInsulationThicknessExtension4)
                DrawStringC2("Insulation Evidence", objData.RoomsInRoofInsulationEvidenceExtension4)
            End If
        End If

        NewLine()           ' Blank line

        ' *************
        ' Dimensions 
        ' *************
        DrawSectionHeading("9. Dimensions")
        ' Dimension Type is printed once for the whole table. The figures below are printed as
        ' stored, and no conversion between dimension types happens here.
        DrawStringC2("Dimension Type", objData.DimensionType)
        DrawLine()
        ' In the column header row, Storey is at aCol(1), area at aCol(2), height at aCol(4) and
        ' perimeter at aCol(6). Every data row uses the same four positions, so moving a column
        ' means changing each row in the table.
        DrawString("Storey", aCol(1), XFontStyle.Underline, 8)
        DrawString("Floor Area (m²)", aCol(2), CType(-1, XFontStyle), 8)
        DrawString("Room Height (m)", aCol(4), CType(-1, XFontStyle), 8)
        DrawStringY("Perimeter (m)", aCol(6), CType(-1, XFontStyle), 8)

        ' Main Property
        DrawLine()
        DrawStringY("Main Property", aCol(1), XFontStyle.Bold, 8)
        ' The ground row is printed for every building part that appears, whatever its storey
        ' count.
        DrawString("Ground", aCol(1), XFontStyle.Regular, 8)
        DrawString(CStr(objData.GroundFloorArea), aCol(2), CType(-1, XFontStyle), 8)
        DrawString(CStr(objData.GroundFloorHeight), aCol(4), CType(-1, XFontStyle), 8)
        DrawStringY(CStr(objData.GroundFloorPerimeter), aCol(6), CType(-1, XFontStyle), 8)
        ' Upper storeys use cumulative thresholds. NoOfStoreys = 3 prints Ground, First and
        ' Second, while 0 or 1 prints Ground only. The last threshold is 8, so a count of 10 still
        ' prints eight rows.
        If objData.NoOfStoreys >= 2 Then
            DrawString("First", aCol(1), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.FirstFloorArea), aCol(2), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.FirstFloorHeight), aCol(4), CType(-1, XFontStyle), 8)
            DrawStringY(CStr(objData.FirstFloorPerimeter), aCol(6), CType(-1, XFontStyle), 8)
        End If
        If objData.NoOfStoreys >= 3 Then
            DrawString("Second", aCol(1), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.SecondFloorArea), aCol(2), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.SecondFloorHeight), aCol(4), CType(-1, XFontStyle), 8)
            DrawStringY(CStr(objData.SecondFloorPerimeter), aCol(6), CType(-1, XFontStyle), 8)
        End If
        If objData.NoOfStoreys >= 4 Then
            DrawString("Third", aCol(1), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.ThirdFloorArea), aCol(2), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.ThirdFloorHeight), aCol(4), CType(-1, XFontStyle), 8)
            DrawStringY(CStr(objData.ThirdFloorPerimeter), aCol(6), CType(-1, XFontStyle), 8)
        End If
        If objData.NoOfStoreys >= 5 Then
            DrawString("Fourth", aCol(1), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.FourthFloorArea), aCol(2), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.FourthFloorHeight), aCol(4), CType(-1, XFontStyle), 8)
            DrawStringY(CStr(objData.FourthFloorPerimeter), aCol(6), CType(-1, XFontStyle), 8)
        End If
        If objData.NoOfStoreys >= 6 Then
            DrawString("Fifth", aCol(1), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.FifthFloorArea), aCol(2), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.FifthFloorHeight), aCol(4), CType(-1, XFontStyle), 8)
            DrawStringY(CStr(objData.FifthFloorPerimeter), aCol(6), CType(-1, XFontStyle), 8)
        End If
        If objData.NoOfStoreys >= 7 Then
            DrawString("Sixth", aCol(1), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.SixthFloorArea), aCol(2), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.SixthFloorHeight), aCol(4), CType(-1, XFontStyle), 8)
            DrawStringY(CStr(objData.SixthFloorPerimeter), aCol(6), CType(-1, XFontStyle), 8)
        End If
        If objData.NoOfStoreys >= 8 Then
            ' This row's label covers the seventh floor and all floors above it, but only the
            ' Seventh fields are printed for it.
            DrawString("Seventh and Other Floors", aCol(1), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.SeventhFloorArea), aCol(2), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.SeventhFloorHeight), aCol(4), CType(-1, XFontStyle), 8)
            DrawStringY(CStr(objData.SeventhFloorPerimeter), aCol(6), CType(-1, XFontStyle), 8)
        End If
        ' The rooms-in-roof row has only an area. It is closed with DrawStringY in the area
        ' column, leaving height and perimeter blank.
        If objData.AgeBandRoof <> s_NA Then
            DrawString("Rooms-in-Roof", aCol(1), CType(-1, XFontStyle), 8)
            DrawStringY(CStr(objData.RoofFloorArea), aCol(2), CType(-1, XFontStyle), 8)
        End If

        ' Extension 1
        If objData.AgeBandExtension <> s_NA Then
            ' Each extension's table block is gated by AgeBandExtensionN and uses
            ' NoOfStoreysExtensionN for its storey rows, with the same thresholds as the main
            ' property.
            DrawLine()
            DrawStringY("Extension (1)", aCol(1), XFontStyle.Bold, 8)
            DrawString("Ground", aCol(1), XFontStyle.Regular, 8)
            DrawString(CStr(objData.GroundFloorAreaExtension), aCol(2), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.GroundFloorHeightExtension), aCol(4), CType(-1, XFontStyle), 8)
            DrawStringY(CStr(objData.GroundFloorPerimeterExtension), aCol(6), CType(-1, XFontStyle), 8)
            If objData.NoOfStoreysExtension >= 2 Then
                DrawString("First", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FirstFloorAreaExtension), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FirstFloorHeightExtension), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.FirstFloorPerimeterExtension), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension >= 3 Then
                DrawString("Second", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SecondFloorAreaExtension), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SecondFloorHeightExtension), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.SecondFloorPerimeterExtension), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension >= 4 Then
                DrawString("Third", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.ThirdFloorAreaExtension), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.ThirdFloorHeightExtension), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.ThirdFloorPerimeterExtension), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension >= 5 Then
                DrawString("Fourth", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FourthFloorAreaExtension), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FourthFloorHeightExtension), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.FourthFloorPerimeterExtension), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension >= 6 Then
                DrawString("Fifth", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FifthFloorAreaExtension), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FifthFloorHeightExtension), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.FifthFloorPerimeterExtension), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension >= 7 Then
                DrawString("Sixth", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SixthFloorAreaExtension), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SixthFloorHeightExtension), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.SixthFloorPerimeterExtension), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension >= 8 Then
                DrawString("Seventh and Other Floors", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SeventhFloorAreaExtension), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SeventhFloorHeightExtension), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.SeventhFloorPerimeterExtension), aCol(6), CType(-1, XFontStyle), 8)
            End If
            ' This row sits inside the extension check, so it needs both AgeBandExtension and
            ' AgeBandRoofExtension to differ from s_NA. A room-in-roof band set on an absent
            ' extension is listed in section 8 but gets no dimensions row here.
            If objData.AgeBandRoofExtension <> s_NA Then
                DrawString("Rooms-in-Roof", aCol(1), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.RoofFloorAreaExtension), aCol(2), CType(-1, XFontStyle), 8)
            End If
        End If

        ' Extension 2
        If objData.AgeBandExtension2 <> s_NA Then
            ' Extension 2 repeats the extension 1 block using the Extension2 fields and the
            ' NoOfStoreysExtension2 thresholds. Any change to one extension's rows has to be made
            ' to all four.
            DrawLine()
            DrawStringY("Extension (2)", aCol(1), XFontStyle.Bold, 8)
            DrawString("Ground", aCol(1), XFontStyle.Regular, 8)
            DrawString(CStr(objData.GroundFloorAreaExtension2), aCol(2), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.GroundFloorHeightExtension2), aCol(4), CType(-1, XFontStyle), 8)
            DrawStringY(CStr(objData.GroundFloorPerimeterExtension2), aCol(6), CType(-1, XFontStyle), 8)
            If objData.NoOfStoreysExtension2 >= 2 Then
                DrawString("First", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FirstFloorAreaExtension2), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FirstFloorHeightExtension2), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.FirstFloorPerimeterExtension2), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension2 >= 3 Then
                DrawString("Second", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SecondFloorAreaExtension2), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SecondFloorHeightExtension2), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.SecondFloorPerimeterExtension2), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension2 >= 4 Then
                DrawString("Third", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.ThirdFloorAreaExtension2), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.ThirdFloorHeightExtension2), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.ThirdFloorPerimeterExtension2), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension2 >= 5 Then
                DrawString("Fourth", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FourthFloorAreaExtension2), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FourthFloorHeightExtension2), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.FourthFloorPerimeterExtension2), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension2 >= 6 Then
                DrawString("Fifth", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FifthFloorAreaExtension2), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FifthFloorHeightExtension2), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.FifthFloorPerimeterExtension2), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension2 >= 7 Then
                DrawString("Sixth", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SixthFloorAreaExtension2), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SixthFloorHeightExtension2), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.SixthFloorPerimeterExtension2), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension2 >= 8 Then
                DrawString("Seventh and Other Floors", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SeventhFloorAreaExtension2), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SeventhFloorHeightExtension2), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.SeventhFloorPerimeterExtension2), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.AgeBandRoofExtension2 <> s_NA Then
                DrawString("Rooms-in-Roof", aCol(1), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.RoofFloorAreaExtension2), aCol(2), CType(-1, XFontStyle), 8)
            End If
        End If

        ' Extension 3
        If objData.AgeBandExtension3 <> s_NA Then
            ' Extension 3 follows the same pattern using the Extension3 fields, and its
            ' room-in-roof row is again nested under its building age band.
            DrawLine()
            DrawStringY("Extension (3)", aCol(1), XFontStyle.Bold, 8)
            DrawString("Ground", aCol(1), XFontStyle.Regular, 8)
            DrawString(CStr(objData.GroundFloorAreaExtension3), aCol(2), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.GroundFloorHeightExtension3), aCol(4), CType(-1, XFontStyle), 8)
            DrawStringY(CStr(objData.GroundFloorPerimeterExtension3), aCol(6), CType(-1, XFontStyle), 8)
            If objData.NoOfStoreysExtension3 >= 2 Then
                DrawString("First", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FirstFloorAreaExtension3), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FirstFloorHeightExtension3), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.FirstFloorPerimeterExtension3), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension3 >= 3 Then
                DrawString("Second", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SecondFloorAreaExtension3), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SecondFloorHeightExtension3), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.SecondFloorPerimeterExtension3), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension3 >= 4 Then
                DrawString("Third", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.ThirdFloorAreaExtension3), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.ThirdFloorHeightExtension3), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.ThirdFloorPerimeterExtension3), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension3 >= 5 Then
                DrawString("Fourth", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FourthFloorAreaExtension3), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FourthFloorHeightExtension3), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.FourthFloorPerimeterExtension3), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension3 >= 6 Then
                DrawString("Fifth", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FifthFloorAreaExtension3), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FifthFloorHeightExtension3), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.FifthFloorPerimeterExtension3), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension3 >= 7 Then
                DrawString("Sixth", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SixthFloorAreaExtension3), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SixthFloorHeightExtension3), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.SixthFloorPerimeterExtension3), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension3 >= 8 Then
                DrawString("Seventh and Other Floors", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SeventhFloorAreaExtension3), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SeventhFloorHeightExtension3), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.SeventhFloorPerimeterExtension3), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.AgeBandRoofExtension3 <> s_NA Then
                DrawString("Rooms-in-Roof", aCol(1), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.RoofFloorAreaExtension3), aCol(2), CType(-1, XFontStyle), 8)
            End If
        End If

        ' Extension 4
        If objData.AgeBandExtension4 <> s_NA Then
            ' Extension 4 is the last block, so a dwelling has at most four extensions in this
            ' table, besides the main property.
            DrawLine()
            DrawStringY("Extension (4)", aCol(1), XFontStyle.Bold, 8)
            DrawString("Ground", aCol(1), XFontStyle.Regular, 8)
            DrawString(CStr(objData.GroundFloorAreaExtension4), aCol(2), CType(-1, XFontStyle), 8)
            DrawString(CStr(objData.GroundFloorHeightExtension4), aCol(4), CType(-1, XFontStyle), 8)
            DrawStringY(CStr(objData.GroundFloorPerimeterExtension4), aCol(6), CType(-1, XFontStyle), 8)
            If objData.NoOfStoreysExtension4 >= 2 Then
                DrawString("First", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FirstFloorAreaExtension4), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FirstFloorHeightExtension4), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.FirstFloorPerimeterExtension4), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension4 >= 3 Then
                DrawString("Second", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SecondFloorAreaExtension4), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SecondFloorHeightExtension4), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.SecondFloorPerimeterExtension4), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension4 >= 4 Then
                DrawString("Third", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.ThirdFloorAreaExtension4), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.ThirdFloorHeightExtension4), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.ThirdFloorPerimeterExtension4), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension4 >= 5 Then
                DrawString("Fourth", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FourthFloorAreaExtension4), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FourthFloorHeightExtension4), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.FourthFloorPerimeterExtension4), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension4 >= 6 Then
                DrawString("Fifth", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FifthFloorAreaExtension4), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.FifthFloorHeightExtension4), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.FifthFloorPerimeterExtension4), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension4 >= 7 Then
                DrawString("Sixth", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SixthFloorAreaExtension4), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SixthFloorHeightExtension4), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.SixthFloorPerimeterExtension4), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.NoOfStoreysExtension4 >= 8 Then
                DrawString("Seventh and Other Floors", aCol(1), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SeventhFloorAreaExtension4), aCol(2), CType(-1, XFontStyle), 8)
                DrawString(CStr(objData.SeventhFloorHeightExtension4), aCol(4), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.SeventhFloorPerimeterExtension4), aCol(6), CType(-1, XFontStyle), 8)
            End If
            If objData.AgeBandRoofExtension4 <> s_NA Then
                DrawString("Rooms-in-Roof", aCol(1), CType(-1, XFontStyle), 8)
                DrawStringY(CStr(objData.RoofFloorAreaExtension4), aCol(2), CType(-1, XFontStyle), 8)
            End If
        End If

        ' Non-Separated Conservatory
        If objData.ConservatoryType = "Not Separated" Then
            ' Section 10 appears only for the conservatory type "Not Separated", and other types
            ' get no dimensions here. Its blank line sits inside the check, so the spacing is
            ' added only together with the section.
            NewLine()           ' Blank line
            DrawSectionHeading("10. Non-Separated Conservatory")
            DrawStringC2("Area (m²)", CStr(objData.ConservatoryArea))
            DrawStringC2("Perimeter (m)", CStr(objData.ConservatoryPerimeter))
            ' ConservatoryHeight is passed directly as text, while area and perimeter are numeric
            ' and go through CStr.
            DrawStringC2("Height (number of half storeys of main dwelling)", objData.ConservatoryHeight)
            DrawStringC2("Double Glazed", BooleanToYesNo(objData.ConservatoryDoubleGlazed))
        End If

        ' Flats and Maisonettes
        If (objData.DwellingType1 = "Flat") Or (objData.DwellingType1 = "Maisonette") Then
            ' Section 11, with its leading blank line, is drawn only when DwellingType1 is "Flat"
            ' or "Maisonette".
            NewLine()           ' Blank line
            DrawSectionHeading("11. Flats and Maisonettes")
            DrawStringC2("Heat Loss Corridor Type", objData.BlockCorridorType)
            ' The wall-length row is printed only for the "Unheated Corridor" type. Other corridor
            ' types show the type row alone.
            If objData.BlockCorridorType = "Unheated Corridor" Then DrawStringC2("Length of Wall Between Flat and Corridor (m)", CStr(objData.BlockWallLength))
            DrawStringC2("Storey Level", CStr(objData.BlockFloorLevel))
            DrawStringC2("Number of Storeys in Block", CStr(objData.BlockNoOfStoreys))
            DrawStringC2("Floor Type", objData.BlockFloorType)
        End If

        ' *************
        ' Heating System 1 
        ' *************
        NewLine()           ' Blank line
        ' Section 12 always has its heading and Heating Source row. When the source is "None",
        ' nothing else follows, including the meter type and mains gas rows, because those sit
        ' inside the same If.
        DrawSectionHeading("12. Main Heating System (1)")
        DrawStringC2("Heating Source", objData.PrimaryHeatingType1)
        If objData.PrimaryHeatingType1 <> "None" Then
            DrawStringC2("Heating Fuel", objData.PrimaryHeatingType2)

            ' output boiler results
            DrawStringC2("Efficiency Source", objData.BoilerSelect)
            DrawLine()
            ' IsBoilerEfficiencySourceDatabase chooses between two ways of identifying the system.
            ' The first is a product-database heading with brand, model and qualifier. The second
            ' is the BOILER_SOURCE_LIST heading with heating type and description. The efficiency
            ' row after the If is printed in either case.
            If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect) Then
                ' The revision number and date come from GetCurrentProductDatabaseVersion and
                ' GetCurrentProductDatabaseDate when the report is drawn, not from objData.
                DrawStringY("Product Database - V4 (Revision No " & GetCurrentProductDatabaseVersion & ", Revised on " & GetCurrentProductDatabaseDate & ")", aCol(1), XFontStyle.Bold, 8)


                DrawStringC2("Brand Name", objData.BoilerManufacturer)
                DrawStringC2("Model Name", objData.BoilerModel)
                DrawStringC2("Model Qualifier", objData.BoilerVersion)
            Else
                DrawStringY(BOILER_SOURCE_LIST, aCol(1), XFontStyle.Bold, 8)

                DrawStringC2("Heating Type", objData.PrimaryHeatingType3)
                DrawStringC2("Heating Description", objData.PrimaryHeatingType4)
            End If
            ' BoilerEfficiency is numeric and converted with CStr, so it prints without a percent
            ' sign. The unit appears only in the label.
            DrawStringC2("Heating Efficiency (%)", CStr(objData.BoilerEfficiency))

            ' main heating controls
            DrawLine()
            DrawStringY("Main Heating System Controls", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Control Type", objData.PrimaryHeatingControlType)

            ' other
            DrawLine()
            ' TB_SOURCE_OTHER supplies the heading text for the remaining details of the main
            ' system.
            DrawStringY(TB_SOURCE_OTHER, aCol(1), XFontStyle.Bold, 8)
            ' The flue type and fan-assisted flag go together. Both are hidden when FlueType is
            ' s_NA, so the fan flag is never shown without a flue type.
            If (Not (objData.FlueType = s_NA)) Then
                DrawStringC2("Flue Type", objData.FlueType)
                DrawStringC2("Fan Assisted Flue", BooleanToYesNo(objData.FanAssistedPresent))
            End If
            ' The emitter type is a separate optional row, independent of the flue check.
            If (objData.PrimaryHeatingEmitterType <> s_NA) Then DrawStringC2("Heat Emitter Type", objData.PrimaryHeatingEmitterType)
            ' Meter type and mains gas availability are printed only inside system 1's non-"None"
            ' branch, and section 13 does not repeat them.
            DrawStringC2("Electricity Meter Type", objData.MeterType)
            DrawStringC2("Mains Gas Available", BooleanToYesNo(objData.MainsGasAvailable))

        End If

        ' This line runs whether or not section 13 follows, so section 12 always ends with one
        ' blank line. Section 13, when present, adds its own blank line at its end.
        NewLine()           ' Blank line - need this here for Heating 2

        ' *************
        ' Heating System 2 (Optional) 
        ' *************
        If Not (objData.PrimaryHeatingType1_2 = "None") Then
            ' Section 13 appears when the second system's source is anything other than "None",
            ' and it then always prints its fuel and efficiency-source rows.
            DrawSectionHeading("13. Main Heating System (2)")
            DrawStringC2("Heating Source", objData.PrimaryHeatingType1_2)
            DrawStringC2("Heating Fuel", objData.PrimaryHeatingType2_2)

            'output secondary boiler results
            DrawStringC2("Efficiency Source", objData.BoilerSelect_2)

            DrawLine()
            ' This is the same two-way split as system 1, applied to the _2 fields.
            If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect_2) Then
                DrawStringY("Product Database - V4 (Revision No " & GetCurrentProductDatabaseVersion & ", Revised on " & GetCurrentProductDatabaseDate & ")", aCol(1), XFontStyle.Bold, 8)

                DrawStringC2("Brand Name", objData.BoilerManufacturer_2)
                DrawStringC2("Model Name", objData.BoilerModel_2)
                DrawStringC2("Model Qualifier", objData.BoilerVersion_2)

            Else
                DrawStringY(BOILER_SOURCE_LIST, aCol(1), XFontStyle.Bold, 8)

                DrawStringC2("Heating Type", objData.PrimaryHeatingType3_2)
                DrawStringC2("Heating Description", objData.PrimaryHeatingType4_2)
            End If
            DrawStringC2("Heating Efficiency (%)", CStr(objData.BoilerEfficiency_2))
            ' When the second system supplies hot water only, the floor-area fraction row is left
            ' out. Otherwise BoilerFraction_2 is printed as stored through CStr.
            DrawStringC2("2nd System Supplies DHW Only", BooleanToYesNo(objData.BoilerDHWOnly_2))
            If Not (objData.BoilerDHWOnly_2) Then DrawStringC2("Fraction of Heated Floor Area Served by 2nd System", CStr(objData.BoilerFraction_2))

            ' main heating controls
            DrawLine()
            DrawStringY("Main Heating System Controls", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Control Type", objData.PrimaryHeatingControlType_2)

            ' output other results
            DrawLine()
            DrawStringY(TB_SOURCE_OTHER, aCol(1), XFontStyle.Bold, 8)
            If (Not (objData.FlueType_2 = s_NA)) Then
                DrawStringC2("Flue Type", objData.FlueType_2)
                DrawStringC2("Fan Assisted Flue", BooleanToYesNo(objData.FanAssistedPresent_2))
            End If
            If (objData.PrimaryHeatingEmitterType_2 <> s_NA) Then DrawStringC2("Heat Emitter Type", objData.PrimaryHeatingEmitterType_2)

            ' Because this blank line is inside the If, it is added only when section 13 was
            ' drawn.
            NewLine()           ' Blank line
        End If

        ' *************
        ' Community Heating System (Optional)
        ' *************
        If Not IsMH_Individual(objData.PrimaryHeatingType1) Then
            ' Section 14 depends only on system 1's source and is shown when IsMH_Individual
            ' returns False for it. The second system's source is not consulted.
            DrawSectionHeading("14. Community Heating System")

            ' Only the exact source text "Community scheme - CHP" adds the CHP rows, and the
            ' DrawLine at the end of that block separates them from the "Community Schemes - All"
            ' rows, which follow for every community source.
            If (objData.PrimaryHeatingType1 = "Community scheme - CHP") Then
                DrawStringY("Community Schemes - CHP", aCol(1), XFontStyle.Bold, 8)
                DrawStringC2("CHP Fuel", objData.CHPFuel)
                ' The three CHP figures are printed as stored through CStr, with no percent or
                ' fraction formatting.
                DrawStringC2("Heat Efficiency of CHP Unit", CStr(objData.CHPHeatEfficiency))
                DrawStringC2("Electrical Efficiency of CHP Unit", CStr(objData.CHPElectricalEfficiency))
                DrawStringC2("Fraction of Heat from CHP Unit", CStr(objData.CHPfraction))
                DrawLine()
            End If

            DrawStringY("Community Schemes - All", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Heat Distribution System", objData.MainsDistributionType)
            ' The section 15 heading follows directly after this. Its spacing comes from this line
            ' or from the blank lines at the ends of sections 12 and 13.
            NewLine()   ' Blank line
        End If

        ' *************
        ' Secondary Heating System 
        ' *************
        DrawSectionHeading("15. Secondary Heating System")
        ' Section 15 is always printed. Its Heating Type row is added only when the fuel is not
        ' "None".
        DrawStringC2("Heating Fuel", objData.SecondaryHeatingType1)
        If objData.SecondaryHeatingType1 <> "None" Then DrawStringC2("Heating Type", objData.SecondaryHeatingType2)

        ' *************
        ' Water Heating System
        ' *************
        NewLine()           ' Blank line
        ' Section 16 has three outcomes decided by WaterHeatingType: community hot-water-only
        ' details, individual system details, or the type row alone when the type is "None".
        DrawSectionHeading("16. Water Heating System")
        DrawStringY("Water Heating System", aCol(1), XFontStyle.Bold, 8)
        DrawStringC2("Heating Type", objData.WaterHeatingType)
        ' The community branch prints source, fuel, efficiency, fraction, charging and
        ' distribution, plus one optional CHP row. It has no off-peak, cylinder or solar rows.
        If IsWH_CommunityHotWaterOnly(objData.WaterHeatingType) Then
            DrawLine()
            DrawStringY("Community Scheme - Hot Water Only", aCol(1), XFontStyle.Bold, 8)
            DrawStringC2("Heating Source", objData.DHWOnlySource)
            DrawStringC2("Heating Fuel", objData.DHWOnlyFuel)
            DrawStringC2("Efficiency (%)", CStr(objData.DHWOnlyHeatEfficiency))
            DrawStringC2("Fraction of Heat", CStr(objData.DHWOnlyFraction))
            ' The electrical-efficiency row is added only when DHWOnlySource equals the
            ' HeatSource_CHP constant.
            If (objData.DHWOnlySource = HeatSource_CHP) Then DrawStringC2("CHP Electrical Efficiency (%)", CStr(objData.DHWOnlyElectricalEfficiency))
            DrawStringC2("Charging Method", objData.DHWOnlyCharging)
            DrawStringC2("Heat Distribution System", objData.DHWOnlyMainsDistributionType)
        ElseIf objData.WaterHeatingType <> "None" Then
            ' The off-peak flag is printed only for the two electric immersion types. Every other
            ' individual water heater goes straight to its fuel row.
            If (objData.WaterHeatingType = "Electric Single Immersion") Or (objData.WaterHeatingType = "Electric Dual Immersion") Then DrawStringC2("Electric Immersion Off-Peak", BooleanToYesNo(objData.ElectricImmersionOffPeak))
            DrawStringC2("Fuel Type", objData.WaterHeatingFuel)

            ' hot water cylinder
            DrawLine()
            ' The cylinder block needs a CylinderSize other than s_NA. "No Access" prints the
            ' Volume row alone, and any other size adds insulation type, thickness and thermostat.
            ' Example: size "No Access" gives the heading, the Volume row and the closing
            ' DrawLine.
            If (objData.CylinderSize <> s_NA) Then
                DrawStringY("Hot Water Cylinder", aCol(1), XFontStyle.Bold, 8)
                DrawStringC2("Volume", objData.CylinderSize)
                If (objData.CylinderSize <> "No Access") Then
                    DrawStringC2("Insulation Type", objData.CylinderInsulationType)
                    DrawStringC2("Insulation Thickness", objData.CylinderInsulationThickness)
                    DrawStringC2("Thermostat", BooleanToYesNo(objData.CylinderStatPresent))
                End If
                ' This separator is drawn only with the cylinder block. Without a cylinder, the
                ' DrawLine before the If already separates the fuel row from the solar heading.
                DrawLine()
            End If

            ' solar water heating panels
            DrawStringY("Solar Water Heating", aCol(1), XFontStyle.Bold, 8)
            ' The solar row is printed for every individual water heating type, whether or not a
            ' cylinder block was shown. It is not printed in the community branch or for "None".
            DrawStringC2("Solar Water Heating Panel", BooleanToYesNo(objData.SolarHeatingPresent))
        End If
    End Sub
#End Region
End Class
