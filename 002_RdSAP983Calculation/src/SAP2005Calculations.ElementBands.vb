' Builds the element table of a reduced-data energy report. For each element (walls, roof, floor,
' windows, main heating, heating controls, secondary heating, hot water and lighting) it writes a
' label, a description and cost and CO2 bands into the numbered slots of EE. CreateElementBands
' first clears the slots that are filled only conditionally. It then fills each element in a fixed
' order from the survey inputs in Reduced, the derived values in Energy and the prices in
' Calculations, handing the details to description and band helpers. Wall and roof parts are
' listed only when their area share reaches 10 and their description differs from a part already
' listed. Option Compare Text makes every = and <> between strings in this file case-insensitive.
Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' The result is True whenever the end is reached, so it says nothing about what was found. The
    ''' fWelshEPC flag, copied from Reduced, switches every label and description to Welsh. Walls,
    ''' roofs, floor, windows, controls, secondary heating and lighting write one band string into
    ''' both the cost and the CO2 slot. Main heating and hot water instead take separate cost and
    ''' CO2 bands from their helpers. The database connection opened at the start serves only the
    ''' heating-controls lookup.
    ''' </summary>
    Public Function CreateElementBands(ByRef Reduced As SAP2005DataReduced, ByRef Energy As SAP2005Data, ByRef Calculations As PhaseOutputs, ByRef EE As SAP2005Elements) As Boolean

        ' These hold the table name, column and WHERE clause for the heating-controls lookups.
        ' dataValue receives the value each SQLFindField call reads and is converted with
        ' NullToZLS before use.
        Dim strWhere, strSelect, strDataField As String
        Dim dataValue As Object = Nothing

        ' SAP 2005 Common Variables
        Dim boolWalls, boolCylinder, boolRoof, boolFirstTime, boolInstantaneous, boolFound As Boolean
        ' boolInstantaneous and boolInstantaneousSecondary start False as Visual Basic locals do.
        ' Both are passed to SwitchHeatingSystemsElements before any heating section reads them.
        ' The main-heating electric room-heater case and the secondary electric case then choose
        ' the portable-heater wording from them.
        Dim boolInstantaneousSecondary As Boolean

        ' TotalArea is the denominator of every 10 threshold test. It first holds the sum of all
        ' wall parts and is later reused for the sum of all roof parts. B and U hold the area and
        ' U-value of the part currently being tested.
        Dim TotalArea, B, U As Double
        Dim strElement, strDescription, strCostBand, strEmitter As String
        ' These two strings receive the cost and CO2 bands from GetMainHeatingEnergyBand and later
        ' from GetWaterHeatingEnergyBand. Those are the only elements whose CO2 band can differ
        ' from the cost band.
        Dim strHeatingCostBand As String = Nothing
        Dim strCO2Band As String = Nothing

        ' Each holds the description of a listed wall part, or s_NA when that part is absent or
        ' dropped. Later wall parts compare their own description against these so the same wall
        ' is not listed twice.
        Dim strWall1, strWall2, strWall3 As String
        ' These flags mark which WallType2, WallType3 and WallType4 index is already in use. An
        ' extension sets its flag whenever the extension exists, even if it is dropped. The flags
        ' decide which area, U-value and EE slot the alternative wall takes.
        Dim boolWall2, boolWall3, boolWall4 As Boolean

        ' strRoof1 is the main roof, strRoof2 the first extension roof, strRoof3 the second room
        ' in roof and strRoof4 the first room in roof. Each stays Nothing until that part is
        ' listed. They exist only for the duplicate-description checks of later roof parts.
        Dim strRoof1, strRoof2, strRoof3, strRoof4 As String
        strRoof1 = Nothing : strRoof2 = Nothing : strRoof3 = Nothing : strRoof4 = Nothing

        ' This counts the roof parts listed so far. Each newly listed part is written to slot
        ' 2_(count after increment), so roof slots fill from 2_1 upward without gaps, whichever
        ' parts are skipped.
        Dim intRoofCount As Integer = 0
        Dim intWallCount As Integer = 0

        ' Struct captures Reduced at entry and is assigned back to the ByRef Reduced parameter
        ' just before the method returns.
        Dim Struct As SAP2005DataReduced = Nothing


        '	This function creates the Constituent Elements and their Projected Energy Bands
        '	for the SAP2005 version of Reduced Data SAP.
        '

        fWelshEPC = Reduced.WelshEPC

        ' Nothing in this method changes boolFirstTime after this line, so the value returned at
        ' the end is always True.
        boolFirstTime = True
        Struct = Reduced
        ' The connection stays open for the whole method and is closed just before Reduced is
        ' reassigned and the method returns. The only queries run in between are those of the
        ' heating-controls section.
        SQLOpenConnection()

        ' Reset Elements
        ' --------------
        EE.Element1_2 = Nothing
        ' Wall slot 1_1 is left out of this reset because the wall section writes it on every run.
        ' Extra wall, roof and floor slots are written only when a part qualifies. Without this
        ' reset, an EE reused across calls would still show parts from an earlier dwelling.
        EE.Element1_3 = Nothing
        EE.Element1_4 = Nothing
        EE.Element1_5 = Nothing

        EE.Element2_1 = Nothing
        EE.Element2_2 = Nothing
        EE.Element2_3 = Nothing
        EE.Element2_4 = Nothing
        EE.Element2_5 = Nothing
        EE.Element2_6 = Nothing

        EE.Element3_1 = Nothing
        EE.Element3_2 = Nothing
        EE.Element3_3 = Nothing
        EE.Element3_4 = Nothing

        EE.Element4 = Nothing
        EE.Element5 = Nothing
        EE.Element6 = Nothing
        EE.Element7 = Nothing
        EE.Element8 = Nothing
        EE.Element9 = Nothing

        EE.Description1_2 = Nothing
        EE.Description1_3 = Nothing
        EE.Description1_4 = Nothing
        EE.Description1_5 = Nothing

        EE.Description2_1 = Nothing
        EE.Description2_2 = Nothing
        EE.Description2_3 = Nothing
        EE.Description2_4 = Nothing
        EE.Description2_5 = Nothing
        EE.Description2_6 = Nothing

        EE.Description3_1 = Nothing
        EE.Description3_2 = Nothing
        EE.Description3_3 = Nothing
        EE.Description3_4 = Nothing

        EE.Description4 = Nothing
        EE.Description5 = Nothing
        EE.Description6 = Nothing
        EE.Description7 = Nothing
        EE.Description8 = Nothing
        EE.Description9 = Nothing

        EE.CostBand1_2 = Nothing
        EE.CostBand1_3 = Nothing
        EE.CostBand1_4 = Nothing
        EE.CostBand1_5 = Nothing

        EE.CostBand2_1 = Nothing
        EE.CostBand2_2 = Nothing
        EE.CostBand2_3 = Nothing
        EE.CostBand2_4 = Nothing
        EE.CostBand2_5 = Nothing
        EE.CostBand2_6 = Nothing

        EE.CostBand3_1 = Nothing
        EE.CostBand3_2 = Nothing
        EE.CostBand3_3 = Nothing
        EE.CostBand3_4 = Nothing

        EE.CostBand4 = Nothing
        EE.CostBand5 = Nothing
        EE.CostBand6 = Nothing
        EE.CostBand7 = Nothing
        EE.CostBand8 = Nothing
        EE.CostBand9 = Nothing

        EE.CO2Band1_2 = Nothing
        EE.CO2Band1_3 = Nothing
        EE.CO2Band1_4 = Nothing
        EE.CO2Band1_5 = Nothing

        EE.CO2Band2_1 = Nothing
        EE.CO2Band2_2 = Nothing
        EE.CO2Band2_3 = Nothing
        EE.CO2Band2_4 = Nothing
        EE.CO2Band2_5 = Nothing
        EE.CO2Band2_6 = Nothing

        EE.CO2Band3_1 = Nothing
        EE.CO2Band3_2 = Nothing
        EE.CO2Band3_3 = Nothing
        EE.CO2Band3_4 = Nothing

        EE.CO2Band4 = Nothing
        EE.CO2Band5 = Nothing
        EE.CO2Band6 = Nothing
        EE.CO2Band7 = Nothing
        EE.CO2Band8 = Nothing
        EE.CO2Band9 = Nothing

        ' Walls
        ' -----
        If fWelshEPC Then
            strElement = "Waliau"
        Else
            strElement = "Walls"
        End If
        ' This counts the wall parts the survey records: the main wall, plus each extension and
        ' the alternative wall that is not s_NA, plus one for an unheated corridor. For example, a
        ' main wall, one extension and an alternative wall give 3, so TotalArea below sums the
        ' areas of WallType1 to WallType3.
        intWallCount = 1

        If Reduced.AgeBandExtension <> s_NA Then intWallCount = intWallCount + 1
        If Reduced.AgeBandExtension2 <> s_NA Then intWallCount = intWallCount + 1
        If Reduced.WallLocationAlt <> s_NA Then intWallCount = intWallCount + 1
        ' The unheated corridor only adds its WallType area to TotalArea, which lowers the share
        ' of every other part. No section of this method gives it a slot of its own.
        If Reduced.BlockCorridorType = "Unheated Corridor" Then intWallCount = intWallCount + 1

        TotalArea = Energy.WallType1Area
        If intWallCount >= 2 Then TotalArea = TotalArea + Energy.WallType2Area
        If intWallCount >= 3 Then TotalArea = TotalArea + Energy.WallType3Area
        If intWallCount >= 4 Then TotalArea = TotalArea + Energy.WallType4Area
        If intWallCount >= 5 Then TotalArea = TotalArea + Energy.WallType5Area

        ' When the main wall's share is below 10, its label is still written to 1_1 but its
        ' description and bands stay Nothing. strWall1 becomes s_NA, so no later wall part is
        ' treated as a duplicate of it.
        If Percentage(Energy.WallType1Area, TotalArea) < 10 Then
            boolWalls = False
        Else
            boolWalls = True
        End If

        If boolWalls Then
            strDescription = GetWallDescription(Reduced.WallConstructionMain, Reduced.WallInsulationMain, Energy.WallType1UValue)
            strCostBand = GetWallEnergyBand(Energy.WallType1UValue)
            strWall1 = strDescription
        Else
            strDescription = Nothing
            strCostBand = Nothing
            strWall1 = s_NA
        End If
        EE.Element1_1 = strElement
        EE.Description1_1 = strDescription
        EE.CostBand1_1 = strCostBand
        EE.CO2Band1_1 = strCostBand

        ' The first extension uses the WallType2 area and U-value. boolWall2 is set True whenever
        ' the extension exists, even when it is dropped as a duplicate or for its small share.
        ' This way the alternative wall below never reuses WallType2 data.
        If Reduced.AgeBandExtension = s_NA Then
            boolWalls = False
        Else
            ' The same-description test runs before the area test, so an extension that matches
            ' the main wall is dropped whatever its size. Under Option Compare Text, descriptions
            ' that differ only in letter case count as the same.
            If strWall1 = GetWallDescription(Reduced.WallConstructionExtension, Reduced.WallInsulationExtension, Energy.WallType2UValue) Then
                boolWalls = False : boolWall2 = True
            Else
                If Percentage(Energy.WallType2Area, TotalArea) < 10 Then
                    boolWalls = False : boolWall2 = True
                Else
                    boolWalls = True : boolWall2 = True
                End If
            End If
        End If
        If boolWalls Then
            strDescription = GetWallDescription(Reduced.WallConstructionExtension, Reduced.WallInsulationExtension, Energy.WallType2UValue)
            strCostBand = GetWallEnergyBand(Energy.WallType2UValue)

            ' The listed description is kept in strWall2 so that the second extension and the
            ' alternative wall can be checked against it.
            strWall2 = strDescription
            EE.Element1_2 = strElement
            EE.Description1_2 = strDescription
            EE.CostBand1_2 = strCostBand
            EE.CO2Band1_2 = strCostBand
        Else
            strWall2 = s_NA
        End If

        ' The second extension uses the WallType3 area and U-value. It is compared against both
        ' earlier wall strings. Either of those holds s_NA when its part was absent or dropped, so
        ' only listed walls normally supply a real description to match.
        If Reduced.AgeBandExtension2 = s_NA Then
            boolWalls = False
        Else
            If strWall1 = GetWallDescription(Reduced.WallConstructionExtension2, Reduced.WallInsulationExtension2, Energy.WallType3UValue) Or _
                 strWall2 = GetWallDescription(Reduced.WallConstructionExtension2, Reduced.WallInsulationExtension2, Energy.WallType3UValue) Then
                boolWalls = False : boolWall3 = True
            Else
                If Percentage(Energy.WallType3Area, TotalArea) < 10 Then
                    boolWalls = False : boolWall3 = True
                Else
                    boolWalls = True : boolWall3 = True
                End If
            End If
        End If
        If boolWalls Then
            strDescription = GetWallDescription(Reduced.WallConstructionExtension2, Reduced.WallInsulationExtension2, Energy.WallType3UValue)
            strCostBand = GetWallEnergyBand(Energy.WallType3UValue)

            strWall3 = strDescription
            ' The second extension always writes slot 1_3, even when the first extension was
            ' dropped and slot 1_2 is still empty.
            EE.Element1_3 = strElement
            EE.Description1_3 = strDescription
            EE.CostBand1_3 = strCostBand
            EE.CO2Band1_3 = strCostBand
        Else
            strWall3 = s_NA
        End If

        ' This picks the area and U-value for the alternative wall from the first WallType index
        ' not taken by an extension. For example, with only a first extension, boolWall2 is True
        ' and boolWall3 is False, so B and U come from WallType3. With no extensions they come
        ' from WallType2.
        If Not boolWall2 Then
            B = Energy.WallType2Area
            U = Energy.WallType2UValue
        ElseIf Not boolWall3 Then
            B = Energy.WallType3Area
            U = Energy.WallType3UValue
        Else
            B = Energy.WallType4Area
            U = Energy.WallType4UValue
        End If

        If Reduced.WallLocationAlt = s_NA Then
            boolWalls = False
        Else
            ' The alternative wall's description is built with the U chosen above and compared
            ' against all three earlier wall strings before its area share is tested.
            If strWall1 = GetWallDescription(Reduced.WallConstructionAlt, Reduced.WallInsulationAlt, U) Or _
                 strWall2 = GetWallDescription(Reduced.WallConstructionAlt, Reduced.WallInsulationAlt, U) Or _
                 strWall3 = GetWallDescription(Reduced.WallConstructionAlt, Reduced.WallInsulationAlt, U) Then
                boolWalls = False
            Else
                If Percentage(B, TotalArea) < 10 Then
                    boolWalls = False
                Else
                    boolWalls = True
                End If
            End If
        End If
        ' The slot follows the same flags that chose B and U, so the description, band and EE slot
        ' all refer to one WallType index. The flag of that index is then set to show it is in
        ' use.
        If boolWalls Then
            If Not boolWall2 Then
                boolWall2 = True
                strDescription = GetWallDescription(Reduced.WallConstructionAlt, Reduced.WallInsulationAlt, Energy.WallType2UValue)
                strCostBand = GetWallEnergyBand(Energy.WallType2UValue)
                EE.Element1_2 = strElement
                EE.Description1_2 = strDescription
                EE.CostBand1_2 = strCostBand
                EE.CO2Band1_2 = strCostBand
            ElseIf Not boolWall3 Then
                boolWall3 = True
                strDescription = GetWallDescription(Reduced.WallConstructionAlt, Reduced.WallInsulationAlt, Energy.WallType3UValue)
                strCostBand = GetWallEnergyBand(Energy.WallType3UValue)
                EE.Element1_3 = strElement
                EE.Description1_3 = strDescription
                EE.CostBand1_3 = strCostBand
                EE.CO2Band1_3 = strCostBand
            Else
                boolWall4 = True
                strDescription = GetWallDescription(Reduced.WallConstructionAlt, Reduced.WallInsulationAlt, Energy.WallType4UValue)
                strCostBand = GetWallEnergyBand(Energy.WallType4UValue)
                EE.Element1_4 = strElement
                EE.Description1_4 = strDescription
                EE.CostBand1_4 = strCostBand
                EE.CO2Band1_4 = strCostBand
            End If
        End If


        ' Roof
        ' ----
        If fWelshEPC Then
            strElement = "To"
        Else
            strElement = "Roof"
        End If
        ' The roof total covers plain roof area, room-in-roof floor area and room-in-roof wall
        ' area for the main dwelling and both extensions. A large room in roof therefore lowers
        ' the share of a small plain roof, and the reverse also holds.
        TotalArea = Reduced._RoofArea + Reduced._RoofAreaExtension + Reduced._RoofAreaExtension2 + _
       Reduced.RoofFloorArea + Reduced.RoofFloorAreaExtension + Reduced.RoofFloorAreaExtension2 + _
       Reduced._RoofWallArea + Reduced._RoofWallAreaExtension + Reduced._RoofWallAreaExtension2
        B = Reduced._RoofArea
        U = Reduced._RoofUValue

        If Reduced.RoofConstructionMain = "Another Dwelling Above" Then
            boolRoof = False
        Else
            If Percentage(B, TotalArea) < 10 Then
                boolRoof = False
            Else
                boolRoof = True
            End If
        End If

        ' Main Roof
        ' ---------
        ' Main dwelling encompasses the area of the property under consideration by this EPC.
        If boolRoof Then
            intRoofCount = intRoofCount + 1
            ' The description is built from Reduced._RoofUValue, but the band is looked up from
            ' Energy.RoofType1UValue.
            strDescription = GetRoofDescription(Reduced.RoofConstructionMain, Reduced.RoofInsulationTypeMain, Reduced.RoofInsulationThicknessMain, U, Nothing)
            strCostBand = GetRoofEnergyBand(Reduced.RoofConstructionMain, Energy.RoofType1UValue)
            strRoof1 = strDescription
        Else
            ' A main roof with another dwelling above skips the area test. It is always listed as
            ' the first roof part, with fixed text and band "-". If the main roof is below 10 for
            ' any other reason, it is not listed and strRoof1 stays Nothing.
            If Reduced.RoofConstructionMain = "Another Dwelling Above" Then
                boolRoof = True
                intRoofCount = intRoofCount + 1
                If fWelshEPC Then
                    strDescription = "(annedd arall uwchben)"
                Else
                    strDescription = "(another dwelling above)"
                End If
                strCostBand = "-"
                strRoof1 = strDescription
            End If
        End If
        If boolRoof Then
            EE.Element2_1 = strElement
            EE.Description2_1 = strDescription
            EE.CostBand2_1 = strCostBand
            EE.CO2Band2_1 = strCostBand
        End If

        ' Room in Roof 1
        ' --------------

        B = Reduced.RoofFloorArea + Reduced._RoofWallArea
        ' The first room in roof is measured by its floor area plus its wall area and tested
        ' against the same roof total as the plain roofs.
        If Reduced.AgeBandRoof = s_NA Then
            boolRoof = False
        Else
            If Percentage(B, TotalArea) < 10 Then
                boolRoof = False
            Else
                boolRoof = True
            End If
        End If
        If boolRoof Then
            ' This is the area-weighted U of the room-in-roof walls and ceiling. For example, 20
            ' m² of wall at 0.5 and 30 m² of floor at 0.25 give (10 + 7.5) / 50 = 0.35. When the
            ' two U-values are equal, the weighted mean would be that same value, so it is taken
            ' directly without the division.
            If Reduced._RoofCeilingUValue = Reduced._RoofWallUValue Then
                U = Reduced._RoofCeilingUValue
            Else
                Dim Number As Double = Reduced._RoofWallArea * Reduced._RoofWallUValue + Reduced.RoofFloorArea * Reduced._RoofCeilingUValue
                Dim Denom As Double = Reduced._RoofWallArea + Reduced.RoofFloorArea
                U = Number / Denom
            End If
            ' The description is built with construction "Roof" and the main roof construction as
            ' the last argument. The band is looked up as "Roof" with the combined U. strRoof4
            ' keeps this text for the duplicate checks of the later rooms in roof.
            strDescription = GetRoofDescription("Roof", Reduced.RoomsInRoofInsulationTypeMain, Reduced.RoomsInRoofInsulationThicknessMain, U, Reduced.RoofConstructionMain)
            strRoof4 = strDescription
            strCostBand = GetRoofEnergyBand("Roof", U)

            intRoofCount = intRoofCount + 1
            ' The room in roof goes to 2_1 when the main roof was not listed, and to 2_2
            ' otherwise.
            If intRoofCount = 1 Then
                EE.Element2_1 = strElement
                EE.Description2_1 = strDescription
                EE.CostBand2_1 = strCostBand
                EE.CO2Band2_1 = strCostBand
            Else
                EE.Element2_2 = strElement
                EE.Description2_2 = strDescription
                EE.CostBand2_2 = strCostBand
                EE.CO2Band2_2 = strCostBand
            End If
        End If

        ' The first extension roof's description is built before the tests because the duplicate
        ' check needs it. When this condition fails, B, U and strDescription keep their earlier
        ' values, but boolRoof is then set False below, so those values are not used.
        If Reduced.AgeBandExtension <> s_NA And _
           Reduced.RoofConstructionExtension <> "Another Dwelling Above" Then
            B = Reduced._RoofAreaExtension
            U = Reduced._RoofUValueExtension
            strDescription = GetRoofDescription(Reduced.RoofConstructionExtension, Reduced.RoofInsulationTypeExtension, Reduced.RoofInsulationThicknessExtension, U, Nothing)
        End If
        ' Unlike the main roof, an extension roof with another dwelling above is simply not
        ' listed. Its duplicate check compares only against the main roof, not against any room in
        ' roof.
        If Reduced.AgeBandExtension = s_NA Or _
           Reduced.RoofConstructionExtension = "Another Dwelling Above" Then
            boolRoof = False
        Else
            If strRoof1 = strDescription Then
                boolRoof = False
            Else
                If Percentage(B, TotalArea) < 10 Then
                    boolRoof = False
                Else
                    boolRoof = True
                End If
            End If
        End If
        If boolRoof Then
            strCostBand = GetRoofEnergyBand(Reduced.RoofConstructionExtension, U)
            strRoof2 = strDescription
            intRoofCount = intRoofCount + 1
            ' The slot comes from the running count. For example, if the main roof is skipped for
            ' its small share and the first room in roof is listed, the count is 2 here and this
            ' extension goes to 2_2.
            If intRoofCount = 1 Then
                EE.Element2_1 = strElement
                EE.Description2_1 = strDescription
                EE.CostBand2_1 = strCostBand
                EE.CO2Band2_1 = strCostBand
            ElseIf intRoofCount = 2 Then
                EE.Element2_2 = strElement
                EE.Description2_2 = strDescription
                EE.CostBand2_2 = strCostBand
                EE.CO2Band2_2 = strCostBand
            Else
                EE.Element2_3 = strElement
                EE.Description2_3 = strDescription
                EE.CostBand2_3 = strCostBand
                EE.CO2Band2_3 = strCostBand
            End If
        End If

        ' Room in Roof 2
        ' --------------
        If Not Reduced.AgeBandRoofExtension = s_NA Then
            ' Constrain Roof 2 area by bordering wall area
            B = Reduced.RoofFloorAreaExtension + Reduced._RoofWallAreaExtension

            ' This uses the same area-weighted U as the first room in roof, applied to the first
            ' extension's room-in-roof wall and ceiling values.
            If Reduced._RoofCeilingUValueExtension = Reduced._RoofWallUValueExtension Then
                U = Reduced._RoofCeilingUValueExtension
            Else
                Dim Number As Double = Reduced._RoofWallUValueExtension * Reduced._RoofWallAreaExtension + Reduced.RoofFloorAreaExtension * Reduced._RoofCeilingUValueExtension
                Dim Denom As Double = Reduced._RoofWallAreaExtension + Reduced.RoofFloorAreaExtension
                U = Number / Denom
            End If
            strDescription = GetRoofDescription("Roof", Reduced.RoomsInRoofInsulationTypeExtension, Reduced.RoomsInRoofInsulationThicknessExtension, U, Reduced.RoofConstructionExtension)
        End If
        ' The second room in roof is checked for duplication only against the first room in roof
        ' (strRoof4), not against any plain roof.
        If Reduced.AgeBandRoofExtension = s_NA Then
            boolRoof = False
        Else
            If strRoof4 = strDescription Then
                boolRoof = False
            ElseIf Percentage(B, TotalArea) < 10 Then
                boolRoof = False
            Else
                boolRoof = True
            End If
        End If
        If boolRoof Then
            ' strRoof3 keeps this description so the third room in roof can be compared against
            ' it.
            strRoof3 = strDescription
            strCostBand = GetRoofEnergyBand("Roof", U)

            intRoofCount = intRoofCount + 1

            If intRoofCount = 1 Then
                EE.Element2_1 = strElement
                EE.Description2_1 = strDescription
                EE.CostBand2_1 = strCostBand
                EE.CO2Band2_1 = strCostBand
            ElseIf intRoofCount = 2 Then
                EE.Element2_2 = strElement
                EE.Description2_2 = strDescription
                EE.CostBand2_2 = strCostBand
                EE.CO2Band2_2 = strCostBand
            ElseIf intRoofCount = 3 Then
                EE.Element2_3 = strElement
                EE.Description2_3 = strDescription
                EE.CostBand2_3 = strCostBand
                EE.CO2Band2_3 = strCostBand
            Else
                EE.Element2_4 = strElement
                EE.Description2_4 = strDescription
                EE.CostBand2_4 = strCostBand
                EE.CO2Band2_4 = strCostBand
            End If
        End If

        ' The second extension roof follows the first extension's rules and is compared against
        ' the main and first extension roofs. Its description is not stored, so no later part is
        ' compared against it.
        If Not Reduced.AgeBandExtension2 = s_NA And _
           Not Reduced.RoofConstructionExtension2 = "Another Dwelling Above" Then
            B = Reduced._RoofAreaExtension2
            U = Reduced._RoofUValueExtension2
            strDescription = GetRoofDescription(Reduced.RoofConstructionExtension2, Reduced.RoofInsulationTypeExtension2, Reduced.RoofInsulationThicknessExtension2, U, Nothing)
        End If
        If Reduced.AgeBandExtension2 = s_NA Or _
           Reduced.RoofConstructionExtension2 = "Another Dwelling Above" Then
            boolRoof = False
        ElseIf strRoof1 = strDescription Or _
               strRoof2 = strDescription Then
            boolRoof = False
        Else
            If Percentage(B, TotalArea) < 10 Then
                boolRoof = False
            Else
                boolRoof = True
            End If
        End If
        If boolRoof Then
            strCostBand = GetRoofEnergyBand(Reduced.RoofConstructionExtension2, U)

            intRoofCount = intRoofCount + 1
            ' If the main roof, the first room in roof, the first extension and the second room in
            ' roof were all listed, this is the fifth roof part, which is why a 2_5 branch exists.
            If intRoofCount = 1 Then
                EE.Element2_1 = strElement
                EE.Description2_1 = strDescription
                EE.CostBand2_1 = strCostBand
                EE.CO2Band2_1 = strCostBand
            ElseIf intRoofCount = 2 Then
                EE.Element2_2 = strElement
                EE.Description2_2 = strDescription
                EE.CostBand2_2 = strCostBand
                EE.CO2Band2_2 = strCostBand
            ElseIf intRoofCount = 3 Then
                EE.Element2_3 = strElement
                EE.Description2_3 = strDescription
                EE.CostBand2_3 = strCostBand
                EE.CO2Band2_3 = strCostBand
            ElseIf intRoofCount = 4 Then
                EE.Element2_4 = strElement
                EE.Description2_4 = strDescription
                EE.CostBand2_4 = strCostBand
                EE.CO2Band2_4 = strCostBand
            Else
                EE.Element2_5 = strElement
                EE.Description2_5 = strDescription
                EE.CostBand2_5 = strCostBand
                EE.CO2Band2_5 = strCostBand
            End If
        End If

        ' This builds the third room in roof from the second extension's room-in-roof values, with
        ' the same area-weighted U as the other rooms in roof.
        If Not Reduced.AgeBandRoofExtension2 = s_NA Then
            ' Constrain Roof 3 area by bordering wall area
            B = Reduced.RoofFloorAreaExtension2 + Reduced._RoofWallAreaExtension2

            If Reduced._RoofCeilingUValueExtension2 = Reduced._RoofWallUValueExtension2 Then
                U = Reduced._RoofCeilingUValueExtension2
            Else
                Dim Number As Double = Reduced._RoofWallUValueExtension2 * Reduced._RoofWallAreaExtension2 + Reduced.RoofFloorAreaExtension2 * Reduced._RoofCeilingUValueExtension2
                Dim Denom As Double = Reduced._RoofWallAreaExtension2 + Reduced.RoofFloorAreaExtension2
                U = Number / Denom
            End If
            strDescription = GetRoofDescription("Roof", Reduced.RoomsInRoofInsulationTypeExtension2, Reduced.RoomsInRoofInsulationThicknessExtension2, U, Reduced.RoofConstructionExtension2)
        End If
        ' The third room in roof is compared against the first and second room-in-roof
        ' descriptions only.
        If Reduced.AgeBandRoofExtension2 = s_NA Then
            boolRoof = False
        ElseIf strRoof4 = strDescription Or _
               strRoof3 = strDescription Then
            boolRoof = False
        Else
            If Percentage(B, TotalArea) < 10 Then
                boolRoof = False
            Else
                boolRoof = True
            End If
        End If
        If boolRoof Then
            strCostBand = GetRoofEnergyBand("Roof", U)

            intRoofCount = intRoofCount + 1
            ' With all six roof parts listed, slots 2_1 to 2_6 are filled in the order main, first
            ' room in roof, first extension, second room in roof, second extension, third room in
            ' roof.
            If intRoofCount = 1 Then
                EE.Element2_1 = strElement
                EE.Description2_1 = strDescription
                EE.CostBand2_1 = strCostBand
                EE.CO2Band2_1 = strCostBand
            ElseIf intRoofCount = 2 Then
                EE.Element2_2 = strElement
                EE.Description2_2 = strDescription
                EE.CostBand2_2 = strCostBand
                EE.CO2Band2_2 = strCostBand
            ElseIf intRoofCount = 3 Then
                EE.Element2_3 = strElement
                EE.Description2_3 = strDescription
                EE.CostBand2_3 = strCostBand
                EE.CO2Band2_3 = strCostBand
            ElseIf intRoofCount = 4 Then
                EE.Element2_4 = strElement
                EE.Description2_4 = strDescription
                EE.CostBand2_4 = strCostBand
                EE.CO2Band2_4 = strCostBand
            ElseIf intRoofCount = 5 Then
                EE.Element2_5 = strElement
                EE.Description2_5 = strDescription
                EE.CostBand2_5 = strCostBand
                EE.CO2Band2_5 = strCostBand
            Else
                EE.Element2_6 = strElement
                EE.Description2_6 = strDescription
                EE.CostBand2_6 = strCostBand
                EE.CO2Band2_6 = strCostBand
            End If
        End If

        ' Floors
        ' ------

        If fWelshEPC Then
            strElement = "Llawr"
        Else
            strElement = "Floor"
        End If

        ' Only one floor slot is ever written. For a basement, the wooden and suspended flags are
        ' passed as False, the insulation as "None" and the thickness as s_NA, with the basement
        ' floor U. Otherwise the ground-floor values from Reduced and Energy are passed. The floor
        ' band is always "-".
        If Reduced.BasementPresent Then
            strDescription = GetFloorDescription(Reduced.DwellingType1, False, False, "None", s_NA, Reduced.BlockFloorType, Energy.BasementFloorUValue)
            strCostBand = "-"

            EE.Element3_1 = strElement
            EE.Description3_1 = strDescription
            EE.CostBand3_1 = strCostBand
            EE.CO2Band3_1 = strCostBand
        Else
            strDescription = GetFloorDescription(Reduced.DwellingType1, Energy.WoodenFloorPresent, Energy._SuspendedFloorPresent, Reduced.GroundFloorInsulation, Energy.GroundFloorInsulationThickness, Reduced.BlockFloorType, Energy.GroundFloorUValue)
            strCostBand = "-"
            EE.Element3_1 = strElement
            EE.Description3_1 = strDescription
            EE.CostBand3_1 = strCostBand
            EE.CO2Band3_1 = strCostBand
        End If

        ' Windows
        ' -------
        If fWelshEPC Then
            strElement = "Ffenestri"
        Else
            strElement = "Windows"
        End If

        ' The glazed share picks a bucket: 0 is single glazed, 1–30 "Some", 31–79 "Partial", 80–99
        ' "Mostly" and 100 "Fully" or "Throughout". Within a bucket, exactly one True flag among
        ' double, triple and secondary names that type. None of them, or two or more, gives
        ' "Multiple". For example, 50 with both double and secondary True gives "Partial Multiple
        ' Glazing".
        If Reduced._DGPercentage = 0 Then
            If fWelshEPC Then
                strDescription = "Gwydrau sengl"
            Else
                strDescription = "Single glazed"
            End If
        ElseIf Reduced._DGPercentage >= 1 And Reduced._DGPercentage <= 30 Then
            If Reduced._DoubleGlazed And Not Reduced._TripleGlazed And Not Reduced._SecondaryGlazed Then
                If fWelshEPC Then
                    strDescription = "Rhai gwydrau dwbl"
                Else
                    strDescription = "Some Double Glazing"
                End If
            ElseIf Not Reduced._DoubleGlazed And Reduced._TripleGlazed And Not Reduced._SecondaryGlazed Then
                If fWelshEPC Then
                    strDescription = "Rhai gwydrau triphlyg"
                Else
                    strDescription = "Some Triple Glazing"
                End If
            ElseIf Not Reduced._DoubleGlazed And Not Reduced._TripleGlazed And Reduced._SecondaryGlazed Then
                If fWelshEPC Then
                    strDescription = "Rhai gwydrau eilaidd"
                Else
                    strDescription = "Some Secondary Glazing"
                End If
            Else
                If fWelshEPC Then
                    strDescription = "Rhai Gwydrau lluosog"
                Else
                    strDescription = "Some Multiple Glazing"
                End If
            End If
        ElseIf Reduced._DGPercentage >= 31 And Reduced._DGPercentage <= 79 Then
            If Reduced._DoubleGlazed And Not Reduced._TripleGlazed And Not Reduced._SecondaryGlazed Then
                If fWelshEPC Then
                    strDescription = "Gwydrau dwbl rhannol"
                Else
                    strDescription = "Partial Double Glazing"
                End If
            ElseIf Not Reduced._DoubleGlazed And Reduced._TripleGlazed And Not Reduced._SecondaryGlazed Then
                If fWelshEPC Then
                    strDescription = "Gwydrau triphlyg rhannol"
                Else
                    strDescription = "Partial Triple Glazing"
                End If
            ElseIf Not Reduced._DoubleGlazed And Not Reduced._TripleGlazed And Reduced._SecondaryGlazed Then
                If fWelshEPC Then
                    strDescription = "Gwydrau eilaidd rhannol"
                Else
                    strDescription = "Partial Secondary Glazing"
                End If
            Else
                If fWelshEPC Then
                    strDescription = "Gwydrau lluosog rhannol"
                Else
                    strDescription = "Partial Multiple Glazing"
                End If
            End If
        ElseIf Reduced._DGPercentage >= 80 And Reduced._DGPercentage <= 99 Then
            If Reduced._DoubleGlazed And Not Reduced._TripleGlazed And Not Reduced._SecondaryGlazed Then
                If fWelshEPC Then
                    strDescription = "Gwydrau dwbl gan mwyaf"
                Else
                    strDescription = "Mostly Double Glazing"
                End If
            ElseIf Not Reduced._DoubleGlazed And Reduced._TripleGlazed And Not Reduced._SecondaryGlazed Then
                If fWelshEPC Then
                    strDescription = "Gwydrau triphlyg gan mwyaf"
                Else
                    strDescription = "Mostly Triple Glazing"
                End If
            ElseIf Not Reduced._DoubleGlazed And Not Reduced._TripleGlazed And Reduced._SecondaryGlazed Then
                If fWelshEPC Then
                    strDescription = "Gwydrau eilaidd gan mwyaf"
                Else
                    strDescription = "Mostly Secondary Glazing"
                End If
            Else
                If fWelshEPC Then
                    strDescription = "Gwydrau lluosog gan mwyaf"
                Else
                    strDescription = "Mostly Multiple Glazing"
                End If
            End If
        ElseIf Reduced._DGPercentage = 100 Then
            If Reduced._DoubleGlazed And Not Reduced._TripleGlazed And Not Reduced._SecondaryGlazed Then
                If fWelshEPC Then
                    strDescription = "Gwydrau dwbl llawn"
                Else
                    strDescription = "Fully Double Glazed"
                End If
            ElseIf Not Reduced._DoubleGlazed And Reduced._TripleGlazed And Not Reduced._SecondaryGlazed Then
                If fWelshEPC Then
                    strDescription = "Gwydrau triphlyg llawn"
                Else
                    strDescription = "Fully Triple Glazed"
                End If
            ElseIf Not Reduced._DoubleGlazed And Not Reduced._TripleGlazed And Reduced._SecondaryGlazed Then
                If fWelshEPC Then
                    strDescription = "Gwydrau eilaidd llawn"
                Else
                    strDescription = "Full Secondary Glazing"
                End If
            Else
                If fWelshEPC Then
                    strDescription = "Gwydrau lluosog ym mhobman"
                Else
                    strDescription = "Multiple Glazing Throughout"
                End If
            End If
        End If
        ' ProperCase is applied to the Welsh text as well as the English text.
        strDescription = ProperCase(strDescription)

        ' CInt rounds _DGPercentage to a whole number before it reaches the band helper, with
        ' halves going to the even neighbour. The helper also receives the main window area,
        ' glazing type and install details and the average window U-value.
        strCostBand = GetWindowEnergyBand(Reduced.WindowAreaMain, Reduced.DoubleGlazingMultipleMain, Reduced._AverageWindowUValue, Reduced.DoubleGlazingTypeMain, Reduced.DoubleGlazingInstalledMain, CInt(Reduced._DGPercentage))

        EE.Element4 = strElement
        EE.Description4 = strDescription
        EE.CostBand4 = strCostBand
        EE.CO2Band4 = strCostBand

        ' This must run before the heating sections, because its two flags feed the main
        ' room-heater wording and the secondary electric wording. It also receives the same
        ' Reduced, Energy and Calculations that those sections read.
        SwitchHeatingSystemsElements(Reduced, Energy, Calculations, boolInstantaneous, boolInstantaneousSecondary)

        ' Main heating
        ' ------------
        If fWelshEPC Then
            strElement = "Prif ddull o wresogi"
        Else
            strElement = "Main heating"
        End If

        ' strDescription is cleared so that a heating group or sub-type matching none of the cases
        ' below ends as Nothing instead of keeping the window text.
        strDescription = Nothing

        If Reduced.PrimaryHeatingType1 = "None" Then
            If fWelshEPC Then
                strDescription = "Dim system ar gael: rhagdybir bod twymwr tanddwr trydan"
            Else
                strDescription = "No system present: electric heaters assumed"
            End If
        ElseIf Reduced.PrimaryHeatingGroup = 1 Then
            If Reduced.PrimaryHeatingEmitterType = "Radiators" Then
                If fWelshEPC Then
                    strDescription = "Bwyler a rheiddiaduron"
                Else
                    strDescription = "Boiler and Radiators"
                End If
            ElseIf Reduced.PrimaryHeatingEmitterType = "Underfloor" Then
                If fWelshEPC Then
                    strDescription = "Bwyler a gwres dan y llawr"
                Else
                    strDescription = "Boiler and Underfloor Heating"
                End If
            Else
                If fWelshEPC Then
                    strDescription = "Bwyler"
                Else
                    strDescription = "Boiler"
                End If
            End If

            ' This adds the fuel suffix for boilers. Gas, anthracite, house coal and electric are
            ' tested first and get text in both languages. The other named fuels are translated
            ' only for Welsh. Any other fuel, including those same fuels in English, is appended
            ' as raw text, for example "Boiler and Radiators, Oil".
            If Reduced.PrimaryHeatingType2 = "Gas" Then
                If fWelshEPC Then
                    strDescription = strDescription & ", nwy prif gyflenwad"
                Else
                    strDescription = strDescription & ", Mains gas"
                End If
            ElseIf Contains(Reduced.PrimaryHeatingType2, "Anthracite") Then
                If fWelshEPC Then
                    strDescription = strDescription & ", glo carreg"
                Else
                    strDescription = strDescription & ", Anthracite"
                End If
            ElseIf Reduced.PrimaryHeatingType2 = "House coal" Then
                If fWelshEPC Then
                    strDescription = strDescription & ", glo"
                Else
                    strDescription = strDescription & ", Coal"
                End If
            ElseIf IsElectric(Reduced.PrimaryHeatingType2) Then
                If fWelshEPC Then
                    strDescription = strDescription & ", trydan"
                Else
                    strDescription = strDescription & ", Electric"
                End If
            ElseIf Reduced.PrimaryHeatingType2 = "Oil" And fWelshEPC Then
                strDescription = strDescription & ", olew"
            ElseIf Reduced.PrimaryHeatingType2 = "Smokeless fuel" And fWelshEPC Then
                strDescription = strDescription & ", tanwydd di-fwg"
            ElseIf Reduced.PrimaryHeatingType2 = "Wood logs" And fWelshEPC Then
                strDescription = strDescription & ", logiau coed"
            ElseIf Reduced.PrimaryHeatingType2 = "Wood pellets" And fWelshEPC Then
                strDescription = strDescription & ", pelenni coed"
            ElseIf Reduced.PrimaryHeatingType2 = "Wood chips" And fWelshEPC Then
                strDescription = strDescription & ", asglodion coed"
            ElseIf Reduced.PrimaryHeatingType2 = "Dual fuel (mineral and wood)" And fWelshEPC Then
                strDescription = strDescription & ", dau danwydd (mwynau a choed)"
            Else
                strDescription = strDescription & ", " & Reduced.PrimaryHeatingType2
            End If
        ElseIf Reduced.PrimaryHeatingGroup = 2 Then
            ' For heat pumps, the emitter text is chosen first. Wet systems use their emitter
            ' type, or a single space when that is neither radiators nor underfloor; other systems
            ' use "Warm Air". The source type is then taken from substrings of
            ' PrimaryHeatingType4. If no substring matches, strDescription is still Nothing and
            ' only the emitter text remains.
            If IsHeatPumpWetSystem(Reduced.PrimaryHeatingType3) Then
                If Reduced.PrimaryHeatingEmitterType = "Radiators" Then
                    If fWelshEPC Then
                        strEmitter = ", rheiddiaduron"
                    Else
                        strEmitter = ", Radiators"
                    End If
                ElseIf Reduced.PrimaryHeatingEmitterType = "Underfloor" Then
                    If fWelshEPC Then
                        strEmitter = ", dan y llawr"
                    Else
                        strEmitter = ", Underfloor"
                    End If
                Else
                    strEmitter = " "
                End If
            Else
                If fWelshEPC Then
                    strEmitter = ", Awyr gynnes"
                Else
                    strEmitter = ", Warm Air"
                End If
            End If
            If Contains(Reduced.PrimaryHeatingType4, "Ground-to") Or _
               Contains(Reduced.PrimaryHeatingType4, "ground or water source") Then
                If fWelshEPC Then
                    strDescription = "Pwmp gwres sy'n tarddu yn y ddaear"
                Else
                    strDescription = "Ground Source Heat Pump"
                End If
            ElseIf Contains(Reduced.PrimaryHeatingType4, "Water-to") Then
                If fWelshEPC Then
                    strDescription = "Pwmp gwres sy'n tarddu mewn dŵr"
                Else
                    strDescription = "Water Source Heat Pump"
                End If
            ElseIf Contains(Reduced.PrimaryHeatingType4, "Air-to") Or _
                   Contains(Reduced.PrimaryHeatingType4, "air source") Then
                If fWelshEPC Then
                    strDescription = "Pwmp gwres sy'n tarddu yn yr awyr"
                Else
                    strDescription = "Air Source Heat Pump"
                End If
            End If
            strDescription = strDescription & strEmitter
            If IsElectric(Reduced.PrimaryHeatingType2) Then
                If fWelshEPC Then
                    strDescription = strDescription & ", trydan"
                Else
                    strDescription = strDescription & ", Electric"
                End If
            End If
        ElseIf Reduced.PrimaryHeatingGroup = 3 Then
            ' Only the exact type "Community scheme - CHP" adds the CHP wording. Every other
            ' community type gets the plain scheme text.
            If Reduced.PrimaryHeatingType1 = "Community scheme - CHP" Then
                If fWelshEPC Then
                    strDescription = "Cynllun cymunedol gyda CHP"
                Else
                    strDescription = "Community Scheme with CHP"
                End If
            ElseIf fWelshEPC Then
                strDescription = "Cynllun cymunedol"
            Else
                strDescription = "Community Scheme"
            End If
        ElseIf Reduced.PrimaryHeatingGroup = 4 Then
            If fWelshEPC Then
                strDescription = "Stôr wresogyddion trydan"
            Else
                strDescription = "Electric Storage Heaters"
            End If
        ElseIf Reduced.PrimaryHeatingGroup = 5 Then
            ' A dry heat pump gets its source type followed by a fixed "Warm Air, Electric". Other
            ' warm-air systems get text only for gas, LPG, oil and electric fuels, and any other
            ' fuel leaves strDescription as Nothing.
            If IsHeatPumpDrySystem(Reduced.PrimaryHeatingType3) Then
                If Contains(Reduced.PrimaryHeatingType4, "Ground-to") Or _
                   Contains(Reduced.PrimaryHeatingType4, "ground or water source") Then
                    If fWelshEPC Then
                        strDescription = "Pwmp gwres sy'n tarddu yn y ddaear"
                    Else
                        strDescription = "Ground Source Heat Pump"
                    End If
                ElseIf Contains(Reduced.PrimaryHeatingType4, "Water-to") Then
                    If fWelshEPC Then
                        strDescription = "Pwmp gwres sy'n tarddu mewn dŵr"
                    Else
                        strDescription = "Water Source Heat Pump"
                    End If
                ElseIf Contains(Reduced.PrimaryHeatingType4, "Air-to") Or _
                       Contains(Reduced.PrimaryHeatingType4, "air source") Then
                    If fWelshEPC Then
                        strDescription = "Pwmp gwres sy'n tarddu yn yr awyr"
                    Else
                        strDescription = "Air Source Heat Pump"
                    End If
                End If
                If fWelshEPC Then
                    strDescription = strDescription & ", Awyr gynnes, trydan"
                Else
                    strDescription = strDescription & ", Warm Air, Electric"
                End If
            ElseIf Reduced.PrimaryHeatingType2 = "Gas" Then
                If fWelshEPC Then
                    strDescription = "Awyr gynnes, nwy prif gyflenwad"
                Else
                    strDescription = "Warm Air, Mains Gas"
                End If
            ElseIf Reduced.PrimaryHeatingType2 = "LPG" Then
                If fWelshEPC Then
                    strDescription = "Awyr gynnes, LPG"
                Else
                    strDescription = "Warm Air, LPG"
                End If
            ElseIf Reduced.PrimaryHeatingType2 = "Oil" Then
                If fWelshEPC Then
                    strDescription = "Awyr gynnes, olew"
                Else
                    strDescription = "Warm Air, Oil"
                End If
            ElseIf IsElectric(Reduced.PrimaryHeatingType2) Then
                If fWelshEPC Then
                    strDescription = "Awyr gynnes, trydan"
                Else
                    strDescription = "Warm Air, Electric"
                End If
            End If
        ElseIf Reduced.PrimaryHeatingGroup = 6 Then
            ' Room heaters follow the same fuel order as boilers: gas, anthracite, coal and
            ' electric first in both languages, then Welsh-only fuel names, then the raw fuel name
            ' in English.
            If Reduced.PrimaryHeatingType2 = "Gas" Then
                If fWelshEPC Then
                    strDescription = "Gwresogyddion ystafell, nwy prif gyflenwad"
                Else
                    strDescription = "Room Heaters, Mains Gas"
                End If
            ElseIf Contains(Reduced.PrimaryHeatingType2, "Anthracite") Then
                If fWelshEPC Then
                    strDescription = "Gwresogyddion ystafell, glo carreg"
                Else
                    strDescription = "Room Heaters, Anthracite"
                End If
            ElseIf Reduced.PrimaryHeatingType2 = "House coal" Then
                If fWelshEPC Then
                    strDescription = "Gwresogyddion ystafell, glo"
                Else
                    strDescription = "Room Heaters, Coal"
                End If
            ElseIf IsElectric(Reduced.PrimaryHeatingType2) Then
                ' The flag from SwitchHeatingSystemsElements turns electric room heaters into the
                ' portable-heaters wording.
                If boolInstantaneous Then
                    If fWelshEPC Then
                        strDescription = "Gwresogyddion trydan cludadwy wedi'i ragdybio ar gyfer y rhan fwyaf o'r ystafelloedd"
                    Else
                        strDescription = "Portable electric heaters assumed for most rooms"
                    End If
                Else
                    If fWelshEPC Then
                        strDescription = "Gwresogyddion ystafell, trydan"
                    Else
                        strDescription = "Room Heaters, Electric"
                    End If
                End If
            ElseIf Reduced.PrimaryHeatingType2 = "LPG" And fWelshEPC Then
                strDescription = "Gwresogyddion ystafell, LPG"
            ElseIf Reduced.PrimaryHeatingType2 = "Oil" And fWelshEPC Then
                strDescription = "Gwresogyddion ystafell, olew"
            ElseIf Reduced.PrimaryHeatingType2 = "Smokeless fuel" And fWelshEPC Then
                strDescription = "Gwresogyddion ystafell, tanwydd di-fwg"
            ElseIf Reduced.PrimaryHeatingType2 = "Wood logs" And fWelshEPC Then
                strDescription = "Gwresogyddion ystafell, logiau coed"
            ElseIf Reduced.PrimaryHeatingType2 = "Wood pellets" And fWelshEPC Then
                strDescription = "Gwresogyddion ystafell, pelenni coed"
            ElseIf Reduced.PrimaryHeatingType2 = "Wood chips" And fWelshEPC Then
                strDescription = "Gwresogyddion ystafell, asglodion coed"
            ElseIf Reduced.PrimaryHeatingType2 = "Dual fuel (mineral and wood)" And fWelshEPC Then
                strDescription = "Gwresogyddion ystafell, dau danwydd (mwynau a choed)"
            Else
                strDescription = "Room Heaters, " & Reduced.PrimaryHeatingType2
            End If
        ElseIf Reduced.PrimaryHeatingGroup = 7 Then
            ' Only these two PrimaryHeatingType3 values produce text in this group. Any other
            ' value leaves Nothing.
            If Reduced.PrimaryHeatingType3 = "Ceiling htg" Then
                If fWelshEPC Then
                    strDescription = "Gwresogi nenfwd trydan"
                Else
                    strDescription = "Electric Ceiling Heating"
                End If
            ElseIf Reduced.PrimaryHeatingType3 = "Electric underfloor htg" Then
                If fWelshEPC Then
                    strDescription = "Gwresogi dan y llawr trydan"
                Else
                    strDescription = "Electric Underfloor Heating"
                End If
            End If
        End If
        ' ProperCase runs first, and the two Replace calls then set the acronyms in upper case, so
        ' their casing is final.
        strDescription = ProperCase(strDescription)
        strDescription = Replace(strDescription, "lpg", "LPG")
        strDescription = Replace(strDescription, "chp", "CHP")

        ' With no main system, the band helper gets the assumed system held in Energy, with
        ' Nothing for region and meter type. Otherwise it gets the surveyed system from Reduced,
        ' including region and meter type. Both calls fill strHeatingCostBand and strCO2Band
        ' separately.
        If Reduced.PrimaryHeatingType1 = "None" Then
            GetMainHeatingEnergyBand(strHeatingCostBand, strCO2Band, Energy.PrimaryHeatingType, Energy.PrimaryHeatingFuel, Energy.BoilerType, Energy.BoilerOptions, Energy.PrimaryHeatingGroup, Energy.BoilerEfficiency, Calculations.dblConventionalFuelPrice, Energy.UnderfloorHeatingType, Energy.BoilerSelect, Nothing, Nothing)
        Else
            GetMainHeatingEnergyBand(strHeatingCostBand, strCO2Band, Reduced.PrimaryHeatingType1, Reduced.PrimaryHeatingType2 _
                        , Reduced.PrimaryHeatingType3, Reduced.PrimaryHeatingType4, Reduced.PrimaryHeatingGroup, Reduced.BoilerEfficiency, Calculations.dblConventionalFuelPrice, Energy.UnderfloorHeatingType, Reduced.BoilerSelect, Reduced.Region, Reduced.MeterType)
        End If
        EE.Element5 = strElement
        EE.Description5 = strDescription
        EE.CostBand5 = strHeatingCostBand
        EE.CO2Band5 = strCO2Band

        ' Main heating controls
        ' ---------------------
        If fWelshEPC Then
            strElement = "Prif offer rheoli gwres"
        Else
            strElement = "Main heating controls"
        End If

        ' With no main system, the controls are described as none and banded "Very poor" without
        ' any query.
        If Reduced.PrimaryHeatingType1 = "None" Then
            If fWelshEPC Then
                strDescription = "Dim"
            Else
                strDescription = "None"
            End If
            strCostBand = "Very poor"
        Else
            ' The description comes from the Welsh or English column of the controls table,
            ' matched on heating group and control type. SQLText wraps the control type for the
            ' WHERE clause.
            strSelect = "983 RdSAP2005-SAP - Heating System Controls"
            If fWelshEPC Then
                strDataField = "ControlTypeRDSAP_Welsh"
            Else
                strDataField = "ControlTypeRDSAP"
            End If
            strWhere = "[Group] = " & Reduced.PrimaryHeatingGroup & " AND ControlType = " & SQLText(Reduced.PrimaryHeatingControlType)
            SQLFindField(strSelect, strDataField, dataValue, strWhere, Nothing)
            strDescription = NullToZLS(dataValue)

            boolFound = False
            ' For a warm air heat pump, the band is looked up first under group 5. The surveyed
            ' group is used only if that row is not found, or for every other heating type.
            If Reduced.PrimaryHeatingType3 = "Warm air heat pump" Then
                strWhere = "[Group] = " & 5 & " AND ControlType = " & SQLText(Reduced.PrimaryHeatingControlType)
                boolFound = SQLFindField("983 RdSAP2005-SAP - Heating System Controls", "BandRDSAP", dataValue, strWhere, Nothing)
                strCostBand = NullToZLS(dataValue)
            End If
            If Not boolFound Then
                strWhere = "[Group] = " & Reduced.PrimaryHeatingGroup & " AND ControlType = " & SQLText(Reduced.PrimaryHeatingControlType)
                SQLFindField("983 RdSAP2005-SAP - Heating System Controls", "BandRDSAP", dataValue, strWhere, Nothing)
                strCostBand = NullToZLS(dataValue)
            End If
        End If

        ' The band, whether from the table or the fixed "Very poor", goes through ChangeEnergyBand
        ' and then ProperCase before being written to both band slots.
        ChangeEnergyBand(strCostBand)
        strCostBand = ProperCase(strCostBand)

        EE.Element6 = strElement
        EE.Description6 = strDescription
        EE.CostBand6 = strCostBand
        EE.CO2Band6 = strCostBand

        ' Secondary heating
        ' -----------------
        If fWelshEPC Then
            strElement = "Gwres eilaidd"
        Else
            strElement = "Secondary heating"
        End If

        ' With no secondary system, portable electric heaters are described only when fewer rooms
        ' are heated than the dwelling has. Otherwise the description is none.
        If Reduced.SecondaryHeatingType1 = "None" Then
            If Reduced.NoOfHeatedRooms < Reduced.NoOfRooms Then
                If fWelshEPC Then
                    strDescription = "Gwresogyddion trydan cludadwy"
                Else
                    strDescription = "Portable Electric Heaters"
                End If
            ElseIf fWelshEPC Then
                strDescription = "Dim"
            Else
                strDescription = "None"
            End If
        ElseIf Reduced.SecondaryHeatingType1 = "Gas" Then
            If fWelshEPC Then
                strDescription = "Gwresogyddion ystafell, nwy prif gyflenwad"
            Else
                strDescription = "Room Heaters, Mains Gas"
            End If
        ElseIf Contains(Reduced.SecondaryHeatingType1, "Anthracite") Then
            If fWelshEPC Then
                strDescription = "Gwresogyddion ystafell, glo carreg"
            Else
                strDescription = "Room Heaters, Anthracite"
            End If
        ElseIf Reduced.SecondaryHeatingType1 = "House coal" Then
            If fWelshEPC Then
                strDescription = "Gwresogyddion ystafell, glo"
            Else
                strDescription = "Room Heaters, Coal"
            End If
        ElseIf Reduced.SecondaryHeatingType1 = "Electricity" Then
            ' Electric secondary heating is described as portable heaters either when the survey
            ' says so or when SwitchHeatingSystemsElements set boolInstantaneousSecondary.
            If Reduced.SecondaryHeatingType2 = "Portable electric htrs" Then
                If fWelshEPC Then
                    strDescription = "Gwresogyddion trydan cludadwy"
                Else
                    strDescription = "Portable Electric Heaters"
                End If
            ElseIf boolInstantaneousSecondary Then
                If fWelshEPC Then
                    strDescription = "Gwresogyddion trydan cludadwy"
                Else
                    strDescription = "Portable Electric Heaters"
                End If
            ElseIf fWelshEPC Then
                strDescription = "Gwresogyddion ystafell, trydan"
            Else
                strDescription = "Room Heaters, Electric"
            End If
        ElseIf Reduced.SecondaryHeatingType1 = "LPG" And fWelshEPC Then
            strDescription = "Gwresogyddion ystafell, LPG"
        ElseIf Reduced.SecondaryHeatingType1 = "Bottled gas" And fWelshEPC Then
            strDescription = "Gwresogyddion ystafell, nwy potel"
        ElseIf Reduced.SecondaryHeatingType1 = "Oil" And fWelshEPC Then
            strDescription = "Gwresogyddion ystafell, olew"
        ElseIf Reduced.SecondaryHeatingType1 = "Smokeless fuel" And fWelshEPC Then
            strDescription = "Gwresogyddion ystafell, tanwydd di-fwg"
        ElseIf Reduced.SecondaryHeatingType1 = "Wood logs" And fWelshEPC Then
            strDescription = "Gwresogyddion ystafell, logiau coed"
        ElseIf Reduced.SecondaryHeatingType1 = "Wood pellets" And fWelshEPC Then
            strDescription = "Gwresogyddion ystafell, pelenni coed"
        ElseIf Reduced.SecondaryHeatingType1 = "Wood chips" And fWelshEPC Then
            strDescription = "Gwresogyddion ystafell, asglodion coed"
        ElseIf Reduced.SecondaryHeatingType1 = "Dual fuel (mineral and wood)" And fWelshEPC Then
            strDescription = "Gwresogyddion ystafell, dau danwydd (mwynau a choed)"
        Else
            strDescription = "Room Heaters, " & Reduced.SecondaryHeatingType1
        End If
        strDescription = ProperCase(strDescription)
        ' Only ", lpg" is upper-cased after ProperCase. Other acronyms in a raw fuel name keep the
        ' casing ProperCase gave them.
        strDescription = Replace(strDescription, ", lpg", ", LPG")

        ' Secondary heating always gets band "-" for both cost and CO2.
        strCostBand = "-"

        EE.Element7 = strElement
        EE.Description7 = strDescription
        EE.CostBand7 = strCostBand
        EE.CO2Band7 = strCostBand

        ' Hot Water
        ' ---------
        If fWelshEPC Then
            strElement = "Dŵr poeth"
        Else
            strElement = "Hot water"
        End If

        ' All combi, CPSU, heat-exchanger and back-boiler types share the wording for hot water
        ' from the main system. Each immersion and instantaneous type has its own text.
        If Reduced.WaterHeatingType = "None" Then
            If fWelshEPC Then
                strDescription = "Dim system ar gael: rhagdybir bod twymwr tanddwr trydan"
            Else
                strDescription = "No system present: electric immersion assumed"
            End If
        ElseIf Reduced.WaterHeatingType = "From main heating system" Or _
               Reduced.WaterHeatingType = "Community htg/CHP" Or _
               Reduced.WaterHeatingType = "CPSU" Or _
               Reduced.WaterHeatingType = "Combi boiler" Or _
               Reduced.WaterHeatingType = "Storage combi boiler" Or _
               Reduced.WaterHeatingType = "Electric CPSU" Or _
                Contains(Reduced.WaterHeatingType, "Heat Exchanger") Or _
               Reduced.WaterHeatingType = "Gas Back Boiler" Then
            If fWelshEPC Then
                strDescription = "O'r brif system"
            Else
                strDescription = "From main system"
            End If
        ElseIf Reduced.WaterHeatingType = "From secondary heating system" Then
            If fWelshEPC Then
                strDescription = "O system eilaidd"
            Else
                strDescription = "From secondary system"
            End If
        ElseIf Reduced.WaterHeatingType = "Elec standard immersion" Then
            If fWelshEPC Then
                strDescription = "Twymwr tanddwr, tarriff safonol"
            Else
                strDescription = "Electric Immersion, Standard Tariff"
            End If
        ElseIf Reduced.WaterHeatingType = "Elec immersion (24-hour)" Then
            If fWelshEPC Then
                strDescription = "Twymwr tanddwr, tarriff 24 awr"
            Else
                strDescription = "Electric Immersion, 24-Hour Tariff"
            End If
        ElseIf IsElectricImmersionOffPeak(Reduced.WaterHeatingType) Then
            If fWelshEPC Then
                strDescription = "Twymwr tanddwr, an-frig"
            Else
                strDescription = "Electric Immersion, Off-Peak"
            End If
        ElseIf Reduced.WaterHeatingType = "Gas single point" Then
            If fWelshEPC Then
                strDescription = "Nwy ar unwaith yn y fan lle mae'n cael ei ddefnyddio"
            Else
                strDescription = "Gas Instantaneous at Point of Use"
            End If
        ElseIf Reduced.WaterHeatingType = "Gas multi point" Then
            If fWelshEPC Then
                strDescription = "Nwy wrth fwy nag un pwynt"
            Else
                strDescription = "Gas multipoint"
            End If
        ElseIf Reduced.WaterHeatingType = "Elec single point" Then
            If fWelshEPC Then
                strDescription = "Trydan ar unwaith yn y fan lle mae'n cael ei ddefnyddio"
            Else
                strDescription = "Electric Instantaneous at Point of Use"
            End If
        ElseIf Reduced.WaterHeatingType = "Elec multi point" Then
            If fWelshEPC Then
                strDescription = "Trydan wrth fwy nag un pwynt"
            Else
                strDescription = "Electric multipoint"
            End If
        End If

        ' The no-thermostat suffix is added only for a local boiler feeding a cylinder: the water
        ' type must be none of the combi or CPSU types and not instantaneous, and no cylinder
        ' thermostat is recorded. boolCylinder carries the same result into the band helper.
        If Reduced.PrimaryHeatingType1 = "Local boiler/heat source" And _
           Reduced.WaterHeatingType <> "CPSU" And _
           Reduced.WaterHeatingType <> "Electric CPSU" And _
           Reduced.WaterHeatingType <> "Combi boiler" And _
           Reduced.WaterHeatingType <> "Storage combi boiler" And _
           Not IsInstantaneous(Reduced.WaterHeatingType) And _
           Not Reduced.CylinderStatPresent Then
            boolCylinder = False
            If fWelshEPC Then
                strDescription = strDescription & ", dim thermostat ar y silindr"
            Else
                strDescription = strDescription & ", no cylinder thermostat"
            End If
        Else
            boolCylinder = True
        End If

        ' Solar is appended after any thermostat suffix, so a dwelling with both reads "..., no
        ' cylinder thermostat, plus solar".
        If Reduced.SolarHeatingPresent Then
            If fWelshEPC Then
                strDescription = strDescription & ", gydag ynni'r haul"
            Else
                strDescription = strDescription & ", plus solar"
            End If
        End If
        strDescription = ProperCase(strDescription)

        ' The hot-water bands come from the main-heating type, fuel, group and boiler efficiency,
        ' the cylinder flag, the solar flag and the computed water figures and prices in
        ' Calculations. The cost and CO2 results are written separately.
        GetWaterHeatingEnergyBand(strHeatingCostBand, strCO2Band, Reduced.PrimaryHeatingType1 _
             , Reduced.PrimaryHeatingType2, Reduced.PrimaryHeatingGroup, Reduced.BoilerEfficiency, boolCylinder, Calculations.dblConventionalField86 _
             , Calculations._dblWaterHeatingEfficiencyAdjustment, Calculations.dblConventionalWaterPrice _
             , Calculations.dblField103Factor, Calculations.dblConventionalField90, Calculations.dblConventionalOnPeakPrice, Calculations.dblConventionalField90a _
             , Calculations.dblConventionalOffPeakPrice, Reduced.SolarHeatingPresent)
        EE.Element8 = strElement
        EE.Description8 = strDescription
        EE.CostBand8 = strHeatingCostBand
        EE.CO2Band8 = strCO2Band

        ' Lighting
        ' --------
        If fWelshEPC Then
            strElement = "Goleuo"
        Else
            strElement = "Lighting"
        End If

        ' 0 gives the no-low-energy text and 1 to 99 put the number into the text. Only a value
        ' equal to MAXIMUM_SAP gives the all-outlets text.
        If Reduced.LELPercentage = 0 Then
            If fWelshEPC Then
                strDescription = "Dim goleuadau ynni-isel"
            Else
                strDescription = "No Low Energy Lighting"
            End If
        ElseIf Reduced.LELPercentage >= 1 And Reduced.LELPercentage <= 99 Then
            If fWelshEPC Then
                strDescription = "Goleuadau ynni-isel mewn " & Reduced.LELPercentage & "% o'r mannau gosod"
            Else
                strDescription = "Low Energy Lighting in " & Reduced.LELPercentage & "% of Fixed Outlets"
            End If
        ElseIf Reduced.LELPercentage = MAXIMUM_SAP Then
            If fWelshEPC Then
                strDescription = "Goleuadau ynni-isel ym mhob un o'r mannau gosod"
            Else
                strDescription = "Low Energy Lighting in All Fixed Outlets"
            End If
        End If
        strDescription = ProperCase(strDescription)

        ' The lighting band depends only on LELPercentage and is written to both the cost and the
        ' CO2 slot.
        strCostBand = GetLightingEnergyBand(Reduced.LELPercentage)

        EE.Element9 = strElement
        EE.Description9 = strDescription
        EE.CostBand9 = strCostBand
        EE.CO2Band9 = strCostBand

        ' The connection opened at the start is closed here, after the last slot is written.
        SQLCloseConnection()
        ' The ByRef parameter is given back the value captured in Struct at entry before the
        ' method returns.
        Reduced = Struct
        ' This is always True, since boolFirstTime is set once at the start and never changed.
        Return boolFirstTime
    End Function

End Class
