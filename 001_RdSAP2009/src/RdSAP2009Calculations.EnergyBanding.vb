' Builds the wall, roof and floor rows of an RdSAP energy banding output, then hands the heating
' and hot-water part to CalculateEnergyBanding. RDCalculateEnergyBanding reads survey answers from
' objRdData and envelope names, areas and U-values from objData, and decides for each envelope
' whether it is absent, not exposed or under 10% of its element's total area. Envelopes dropped
' for size are logged in a pipe-separated info string, and rows are added through
' RDCalculateEnergyBanding_AddEnvelope. Each element group ends with
' RDCalculateEnergyBanding_MergeEnvelopes and then RDCalculateEnergyBanding_DeleteExcessEnvelopes
' before the next group starts with a fresh row counter. Shared state includes the fWelshEPC
' field, the envelope index fields adjusted by RDAdjustIndexes, and an SQL connection held open
' for the whole run; Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

#Region "RD Calculations"

#Region "RDCalculateEnergyBanding"
    ''' <summary>
    ''' Fills objBanding with wall, roof and floor rows, followed by whatever CalculateEnergyBanding
    ''' adds for heating. objRdData supplies the survey answers: age bands, constructions,
    ''' insulation, floor types, and roof and room-in-roof areas and U-values. objData supplies
    ''' envelope areas, names and U-values by index, and objCalc is only passed on to the heating
    ''' helpers. Every wall index and the ground floor index of each present extension is read, so
    ''' objData.Envelopes must hold entries at those index fields once RDAdjustIndexes has run.
    ''' </summary>
    Public Sub RDCalculateEnergyBanding(ByVal objRdData As RdSAP2009Data, _
                                       ByRef objData As SAP2009Calculations.SAP2009Data, _
                                       ByRef objCalc As SAP2009Calculations.SAP2009Calc, _
                                       ByRef objBanding As SAP2009Calculations.SAP2009EnergyBanding)

        ' Holds the area of the envelope currently being decided and is reused across all three
        ' groups; roof and floor extension blocks only load it when the envelope is present.
        Dim dblTempArea As Double
        ' Recomputed at the start of each group, this is the denominator of every 10% test within
        ' that group.
        Dim dblTotalArea As Double
        ' Used by the roof blocks for the U-value shown and rated; in the wall section it is only
        ' assigned for the alternative wall and is not read there.
        Dim dblTempUValue As Double
        ' Each envelope block assigns this on every path before testing it, so one block's
        ' decision does not carry into the next.
        Dim blnOkayToOutput As Boolean
        Dim blnNoHeating As Boolean
        Dim blnSHPwarm As Boolean
        Dim blnSeparateDHWtest As Boolean
        Dim blnSeparateDHWyes As Boolean
        Dim blnNoWaterHeating As Boolean
        ' Integer, so the assignment of Nothing for a dropped main wall stores 0, the same value
        ' the floor rows and the unexposed roof row use.
        Dim intRating As Integer
        ' Handed to RDCalculateEnergyBanding_AddEnvelope with every row and set back to -1 before
        ' walls, roofs and floors, so each group counts its rows from scratch.
        Dim intCount As Integer
        ' Numerator and denominator of the area-weighted room-in-roof U-value, reused for the main
        ' room-in-roof and for each extension's room-in-roof.
        Dim dblSumTop As Double
        Dim dblSumBottom As Double
        Dim strPart1Temp As String = Nothing

        'Use this variable throughout all Banding Code
        'Allows Calculations Code to be kept separate
        fWelshEPC = objRdData.WelshEPC

        'Initialised in order to prevent value carrying-over from previous calc. within same session
        'Each String below is built in this code to output as text on the Energy Banding spreadsheet
        objBanding._RdWallsInfo = Nothing
        objBanding._RdRoofInfo = Nothing
        objBanding._RdFloorInfo = Nothing
        ' The three totals are overwritten with each group's rounded sum further down; they are
        ' written even when every envelope in that group ends up dropped.
        objBanding._RdTotalWallsArea = 0
        objBanding._RdTotalRoofArea = 0
        objBanding._RdTotalFloorArea = 0

        ' Opened before any description, rating or translation helper runs and closed only after
        ' CalculateEnergyBanding returns, so every call in between runs while the connection is
        ' open.
        sqlOpenConnection()

        'Counter using to ensure no more than 6 rows output per element on Energy Banding spreadsheet
        intCount = -1
        'Much older homes are coded as having three Age Bands (e.g. 1991-1995/1996-2002/2003-2006)
        'In that case, you should have a Square Meterage for each separate age band
        'Therefore, adjust the indexes of subsequent wall/roof/floor elements so they will only output 6 rows
        RDAdjustIndexes()

        Dim strDescriptionTemp As String
        Dim strFirstPartTemp As String
        Dim strTemp1 As String
        ' strFirstPartTemp is the group heading and stays fixed within a group, while the
        ' description and the U and A label suffixes are rebuilt for each envelope before its
        ' AddEnvelope call.
        Dim strPart2Temp As String

        'RdWallTypes:
        'If the area is too small (<10%), then DELETE it by not adding the envelope to the Energy Banding output
        'Deleted envelopes are listed in the Info text so that possible omissions/exceptions can be followed up
        '-------
        'Note: the wall descriptions present User/XML input values (including U-value)
        'Any future use from within Calculations will need to ensure the U-Values come from User/XML Inputs!
        '-------
        If fWelshEPC Then                                                                           'Cymraeg
            strFirstPartTemp = "Waliau"                                                             'Cymraeg
        Else
            strFirstPartTemp = "Walls"
        End If

        'Find Total Wall Area - used in percentages calculation
        'Add wall areas if present
        dblTotalArea = objData.Envelopes(intWall1Index).AreaNet
        ' Each extension and the alternative wall add their net area only when their age band or
        ' location is not s_NA, so the denominator counts only parts that exist. Example: main
        ' wall 80 m² and extension 1 20 m², with the rest s_NA, give a total of 100 m².
        If objRdData.AgeBandExtension <> s_NA Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intWall1ExtensionIndex).AreaNet
        End If
        If objRdData.AgeBandExtension2 <> s_NA Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intWall1Extension2Index).AreaNet
        End If
        If objRdData.AgeBandExtension3 <> s_NA Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intWall1Extension3Index).AreaNet
        End If
        If objRdData.AgeBandExtension4 <> s_NA Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intWall1Extension4Index).AreaNet
        End If
        If objRdData.WallLocationAlt <> s_NA Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intWall1AltIndex).AreaNet
        End If
        ' The corridor wall enlarges the total, but no wall row is produced for it in this method,
        ' so its presence only lowers the share of every other wall.
        If objRdData.BlockCorridorType = "Unheated Corridor" Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intCorridorWallIndex).AreaNet
        End If
        ' The stored total is rounded through RoundUp to two places, while the percentage tests
        ' below divide by the unrounded dblTotalArea.
        objBanding._RdTotalWallsArea = RoundUp(dblTotalArea, 2)

        '1) Main Walls
        dblTempArea = objData.Envelopes(intWall1Index).AreaNet
        ' The main wall has no s_NA check, unlike the blocks after it. Example: a 9 m² wall
        ' against a 100 m² total is 9%, below 10, and is dropped; an 80 m² wall of the same total
        ' is kept.
        If Percentage(dblTempArea, dblTotalArea) < 10 Then
            blnOkayToOutput = False
            ' Appends "<envelope name> - DELETED: Area Too Small <area>m²|". The trailing pipe
            ' ends each entry, so two dropped walls leave two pipe-terminated entries in block
            ' order.
            objBanding._RdWallsInfo = objBanding._RdWallsInfo & objData.Envelopes(intWall1Index).Name & " - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
        Else
            blnOkayToOutput = True
        End If

        If blnOkayToOutput Then
            strDescriptionTemp = GetWallDescription(objRdData.WallConstructionMain, objRdData.WallInsulationMain, objData.Envelopes(intWall1Index).UValue)
            ' The U part goes through RoundUp to two places, but the A part below concatenates the
            ' raw net area, so areas can show more decimals than U-values. The label is built as
            ' name, then U, then A, e.g. "<name>, U=1.5, A=80".
            strPart2Temp = ", U=" & RoundUp(objData.Envelopes(intWall1Index).UValue, 2)
            strPart1Temp = ", A=" & dblTempArea
            ' The rating comes from the U-value alone; the construction and insulation answers
            ' only feed the description text.
            intRating = GetWallEnergyRating(objData.Envelopes(intWall1Index).UValue)
        Else
            strDescriptionTemp = Nothing
            strPart2Temp = Nothing
            strPart1Temp = Nothing
            ' Integer receives 0 here.
            intRating = Nothing
        End If

        ' This call sits outside the If, so it runs on both branches. When the main wall was
        ' dropped as too small, the description, both suffixes and the rating are Nothing or 0,
        ' the label is just the envelope name, and the raw U-value and area are still passed.
        ' Every extension and alternative wall block below reaches AddEnvelope only inside its If.
        RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                             "Wall", _
                                             strFirstPartTemp, _
                                             strDescriptionTemp, _
                                             objData.Envelopes(intWall1Index).UValue, _
                                             intRating, _
                                             dblTempArea, _
                                             objData.Envelopes(intWall1Index).Name & strPart2Temp & strPart1Temp)

        '2) Main Walls Extension 1
        dblTempArea = objData.Envelopes(intWall1ExtensionIndex).AreaNet
        ' The area was read from the extension's envelope index before this check, so that index
        ' must be valid even when the extension is absent. An absent extension produces neither a
        ' row nor an info entry.
        If objRdData.AgeBandExtension = s_NA Then  'No extension
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdWallsInfo = objBanding._RdWallsInfo & objData.Envelopes(intWall1ExtensionIndex).Name & " - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If
        If blnOkayToOutput Then
            ' Extension descriptions use that extension's own construction and insulation answers
            ' with its envelope U-value; otherwise the block mirrors the main wall.
            strDescriptionTemp = GetWallDescription(objRdData.WallConstructionExtension, objRdData.WallInsulationExtension, objData.Envelopes(intWall1ExtensionIndex).UValue)
            strPart2Temp = ", U=" & RoundUp(objData.Envelopes(intWall1ExtensionIndex).UValue, 2)
            strPart1Temp = ", A=" & dblTempArea
            intRating = GetWallEnergyRating(objData.Envelopes(intWall1ExtensionIndex).UValue)

            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Wall", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 objData.Envelopes(intWall1ExtensionIndex).UValue, _
                                                 intRating, _
                                                 dblTempArea, _
                                                 objData.Envelopes(intWall1ExtensionIndex).Name & strPart2Temp & strPart1Temp)
        End If

        '3) Main Walls Extension 2
        dblTempArea = objData.Envelopes(intWall1Extension2Index).AreaNet
        ' Extensions 2, 3 and 4 repeat the extension 1 pattern, each with its own age band,
        ' construction and insulation fields and envelope index.
        If objRdData.AgeBandExtension2 = s_NA Then  'No extension
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdWallsInfo = objBanding._RdWallsInfo & objData.Envelopes(intWall1Extension2Index).Name & " - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If
        If blnOkayToOutput Then
            strDescriptionTemp = GetWallDescription(objRdData.WallConstructionExtension2, objRdData.WallInsulationExtension2, objData.Envelopes(intWall1Extension2Index).UValue)
            strPart2Temp = ", U=" & RoundUp(objData.Envelopes(intWall1Extension2Index).UValue, 2)
            strPart1Temp = ", A=" & dblTempArea
            intRating = GetWallEnergyRating(objData.Envelopes(intWall1Extension2Index).UValue)

            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Wall", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 objData.Envelopes(intWall1Extension2Index).UValue, _
                                                 intRating, _
                                                 dblTempArea, _
                                                 objData.Envelopes(intWall1Extension2Index).Name & strPart2Temp & strPart1Temp)
        End If

        '4) Main Walls Extension 3
        dblTempArea = objData.Envelopes(intWall1Extension3Index).AreaNet
        If objRdData.AgeBandExtension3 = s_NA Then  'No extension
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdWallsInfo = objBanding._RdWallsInfo & objData.Envelopes(intWall1Extension3Index).Name & " - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If
        If blnOkayToOutput Then
            strDescriptionTemp = GetWallDescription(objRdData.WallConstructionExtension3, objRdData.WallInsulationExtension3, objData.Envelopes(intWall1Extension3Index).UValue)
            strPart2Temp = ", U=" & RoundUp(objData.Envelopes(intWall1Extension3Index).UValue, 2)
            strPart1Temp = ", A=" & dblTempArea
            intRating = GetWallEnergyRating(objData.Envelopes(intWall1Extension3Index).UValue)

            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Wall", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 objData.Envelopes(intWall1Extension3Index).UValue, _
                                                 intRating, _
                                                 dblTempArea, _
                                                 objData.Envelopes(intWall1Extension3Index).Name & strPart2Temp & strPart1Temp)
        End If

        '5) Main Walls Extension 4
        dblTempArea = objData.Envelopes(intWall1Extension4Index).AreaNet
        If objRdData.AgeBandExtension4 = s_NA Then  'No extension
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdWallsInfo = objBanding._RdWallsInfo & objData.Envelopes(intWall1Extension4Index).Name & " - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If
        If blnOkayToOutput Then
            strDescriptionTemp = GetWallDescription(objRdData.WallConstructionExtension4, objRdData.WallInsulationExtension4, objData.Envelopes(intWall1Extension4Index).UValue)
            strPart2Temp = ", U=" & RoundUp(objData.Envelopes(intWall1Extension4Index).UValue, 2)
            strPart1Temp = ", A=" & dblTempArea
            intRating = GetWallEnergyRating(objData.Envelopes(intWall1Extension4Index).UValue)

            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Wall", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 objData.Envelopes(intWall1Extension4Index).UValue, _
                                                 intRating, _
                                                 dblTempArea, _
                                                 objData.Envelopes(intWall1Extension4Index).Name & strPart2Temp & strPart1Temp)
        End If

        '6) Main Walls Alternative
        If objRdData.WallLocationAlt = s_NA Then  'No Alt Wall
            ' The alternative wall is keyed on WallLocationAlt rather than an age band, and its
            ' envelope is only read when it is present.
            blnOkayToOutput = False
        Else
            dblTempArea = objData.Envelopes(intWall1AltIndex).AreaNet
            dblTempUValue = objData.Envelopes(intWall1AltIndex).UValue
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdWallsInfo = objBanding._RdWallsInfo & objData.Envelopes(intWall1AltIndex).Name & " - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If
        ' When the alternative wall is absent, dblTempArea still holds extension 4's area, but the
        ' False flag keeps it from being used.
        If blnOkayToOutput Then
            strDescriptionTemp = GetWallDescription(objRdData.WallConstructionAlt, objRdData.WallInsulationAlt, objData.Envelopes(intWall1AltIndex).UValue)
            strPart2Temp = ", U=" & RoundUp(objData.Envelopes(intWall1AltIndex).UValue, 2)
            strPart1Temp = ", A=" & dblTempArea
            intRating = GetWallEnergyRating(objData.Envelopes(intWall1AltIndex).UValue)

            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Wall", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 objData.Envelopes(intWall1AltIndex).UValue, _
                                                 intRating, _
                                                 dblTempArea, _
                                                 objData.Envelopes(intWall1AltIndex).Name & strPart2Temp & strPart1Temp)
        End If

        'Deal with situation where same wall description occurs for two or more age bands
        'Create shared function to avoid code duplication
        RDCalculateEnergyBanding_MergeEnvelopes(objBanding, "Wall")

        'Delete envelopes with same description, i.e. between age bands, U-value and name of Envelope changed during merge
        'Only output one row for each wall description/U-value
        RDCalculateEnergyBanding_DeleteExcessEnvelopes(objBanding, "Wall")
        '-------------------------

        'RdRoofTypes:
        '-------
        intCount = -1
        ' The roof group starts after the wall rows have been merged and pruned, with the counter
        ' reset just above.
        If fWelshEPC Then                                                                           'Cymraeg
            strFirstPartTemp = "To"                                                                 'Cymraeg
        Else
            strFirstPartTemp = "Roof"
        End If

        ' 1) Main Roof
        'For roofs, need to calculate roof plus walls area
        'i.e. Roof (m2) + Roof Extensions (m2) + Rooms-in-Roof (m2) for both Roof and Walls + ... etc.
        dblTotalArea = objRdData._RoofArea + objRdData._RoofAreaExtension + objRdData._RoofAreaExtension2 + objRdData._RoofAreaExtension3 + objRdData._RoofAreaExtension4 + _
                       objRdData.RoofFloorArea + objRdData.RoofFloorAreaExtension + objRdData.RoofFloorAreaExtension2 + objRdData.RoofFloorAreaExtension3 + objRdData.RoofFloorAreaExtension4 + _
                       objRdData._RoofWallArea + objRdData._RoofWallAreaExtension + objRdData._RoofWallAreaExtension2 + objRdData._RoofWallAreaExtension3 + objRdData._RoofWallAreaExtension4

        ' The roof total is a fixed sum of fifteen inputs: roof, room-in-roof floor and
        ' room-in-roof wall areas for the main part and four extensions. There are no s_NA or
        ' exposure checks, so unexposed roofs and absent parts still add whatever area they carry.
        ' Example: roof 50, room floor 30 and room walls 20 give 100 m², so the 50 m² main roof is
        ' 50%.
        objBanding._RdTotalRoofArea = RoundUp(dblTotalArea, 2)

        'Main Roof main Property
        dblTempArea = objRdData._RoofArea
        ' Roof area and U-value come from objRdData's fields rather than from objData.Envelopes,
        ' unlike walls and floors.
        dblTempUValue = objRdData._RoofUValue
        ' An unexposed main roof skips the area test entirely and is handled in the Else branch
        ' further down.
        If Not RDIsRoofExposed(objRdData.RoofConstructionMain) Then
            blnOkayToOutput = False
        Else
            ' A dropped main roof is logged under a fixed label, since no envelope name is used
            ' for roofs.
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdRoofInfo = objBanding._RdRoofInfo & "Roof (Main Property) - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If

        ' There are three outcomes. An exposed roof of at least 10% gets a described and rated
        ' row, and an unexposed roof gets a fixed text row with rating 0. An exposed roof under
        ' 10% reaches the Else, fails the exposure test there, keeps blnOkayToOutput False and
        ' gets no row.
        If blnOkayToOutput Then
            strDescriptionTemp = GetRoofDescription(objRdData.RoofConstructionMain, objRdData.RoofInsulationTypeMain, objRdData.RoofInsulationThicknessMain, dblTempUValue, Nothing)
            intRating = GetRoofEnergyRating(objRdData.RoofConstructionMain, dblTempUValue)
        Else
            If Not RDIsRoofExposed(objRdData.RoofConstructionMain) Then
                blnOkayToOutput = True
                'Cymraeg
                strDescriptionTemp = "(another dwelling above)"
                ' The English text goes through TranslateText with fWelshEPC and the "Roofs"
                ' group, and its result is what the row shows.
                strDescriptionTemp = TranslateText(fWelshEPC, "Roofs", strDescriptionTemp)
                intRating = 0  'Not Applicable
            End If
        End If

        ' The unexposed-roof row still carries the main roof's own area and U-value, both in the
        ' call and in its label.
        If blnOkayToOutput Then
            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Roof", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 dblTempUValue, _
                                                 intRating, _
                                                 dblTempArea, _
                                                 "Roof (Main Property), U=" & RoundUp(dblTempUValue, 2))
        End If

        'Now deal with Room-in-Roof
        'Get Roofroom Area
        dblTempArea = objRdData.RoofFloorArea + objRdData._RoofWallArea
        ' The room-in-roof area is its floor area plus its wall area, tested against the same roof
        ' total. An s_NA roof age band means no room-in-roof, so nothing is added or logged.
        If objRdData.AgeBandRoof = s_NA Then  'No roofroom
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdRoofInfo = objBanding._RdRoofInfo & "Rooms-in-Roof (Main Property) - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If

        If blnOkayToOutput Then

            'Get RoofRoom U-Value
            'If the RoofRoom U-value is the same for the ceiling and walls, the U-value is not impacted by the area
            'e.g. 50% Ceiling U-value = 1.0 and 50% Walls U-value = 1.0, then RoofRoom U-Value = 1.0
            'Otherwise the RoofRoom U-value is the area-weighted average of the ceiling and wall U-values
            If objRdData._RoofCeilingUValue = objRdData._RoofWallUValue Then
                ' Equal U-values skip the weighted average, which also avoids the division when
                ' both areas are zero.
                dblTempUValue = objRdData._RoofCeilingUValue
            Else
                ' Example: 20 m² of room wall at U 0.6 and 30 m² of floor area at U 0.3 give (12 +
                ' 9) / 50 = 0.42.
                dblSumTop = (objRdData._RoofWallArea * objRdData._RoofWallUValue) + (objRdData.RoofFloorArea * objRdData._RoofCeilingUValue)
                dblSumBottom = objRdData._RoofWallArea + objRdData.RoofFloorArea
                dblTempUValue = dblSumTop / dblSumBottom
            End If

            ' The description call passes "Roof" as construction and the main roof construction as
            ' its last argument, while the rating below uses "Roof" alone.
            strDescriptionTemp = GetRoofDescription("Roof", objRdData.RoomsInRoofInsulationTypeMain, objRdData.RoomsInRoofInsulationThicknessMain, dblTempUValue, objRdData.RoofConstructionMain)
            intRating = GetRoofEnergyRating("Roof", dblTempUValue)
            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                "Roof", _
                                                strFirstPartTemp, _
                                                strDescriptionTemp, _
                                                dblTempUValue, _
                                                intRating, _
                                                dblTempArea, _
                                                "Rooms-in-Roof (Main Property), U=" & RoundUp(dblTempUValue, 2))
        End If
        '-------

        'Non-exposed Roof of an extension is not output on Energy Banding
        '2) Roof Extension 1
        If Not objRdData.AgeBandExtension = s_NA And RDIsRoofExposed(objRdData.RoofConstructionExtension) Then
            ' Values are loaded only when the extension exists and its roof is exposed. Otherwise
            ' the three temporaries keep what the previous block left, and the test below sets
            ' blnOkayToOutput False so those values are not used.
            dblTempArea = objRdData._RoofAreaExtension
            dblTempUValue = objRdData._RoofUValueExtension
            strDescriptionTemp = GetRoofDescription(objRdData.RoofConstructionExtension, objRdData.RoofInsulationTypeExtension, objRdData.RoofInsulationThicknessExtension, dblTempUValue, Nothing)
        End If
        ' This is the exact negation of the condition above, so the percentage test only runs on
        ' freshly loaded values. VB's And and Or evaluate both sides, so RDIsRoofExposed is called
        ' even when the age band is s_NA.
        If objRdData.AgeBandExtension = s_NA Or Not RDIsRoofExposed(objRdData.RoofConstructionExtension) Then
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdRoofInfo = objBanding._RdRoofInfo & "Roof (Extension 1) - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If

        If blnOkayToOutput Then
            ' Extension roofs are rated with their own construction, the same way as the main
            ' roof.
            intRating = GetRoofEnergyRating(objRdData.RoofConstructionExtension, dblTempUValue)

            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Roof", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 dblTempUValue, _
                                                 intRating, _
                                                 dblTempArea, _
                                                 "Roof (Extension 1), U=" & RoundUp(dblTempUValue, 2))
        End If
        '-------

        '3) Room in Roof Extension 1
        If objRdData.AgeBandRoofExtension = s_NA Then
            'Do nothing
        Else
            'Get I/R Area
            dblTempArea = objRdData.RoofFloorAreaExtension + objRdData._RoofWallAreaExtension

            'Get RoofRoom U-Value
            If objRdData._RoofCeilingUValueExtension = objRdData._RoofWallUValueExtension Then
                ' Extension rooms-in-roof are keyed on their own roof age band, not the
                ' extension's age band, and the weighted U-value follows the main room-in-roof
                ' formula using the extension's areas.
                dblTempUValue = objRdData._RoofCeilingUValueExtension
            Else
                ' Same weighting as the main room-in-roof, with the operands written U times area;
                ' the order does not change the result.
                dblSumTop = (objRdData._RoofWallUValueExtension * objRdData._RoofWallAreaExtension) + (objRdData._RoofCeilingUValueExtension * objRdData.RoofFloorAreaExtension)
                dblSumBottom = objRdData._RoofWallAreaExtension + objRdData.RoofFloorAreaExtension
                dblTempUValue = dblSumTop / dblSumBottom
            End If

            strDescriptionTemp = GetRoofDescription("Roof", objRdData.RoomsInRoofInsulationTypeExtension, objRdData.RoomsInRoofInsulationThicknessExtension, dblTempUValue, objRdData.RoofConstructionExtension)
        End If

        ' The s_NA test is repeated so loading and deciding stay separate; the percentage uses the
        ' area computed just above.
        If objRdData.AgeBandRoofExtension = s_NA Then
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdRoofInfo = objBanding._RdRoofInfo & "Rooms-in-Roof (Extension 1) - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If


        If blnOkayToOutput Then
            ' Rooms-in-roof are always rated with construction "Roof", whatever the extension's
            ' roof construction is.
            intRating = GetRoofEnergyRating("Roof", dblTempUValue)
            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                "Roof", _
                                                strFirstPartTemp, _
                                                strDescriptionTemp, _
                                                dblTempUValue, _
                                                intRating, _
                                                dblTempArea, _
                                                "Rooms-in-Roof (Extension 1), U=" & RoundUp(dblTempUValue, 2))
        End If

        '4) Roof Extension 2
        If Not objRdData.AgeBandExtension2 = s_NA And RDIsRoofExposed(objRdData.RoofConstructionExtension2) Then
            ' Extensions 2 to 4 repeat the extension 1 roof and room-in-roof pair with their own
            ' fields, all adding to the same roof row counter.
            dblTempArea = objRdData._RoofAreaExtension2
            dblTempUValue = objRdData._RoofUValueExtension2
            strDescriptionTemp = GetRoofDescription(objRdData.RoofConstructionExtension2, objRdData.RoofInsulationTypeExtension2, objRdData.RoofInsulationThicknessExtension2, dblTempUValue, Nothing)
        End If
        ' As for extension 1, this negates the loading condition above, so an absent or unexposed
        ' roof produces no row and no info entry.
        If objRdData.AgeBandExtension2 = s_NA Or Not RDIsRoofExposed(objRdData.RoofConstructionExtension2) Then
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdRoofInfo = objBanding._RdRoofInfo & "Roof (Extension 2) - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If

        If blnOkayToOutput Then
            intRating = GetRoofEnergyRating(objRdData.RoofConstructionExtension2, dblTempUValue)

            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Roof", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 dblTempUValue, _
                                                 intRating, _
                                                 dblTempArea, _
                                                 "Roof (Extension 2), U=" & RoundUp(dblTempUValue, 2))
        End If


        '5) Room in Roof Extension 2
        If objRdData.AgeBandRoofExtension2 = s_NA Then
            'Do nothing
        Else
            'Get I/R Area
            dblTempArea = objRdData.RoofFloorAreaExtension2 + objRdData._RoofWallAreaExtension2

            'Get RoofRoom U-Value
            If objRdData._RoofCeilingUValueExtension2 = objRdData._RoofWallUValueExtension2 Then
                dblTempUValue = objRdData._RoofCeilingUValueExtension2
            Else
                dblSumTop = (objRdData._RoofWallUValueExtension2 * objRdData._RoofWallAreaExtension2) + (objRdData._RoofCeilingUValueExtension2 * objRdData.RoofFloorAreaExtension2)
                dblSumBottom = objRdData._RoofWallAreaExtension2 + objRdData.RoofFloorAreaExtension2
                dblTempUValue = dblSumTop / dblSumBottom
            End If

            strDescriptionTemp = GetRoofDescription("Roof", objRdData.RoomsInRoofInsulationTypeExtension2, objRdData.RoomsInRoofInsulationThicknessExtension2, dblTempUValue, objRdData.RoofConstructionExtension2)

        End If

        ' Leftover values from the previous block are not used here, because an s_NA roof age band
        ' forces blnOkayToOutput False.
        If objRdData.AgeBandRoofExtension2 = s_NA Then
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdRoofInfo = objBanding._RdRoofInfo & "Rooms-in-Roof (Extension 2) - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If

        If blnOkayToOutput Then
            intRating = GetRoofEnergyRating("Roof", dblTempUValue)
            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                "Roof", _
                                                strFirstPartTemp, _
                                                strDescriptionTemp, _
                                                dblTempUValue, _
                                                intRating, _
                                                dblTempArea, _
                                                "Rooms-in-Roof (Extension 2), U=" & RoundUp(dblTempUValue, 2))
        End If

        '6) Roof Extension 3
        If Not objRdData.AgeBandExtension3 = s_NA And RDIsRoofExposed(objRdData.RoofConstructionExtension3) Then
            dblTempArea = objRdData._RoofAreaExtension3
            dblTempUValue = objRdData._RoofUValueExtension3
            strDescriptionTemp = GetRoofDescription(objRdData.RoofConstructionExtension3, objRdData.RoofInsulationTypeExtension3, objRdData.RoofInsulationThicknessExtension3, dblTempUValue, Nothing)
        End If
        ' The exposure check decides silently: only a present, exposed roof under 10% is logged.
        If objRdData.AgeBandExtension3 = s_NA Or Not RDIsRoofExposed(objRdData.RoofConstructionExtension3) Then
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdRoofInfo = objBanding._RdRoofInfo & "Roof (Extension 3) - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If

        If blnOkayToOutput Then
            intRating = GetRoofEnergyRating(objRdData.RoofConstructionExtension3, dblTempUValue)

            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Roof", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 dblTempUValue, _
                                                 intRating, _
                                                 dblTempArea, _
                                                 "Roof (Extension 3), U=" & RoundUp(dblTempUValue, 2))
        End If

        '7) Room in Roof Extension 3
        If objRdData.AgeBandRoofExtension3 = s_NA Then
            'Do nothing
        Else
            'Get I/R Area
            dblTempArea = objRdData.RoofFloorAreaExtension3 + objRdData._RoofWallAreaExtension3

            'Get RoofRoom U-Value
            If objRdData._RoofCeilingUValueExtension3 = objRdData._RoofWallUValueExtension3 Then
                ' Equal ceiling and wall U-values are taken directly; otherwise the area-weighted
                ' average below applies.
                dblTempUValue = objRdData._RoofCeilingUValueExtension3
            Else
                dblSumTop = (objRdData._RoofWallUValueExtension3 * objRdData._RoofWallAreaExtension3) + (objRdData._RoofCeilingUValueExtension3 * objRdData.RoofFloorAreaExtension3)
                dblSumBottom = objRdData._RoofWallAreaExtension3 + objRdData.RoofFloorAreaExtension3
                dblTempUValue = dblSumTop / dblSumBottom
            End If

            strDescriptionTemp = GetRoofDescription("Roof", objRdData.RoomsInRoofInsulationTypeExtension3, objRdData.RoomsInRoofInsulationThicknessExtension3, dblTempUValue, objRdData.RoofConstructionExtension3)
        End If

        If objRdData.AgeBandRoofExtension3 = s_NA Then
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdRoofInfo = objBanding._RdRoofInfo & "Rooms-in-Roof (Extension 3) - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If

        If blnOkayToOutput Then
            intRating = GetRoofEnergyRating("Roof", dblTempUValue)

            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                "Roof", _
                                                strFirstPartTemp, _
                                                strDescriptionTemp, _
                                                dblTempUValue, _
                                                intRating, _
                                                dblTempArea, _
                                                "Rooms-in-Roof (Extension 3), U=" & RoundUp(dblTempUValue, 2))

        End If

        '8) Roof Extension 4
        If Not objRdData.AgeBandExtension4 = s_NA And RDIsRoofExposed(objRdData.RoofConstructionExtension4) Then
            dblTempArea = objRdData._RoofAreaExtension4
            dblTempUValue = objRdData._RoofUValueExtension4
            strDescriptionTemp = GetRoofDescription(objRdData.RoofConstructionExtension4, objRdData.RoofInsulationTypeExtension4, objRdData.RoofInsulationThicknessExtension4, dblTempUValue, Nothing)
        End If
        ' Same negated condition as the loading If above, keeping decision and loading consistent
        ' for extension 4.
        If objRdData.AgeBandExtension4 = s_NA Or Not RDIsRoofExposed(objRdData.RoofConstructionExtension4) Then
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdRoofInfo = objBanding._RdRoofInfo & "Roof (Extension 4) - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If

        If blnOkayToOutput Then
            intRating = GetRoofEnergyRating(objRdData.RoofConstructionExtension4, dblTempUValue)

            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Roof", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 dblTempUValue, _
                                                 intRating, _
                                                 dblTempArea, _
                                                 "Roof (Extension 4), U=" & RoundUp(dblTempUValue, 2))
        End If



        '9) Room in Roof Extension 4
        If objRdData.AgeBandRoofExtension4 = s_NA Then
            'Do nothing
        Else
            'Get I/R Area
            dblTempArea = objRdData.RoofFloorAreaExtension4 + objRdData._RoofWallAreaExtension4

            'Get RoofRoom U-Value
            If objRdData._RoofCeilingUValueExtension4 = objRdData._RoofWallUValueExtension4 Then
                dblTempUValue = objRdData._RoofCeilingUValueExtension4
            Else
                dblSumTop = (objRdData._RoofWallUValueExtension4 * objRdData._RoofWallAreaExtension4) + (objRdData._RoofCeilingUValueExtension4 * objRdData.RoofFloorAreaExtension4)
                dblSumBottom = objRdData._RoofWallAreaExtension4 + objRdData.RoofFloorAreaExtension4
                dblTempUValue = dblSumTop / dblSumBottom
            End If

            strDescriptionTemp = GetRoofDescription("Roof", objRdData.RoomsInRoofInsulationTypeExtension4, objRdData.RoomsInRoofInsulationThicknessExtension4, dblTempUValue, objRdData.RoofConstructionExtension4)
        End If

        ' The last room-in-roof block; after it the roof rows are merged and pruned before the
        ' floors start.
        If objRdData.AgeBandRoofExtension4 = s_NA Then
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                blnOkayToOutput = False
                objBanding._RdRoofInfo = objBanding._RdRoofInfo & "Rooms-in-Roof (Extension 4) - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
            Else
                blnOkayToOutput = True
            End If
        End If

        If blnOkayToOutput Then
            intRating = GetRoofEnergyRating("Roof", dblTempUValue)

            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                "Roof", _
                                                strFirstPartTemp, _
                                                strDescriptionTemp, _
                                                dblTempUValue, _
                                                intRating, _
                                                dblTempArea, _
                                                "Rooms-in-Roof (Extension 4), U=" & RoundUp(dblTempUValue, 2))
        End If


        'Deal with situation where same roof description occurs for two or more age bands
        'Create shared function to avoid code duplication
        RDCalculateEnergyBanding_MergeEnvelopes(objBanding, "Roof")

        'Delete envelopes with same description, i.e. between age bands, U-value and name of Envelope changed during merge
        'Only output one row for each roof description/U-value
        RDCalculateEnergyBanding_DeleteExcessEnvelopes(objBanding, "Roof")
        '-------------------------

        'RdFloorTypes:
        '-------
        intCount = -1
        ' The floor group starts after the roof rows are merged and pruned. Floor areas use the
        ' envelope Area field, not the AreaNet used for walls.
        If fWelshEPC Then                                                                           'Cymraeg
            strFirstPartTemp = "Llawr"                                                              'Cymraeg
        Else
            strFirstPartTemp = "Floor"
        End If

        'Find Total Floor Area - used in percentages calculation
        'Add floor areas if present
        dblTotalArea = 0
        ' A basement takes the place of the main ground floor in the total, and the ground floor
        ' only counts when RDIsGroundFloorExposed accepts its type.
        If objRdData.BasementPresent Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intBasementFloorIndex).Area
        Else
            If RDIsGroundFloorExposed(objRdData.GroundFloorType) Then
                dblTotalArea = dblTotalArea + objData.Envelopes(intGroundFloorIndex).Area
            End If
        End If
        ' The exposed-floor flags are class fields not assigned in this method; each one that is
        ' True adds its envelope's area.
        If fExposedFloorMain Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intExposedFloorIndex).Area
        End If
        ' An extension's ground floor only counts if the extension exists and its floor type is
        ' accepted as exposed.
        If Not objRdData.AgeBandExtension = s_NA And RDIsGroundFloorExposed(objRdData.GroundFloorTypeExtension) Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intGroundFloorExtensionIndex).Area
        End If
        If fExposedFloorExtension1 Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intExposedFloorExtensionIndex).Area
        End If
        If Not objRdData.AgeBandExtension2 = s_NA And RDIsGroundFloorExposed(objRdData.GroundFloorTypeExtension2) Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intGroundFloorExtension2Index).Area
        End If
        If fExposedFloorExtension2 Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intExposedFloorExtension2Index).Area
        End If
        If Not objRdData.AgeBandExtension3 = s_NA And RDIsGroundFloorExposed(objRdData.GroundFloorTypeExtension3) Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intGroundFloorExtension3Index).Area
        End If
        If fExposedFloorExtension3 Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intExposedFloorExtension3Index).Area
        End If
        If Not objRdData.AgeBandExtension4 = s_NA And RDIsGroundFloorExposed(objRdData.GroundFloorTypeExtension4) Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intGroundFloorExtension4Index).Area
        End If
        If fExposedFloorExtension4 Then
            dblTotalArea = dblTotalArea + objData.Envelopes(intExposedFloorExtension4Index).Area
        End If
        ' Example: a 60 m² ground floor plus a 15 m² extension ground floor, with no exposed
        ' floors, give 75 m², making the extension floor 20% and kept.
        objBanding._RdTotalFloorArea = RoundUp(dblTotalArea, 2)

        '1a) Main Ground Floor
        'NB: Basements (e.g. Lowest Storey of Flat) are treated as Ground Floors
        If objRdData.BasementPresent Then
            ' With a basement, the description treats it as a "Ground Floor" with insulation
            ' "None" and thickness s_NA, using the basement envelope's U-value, whatever the
            ' ground floor answers say.
            dblTempArea = objData.Envelopes(intBasementFloorIndex).Area
            strDescriptionTemp = GetFloorDescription(objRdData.DwellingType1, "Ground Floor", Nothing, "None", s_NA, objData.Envelopes(intBasementFloorIndex).UValue)
        Else
            dblTempArea = objData.Envelopes(intGroundFloorIndex).Area
            strDescriptionTemp = GetFloorDescription(objRdData.DwellingType1, objRdData.GroundFloorType, objData.FloorType, objRdData.GroundFloorInsulation, objRdData._GroundFloorInsulationThickness, objData.Envelopes(intGroundFloorIndex).UValue)
        End If

        ' "Another Dwelling Below" keeps the row without any area test, "Same Dwelling Below"
        ' drops it without logging, and any other type goes through the 10% test.
        If objRdData.GroundFloorType = "Another Dwelling Below" Then
            blnOkayToOutput = True
        ElseIf objRdData.GroundFloorType = "Same Dwelling Below" Then
            blnOkayToOutput = False
        Else
            If Percentage(dblTempArea, dblTotalArea) < 10 Then
                ' A flat or maisonette whose floor type is "Ground Floor" keeps its floor row even
                ' under 10% of the total, and nothing is logged for it.
                If (objRdData.DwellingType1 = "Flat" Or objRdData.DwellingType1 = "Maisonette") And objRdData.GroundFloorType = "Ground Floor" Then
                    blnOkayToOutput = True
                Else
                    blnOkayToOutput = False
                    ' The log names the basement envelope when one is present, matching the
                    ' envelope whose area was tested.
                    If objRdData.BasementPresent Then
                        objBanding._RdFloorInfo = objBanding._RdFloorInfo & objData.Envelopes(intBasementFloorIndex).Name & " - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
                    Else
                        objBanding._RdFloorInfo = objBanding._RdFloorInfo & objData.Envelopes(intGroundFloorIndex).Name & " - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
                    End If
                End If
            Else
                blnOkayToOutput = True
            End If
        End If

        If blnOkayToOutput Then
            'This is a Ground Floor/Basement and hence externally exposed
            intRating = 0     'Not Applicable
            ' Basement rows carry no ", I=" part; ground floor rows insert it between U and A when
            ' a thickness was given.
            If objRdData.BasementPresent Then
                strPart1Temp = ", A=" & objData.Envelopes(intBasementFloorIndex).Area
                strPart2Temp = ", U=" & RoundUp(objData.Envelopes(intBasementFloorIndex).UValue, 2)
                RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                     "Floor", _
                                                     strFirstPartTemp, _
                                                     strDescriptionTemp, _
                                                     objData.Envelopes(intBasementFloorIndex).UValue, _
                                                     intRating, _
                                                     objData.Envelopes(intBasementFloorIndex).Area, _
                                                     objData.Envelopes(intBasementFloorIndex).Name & strPart2Temp & strPart1Temp)
            Else
                strPart1Temp = ", A=" & objData.Envelopes(intGroundFloorIndex).Area
                strPart2Temp = ", U=" & RoundUp(objData.Envelopes(intGroundFloorIndex).UValue, 2)
                ' IIf yields Nothing when the thickness is s_NA. Example: a thickness of 100 gives
                ' a label like "<name>, U=0.45, I=100, A=60".
                strTemp1 = IIf(objRdData._GroundFloorInsulationThickness = s_NA, Nothing, ", I=" & objRdData._GroundFloorInsulationThickness)
                RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                     "Floor", _
                                                     strFirstPartTemp, _
                                                     strDescriptionTemp, _
                                                     objData.Envelopes(intGroundFloorIndex).UValue, _
                                                     intRating, _
                                                     objData.Envelopes(intGroundFloorIndex).Area, _
                                                     objData.Envelopes(intGroundFloorIndex).Name & strPart2Temp & strTemp1 & strPart1Temp)
            End If
        End If
        '-------

        '2a) Extension 1 Ground Floor
        If objRdData.AgeBandExtension = s_NA Then
            'Do nothing
        Else
            ' The extension floor's area and description are only loaded when its age band is
            ' present.
            dblTempArea = objData.Envelopes(intGroundFloorExtensionIndex).Area
            strDescriptionTemp = GetFloorDescription(objRdData.DwellingType1, objRdData.GroundFloorTypeExtension, objRdData._FloorTypeExtension, objRdData.GroundFloorInsulationExtension, objRdData._GroundFloorInsulationThicknessExtension, objData.Envelopes(intGroundFloorExtensionIndex).UValue)
        End If

        ' "Another Dwelling Below" is tested before the age band and the area test, so that type
        ' keeps the row without a share check. Otherwise an absent extension or "Same Dwelling
        ' Below" drops the row silently, and the rest use the 10% test. No flat or maisonette
        ' exception applies to extensions.
        If objRdData.GroundFloorTypeExtension = "Another Dwelling Below" Then
            blnOkayToOutput = True
        Else
            If objRdData.AgeBandExtension = s_NA Or objRdData.GroundFloorTypeExtension = "Same Dwelling Below" Then
                blnOkayToOutput = False
            Else
                If Percentage(dblTempArea, dblTotalArea) < 10 Then
                    blnOkayToOutput = False
                    objBanding._RdFloorInfo = objBanding._RdFloorInfo & objData.Envelopes(intGroundFloorExtensionIndex).Name & " - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
                Else
                    blnOkayToOutput = True
                End If
            End If
        End If

        ' Every floor row has rating 0, and its label is built as name, U, optional I, then A, as
        ' for the main ground floor.
        If blnOkayToOutput Then
            intRating = 0     'Not Applicable
            strPart1Temp = ", A=" & objData.Envelopes(intGroundFloorExtensionIndex).Area
            strPart2Temp = ", U=" & RoundUp(objData.Envelopes(intGroundFloorExtensionIndex).UValue, 2)
            strTemp1 = IIf(objRdData._GroundFloorInsulationThicknessExtension = s_NA, Nothing, ", I=" & objRdData._GroundFloorInsulationThicknessExtension)
            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Floor", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 objData.Envelopes(intGroundFloorExtensionIndex).UValue, _
                                                 intRating, _
                                                 objData.Envelopes(intGroundFloorExtensionIndex).Area, _
                                                 objData.Envelopes(intGroundFloorExtensionIndex).Name & strPart2Temp & strTemp1 & strPart1Temp)

        End If
        '-------

        '3a) Extension 2 Ground Floor
        If objRdData.AgeBandExtension2 = s_NA Then
            'Do nothing
        Else
            ' Extensions 2 to 4 repeat this pattern with their own floor type, insulation fields
            ' and envelope index.
            dblTempArea = objData.Envelopes(intGroundFloorExtension2Index).Area
            strDescriptionTemp = GetFloorDescription(objRdData.DwellingType1, objRdData.GroundFloorTypeExtension2, objRdData._FloorTypeExtension2, objRdData.GroundFloorInsulationExtension2, objRdData._GroundFloorInsulationThicknessExtension2, objData.Envelopes(intGroundFloorExtension2Index).UValue)
        End If

        If objRdData.GroundFloorTypeExtension2 = "Another Dwelling Below" Then
            blnOkayToOutput = True
        Else
            If objRdData.AgeBandExtension2 = s_NA Or objRdData.GroundFloorTypeExtension2 = "Same Dwelling Below" Then
                blnOkayToOutput = False
            Else
                If Percentage(dblTempArea, dblTotalArea) < 10 Then
                    blnOkayToOutput = False
                    objBanding._RdFloorInfo = objBanding._RdFloorInfo & objData.Envelopes(intGroundFloorExtension2Index).Name & " - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
                Else
                    blnOkayToOutput = True
                End If
            End If
        End If

        If blnOkayToOutput Then
            intRating = 0     'Not Applicable
            strPart1Temp = ", A=" & objData.Envelopes(intGroundFloorExtension2Index).Area
            strPart2Temp = ", U=" & RoundUp(objData.Envelopes(intGroundFloorExtension2Index).UValue, 2)
            strTemp1 = IIf(objRdData._GroundFloorInsulationThicknessExtension2 = s_NA, Nothing, ", I=" & objRdData._GroundFloorInsulationThicknessExtension2)
            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Floor", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 objData.Envelopes(intGroundFloorExtension2Index).UValue, _
                                                 intRating, _
                                                 objData.Envelopes(intGroundFloorExtension2Index).Area, _
                                                 objData.Envelopes(intGroundFloorExtension2Index).Name & strPart2Temp & strTemp1 & strPart1Temp)
        End If

        '4a) Extension 3 Ground Floor
        If objRdData.AgeBandExtension3 = s_NA Then
            'Do nothing
        Else
            dblTempArea = objData.Envelopes(intGroundFloorExtension3Index).Area
            strDescriptionTemp = GetFloorDescription(objRdData.DwellingType1, objRdData.GroundFloorTypeExtension3, objRdData._FloorTypeExtension3, objRdData.GroundFloorInsulationExtension3, objRdData._GroundFloorInsulationThicknessExtension3, objData.Envelopes(intGroundFloorExtension3Index).UValue)
        End If

        If objRdData.GroundFloorTypeExtension3 = "Another Dwelling Below" Then
            blnOkayToOutput = True
        Else
            If objRdData.AgeBandExtension3 = s_NA Or objRdData.GroundFloorTypeExtension3 = "Same Dwelling Below" Then
                blnOkayToOutput = False
            Else
                If Percentage(dblTempArea, dblTotalArea) < 10 Then
                    blnOkayToOutput = False
                    objBanding._RdFloorInfo = objBanding._RdFloorInfo & objData.Envelopes(intGroundFloorExtension3Index).Name & " - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
                Else
                    blnOkayToOutput = True
                End If
            End If
        End If

        If blnOkayToOutput Then
            intRating = 0     'Not Applicable
            strPart1Temp = ", A=" & objData.Envelopes(intGroundFloorExtension3Index).Area
            strPart2Temp = ", U=" & RoundUp(objData.Envelopes(intGroundFloorExtension3Index).UValue, 2)
            strTemp1 = IIf(objRdData._GroundFloorInsulationThicknessExtension3 = s_NA, Nothing, ", I=" & objRdData._GroundFloorInsulationThicknessExtension3)
            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Floor", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 objData.Envelopes(intGroundFloorExtension3Index).UValue, _
                                                 intRating, _
                                                 objData.Envelopes(intGroundFloorExtension3Index).Area, _
                                                 objData.Envelopes(intGroundFloorExtension3Index).Name & strPart2Temp & strTemp1 & strPart1Temp)
        End If

        '5a) Extension 4 Ground Floor
        If objRdData.AgeBandExtension4 = s_NA Then
            'Do nothing
        Else
            dblTempArea = objData.Envelopes(intGroundFloorExtension4Index).Area
            strDescriptionTemp = GetFloorDescription(objRdData.DwellingType1, objRdData.GroundFloorTypeExtension4, objRdData._FloorTypeExtension4, objRdData.GroundFloorInsulationExtension4, objRdData._GroundFloorInsulationThicknessExtension4, objData.Envelopes(intGroundFloorExtension4Index).UValue)
        End If

        ' Same decision order as extension 1: floor type first, then age band, then share.
        If objRdData.GroundFloorTypeExtension4 = "Another Dwelling Below" Then
            blnOkayToOutput = True
        Else
            If objRdData.AgeBandExtension4 = s_NA Or objRdData.GroundFloorTypeExtension4 = "Same Dwelling Below" Then
                blnOkayToOutput = False
            Else
                If Percentage(dblTempArea, dblTotalArea) < 10 Then
                    blnOkayToOutput = False
                    objBanding._RdFloorInfo = objBanding._RdFloorInfo & objData.Envelopes(intGroundFloorExtension4Index).Name & " - DELETED: Area Too Small " & RoundUp(dblTempArea, 2) & "m²|"
                Else
                    blnOkayToOutput = True
                End If
            End If
        End If

        If blnOkayToOutput Then
            intRating = 0     'Not Applicable
            strPart1Temp = ", A=" & objData.Envelopes(intGroundFloorExtension4Index).Area
            strPart2Temp = ", U=" & RoundUp(objData.Envelopes(intGroundFloorExtension4Index).UValue, 2)
            ' The ", I=" part appears only when extension 4's thickness is not s_NA.
            strTemp1 = IIf(objRdData._GroundFloorInsulationThicknessExtension4 = s_NA, Nothing, ", I=" & objRdData._GroundFloorInsulationThicknessExtension4)
            RDCalculateEnergyBanding_AddEnvelope(objBanding, intCount, _
                                                 "Floor", _
                                                 strFirstPartTemp, _
                                                 strDescriptionTemp, _
                                                 objData.Envelopes(intGroundFloorExtension4Index).UValue, _
                                                 intRating, _
                                                 objData.Envelopes(intGroundFloorExtension4Index).Area, _
                                                 objData.Envelopes(intGroundFloorExtension4Index).Name & strPart2Temp & strTemp1 & strPart1Temp)
        End If


        'Deal with situation where same floor description occurs for two or more age bands
        'Create shared function to avoid code duplication
        RDCalculateEnergyBanding_MergeEnvelopes(objBanding, "Floor")

        'Delete envelopes with same description, i.e. between age bands, U-value and name of Envelope changed during merge
        'Only output one row for each floor description/U-value
        RDCalculateEnergyBanding_DeleteExcessEnvelopes(objBanding, "Floor")
        '-------------------------

        'Heating Systems
        '-------
        blnNoHeating = (objRdData.PrimaryHeatingType1 = "None")

        ' blnSHPwarm and blnSeparateDHWtest are still False from their declaration when passed
        ' here, and whatever they hold after the call is what CalculateEnergyBanding receives.
        Call SwitchHeatingSystemsElements(objRdData, objData, objCalc, blnSHPwarm, blnSeparateDHWtest)

        ' The "None" comparisons here and for space heating are case-insensitive under Option
        ' Compare Text.
        blnNoWaterHeating = (objRdData.WaterHeatingType = "None")

        'Water heating from main system by electric immersion
        blnSeparateDHWyes = (objRdData.WaterHeatingType = "From main heating system" And IsWH_ElectricImmersion(objData.HotWaterHeatingType))

        ' Receives the five heating flags and the separate-cylinder answer. blnSeparateDHWyes is
        ' True only when water heating is "From main heating system" and IsWH_ElectricImmersion
        ' accepts objData's hot water type.
        Call CalculateEnergyBanding(objData, objCalc, objBanding, blnSHPwarm, blnNoHeating, blnSeparateDHWtest, blnNoWaterHeating, blnSeparateDHWyes, objRdData.ElectricImmersionSeparateCylinder)
        ' Pairs with the opening at the start, after the last helper that runs inside this method.
        sqlCloseConnection()
    End Sub
    '-------------------------

#End Region

#End Region
End Class
