' Lays out a dwelling assessment's input data as a long labelled report, section by section from
' project details to special features, using the class's drawing helpers. It reads values from
' SAP2009Data and SAP2009Project. Brand, model and version names for products are read from
' database tables with sqlOpenDR and sqlFindField. Every draw call works from a shared vertical
' cursor, intY, so the order of calls is the order of rows on the page. Option Compare Text makes
' every string = and <> test in the file ignore case, so a stored "none" or "house" matches the
' literals below.
Option Compare Text
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    ''' <summary>
    ''' Draws sections 1 to 11e in a fixed order. Each section is a heading followed by label/value
    ''' rows from DrawStringC2, or by small tables. A table row is built from DrawString calls for
    ''' every cell but the last, and is closed either by DrawStringY or by an explicit intY += 10.
    ''' Which rows and sub-blocks appear depends on the data: heating type, flag structures from
    ''' GetFlagsMH and GetFlagsWH, and presence booleans. Moving a block therefore moves it on the
    ''' page and can change which divider lines sit next to each other.
    ''' </summary>
    Private Sub SaveInputData(ByVal objProject As SAP2009Project, ByVal objData As SAP2009Data, ByVal objCalc As SAP2009Calc)

        'Used to store data into output fields for EPC
        Dim dblEfficiency As Double
        ' Holds the x position of the "Heating Fuel" column, 70 units right of aCol(1). It is set
        ' separately before each of the two community heat-source tables.
        Dim intX1 As Integer

        ' Holds the flags for main heating system 1. It is overwritten with system 2's flags
        ' partway through the individual-heating block, so every system 1 row gated by these flags
        ' must be drawn before that reassignment.
        Dim PrimaryHeatingFlags As FlagsMH = Nothing
        ' Filled once by GetFlagsWH(objData) before section 10. It then gates each optional
        ' hot-water row and the cylinder sub-block.
        Dim WaterHeatingFlags As FlagsWH = Nothing

        Dim strEnvelopeName As String
        ' The product lookups below all reuse these three strings. Each lookup assigns all three,
        ' either from the found row or as Nothing. A failed lookup therefore prints blank cells
        ' rather than the previous product's names.
        Dim strBrandName As String
        Dim strModelType As String
        Dim strOrientationCode As String
        Dim strModelQualifier As String

        '*********************************************************************
        'EPC Reporting Data
        '*********************************************************************

        'Project Details

        DrawSectionHeading("1. Project Details")

        ' Each DrawStringC2 call writes one label/value row. The first block copies the survey
        ' context from objData and the certificate date and address from objProject, with no
        ' conditions.
        DrawStringC2("Assessment Type", objData.SAPSystem)
        DrawStringC2("Country", objData.Region)
        DrawStringC2("Region", objData.ITRegion)
        ' BooleanToYesNo turns the stored flag into the Yes/No wording used by every boolean row
        ' in this report.
        DrawStringC2("Welsh Language EPC", BooleanToYesNo(objData.WelshEPC))
        DrawStringC2("Assessment Date", objData.SurveyDate)
        DrawStringC2("Certificate Date", objProject.CertificateDate)
        DrawStringC2("Transaction Type", objData.TransactionType)
        DrawStringC2("Related Party Disclosure", objData.RPD)

        ' A DrawLine divider followed by a bold DrawStringY sub-heading is the pattern used for
        ' every sub-block in the report. The sub-heading occupies its own row.
        DrawLine()
        DrawStringY("Property Address", aCol(1), FontStyle.Bold, 8, False)
        DrawStringC2("UPRN/Plot No/Drawing No", objProject.UPRN)
        ' Only the first 90 characters of the first address line are printed. A 120-character
        ' property description is cut to its first 90.
        DrawStringC2("Address (1) or Property Description", Left(objProject.Address1, 90))
        ' Each optional address line is skipped when blank. In VB a string compared with Nothing
        ' is treated as empty, so both Nothing and "" fail the <> test.
        If objProject.Address2 <> Nothing Then DrawStringC2("Address (2)", objProject.Address2)
        If objProject.Address3 <> Nothing Then DrawStringC2("Address (3)", objProject.Address3)
        If objProject.Town <> Nothing Then DrawStringC2("Town", objProject.Town)
        If objProject.County <> Nothing Then DrawStringC2("County", objProject.County)
        If objProject.PostCode <> Nothing Then DrawStringC2("Postcode", objProject.PostCode)

        DrawLine()
        DrawStringY("Classification", aCol(1), FontStyle.Bold, 8, False)
        DrawStringC2("Dwelling Type", objData.DwellingType1)
        ' Houses and bungalows print the second dwelling-type field as "Detachment". Every other
        ' dwelling type, such as a flat, prints the same field as "Entrance Level".
        If objData.DwellingType1 = "House" Or objData.DwellingType1 = "Bungalow" Then
            DrawStringC2("Detachment", objData.DwellingType2)
        Else
            DrawStringC2("Entrance Level", objData.DwellingType2)
        End If
        ' The construction year gets a different label for new-built and existing assessments. If
        ' SAPSystem matches neither constant, no year row is drawn.
        If objData.SAPSystem = SAP_SYSTEM_NEW_BUILT Then
            DrawStringC2("Year of Completion", objData.YearOfConstruction)
        ElseIf objData.SAPSystem = SAP_SYSTEM_EXISTING Then
            DrawStringC2("Main Property Age", objData.YearOfConstruction)
        End If

        NewLine()
        DrawSectionHeading("2. General Details")
        DrawStringC2("Electricity Tariff", objData.ElectricityTariff)
        DrawStringC2("Separated and Heated Conservatory Present", BooleanToYesNo(objData.SeparatedConservatoryPresent))
        DrawStringC2("Front of Dwelling Orientation", objData.ITOrientation)
        DrawStringC2("Terrain Type", objData.MWT_TerrainType)

        ' The two habitable-room counts appear only for existing-dwelling assessments. Lighting
        ' counts are printed for both kinds.
        If objData.SAPSystem = SAP_SYSTEM_EXISTING Then
            DrawStringC2("No of Habitable Rooms", objData.NoOfHabitableRooms)
            DrawStringC2("No of Heated Habitable Rooms", objData.NoOfHeatedHabitableRooms)
        End If
        DrawStringC2("Total Fixed Lighting Outlets", objData.NoOfLights)
        DrawStringC2("No of Fixed Low Energy Lighting Outlets", objData.NoOfLowEnergyLights)

        NewLine()
        DrawSectionHeading("3. Walls, Roofs and Floors")
        DrawStringC2("Warmer Living Area (m²)", objData.LivingRoomArea)

        DrawLine()
        DrawStringY("Thermal Mass Parameter", aCol(1), FontStyle.Bold, 8, False)
        DrawStringC2("TMP Source", objData.TMPKnown)
        ' The TMP value row is drawn only when the TMP source differs from SAP_TMP. When the
        ' source equals that constant, only the source row appears.
        If objData.TMPKnown <> SAP_TMP Then DrawStringC2("TMP Value", objData.TMPValue)

        DrawLine()
        DrawStringY("Envelopes", aCol(1), FontStyle.Bold, 8, False)
        ' This is the header row for the envelope table. The first four cells use DrawString and
        ' stay on one row, and the final "Height (m)" cell uses DrawStringY, which ends the row.
        DrawString("Name", aCol(1), FontStyle.Underline, 8, False)
        DrawString("U-Value", aCol(2), True, 8, False)
        DrawString("K-Value", aCol(3), True, 8, False)
        DrawString("Area (m²)", aCol(4), True, 8, False)
        DrawStringY("Height (m)", aCol(5), True, 8, False)
        ' Each envelope gets one row. U-value, K-value and height are left blank unless they are
        ' greater than zero, while area is always printed. For example, U = 0.35, K = 0 and height
        ' = 2.5 print U and height but leave K blank.
        For Each envelope As SAP2009Data_Envelopes In objData.Envelopes
            DrawString(envelope.Name, aCol(1), FontStyle.Regular, 8, False)
            If envelope.UValue > 0 Then DrawString(envelope.UValue, aCol(2), True, 8, False)
            If envelope.KValue > 0 Then DrawString(envelope.KValue, aCol(3), True, 8, False)
            DrawString(envelope.Area, aCol(4), True, 8, False)
            If envelope.Height > 0 Then DrawString(envelope.Height, aCol(5), True, 8, False)
            ' The last cell of an envelope row may be skipped, so the row is closed with a fixed
            ' 10-unit step rather than with DrawStringY. This keeps each row the same height
            ' whether or not height was printed.
            intY += 10
        Next

        NewLine()
        DrawSectionHeading("4. Doors, Windows and Rooflights")
        DrawStringC2("Overshading", objData.Shading)

        DrawLine()
        DrawStringY("Openings", aCol(1), FontStyle.Bold, 8, False)
        DrawString("Name", aCol(1), FontStyle.Underline, 8, False)
        DrawString("Location", aCol(2), True, 8, False)
        DrawString("Orientation", aCol(4), True, 8, False)
        DrawString("F. Factor", aCol(6), True, 8, False)
        DrawString("U-Value", aCol(7), True, 8, False)
        DrawString("g-Value", aCol(8), True, 8, False)
        DrawStringY("Area (m²)", aCol(9), True, 8, False)
        ' Each opening gets one row, closed by DrawStringY on the area cell. Columns 3 and 5 are
        ' left empty so that location and orientation have room for two columns each.
        For Each opening As SAP2009Data_Openings In objData.Openings
            ' The opening's envelope name is fetched from P_Data-Envelopes by EnvelopeCode into
            ' the shared objResult. The criteria string is the code appended after "EnvelopeCode =
            ' ". When no row is found, the name is Nothing and the Location cell prints blank.
            strTableName = "P_Data-Envelopes" : strFieldName = "Name" : strCriteria = "EnvelopeCode = " & opening.EnvelopeCode
            If sqlFindField(strTableName, strFieldName, objResult, strCriteria) Then strEnvelopeName = NullToZLS(objResult) Else strEnvelopeName = Nothing
            ' The orientation code is turned into its name through the Orientation table. The two
            ' "30 degrees of North" names are replaced by shorter forms using the degree sign, and
            ' all other names pass through unchanged.
            strOrientationCode = GetNameFrom_SAPTable("Orientation", opening.OrientationCode)
            If strOrientationCode = "Outside 30 degrees of North" Then
                strOrientationCode = "Outside 30° of North"
            ElseIf strOrientationCode = "Inside 30 degrees of North" Then
                strOrientationCode = "Inside 30° of North"
            End If
            DrawString(opening.Name, aCol(1), FontStyle.Regular, 8, False)
            DrawString(strEnvelopeName, aCol(2), True, 8, False)
            DrawString(strOrientationCode, aCol(4), True, 8, False)
            ' Frame factor and g-value are printed only when greater than zero. U-value and area
            ' are always printed, even when zero.
            If opening.FrameFactor > 0 Then DrawString(opening.FrameFactor, aCol(6), True, 8, False)
            DrawString(opening.UValue, aCol(7), True, 8, False)
            If opening.GValue > 0 Then DrawString(opening.GValue, aCol(8), True, 8, False)
            DrawStringY(opening.Area, aCol(9), True, 8, False)
        Next

        NewLine()
        DrawSectionHeading("5. Thermal Bridging")
        ' When known junction details are not used, a single Y-value row stands in for the whole
        ' junction table. When they are used, the table below is drawn instead and the Y-value is
        ' not shown.
        DrawStringC2("Use Known Details", BooleanToYesNo(objData.TBknown))
        If objData.TBknown = False Then
            DrawStringC2("Y-Value", objData.TBYValue)
        End If
        If objData.TBknown = True Then
            DrawLine()
            DrawString("Junction Type", aCol(1), FontStyle.Underline, 8, False)
            DrawString("Source", aCol(2), True, 8, False)
            DrawString("W/mK", aCol(5), True, 8, False)
            DrawStringY("Length (m)", aCol(6), True, 8, False)
            DrawStringY("Junctions with an External Wall", aCol(1), FontStyle.Bold, 8, False)

            ' Junctions 1 to 18 are the external-wall set, passed to SaveInputData_TB in a fixed
            ' order with their numbered source, value and length fields. The row order here is the
            ' printed order.
            SaveInputData_TB("Steel lintel with perforated steel base plate", objData.TBsource1, objData.TBvalue1, objData.TBlength1)
            SaveInputData_TB("Other lintels (including other steel lintels)", objData.TBsource2, objData.TBvalue2, objData.TBlength2)
            SaveInputData_TB("Sill", objData.TBsource3, objData.TBvalue3, objData.TBlength3)
            SaveInputData_TB("Jamb", objData.TBsource4, objData.TBvalue4, objData.TBlength4)
            SaveInputData_TB("Ground floor", objData.TBsource5, objData.TBvalue5, objData.TBlength5)
            SaveInputData_TB("Intermediate floor within a dwelling", objData.TBsource6, objData.TBvalue6, objData.TBlength6)
            SaveInputData_TB("Intermediate floor between dwellings (in blocks of flats)", objData.TBsource7, objData.TBvalue7, objData.TBlength7)
            SaveInputData_TB("Balcony within a dwelling", objData.TBsource8, objData.TBvalue8, objData.TBlength8)
            SaveInputData_TB("Balcony between dwellings", objData.TBsource9, objData.TBvalue9, objData.TBlength9)
            SaveInputData_TB("Eaves (insulation at ceiling level)", objData.TBsource10, objData.TBvalue10, objData.TBlength10)
            SaveInputData_TB("Eaves (insulation at rafter level)", objData.TBsource11, objData.TBvalue11, objData.TBlength11)
            SaveInputData_TB("Gable (insulation at ceiling level)", objData.TBsource12, objData.TBvalue12, objData.TBlength12)
            SaveInputData_TB("Gable (insulation at rafter level)", objData.TBsource13, objData.TBvalue13, objData.TBlength13)
            SaveInputData_TB("Flat roof", objData.TBsource14, objData.TBvalue14, objData.TBlength14)
            SaveInputData_TB("Flat roof with parapet", objData.TBsource15, objData.TBvalue15, objData.TBlength15)
            SaveInputData_TB("Corner (normal)", objData.TBsource16, objData.TBvalue16, objData.TBlength16)
            SaveInputData_TB("Corner (inverted)", objData.TBsource17, objData.TBvalue17, objData.TBlength17)
            SaveInputData_TB("Party wall between dwellings", objData.TBsource18, objData.TBvalue18, objData.TBlength18)
            ' The party-wall sub-heading appears only if at least one of sources 19 to 23 is
            ' non-blank. The five SaveInputData_TB calls after it run either way.
            If objData.TBsource19 <> Nothing Or objData.TBsource20 <> Nothing Or objData.TBsource21 <> Nothing Or objData.TBsource22 <> Nothing Or objData.TBsource23 <> Nothing Then
                DrawLine()
                DrawStringY("Junctions with a Party Wall", aCol(1), FontStyle.Bold, 8, False)
            End If
            SaveInputData_TB("Ground floor", objData.TBsource19, objData.TBvalue19, objData.TBlength19)
            SaveInputData_TB("Intermediate floor within a dwelling", objData.TBsource20, objData.TBvalue20, objData.TBlength20)
            SaveInputData_TB("Intermediate floor between dwellings (in blocks of flats)", objData.TBsource21, objData.TBvalue21, objData.TBlength21)
            SaveInputData_TB("Roof (insulation at ceiling level)", objData.TBsource22, objData.TBvalue22, objData.TBlength22)
            SaveInputData_TB("Roof (insulation at rafter level)", objData.TBsource23, objData.TBvalue23, objData.TBlength23)
        End If

        NewLine()
        DrawSectionHeading("6. Ventilation")
        DrawStringY("Pressure Test", aCol(1), FontStyle.Bold, 8, False)
        DrawStringC2("Pressure Test Type", objData.PressureTestType)
        ' A pressure-tested dwelling shows only its q50 result. Without a test, five structural
        ' parameters are shown in a separate sub-block in its place.
        If objData.PressureTestType <> PRESSURE_TEST_NONE Then
            DrawStringC2("Pressure Test Result (q50)", objData.PressureTestValue)
        Else
            DrawLine()
            DrawStringY("Additional Ventilation Parameters (Not Pressure Tested)", aCol(1), FontStyle.Bold, 8, False)
            DrawStringC2("Wall Structure", objData.WallStructure)
            DrawStringC2("Floor Type", objData.FloorType)
            DrawStringC2("Percentage of Windows and Doors Draught Stripped", objData.PercentDraughtStripped)
            DrawStringC2("No of Floors", objData.NoOfStoreys)
            DrawStringC2("Draught Lobby Present", BooleanToYesNo(objData.DraughtLobbyPresent))
        End If

        DrawLine()
        DrawStringY("Ventilation Parameters", aCol(1), FontStyle.Bold, 8, False)
        ' This is a 3-column grid of chimney and flue counts for main heating, secondary heating
        ' and a third column. The third column's heading is the TB_SOURCE_OTHER constant. Each of
        ' the two data rows ends with DrawStringY in column 6.
        DrawString("Main Heating", aCol(2), FontStyle.Underline, 8, False)
        DrawString("Secondary Heating", aCol(4), True, 8, False)
        DrawStringY(TB_SOURCE_OTHER, aCol(6), True, 8, False)
        DrawString("No of Open Chimneys", aCol(1), FontStyle.Regular, 8, False)
        DrawString(objData.NoOfChimneysMH, aCol(2), True, 8, False)
        DrawString(objData.NoOfChimneysSH, aCol(4), True, 8, False)
        DrawStringY(objData.NoOfChimneysOther, aCol(6), True, 8, False)
        DrawString("No of Open Flues", aCol(1), True, 8, False)
        DrawString(objData.NoOfFluesMH, aCol(2), True, 8, False)
        DrawString(objData.NoOfFluesSH, aCol(4), True, 8, False)
        DrawStringY(objData.NoOfFluesOther, aCol(6), True, 8, False)
        DrawLine()
        ' These four counts are always printed, whatever the pressure-test or ventilation type.
        DrawStringC2("No of Intermittent Fans", objData.NoOfFans)
        DrawStringC2("No of Passive Vents", objData.NoOfVents)
        DrawStringC2("No of Flueless Gas Fires", objData.NoOfGasFires)
        DrawStringC2("No of Sheltered Sides", objData.NoOfShelteredSides)

        DrawLine()
        DrawStringC2("Ventilation Type", objData.VentilationType)
        ' The mechanical-ventilation block is skipped for the two non-mechanical types named here.
        ' Because of Option Compare Text, this match ignores case.
        If objData.VentilationType <> "Natural" And objData.VentilationType <> "Positive input (from loft space)" Then
            DrawStringC2("Source of Mechanical Ventilation Parameters", objData.VentilationSource)

            DrawLine()
            DrawStringY("Mechanical Ventilation Parameters", aCol(1), FontStyle.Bold, 8, False)

            'APPENDIX Q
            If objData.VentilationSource = "Product Database" Then

                'Ventilation parameters from product database
                strTableName = IIf(IsMEVdecentralised(objData.VentilationType), "Product_MV_Decentralised", "Product_MV_Centralised")
                ' The product table is the decentralised or centralised MV table, chosen by
                ' IsMEVdecentralised on the ventilation type. The criteria string is the product
                ' code appended after "ProductCode = ".
                strCriteria = "ProductCode = " & objData.VentilationCode
                ' On a match, brand, model and version are read from the row and the reader is
                ' closed inside this branch. On no match, all three are Nothing and print blank.
                If sqlOpenDR(dr, strTableName, , strCriteria) Then
                    strBrandName = dr("Brand")
                    strModelType = dr("Model")
                    strModelQualifier = dr("Version")
                    sqlCloseDR(dr)
                Else
                    strBrandName = Nothing
                    strModelType = Nothing
                    strModelQualifier = Nothing
                End If

                DrawStringC2("Brand Name", strBrandName)
                DrawStringC2("Model Name", strModelType)
                ' The qualifier row is omitted whenever the version text equals the
                ' DistributionLossSource_Unknown constant. The same test is used after every
                ' product lookup in this method.
                If strModelQualifier <> DistributionLossSource_Unknown Then DrawStringC2("Model Qualifier", strModelQualifier)

            ElseIf objData.VentilationSource = VENTILATION_SOURCE_MANUFACTURER Then

                'Ventilation parameters from a manufacturer
                DrawStringC2("Brand Name and Model Name", objData.VentilationDescription)

            End If

            'APPENIDX S
            If objData.VentilationSource <> VENTILATION_SOURCE_LIST Then

                'Ducting and ventilation parameters from product database or manufacturer
                DrawStringC2("Ducting Type", objData.VentilationDuctingType)
                ' The ducting-insulated row applies only to MVHR types. The ducting type and
                ' installation-scheme rows print for any type in this block.
                If IsMVHR(objData.VentilationType) Then
                    DrawStringC2("Ducting Insulated", BooleanToYesNo(objData.VentilationDuctingInsulated))
                End If
                DrawStringC2("Approved Installation Scheme", BooleanToYesNo(objData.ApprovedInsulationScheme))

                'Kitchen and other data from database
                If IsMEVdecentralised(objData.VentilationType) = False Then
                    ' The wet-room count and the decentralised fan grid below exclude each other.
                    ' A system shows exactly one of the two.
                    DrawStringC2("No of Wet Rooms (excluding Kitchen)", objData.NoOfWetRooms)
                End If
                ' This grid has two rows, Kitchen and Other Wet Rooms. Across columns 2 to 7, each
                ' row has an SFP value and a fan count for each of three fan positions: in room,
                ' in duct and through wall.
                If IsMEVdecentralised(objData.VentilationType) Then

                    DrawLine()
                    DrawString("Specific Fan Power for Decentralised MEV", aCol(1), FontStyle.Bold, 8, False)
                    DrawString("Fans in Room", aCol(2), FontStyle.Bold, 8, False)
                    DrawString("Fans in Duct", aCol(4), True, 8, False)
                    DrawStringY("Fans through Wall", aCol(6), True, 8, False)
                    DrawString("SFP (W)", aCol(2), FontStyle.Underline, 8, False)
                    DrawString("No. Fans", aCol(3), True, 8, False)
                    DrawString("SFP (W)", aCol(4), True, 8, False)
                    DrawString("No. Fans", aCol(5), True, 8, False)
                    DrawString("SFP (W)", aCol(6), True, 8, False)
                    DrawStringY("No. Fans", aCol(7), True, 8, False)
                    DrawString("Kitchen", aCol(1), FontStyle.Regular, 8, False)
                    DrawString(objData.KitchenSFP1, aCol(2), True, 8, False)
                    DrawString(objData.KitchenNoOfFans1, aCol(3), True, 8, False)
                    DrawString(objData.KitchenSFP2, aCol(4), True, 8, False)
                    DrawString(objData.KitchenNoOfFans2, aCol(5), True, 8, False)
                    DrawString(objData.KitchenSFP3, aCol(6), True, 8, False)
                    DrawStringY(objData.KitchenNoOfFans3, aCol(7), True, 8, False)
                    DrawString("Other Wet Rooms", aCol(1), True, 8, False)
                    DrawString(objData.OtherSFP1, aCol(2), True, 8, False)
                    DrawString(objData.OtherNoOfFans1, aCol(3), True, 8, False)
                    DrawString(objData.OtherSFP2, aCol(4), True, 8, False)
                    DrawString(objData.OtherNoOfFans2, aCol(5), True, 8, False)
                    DrawString(objData.OtherSFP3, aCol(6), True, 8, False)
                    DrawStringY(objData.OtherNoOfFans3, aCol(7), True, 8, False)

                End If

                DrawLine()

            End If
            ' The SFP row is labelled as an average only for decentralised MEV with
            ' manufacturer-sourced data. Otherwise it is plain SFP, and it is printed in every
            ' mechanical case.
            If objData.VentilationSource = VENTILATION_SOURCE_MANUFACTURER And IsMEVdecentralised(objData.VentilationType) Then
                DrawStringC2("Average SFP (W)", objData.SFPValue)
            Else
                DrawStringC2("SFP (W)", objData.SFPValue)
            End If
            ' The heat-recovery efficiency row is shown only for MVHR types.
            If IsMVHR(objData.VentilationType) Then DrawStringC2("Heat Recovery Efficiency (%)", objData.MVHRValue)

        End If

        NewLine()
        DrawSectionHeading("7. Main Heating System")

        DrawStringC2("Smoke Control Area", BooleanToYesNo(objData.SmokelessZone))
        ' The heating type decides the branch. IsMH_Individual leads to the one- or two-system
        ' individual layout, and every other type falls to the community heat-source layout in the
        ' Else branch.
        DrawStringC2("Main Heating System", objData.PrimaryHeatingType)

        'MAIN HEATING SYSTEM - INDIVIDUAL HEATING SYSTEM
        If IsMH_Individual(objData.PrimaryHeatingType) Then

            'Establish which data fields apply for this type of heating system 
            PrimaryHeatingFlags = GetFlagsMH(objData.PrimaryHeatingFuel, objData.BoilerSelect, objData.BoilerType, objData.BoilerOptions, objData.HeatingCodePrimary, objData.BoilerCode, objData.PrimaryHeatingGroup)


            'Main Heating 1 - Details
            DrawStringC2("No of Heating Systems", objData.NoOfHeatingSystems)
            ' With two heating systems, system 1's sub-headings get a "(1)" suffix and the block
            ' opens with a thick line. With one system, a normal line and unsuffixed headings are
            ' used.
            If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
                DrawThickLine()
                DrawStringY("Main Heating Details (1)", aCol(1), FontStyle.Bold, 8, False)
            Else
                DrawLine()
                DrawStringY("Main Heating Details", aCol(1), FontStyle.Bold, 8, False)
            End If
            DrawStringC2("Heating Fuel", objData.PrimaryHeatingFuel)
            DrawStringC2("Efficiency Source", objData.BoilerSelect)

            'Product database
            If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect) Then

                'Heating system efficiency from Product Data - Product_MH database
                strTableName = GetBoilerDatabaseTableName(objData.BoilerSelect)
                strCriteria = "BoilerCode = " & objData.BoilerCode
                ' The boiler table name comes from GetBoilerDatabaseTableName on the efficiency
                ' source, and the row is found by BoilerCode. As in the other lookups, a missing
                ' row leaves brand, model and qualifier blank.
                If sqlOpenDR(dr, strTableName, , strCriteria) Then
                    strBrandName = dr("Brand")
                    strModelType = dr("Model")
                    strModelQualifier = dr("Version")
                    sqlCloseDR(dr)
                Else
                    strBrandName = Nothing
                    strModelType = Nothing
                    strModelQualifier = Nothing
                End If

                DrawStringC2("Brand Name", strBrandName)
                DrawStringC2("Model Name", strModelType)
                If strModelQualifier <> DistributionLossSource_Unknown Then DrawStringC2("Model Qualifier", strModelQualifier)
                DrawStringC2("Boiler Type", objData.BoilerMainType)
                ' Package-sourced database entries show no efficiency rows at all. Other database
                ' sources show efficiency according to the summer value.
                If Not IsBoilerEfficiencySourcePackage(objData.BoilerSelect) Then
                    ' A summer efficiency above zero splits the result into winter and summer
                    ' rows. For example, 84 winter and 78 summer give two rows, while a summer
                    ' value of 0 gives one "Heating Efficiency (%)" row showing BoilerEfficiency.
                    If objData.BoilerEfficiencySummer > 0 Then
                        DrawStringC2("Winter Efficiency (%)", objData.BoilerEfficiency)
                        DrawStringC2("Summer Efficiency (%)", objData.BoilerEfficiencySummer)
                    Else
                        DrawStringC2("Heating Efficiency (%)", objData.BoilerEfficiency)
                    End If
                End If

                'Other sources
            Else
                ' For sources other than the database, category and type come from the stored
                ' selections. Burner control and HETAS rows appear only when the system 1 flags
                ' ask for them.
                DrawStringC2("Heating Category", objData.BoilerType)
                DrawStringC2("Heating Type", objData.BoilerOptions)
                If PrimaryHeatingFlags.fShowBurnerControl Then DrawStringC2("Burner Control", objData.BurnerControl)
                If PrimaryHeatingFlags.fShowHETAS Then DrawStringC2("HETAS Approved", BooleanToYesNo(objData.HetasApproved))
                ' A manufacturer source prints one free-text description and a single efficiency
                ' row. It skips the winter/summer split used for the other non-database sources.
                If IsBoilerEfficiencySourceManufacturer(objData.BoilerSelect) Then
                    DrawStringC2("Brand/Model/Qualifier", objData.BoilerDescription)
                    DrawStringC2("Heating Efficiency (%)", objData.BoilerEfficiency)
                Else
                    If objData.BoilerEfficiencySummer > 0 Then
                        DrawStringC2("Winter Efficiency (%)", objData.BoilerEfficiency)
                        DrawStringC2("Summer Efficiency (%)", objData.BoilerEfficiencySummer)
                    Else
                        DrawStringC2("Heating Efficiency (%)", objData.BoilerEfficiency)
                    End If
                End If
            End If

            DrawLine()

            'Main Heating 1 - FGHRS

            If objData.FGHRSPresent1 = True Then
                ' The FGHRS block for system 1 is drawn only when FGHRSPresent1 is True. Its
                ' heading gets "(1)" only in the two-system layout.
                If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
                    DrawStringY("Flue Gas Heat Recovery System (1)", aCol(1), FontStyle.Bold, 8, False)
                Else
                    DrawStringY("Flue Gas Heat Recovery System", aCol(1), FontStyle.Bold, 8, False)
                End If

                'APPENDIX Q - Character r - flue gas heat recovery systems
                strTableName = "Product_FGHRS"
                ' The FGHRS product is looked up in Product_FGHRS by FGHRSCode1, following the
                ' same found/not-found pattern as the boiler lookup.
                strCriteria = "ProductCode = " & objData.FGHRSCode1
                If sqlOpenDR(dr, strTableName, , strCriteria) Then
                    strBrandName = dr("Brand")
                    strModelType = dr("Model")
                    strModelQualifier = dr("Version")
                    sqlCloseDR(dr)
                Else
                    strBrandName = Nothing
                    strModelType = Nothing
                    strModelQualifier = Nothing
                End If

                DrawStringC2("Brand Name", strBrandName)
                DrawStringC2("Model Name", strModelType)
                If strModelQualifier <> DistributionLossSource_Unknown Then DrawStringC2("Model Qualifier", strModelQualifier)

                'Close-Coupled External Store
                DrawStringC2("Close-Coupled External Store", BooleanToYesNo(objData.FGHRSCloseCoupledStore1))

                'PV-diverter
                DrawStringC2("Directly Powered PV Unit", BooleanToYesNo(objData.FGHRSPVPresent1))
                ' The four PV unit rows are printed only when the directly powered PV unit flag is
                ' True. The Yes/No row above them is always printed inside this block.
                If objData.FGHRSPVPresent1 = True Then
                    DrawStringC2("PV Unit Power (kWp)", objData.FGHRSPVPower1)
                    DrawStringC2("PV Unit Orientation", objData.FGHRSPVOrientation1)
                    DrawStringC2("PV Unit Angle", objData.FGHRSPVAngle1)
                    DrawStringC2("PV Unit Shading", objData.FGHRSPVShading1)
                End If

                DrawLine()
            End If

            'Main Heating 1 - Range Cooker
            If PrimaryHeatingFlags.fShowRangeCooker Then

                ' The range-cooker heat-transfer rows depend on fShowRangeCooker from system 1's
                ' flags, not on any stored field.
                If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
                    DrawStringY("Range Cooker Boilers (1)", aCol(1), FontStyle.Bold, 8, False)
                Else
                    DrawStringY("Range Cooker Boilers", aCol(1), FontStyle.Bold, 8, False)
                End If
                DrawStringC2("Case Heat Transmission at Full Load (kW)", objData.BoilerECase)
                DrawStringC2("Heat Transfer to Water at Full Load (kW)", objData.BoilerEWater)
                DrawLine()

            End If

            'Main Heating 1 - Controls
            If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
                DrawStringY("Main Heating Controls (1)", aCol(1), FontStyle.Bold, 8, False)
            Else
                DrawStringY("Main Heating Controls", aCol(1), FontStyle.Bold, 8, False)
            End If
            ' The control type row is always printed for system 1, with no flag check.
            DrawStringC2("Control Type", objData.HeatingSystemControlType)

            'MH 1 - Pumps and fans
            If PrimaryHeatingFlags.fShowPumpType Or PrimaryHeatingFlags.fShowOilPumpType Or PrimaryHeatingFlags.fShowFlueType Or PrimaryHeatingFlags.fShowFlueFanAssisted Or PrimaryHeatingFlags.fShowWarmAir Then
                ' This sub-block opens when any of its five flags is set, and each of its rows is
                ' then gated by its own flag. With only fShowFlueType set, for example, the
                ' heading and one Flue Type row appear.
                DrawLine()
                If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
                    DrawStringY("Pumps and Fans (1)", aCol(1), FontStyle.Bold, 8, False)
                Else
                    DrawStringY("Pumps and Fans", aCol(1), FontStyle.Bold, 8, False)
                End If
                If PrimaryHeatingFlags.fShowPumpType Then DrawStringC2("Central Heating Pump Type", objData.PumpType)
                If PrimaryHeatingFlags.fShowOilPumpType Then DrawStringC2("Oil Pump Type", objData.OilPumpType)
                If PrimaryHeatingFlags.fShowFlueType Then DrawStringC2("Flue Type", objData.FlueType)
                If PrimaryHeatingFlags.fShowFlueFanAssisted Then DrawStringC2("Fan Assisted Flue Present", BooleanToYesNo(objData.FanAssistedPresent))
                If PrimaryHeatingFlags.fShowWarmAir Then DrawStringC2("Warm Air Heating Fan Present", BooleanToYesNo(objData.WarmAirPresent))
            End If

            'MH 1 - Efficiency adjustments
            If PrimaryHeatingFlags.fShowEmitterType Or PrimaryHeatingFlags.fShowCompensatorType Or PrimaryHeatingFlags.fShowThermalStoreType Or PrimaryHeatingFlags.fShowBoilerInterlock Then
                ' The efficiency adjustments follow the same pattern as pumps and fans, with four
                ' flags: the block opens if any is set and then prints only the rows whose own
                ' flag is set.
                DrawLine()
                If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
                    DrawStringY("Efficiency Adjustments (1)", aCol(1), FontStyle.Bold, 8, False)
                Else
                    DrawStringY("Efficiency Adjustments", aCol(1), FontStyle.Bold, 8, False)
                End If
                If PrimaryHeatingFlags.fShowEmitterType Then DrawStringC2("Heat Emitter Type", objData.EmitterType)
                If PrimaryHeatingFlags.fShowCompensatorType Then DrawStringC2("Weather/Load Compensator", objData.CompensatorType)
                If PrimaryHeatingFlags.fShowThermalStoreType Then DrawStringC2("Thermal Store Type", objData.ThermalStoreType)
                If PrimaryHeatingFlags.fShowBoilerInterlock Then DrawStringC2("Boiler Interlock Present", BooleanToYesNo(objData.BoilerInterlock))
            End If

            'Establish which data fields apply for this type of heating system and set the variables
            If IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then

                'Establish which data fields apply for this type of heating system 
                PrimaryHeatingFlags = GetFlagsMH(objData.PrimaryHeatingFuel2, objData.BoilerSelect2, objData.BoilerType2, objData.BoilerOptions2, objData.HeatingCodePrimary2, objData.BoilerCode2, objData.PrimaryHeatingGroup2)

                'Heating 2 - Details
                DrawThickLine()
                ' By this point PrimaryHeatingFlags has been recomputed from system 2's fields.
                ' Every flag test from here to the end of the two-system block refers to system 2,
                ' and system 2's headings always carry "(2)".
                DrawStringY("Main Heating Details (2)", aCol(1), FontStyle.Bold, 8, False)
                DrawStringC2("Heating Fuel", objData.PrimaryHeatingFuel2)
                DrawStringC2("Efficiency Source", objData.BoilerSelect2)

                'Product database
                If IsBoilerEfficiencySourceDatabase(objData.BoilerSelect2) Then

                    'Heating system efficiency from Product Data - Product_MH database
                    strTableName = GetBoilerDatabaseTableName(objData.BoilerSelect2)
                    strCriteria = "BoilerCode = " & objData.BoilerCode2
                    If sqlOpenDR(dr, strTableName, , strCriteria) Then
                        strBrandName = dr("Brand")
                        strModelType = dr("Model")
                        strModelQualifier = dr("Version")
                        sqlCloseDR(dr)
                    Else
                        strBrandName = Nothing
                        strModelType = Nothing
                        strModelQualifier = Nothing
                    End If

                    DrawStringC2("Brand Name", strBrandName)
                    DrawStringC2("Model Name", strModelType)
                    If strModelQualifier <> DistributionLossSource_Unknown Then DrawStringC2("Model Qualifier", strModelQualifier)
                    DrawStringC2("Boiler Type", objData.BoilerMainType2)
                    If Not IsBoilerEfficiencySourcePackage(objData.BoilerSelect2) Then
                        If objData.BoilerEfficiencySummer2 > 0 Then
                            DrawStringC2("Winter Efficiency (%)", objData.BoilerEfficiency2)
                            DrawStringC2("Summer Efficiency (%)", objData.BoilerEfficiencySummer2)
                        Else
                            DrawStringC2("Heating Efficiency (%)", objData.BoilerEfficiency2)
                        End If
                    End If

                    'Other sources
                Else
                    DrawStringC2("Heating Category", objData.BoilerType2)
                    DrawStringC2("Heating Type", objData.BoilerOptions2)
                    If PrimaryHeatingFlags.fShowBurnerControl Then DrawStringC2("Burner Control", objData.BurnerControl2)
                    If PrimaryHeatingFlags.fShowHETAS Then DrawStringC2("HETAS Approved", BooleanToYesNo(objData.HetasApproved2))
                    If IsBoilerEfficiencySourceManufacturer(objData.BoilerSelect2) Then
                        DrawStringC2("Brand/Model/Qualifier", objData.BoilerDescription2)
                        DrawStringC2("Heating Efficiency (%)", objData.BoilerEfficiency2)
                    Else
                        If objData.BoilerEfficiencySummer2 > 0 Then
                            DrawStringC2("Winter Efficiency (%)", objData.BoilerEfficiency2)
                            DrawStringC2("Summer Efficiency (%)", objData.BoilerEfficiencySummer2)
                        Else
                            DrawStringC2("Heating Efficiency (%)", objData.BoilerEfficiency2)
                        End If
                    End If
                End If
                ' The fraction of main heat is printed only for system 2. System 1 has no fraction
                ' row.
                DrawStringC2("Fraction of Main Heat", objData.BoilerFraction2)

                DrawLine()

                'Main Heating 2 - FGHRS

                If objData.FGHRSPresent2 = True Then
                    ' System 2's FGHRS block repeats system 1's layout using the numbered "2"
                    ' fields and FGHRSCode2. It is drawn only when FGHRSPresent2 is True.
                    DrawStringY("Flue Gas Heat Recovery System (2)", aCol(1), FontStyle.Bold, 8, False)

                    'APPENDIX Q - Character r - flue gas heat recovery systems
                    strTableName = "Product_FGHRS"
                    strCriteria = "ProductCode = " & objData.FGHRSCode2
                    If sqlOpenDR(dr, strTableName, , strCriteria) Then
                        strBrandName = dr("Brand")
                        strModelType = dr("Model")
                        strModelQualifier = dr("Version")
                        sqlCloseDR(dr)
                    Else
                        strBrandName = Nothing
                        strModelType = Nothing
                        strModelQualifier = Nothing
                    End If

                    DrawStringC2("Brand Name", strBrandName)
                    DrawStringC2("Model Name", strModelType)
                    If strModelQualifier <> DistributionLossSource_Unknown Then DrawStringC2("Model Qualifier", strModelQualifier)

                    'Close-Coupled External Store
                    DrawStringC2("Close-Coupled External Store", BooleanToYesNo(objData.FGHRSCloseCoupledStore2))

                    'PV-diverter
                    DrawStringC2("Directly Powered PV Unit", BooleanToYesNo(objData.FGHRSPVPresent2))
                    If objData.FGHRSPVPresent2 = True Then
                        DrawStringC2("PV Unit Power (kWp)", objData.FGHRSPVPower2)
                        DrawStringC2("PV Unit Orientation", objData.FGHRSPVOrientation2)
                        DrawStringC2("PV Unit Angle", objData.FGHRSPVAngle2)
                        DrawStringC2("PV Unit Shading", objData.FGHRSPVShading2)
                    End If

                    DrawLine()
                End If

                'Main Heating 2 - Range Cooker
                If PrimaryHeatingFlags.fShowRangeCooker Then
                    ' The range-cooker rows here are gated by system 2's flags, so system 1 and
                    ' system 2 can differ in whether they show them.
                    DrawStringY("Range Cooker Boilers (2)", aCol(1), FontStyle.Bold, 8, False)
                    DrawStringC2("Case Heat Transmission at Full Load (kW)", objData.BoilerECase2)
                    DrawStringC2("Heat Transfer to Water at Full Load (kW)", objData.BoilerEWater2)
                    DrawLine()
                End If

                'Main Heating 2 - Controls
                DrawStringY("Main Heating Controls (2)", aCol(1), FontStyle.Bold, 8, False)
                ' The control type row is always printed for system 2, matching system 1.
                DrawStringC2("Control Type", objData.HeatingSystemControlType2)

                'MH 2 - Pumps and fans
                If PrimaryHeatingFlags.fShowPumpType Or PrimaryHeatingFlags.fShowOilPumpType Or PrimaryHeatingFlags.fShowFlueType Or PrimaryHeatingFlags.fShowFlueFanAssisted Or PrimaryHeatingFlags.fShowWarmAir Then
                    ' The pumps and fans group is opened by the same five-flag test as system 1,
                    ' evaluated on system 2's flags.
                    DrawLine()
                    DrawStringY("Pumps and Fans (2)", aCol(1), FontStyle.Bold, 8, False)
                    If PrimaryHeatingFlags.fShowPumpType Then DrawStringC2("Central Heating Pump Type", objData.PumpType2)
                    If PrimaryHeatingFlags.fShowOilPumpType Then DrawStringC2("Oil Pump Type", objData.OilPumpType2)
                    If PrimaryHeatingFlags.fShowFlueType Then DrawStringC2("Flue Type", objData.FlueType2)
                    If PrimaryHeatingFlags.fShowFlueFanAssisted Then DrawStringC2("Fan Assisted Flue Present", BooleanToYesNo(objData.FanAssistedPresent2))
                    If PrimaryHeatingFlags.fShowWarmAir Then DrawStringC2("Warm Air Heating Fan Present", BooleanToYesNo(objData.WarmAirPresent2))
                End If

                'MH 2 - Efficiency adjustments
                If PrimaryHeatingFlags.fShowEmitterType Or PrimaryHeatingFlags.fShowCompensatorType Or PrimaryHeatingFlags.fShowThermalStoreType Or PrimaryHeatingFlags.fShowBoilerInterlock Then
                    DrawLine()
                    DrawStringY("Efficiency Adjustments (2)", aCol(1), FontStyle.Bold, 8, False)
                    If PrimaryHeatingFlags.fShowEmitterType Then DrawStringC2("Heat Emitter Type", objData.EmitterType2)
                    If PrimaryHeatingFlags.fShowCompensatorType Then DrawStringC2("Weather/Load Compensator", objData.CompensatorType2)
                    If PrimaryHeatingFlags.fShowThermalStoreType Then DrawStringC2("Thermal Store Type", objData.ThermalStoreType2)
                    If PrimaryHeatingFlags.fShowBoilerInterlock Then DrawStringC2("Boiler Interlock Present", BooleanToYesNo(objData.BoilerInterlock2))
                End If
            End If


            'COMMUNITY HEATING SYSTEM
        Else

            'Boilers/CHP
            DrawLine()
            ' This table has up to five community heat-source rows. The fuel column sits at intX1,
            ' between aCol(1) and aCol(2).
            DrawStringY("Community Heat Sources", aCol(1), FontStyle.Bold, 8, False)
            ' The Heating Fuel column is placed 70 units right of aCol(1) so the fuel sits beside
            ' the source name, inside the first column span.
            intX1 = aCol(1) + 70
            DrawString("Heat Source", aCol(1), FontStyle.Underline, 8, False)
            DrawString("Heating Fuel", intX1, True, 8, False)
            DrawString("Efficiency (%)", aCol(2), True, 8, False)
            DrawString("Fraction of Heat", aCol(4), True, 8, False)
            ' The CHP electrical-efficiency heading and its value appear only when source 1 is
            ' CHP. Sources 2 to 5 never get that column.
            If objData.CommunityHeatingSource1 = HeatSource_CHP Then DrawString("CHP Electrical Efficiency (%)", aCol(6), True, 8, False)
            intY += 10

            ' A source whose name is "None" (in any case) is left out, and so are its fuel,
            ' efficiency and fraction. Source 1's row is closed by a manual intY += 10, and
            ' PageHandler is then called.
            If objData.CommunityHeatingSource1 <> "None" Then
                DrawString(objData.CommunityHeatingSource1, aCol(1), FontStyle.Regular, 8, False)
                DrawString(objData.CommunityHeatingFuel1, intX1, True, 8, False)
                DrawString(objData.CommunityHeatingEfficiency1, aCol(2), True, 8, False)
                DrawString(objData.CommunityHeatingFraction1, aCol(4), True, 8, False)
                If objData.CommunityHeatingSource1 = HeatSource_CHP Then DrawString(objData.CHPElectricalEfficiency1, aCol(6), True, 8, False)
                intY += 10

                'PageHandler
                PageHandler()
            End If
            ' Sources 2 to 5 each print on their own row, closed by DrawStringY on the fraction
            ' cell. A "None" source leaves no empty row.
            If objData.CommunityHeatingSource2 <> "None" Then
                DrawString(objData.CommunityHeatingSource2, aCol(1), FontStyle.Regular, 8, False)
                DrawString(objData.CommunityHeatingFuel2, intX1, True, 8, False)
                DrawString(objData.CommunityHeatingEfficiency2, aCol(2), True, 8, False)
                DrawStringY(objData.CommunityHeatingFraction2, aCol(4), True, 8, False)
            End If
            If objData.CommunityHeatingSource3 <> "None" Then
                DrawString(objData.CommunityHeatingSource3, aCol(1), FontStyle.Regular, 8, False)
                DrawString(objData.CommunityHeatingFuel3, intX1, True, 8, False)
                DrawString(objData.CommunityHeatingEfficiency3, aCol(2), True, 8, False)
                DrawStringY(objData.CommunityHeatingFraction3, aCol(4), True, 8, False)
            End If
            If objData.CommunityHeatingSource4 <> "None" Then
                DrawString(objData.CommunityHeatingSource4, aCol(1), FontStyle.Regular, 8, False)
                DrawString(objData.CommunityHeatingFuel4, intX1, True, 8, False)
                DrawString(objData.CommunityHeatingEfficiency4, aCol(2), True, 8, False)
                DrawStringY(objData.CommunityHeatingFraction4, aCol(4), True, 8, False)
            End If
            If objData.CommunityHeatingSource5 <> "None" Then
                DrawString(objData.CommunityHeatingSource5, aCol(1), FontStyle.Regular, 8, False)
                DrawString(objData.CommunityHeatingFuel5, intX1, True, 8, False)
                DrawString(objData.CommunityHeatingEfficiency5, aCol(2), True, 8, False)
                DrawStringY(objData.CommunityHeatingFraction5, aCol(4), True, 8, False)
            End If

            'Controls
            DrawLine()
            DrawStringY("Community Heating Controls", aCol(1), FontStyle.Bold, 8, False)
            DrawStringC2("Control Type", objData.CommunityHeatingControlType)

            'Heat Distribution
            DrawLine()
            DrawStringY("Heat Distribution", aCol(1), FontStyle.Bold, 8, False)
            ' The distribution type row is printed only when the loss-factor source equals
            ' DistributionLossSource_List. The factor itself is always printed.
            DrawStringC2("Distribution Loss Factor Source", objData.MainsDistributionLossFactorSource)
            If objData.MainsDistributionLossFactorSource = DistributionLossSource_List Then DrawStringC2("Heat Distribution System", objData.MainsDistributionType)
            DrawStringC2("Distribution Loss Factor", objData.MainsDistributionLossFactor)

        End If

        'Secondary Heating System
        NewLine()
        DrawSectionHeading("8. Secondary Heating System")
        ' A secondary type of "None" prints a single "None" row. Any other value prints the full
        ' block, with the type shown under the label "Heating Fuel".
        If objData.SecondaryHeatingType = "None" Then
            DrawStringY("None", aCol(1), FontStyle.Regular, 8, False)
        Else
            DrawStringC2("Heating Fuel", objData.SecondaryHeatingType)
            DrawStringC2("Heating Source", objData.GasFireSelect)
            ' Brand, model and test method appear for any heating source other than the "SAP 2009
            ' Table 4a" text. The comparison ignores case.
            If objData.GasFireSelect <> "SAP 2009 Table 4a" Then
                DrawStringC2("Brand Name", objData.GasFireManufacturer)
                DrawStringC2("Model Name", objData.GasFireModel)
                DrawStringC2("Efficiency Test Method", objData.GasFireTestMethod)
            End If
            DrawStringC2("Heating Type", objData.SecondaryHeatingSubType)
            ' The HETAS row appears when IsMH_Fuel_Solid is true for the secondary heating type.
            If IsMH_Fuel_Solid(objData.SecondaryHeatingType) Then DrawStringC2("HETAS Approved", BooleanToYesNo(objData.SecondaryHeatingHetasApproved))
            DrawStringC2("Heating Efficiency (%)", objData.GasFireEfficiency)
        End If


        'Section 9. Air Conditioning
        NewLine()
        ' Section 9 is drawn only when fixed air conditioning is present. The NewLine before it
        ' runs either way, so an absent section still leaves one blank step.
        If objData.FixedAirConditioningPresent Then
            DrawSectionHeading("9. Air Conditioning System")
            DrawStringC2("Cooling Fuel", objData.ACFuel)
            DrawStringC2("System Type", objData.ACSystemType)
            ' The energy label class is shown only when the EER is not known. The EER row itself
            ' is always printed in this block.
            If objData.ACEERKnown = False Then DrawStringC2("Energy Label Class", objData.ACEnergyLabelClass)
            DrawStringC2("Energy Efficiency Ratio (EER)", objData.ACEERValue)
            DrawStringC2("Compressor Control", objData.ACControlType)
            DrawStringC2("System Energy Efficiency Ratio (SEER)", objData.ACSEERValue)
            DrawStringC2("Cooled Area (m²)", objData.ACCooledArea)
            NewLine()
        End If

        'Section 10 - Hot water

        'Establish which data fields apply for this type of hot water system
        WaterHeatingFlags = GetFlagsWH(objData)

        'Section 10. Water Heating System
        DrawSectionHeading("10. Water Heating System")

        'Hot Water
        DrawStringY("Water Heating System", aCol(1), FontStyle.Bold, 8, False)
        ' The water-heating type row is always printed. WaterHeatingFlags was already filled from
        ' GetFlagsWH just above.
        DrawStringC2("Water Heating Type", objData.HotWaterHeatingType)

        ' Every hot-water detail below is skipped for a type of "None". The Water Use block after
        ' this If is still drawn in that case.
        If objData.HotWaterHeatingType <> "None" Then

            If WaterHeatingFlags.fShowElectricImmersion Then DrawStringC2("Electric Immersion Off-Peak", BooleanToYesNo(objData.ElectricImmersionOffPeak))
            If WaterHeatingFlags.fShowWaterHeatingFuel Then DrawStringC2("Water Heating Fuel", objData.WaterHeatingFuel)

            If WaterHeatingFlags.fShowHWOnlyBoiler Then

                ' The divider line appears only for the product-database source. In that case the
                ' source row starts a block that is followed by brand and model rows.
                If objData.HWOnlyBoilerSelect = "Product Database" Then DrawLine()
                DrawStringC2("Hot Water Only Boiler Efficiency Source", objData.HWOnlyBoilerSelect)

                If objData.HWOnlyBoilerSelect = "Product Database" Then

                    'Select the correct product table to find the boiler codes from
                    If IsWH_FromGasBackBoiler(objData.HotWaterHeatingType) Then
                        ' The product table depends on the water-heating type: gas back boilers
                        ' use the gas/oil table, and boiler circulators use the solid-fuel or
                        ' gas/oil table depending on whether the type is "Solid fuel
                        ' boiler/circulator". Range cookers use the cooker table.
                        strTableName = "Product_MH_GasOil"
                    ElseIf IsWH_BoilerCirculator(objData.HotWaterHeatingType) Then
                        strTableName = IIf(objData.HotWaterHeatingType = "Solid fuel boiler/circulator", "Product_MH_SolidFuel", "Product_MH_GasOil")
                    ElseIf IsWH_RangeCooker(objData.HotWaterHeatingType) Then
                        strTableName = "Product_MH_Cooker"
                    End If

                    'Find the product
                    strCriteria = "BoilerCode = " & objData.HWOnlyBoilerCode
                    ' This lookup also reads EfficiencyWinter. On no match, efficiency is 0, so
                    ' the Efficiency row prints 0 rather than being left out.
                    If sqlOpenDR(dr, strTableName, , strCriteria) Then
                        strBrandName = dr("Brand")
                        strModelType = dr("Model")
                        strModelQualifier = dr("Version")
                        dblEfficiency = dr("EfficiencyWinter")
                        sqlCloseDR(dr)
                    Else
                        strBrandName = Nothing
                        strModelType = Nothing
                        strModelQualifier = Nothing
                        dblEfficiency = 0
                    End If

                    DrawStringC2("Brand Name", strBrandName)
                    DrawStringC2("Model Name", strModelType)
                    If strModelQualifier <> DistributionLossSource_Unknown Then DrawStringC2("Model Qualifier", strModelQualifier)
                    DrawStringC2("Efficiency (%)", dblEfficiency)

                End If
            End If

            If WaterHeatingFlags.fShowCommunityPlateHeatExchanger Then DrawStringC2("Community System with Plate Heat Exchanger", BooleanToYesNo(objData.CommunityPlateHeatExchanger))
            If WaterHeatingFlags.fShowSummerImmersionPresent Then DrawStringC2("Summer Immersion Type", objData.SummerImmersionType)
            ' The storage combi row needs both its flag and a non-blank StorageCombinationBoiler
            ' value.
            If WaterHeatingFlags.fShowStorageCombinationBoiler And objData.StorageCombinationBoiler <> Nothing Then DrawStringC2("Storage Combi Type", objData.StorageCombinationBoiler)
            If WaterHeatingFlags.fShowKeepHotFacility Then DrawStringC2("Combi Keep-Hot Facility", objData.KeepHotFacility)
            If WaterHeatingFlags.fShowCombiTestMethod Then DrawStringC2("Combi Test Method", objData.CombiTestMethod)
            If WaterHeatingFlags.fShowThermalStoreCPSUairingCupboard Then DrawStringC2("CPSU/Thermal Store inside Airing Cupboard", BooleanToYesNo(objData.ThermalStoreCPSUairingCupboard))
            If WaterHeatingFlags.fShowWinterOperatingTemperature Then DrawStringC2("Electric CPSU Winter Operating Temperature (°C)", objData.WinterOperatingTemperature)
            If WaterHeatingFlags.fShowPipeInsulationPresent Then DrawStringC2("Primary Pipework Insulation Present", BooleanToYesNo(objData.PipeInsulationPresent))
            If WaterHeatingFlags.fShowPipeMoreThan15 Then DrawStringC2("Primary Pipework More than 1.5m", BooleanToYesNo(objData.PipeMoreThan15))
            If WaterHeatingFlags.fShowCylinderPresent Then DrawStringC2("Cylinder in Heated Space", BooleanToYesNo(objData.CylinderPresent))
            If WaterHeatingFlags.fShowCylinderStatPresent Then DrawStringC2("Cylinder Thermostat Present", BooleanToYesNo(objData.CylinderStatPresent))
            If WaterHeatingFlags.fShowTimerPresent Then DrawStringC2("Separate Timer Present", BooleanToYesNo(objData.TimerPresent))

            'Hot Water Cylinder
            If WaterHeatingFlags.fHotWaterStoragePresent Then
                ' This sub-block is gated by fHotWaterStoragePresent, and each row inside it keeps
                ' its own flag.
                DrawLine()
                DrawStringY("Hot Water Storage", aCol(1), FontStyle.Bold, 8, False)
                If WaterHeatingFlags.fShowHeatExchangerArea Then DrawStringC2("Heat Exchanger Area (m²)", objData.HeatExchangerArea)
                If WaterHeatingFlags.fShowHotWaterVolume Then

                    ' When the volume selection equals TB_SOURCE_OTHER, the free-entry litre value
                    ' is printed with a litres label. Otherwise the selected volume text is
                    ' printed as it is.
                    If objData.HotWaterVolume = TB_SOURCE_OTHER Then
                        DrawStringC2("Cylinder Volume (litres)", objData.OtherHotWaterVolume)
                    Else
                        DrawStringC2("Cylinder Volume", objData.HotWaterVolume)
                    End If
                End If

                ' The storage loss factor needs both its flag and HotWaterStorageLossKnown. With
                ' the flag set but the loss not known, nothing is printed.
                If WaterHeatingFlags.fShowHotWaterStorageLossFactor Then
                    If objData.HotWaterStorageLossKnown Then
                        DrawStringC2("Storage Loss Factor (kWh/day)", objData.HotWaterStorageLossFactor)
                    End If
                End If

                ' The insulation type row needs its flag and a non-blank value. The thickness row
                ' is nested inside it, so a blank insulation type also hides the thickness.
                If WaterHeatingFlags.fShowHotWaterInsulationType And objData.HotWaterInsulationType <> Nothing Then
                    DrawStringC2("Cylinder Insulation Type", objData.HotWaterInsulationType)
                    If WaterHeatingFlags.fShowHotWaterInsulationThickness Then
                        ' The thickness follows the same rule as the volume: the TB_SOURCE_OTHER
                        ' selection prints the free-entry millimetre value, and any other
                        ' selection prints the selection text.
                        If objData.HotWaterInsulationThickness = TB_SOURCE_OTHER Then
                            DrawStringC2("Cylinder Insulation Thickness (mm)", objData.OtherHotWaterInsulationThickness)
                        Else
                            DrawStringC2("Cylinder Insulation Thickness", objData.HotWaterInsulationThickness)
                        End If
                    End If
                End If
            End If

            ' This block is drawn only for community hot-water-only types. It is a two-row version
            ' of the community heat-source table, with the fuel column again at aCol(1) + 70.
            If IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then

                'Boilers/CHP
                DrawLine()
                DrawStringY("Community Scheme - Hot Water Only", aCol(1), FontStyle.Bold, 8, False)
                intX1 = aCol(1) + 70
                DrawString("Heat Source", aCol(1), FontStyle.Underline, 8, False)
                DrawString("Heating Fuel", intX1, True, 8, False)
                DrawString("Efficiency (%)", aCol(2), True, 8, False)
                DrawString("Fraction of Heat", aCol(4), True, 8, False)
                ' The CHP electrical-efficiency heading and value depend only on the first source
                ' being CHP. The second source has no such column.
                If objData.DHWonlySource = HeatSource_CHP Then DrawString("CHP Electrical Efficiency (%)", aCol(6), True, 8, False)
                intY += 10

                ' The first source row is closed by a manual intY += 10 followed by PageHandler.
                ' The second row closes itself with DrawStringY.
                If objData.DHWonlySource <> "None" Then
                    DrawString(objData.DHWonlySource, aCol(1), FontStyle.Regular, 8, False)
                    DrawString(objData.DHWonlyFuel, intX1, True, 8, False)
                    DrawString(objData.DHWonlyHeatEfficiency, aCol(2), True, 8, False)
                    DrawString(objData.DHWonlyFraction, aCol(4), True, 8, False)
                    If objData.DHWonlySource = HeatSource_CHP Then DrawString(objData.DHWonlyElectricalEfficiency, aCol(6), True, 8, False)
                    intY += 10

                    'PageHandler
                    PageHandler()
                End If
                If objData.DHWonlySource2 <> "None" Then
                    DrawString(objData.DHWonlySource2, aCol(1), FontStyle.Regular, 8, False)
                    DrawString(objData.DHWonlyFuel2, intX1, True, 8, False)
                    DrawString(objData.DHWonlyHeatEfficiency2, aCol(2), True, 8, False)
                    DrawStringY(objData.DHWonlyFraction2, aCol(4), True, 8, False)
                End If

                DrawLine()

                'Charging
                DrawStringC2("Charging Method", objData.DHWOnlyCharging)
                ' A known distribution loss factor prints the number. Otherwise the distribution
                ' system type is printed instead, so exactly one of the two rows appears.
                If objData.DHWonlyMainsDistributionLossFactorKnown Then
                    DrawStringC2("Distribution Loss Factor", objData.DHWonlyMainsDistributionLossFactor)
                Else
                    DrawStringC2("Heat Distribution System", objData.DHWonlyMainsDistributionType)
                End If
            End If

            'Waste Heat
            If objData.WWHRSPresent1 = True Then
                ' The WWHRS block exists only when system 1 is present. System 2 is nested inside
                ' it, so system 2 is never printed without system 1.
                DrawLine()
                DrawStringY("Waste Water Heat Recovery Systems", aCol(1), FontStyle.Bold, 8, False)

                'Product_AppQ_WWHRS
                strTableName = "Product_WWHRS"
                strCriteria = "ProductCode = " & objData.WWHRSCode1

                If sqlOpenDR(dr, strTableName, , strCriteria) Then
                    strBrandName = dr("Brand")
                    strModelType = dr("Model")
                    strModelQualifier = dr("Version")

                    sqlCloseDR(dr)
                Else
                    strBrandName = Nothing
                    strModelType = Nothing
                    strModelQualifier = Nothing

                End If

                ' The "System (1)" label appears only when a second system follows. A single
                ' system prints its rows without a label.
                If objData.WWHRSPresent2 = True Then DrawStringY("System (1)", aCol(1), FontStyle.Underline, 8, False)
                DrawStringC2("Brand Name", strBrandName)
                DrawStringC2("Model Name", strModelType)
                If strModelQualifier <> DistributionLossSource_Unknown Then DrawStringC2("Model Qualifier", strModelQualifier)
                DrawStringC2("Number of mixer showers in rooms with bath", objData.WWHRSShowersBath1)
                DrawStringC2("Number of mixer showers in rooms without bath", objData.WWHRSShowersNoBath1)

                ' The second WWHRS lookup reuses the three name strings. Both branches assign
                ' them, so system 1's names cannot carry over.
                If objData.WWHRSPresent2 = True Then

                    'Product_AppQ_WWHRS
                    strTableName = "Product_WWHRS"
                    strCriteria = "ProductCode = " & objData.WWHRSCode2

                    If sqlOpenDR(dr, strTableName, , strCriteria) Then
                        strBrandName = dr("Brand")
                        strModelType = dr("Model")
                        strModelQualifier = dr("Version")

                        sqlCloseDR(dr)
                    Else
                        strBrandName = Nothing
                        strModelType = Nothing
                        strModelQualifier = Nothing
                    End If

                    DrawLine()
                    DrawStringY("System (2)", aCol(1), FontStyle.Underline, 8, False)
                    DrawStringC2("Brand Name", strBrandName)
                    DrawStringC2("Model Name", strModelType)
                    If strModelQualifier <> DistributionLossSource_Unknown Then DrawStringC2("Model Qualifier", strModelQualifier)
                    DrawStringC2("Number of mixer showers in rooms with bath", objData.WWHRSShowersBath2)
                    DrawStringC2("Number of mixer showers in rooms without bath", objData.WWHRSShowersNoBath2)
                End If

                'Summary
                DrawLine()
                ' The total number of bath or shower rooms is printed once after both systems.
                DrawStringC2("Total number of rooms with bath and/or shower", objData.WWHRSRooms)
            End If
        End If

        ' Water Use sits outside the hot-water-type test, so it is printed even when the type is
        ' "None".
        DrawLine()
        DrawStringY("Water Use", aCol(1), FontStyle.Bold, 8, False)
        DrawStringC2("Water Use Not More Than 125 litres/person/day", BooleanToYesNo(objData.WaterUse125Litres))

        'Section 11a. Solar Hot Water
        NewLine()
        ' Section 11a appears only when solar heating is present. Its NewLine is inside the If, so
        ' an absent section adds no blank step.
        If objData.SolarHeatingPresent Then
            DrawSectionHeading("11a. Solar Water Heating")
            DrawStringC2("Solar Collector Type", objData.SolarHeatingCollectorType)
            DrawStringC2("Solar Collector Aperture Area Type", objData.SolarHeatingAreaType)
            DrawStringC2("Solar Collector Aperture Area (m²)", objData.SolarHeatingArea)
            DrawStringC2("Zero-Loss Collector Efficiency", objData.SolarHeatingZLCEfficiency)
            DrawStringC2("Collector Heat Loss Coefficient", objData.SolarHeatingCollectorHeatLoss)
            DrawStringC2("Orientation", objData.SolarHeatingCollectorOrientation)
            DrawStringC2("Angle", objData.SolarHeatingCollectorAngle)
            DrawStringC2("Shading", objData.SolarHeatingShading)
            DrawStringC2("Solar Storage Type", objData.SolarHeatingStorageVolumeType)
            DrawStringC2("Solar Storage Volume (litres)", objData.SolarHeatingStorageVolume)
            DrawStringC2("Solar Water Heating Pump Present", BooleanToYesNo(objData.SolarHeatingHeatPumpPresent))
            NewLine()
        End If

        'Section 11b. PV solar electricity
        If objData.PVPresent Then
            DrawSectionHeading("11b. Photovoltaic Units")

            ' The "(1)" and "(2)" headings appear only when a second PV unit is present. A single
            ' unit prints its four rows without a heading.
            If objData.PVPresent2 Then DrawStringY("Photovoltaic Unit (1)", aCol(1), FontStyle.Bold, 8, False)
            DrawStringC2("PV Unit Power (kWp)", objData.PVPower)
            DrawStringC2("Orientation", objData.PVOrientation)
            DrawStringC2("Angle", objData.PVAngle)
            DrawStringC2("Shading", objData.PVShading)

            If objData.PVPresent2 Then

                DrawLine()
                DrawStringY("Photovoltaic Unit (2)", aCol(1), FontStyle.Bold, 8, False)
                DrawStringC2("PV Unit Power (kWp)", objData.PVPower2)
                DrawStringC2("Orientation", objData.PVOrientation2)
                DrawStringC2("Angle", objData.PVAngle2)
                DrawStringC2("Shading", objData.PVShading2)

            End If
            NewLine()
        End If

        'Section 11c. Micro wind turbines
        If objData.MWT_Present Then
            ' Micro wind turbines, like the other 11x sections, are drawn only when their presence
            ' flag is set, and each ends with its own NewLine.
            DrawSectionHeading("11c. Micro Wind Turbines")
            DrawStringC2("No of Wind Turbines", objData.MWT_NoOfTurbines)
            DrawStringC2("Rotor Diameter", objData.MWT_RotorDiameter)
            DrawStringC2("Height of Turbine Hub above Ridge of Roof (m)", objData.MWT_TurbineHeight)

            NewLine()
        End If

        'Section 11d. Hydro-electric generators
        If objData.HEPresent Then
            ' Hydro-electric output is a single row, stored in the HEEnergySaved field.
            DrawSectionHeading("11d. Hydro-Electric Generators")
            DrawStringC2("Electricity Generated (kWh/year)", objData.HEEnergySaved)
            NewLine()
        End If

        'Section 11e. Special Features
        If objData.NTPresent Or objData.NTPresent2 Or objData.NTPresent3 Or objData.NTPresent4 Or objData.NTPresent5 Or objData.NTPresent6 Then
            ' The features table heading appears if any of the six slots is present. Absent slots
            ' leave no row, so slots 1 and 3 alone print two consecutive rows.
            DrawSectionHeading("11e. Special Features")

            DrawString("Description", aCol(1), FontStyle.Underline, 8, False)
            DrawString("Energy Saved (kWh/yr)", aCol(2), True, 8, False)
            DrawString("Fuel Type", aCol(4), True, 8, False)
            DrawString("Energy Used (kWh/yr)", aCol(6), True, 8, False)
            DrawStringY("Fuel Type", aCol(8), True, 8, False)

            ' Each present slot draws one five-cell row closed by DrawStringY on the used-fuel
            ' cell. It then calls SaveInputData_NTACR with the slot number as a string and the
            ' whole objData.
            If objData.NTPresent Then
                DrawString(objData.NTDescription, aCol(1), FontStyle.Regular, 8, False)
                DrawString(objData.NTEnergySaved, aCol(2), True, 8, False)
                DrawString(objData.NTFuelSaved, aCol(4), True, 8, False)
                DrawString(objData.NTEnergyUsed, aCol(6), True, 8, False)
                DrawStringY(objData.NTFuelUsed, aCol(8), True, 8, False)

                'Data for ACR
                SaveInputData_NTACR("1", objData)
            End If

            ' Slot 2 follows the same pattern with its "2" fields, and passes "2" to
            ' SaveInputData_NTACR.
            If objData.NTPresent2 Then
                DrawString(objData.NTDescription2, aCol(1), FontStyle.Regular, 8, False)
                DrawString(objData.NTEnergySaved2, aCol(2), True, 8, False)
                DrawString(objData.NTFuelSaved2, aCol(4), True, 8, False)
                DrawString(objData.NTEnergyUsed2, aCol(6), True, 8, False)
                DrawStringY(objData.NTFuelUsed2, aCol(8), True, 8, False)

                'Data for ACR
                SaveInputData_NTACR("2", objData)
            End If

            ' Slot 3 reads the fields with suffix 3 and passes "3".
            If objData.NTPresent3 Then
                DrawString(objData.NTDescription3, aCol(1), FontStyle.Regular, 8, False)
                DrawString(objData.NTEnergySaved3, aCol(2), True, 8, False)
                DrawString(objData.NTFuelSaved3, aCol(4), True, 8, False)
                DrawString(objData.NTEnergyUsed3, aCol(6), True, 8, False)
                DrawStringY(objData.NTFuelUsed3, aCol(8), True, 8, False)

                'Data for ACR
                SaveInputData_NTACR("3", objData)
            End If

            ' Slot 4 reads the fields with suffix 4 and passes "4".
            If objData.NTPresent4 Then
                DrawString(objData.NTDescription4, aCol(1), FontStyle.Regular, 8, False)
                DrawString(objData.NTEnergySaved4, aCol(2), True, 8, False)
                DrawString(objData.NTFuelSaved4, aCol(4), True, 8, False)
                DrawString(objData.NTEnergyUsed4, aCol(6), True, 8, False)
                DrawStringY(objData.NTFuelUsed4, aCol(8), True, 8, False)

                'Data for ACR
                SaveInputData_NTACR("4", objData)
            End If

            ' Slot 5 reads the fields with suffix 5 and passes "5".
            If objData.NTPresent5 Then
                DrawString(objData.NTDescription5, aCol(1), FontStyle.Regular, 8, False)
                DrawString(objData.NTEnergySaved5, aCol(2), True, 8, False)
                DrawString(objData.NTFuelSaved5, aCol(4), True, 8, False)
                DrawString(objData.NTEnergyUsed5, aCol(6), True, 8, False)
                DrawStringY(objData.NTFuelUsed5, aCol(8), True, 8, False)

                'Data for ACR
                SaveInputData_NTACR("5", objData)
            End If

            ' Slot 6 is the last. The presence test that opens the section lists all six NTPresent
            ' flags, so a new slot would need adding both there and here.
            If objData.NTPresent6 Then
                DrawString(objData.NTDescription6, aCol(1), FontStyle.Regular, 8, False)
                DrawString(objData.NTEnergySaved6, aCol(2), True, 8, False)
                DrawString(objData.NTFuelSaved6, aCol(4), True, 8, False)
                DrawString(objData.NTEnergyUsed6, aCol(6), True, 8, False)
                DrawStringY(objData.NTFuelUsed6, aCol(8), True, 8, False)

                'Data for ACR
                SaveInputData_NTACR("6", objData)
            End If

        End If

    End Sub

End Class
