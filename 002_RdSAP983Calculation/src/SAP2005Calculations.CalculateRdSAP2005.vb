Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

#Region "Calculate RdSAP2005"

    ''' <summary>
    ''' Derives a full rating input in pData from the reduced survey in pReducedData, runs the
    ''' rating into pCalculations, and copies the results back into pReducedData. pReducedData is
    ''' also changed along the way: glazing flags, wall and roof values, and the water heating type
    ''' for part of the run. Option Compare Text makes every string = and &lt;&gt; in this file
    ''' case-insensitive. dblSolarVolume and strWaterHeatingFuel matter only for solar water heating
    ''' on a cylinder.
    ''' </summary>
    Public Function CalculateRDSAP2005(ByRef pReducedData As SAP2005DataReduced, ByRef pData As SAP2005Data, ByRef pCalculations As PhaseOutputs, Optional ByVal fShowErrorMessage As Boolean = False, Optional dblSolarVolume As Double = 0.0, Optional strWaterHeatingFuel As String = Nothing) As Boolean

        ' Area factor read after each RDCalculateInternalDimensionsRatio call and applied to every
        ' floor area on the storey that call worked on. Each call replaces it, so it only holds
        ' the value for the most recent storey.
        Dim dblComparativeHeightRatio As Double
        ' Copy of the first storey's area factor. The overhang is rebuilt from it after the later
        ' storey calls have replaced dblComparativeHeightRatio.
        Dim dblFirstFloorPercentage As Double
        Dim dblPercentDraughtStripped As Double
        ' Perimeter factor returned by the same call as the area factor. It multiplies every
        ' part's perimeter on that storey.
        Dim dblPerimeterRatio As Double
        ' PV estimate for the extension. It stays 0 when the extension is absent, so it adds
        ' nothing to the PV total.
        Dim dblPvOutputExtension As Double
        Dim dblPvOutputExtension2 As Double
        ' Window area taken off the wall section being worked on, used only on the typical-area
        ' path. It is handed to RDAdjustWindowArea together with that section's wall area.
        Dim dblSpaceArea As Double
        Dim blnBasement As Boolean
        ' Working area that is reused several times: first the typical window area, then the
        ' unheated-corridor wall area, then each room-in-roof wall area. Each use assigns it
        ' before reading it, so an earlier value never leaks into a later step.
        Dim dblArea As Double
        ' Running sum of area times U-value over the itemised windows. It is the numerator of the
        ' average window U-value.
        Dim dblWindowLoss As Double
        Dim dblBasementFloorPerimeter As Double
        Dim dblConservatoryFloorPerimeter As Double
        ' Cosine of the assumed 35 degree pitch. Pitched-roof PV estimates are divided by it.
        Dim sAngle As Double
        ' On the itemised path this is summed from each window's type. On the typical path it is
        ' recomputed from the double-glazed percentage in the draught-stripping section. Open-plan
        ' conservatory glazing is added to it when that glazing is double.
        Dim dblDoubleGlazedArea As Double
        ' Double-glazed window area taken before any conservatory glazing is added. It is the
        ' numerator of _DGPercentage.
        Dim dblDoubleGlazedWindowArea As Double
        Dim dblLowerModifiedUValue As Double
        Dim dblUpperModifiedUValue As Double
        ' Primary boiler efficiency saved before the electric heaters take over the primary
        ' system. It becomes the secondary efficiency.
        Dim dblOverwriteBoilerEfficiency As Double
        ' Overhang floor area carried into the floor totals on its own. It is 0 in the basement
        ' case and when there is no overhang.
        Dim dblExposedFloorArea As Double
        ' Gross wall area of the current section after the door and before windows or the
        ' alternative wall are removed. It is passed to RDAdjustWindowArea.
        Dim dblLievingArea As Double
        ' Holds the living-area fraction chosen by room count. It is used only to size
        ' LivingRoomArea.
        Dim dblReferenceRoofUValue As Double
        ' PVPercentage converted to a fraction of roof area for the PV estimate.
        Dim dblLampPercentage As Double
        Dim dblGroundFloorArea As Double
        Dim dblGroundFloorPerimeter As Double
        Dim dblGroundFloorPerimeterExtension As Double
        Dim dblGroundFloorPerimeterExtension2 As Double
        Dim dblPvOutput As Double
        Dim dblThirdModifiedUValue As Double
        Dim dblSecondModifiedUValue As Double
        Dim dblSingleGlazedArea As Double
        Dim dblWindowLiving As Double
        Dim dblFourthModifiedUValue As Double
        Dim dblFirstModifiedUValue As Double
        Dim dblStandardAreaCoefficient As Double
        Dim dblTotalAreaExtension As Double
        Dim dblTotalAreaExtension2 As Double
        ' Main property floor area, counting basement, ground, overhang, upper storeys and room in
        ' roof. The two extension totals above are built the same way. Together the three drive
        ' each part's share of typical window area and the living area.
        Dim dblTotalArea As Double
        ' Denominator of the draught-stripping estimate: window area plus door area, plus
        ' open-plan conservatory wall and roof glazing.
        Dim dblJointsAndGaps As Double
        ' Combined area of each storey across the main property and both extensions. These are
        ' used only for the external-to-internal conversion; the matching storey perimeters are
        ' declared below.
        Dim dblFirstFloorArea As Double
        Dim dblSecondFloorArea As Double
        Dim dblThirdFloorArea As Double
        Dim dblFourthFloorArea As Double
        Dim dblFifthFloorArea As Double
        Dim dblSixthFloorArea As Double
        Dim dblSeventhFloorArea As Double
        Dim dblTotalFloorArea As Double
        ' Holds the total window area, with no door or conservatory glazing. It is the denominator
        ' of _DGPercentage and _SGPercentage.
        Dim db As Object
        Dim dblFirstFloorPerimeter As Double
        Dim dblSecondFloorPerimeter As Double
        Dim dblThirdFloorPerimeter As Double
        Dim dblFourthFloorPerimeter As Double
        Dim dblFifthFloorPerimeter As Double
        Dim dblSixthFloorPerimeter As Double
        Dim dblSeventhFloorPerimeter As Double
        Dim dblTotalWindowArea As Double
        ' Holds, in turn, the alternative wall U-value, the unheated-corridor wall U-value and
        ' each room-in-roof wall U-value. Each is assigned just before it is written into a wall
        ' slot.
        Dim dblModifiedUValue As Double
        ' Running wall area of the section being built. It is restarted at 0 for each extension,
        ' so one part's area never spills into another's slot.
        Dim dblTotalJointsAndGaps As Double
        ' Thickness of the main property's wall. It is used for every storey and every part in the
        ' external-to-internal conversion.
        Dim dblBasementWallThickness As Double
        ' Typical window area given to the main property, extension and additional extension, in
        ' proportion to their floor areas.
        Dim dblFirstArea As Double
        Dim dblSecondArea As Double
        Dim dblThirdArea As Double
        ' Whether a boiler interlock is assumed. It is only evaluated for group 1 heating on gas
        ' or oil.
        Dim blnBoilerInstalled As Boolean
        ' Chooses the room-in-roof wall factor: 11 when True, 8.25 when False. It is recomputed
        ' for each room in roof.
        Dim blnRoofArea As Boolean
        ' First holds the secondary efficiency lookup result, then the result of each rating run.
        ' Its final value is returned.
        Dim blnSellectField As Boolean
        ' True only for an underfloor-heated flat or maisonette that is above ground level with
        ' timber frame walls.
        Dim bln_InsulatedTimberFloor As Boolean
        ' Receives the Efficiency column found by sqlFindField for the secondary heating.
        Dim avData As Object
        ' Holds the age band letter of the part the alternative wall belongs to. It stays Nothing
        ' if the wall location matches none of the three parts.
        Dim strSql As String = Nothing
        ' Roof areas kept for the PV estimate. Each stays 0 when its part is absent or has another
        ' dwelling above.
        Dim dblRoofArea As Double = 0
        Dim dblRoofAreaExtension As Double = 0
        Dim dblRoofAreaExtension2 As Double = 0
        ' First letter of the main age band. It drives the fan, door, thermal bridging,
        ' underfloor, cylinder and timer rules, and most U-value lookups.
        Dim strFirstChar As String
        Dim strFirstCharExtension As String
        Dim strFirstCharExtension2 As String
        ' First letters of the room-in-roof age bands. They are used for the room-in-roof ceiling
        ' and wall U-values in place of the part's own band.
        Dim strAgeBandExtended As String
        Dim strAgeBandExtendedExtension As String
        Dim strAgeBandExtended2 As String
        ' Primary fuel and boiler options saved before the heating swap. They are written into the
        ' secondary fields afterwards.
        Dim strOverwritePrimaryFuel As String
        Dim strOverwriteBoilerOptions As String
        Dim strFilter As String
        ' Column read by the secondary heating efficiency lookup.
        Dim snSelectField As String
        ' Name of the lookup table used by the flue and efficiency queries.
        Dim snSQL As String
        ' Construction text given to each room-in-roof wall slot; it is always set to "U-Value".
        Dim strConstruction As String
        ' First character of a window type, or of the double-glazing installation text on the
        ' typical path.
        Dim strSecond As String
        ' Copy of the surveyed water heating type, taken before any immersion substitution. It is
        ' written back into pReducedData at the end of the water section.
        Dim strWaterHeatingType As String = Nothing
        ' Set when the secondary heating is added or the primary and secondary are swapped. It
        ' triggers the second rating run.
        Dim blnSecSetting As Boolean = False

        dblWindowLoss = 0
        avData = Nothing

        ' Opened for the flue and secondary heating lookups; it is closed again before the rating
        ' runs.
        sqlOpenConnection()

        'Find the Age Band for Wall U-Value
        strFirstChar = Left(pReducedData.AgeBandMain, 1)
        ' Only the first letter of each age band is used in the lookups and rules below.
        strFirstCharExtension = Left(pReducedData.AgeBandExtension, 1)
        strFirstCharExtension2 = Left(pReducedData.AgeBandExtension2, 1)
        strAgeBandExtended = Left(pReducedData.AgeBandRoof, 1)
        strAgeBandExtendedExtension = Left(pReducedData.AgeBandRoofExtension, 1)
        strAgeBandExtended2 = Left(pReducedData.AgeBandRoofExtension2, 1)

        ' The itemised window path adds to these totals. The typical path overwrites
        ' dblTotalWindowArea with its own sum.
        dblTotalWindowArea = 0
        dblDoubleGlazedArea = 0
        dblSingleGlazedArea = 0

        'Boolean variables to determine which sections of the calculations have
        'been completed.
        'Windows
        Dim blnWE_2 As Boolean = False
        Dim blnWE_3 As Boolean = False
        Dim blnWE_4 As Boolean = False
        Dim blnWE_5 As Boolean = False
        Dim blnWE_6 As Boolean = False
        Dim blnWE_7 As Boolean = False
        Dim blnWE_8 As Boolean = False
        Dim blnWE_9 As Boolean = False
        Dim blnWE_10 As Boolean = False
        Dim blnWE_11 As Boolean = False
        Dim blnWE_12 As Boolean = False
        'Walls
        Dim blnWallType2 As Boolean = False
        Dim blnWallType3 As Boolean = False
        Dim blnWallType4 As Boolean = False
        Dim blnWallType5 As Boolean = False
        Dim blnWallType6 As Boolean = False
        'Roofs
        Dim blnRoofType2 As Boolean = False
        Dim blnRoofType3 As Boolean = False
        Dim blnRoofType4 As Boolean = False
        Dim blnRoofType5 As Boolean = False
        Dim blnRoofType6 As Boolean = False

        ' The main age band text is stored as the year of construction in pData.
        pData.DwellingType = pReducedData.DwellingType1
        pData.DwellingType2 = pReducedData.DwellingType2
        pData.YearOfConstruction = pReducedData.AgeBandMain

        pData.SAPversion = pReducedData.SAPversion
        pData.SAPSystem = pReducedData.SAPSystem
        pData.SurveyDate = pReducedData.SurveyDate
        pData.Competency = pReducedData.Competency
        ' These flags are fixed for every reduced survey, whatever the input holds.
        pData.WelshEPC = False
        pData.PEA = False
        pData.FixedAirConditioningPresent = False
        ' "Not Separated" does not start with "Separated", so only separated conservatories set
        ' this.
        pData.SeparatedConservatoryPresent = (Left(pReducedData.ConservatoryType, 9) = "Separated")

        ' Any wall construction other than timber frame is treated as masonry.
        If pReducedData.WallConstructionMain = "Timber frame" Then
            pData.WallStructure = "Timber frame"
        Else
            pData.WallStructure = "Masonry"
        End If
        ' Storey and open chimney counts go straight across. Every flue count below starts again
        ' from 0, so repeated calls on the same pData do not build on each other.
        pData.NoOfStoreys = pReducedData.NoOfStoreys
        pData.NoOfChimneys = pReducedData.NoOfOpenChimneys
        pData.NoOfFlues = 0
        ' The primary system adds at most one flue. An open flue counts directly, and group 6
        ' heating counts when its table entry has an open flue.
        If pReducedData.FlueType = "Open" Then
            pData.NoOfFlues += 1
        Else
            If pReducedData.PrimaryHeatingGroup = 6 Then
                ' A match needs all four primary heating fields and an open flue. sqlHasRecords
                ' only checks that at least one row passes the filter.
                snSQL = "983 RdSAP2005-SAP - Heating Systems"
                strFilter = Nothing
                ' Each surveyed value goes through sqlText before the clauses are joined with AND.
                strFilter = strFilter & "PrimaryHeatingType = " & sqlText(pReducedData.PrimaryHeatingType1) & " AND "
                strFilter = strFilter & "PrimaryHeatingFuel = " & sqlText(pReducedData.PrimaryHeatingType2) & " AND "
                strFilter = strFilter & "BoilerType = " & sqlText(pReducedData.PrimaryHeatingType3) & " AND "
                strFilter = strFilter & "BoilerOptions = " & sqlText(pReducedData.PrimaryHeatingType4) & " AND "
                strFilter = strFilter & "FlueTypeRDSAP = " & sqlText("Open")

                If sqlHasRecords(snSQL, strFilter) Then
                    pData.NoOfFlues += 1
                End If
            End If
        End If
        ' Secondary heating adds one more flue when its table entry has an open flue.
        If pReducedData.SecondaryHeatingType1 <> "None" Then
            ' The secondary flue lookup keys on both secondary heating types plus an open flue.
            snSQL = "983 RdSAP2005-SAP - Secondary Heating"
            strFilter = Nothing
            strFilter = strFilter & "HeatingType1 = " & sqlText(pReducedData.SecondaryHeatingType1) & " AND "
            strFilter = strFilter & "HeatingType2 = " & sqlText(pReducedData.SecondaryHeatingType2) & " AND "
            strFilter = strFilter & "FlueTypeRDSAP = " & sqlText("Open")
            If sqlHasRecords(snSQL, strFilter) Then
                pData.NoOfFlues += 1
            End If
        End If

        ' Only one flueless gas fire is counted, even when both primary and secondary are
        ' flueless.
        If pReducedData.PrimaryHeatingType4 = "Gas fire (flueless)" Or pReducedData.SecondaryHeatingType2 = "Gas fire (flueless)" Then
            ' The count is 1 or 0 and never 2.
            pData.NoOfGasFires = 1
        Else
            pData.NoOfGasFires = 0
        End If

        ' Fans and vents are only assumed for natural ventilation. By age band: A to E have none,
        ' F and G one, and H to K go by room count (up to 2 rooms one, 3 to 5 two, 6 to 8 three, 9
        ' or more four). Other letters leave the count unchanged.
        If pReducedData.VentilationType <> "Natural" Then
            ' Mechanical ventilation of either kind gives no assumed fans or vents.
            pData.NoOfFansVents = 0

        Else
            If Contains("ABCDE", strFirstChar) = True Then
                pData.NoOfFansVents = 0
            Else
                If Contains("FG", strFirstChar) = True Then
                    pData.NoOfFansVents = 1
                Else
                    If Contains("HIJK", strFirstChar) = True Then
                        ' Example: band H with 7 rooms is above 2 and above 5 but within 8, so it
                        ' gets three fans or vents.
                        If pReducedData.NoOfRooms <= 2 Then
                            pData.NoOfFansVents = 1
                        Else
                            If pReducedData.NoOfRooms <= 5 Then
                                pData.NoOfFansVents = 2
                            Else
                                If pReducedData.NoOfRooms <= 8 Then
                                    pData.NoOfFansVents = 3
                                Else
                                    pData.NoOfFansVents = 4
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        End If

        ' Houses and bungalows have no draught lobby; flats and maisonettes have one when there is
        ' a corridor. Other dwelling types leave the field unchanged.
        If pReducedData.DwellingType1 = "House" Or pReducedData.DwellingType1 = "Bungalow" Then
            pData.DraughtLobbyPresent = False
        Else
            If pReducedData.DwellingType1 = "Flat" Or pReducedData.DwellingType1 = "Maisonette" Then
                ' Flats and maisonettes with no corridor, or with any other corridor text, get no
                ' lobby.
                If pReducedData.BlockCorridorType = "Heated Corridor" Or pReducedData.BlockCorridorType = "Unheated Corridor" Then
                    pData.DraughtLobbyPresent = True
                Else
                    pData.DraughtLobbyPresent = False
                End If
            End If
        End If

        ' Houses and bungalows always have two sheltered sides. Dwelling types other than these
        ' and flats leave the count unchanged.
        If pReducedData.DwellingType1 = "House" Or pReducedData.DwellingType1 = "Bungalow" Then
            pData.NoOfShelteredSides = 2
        Else
            If pReducedData.DwellingType1 = "Flat" Or pReducedData.DwellingType1 = "Maisonette" Then
                ' Flats at block floor level 3 or lower have four sheltered sides, higher ones
                ' two.
                If pReducedData.BlockFloorLevel <= 3 Then
                    pData.NoOfShelteredSides = 4
                Else
                    pData.NoOfShelteredSides = 2
                End If
            End If
        End If

        ' Main Property:

        pData.BasementPresent = pReducedData.BasementPresent

        ' With a basement, the basement floor carries the ground heat loss, and the ground floor
        ' is set to no heat loss.
        If pReducedData.BasementPresent Then
            ' The local copy of the basement perimeter is the value later written to
            ' pData.BasementFloorPerimeter.
            dblBasementFloorPerimeter = pReducedData.BasementFloorPerimeter

            dblGroundFloorPerimeter = pReducedData.GroundFloorPerimeter
            ' The basement floor gets no ground floor construction. Its insulation type, thickness
            ' and U-value fields are passed for the call to fill.
            blnBasement = RDCalculateGroundFloorValues(pReducedData.BlockFloorType, pReducedData.Region, strFirstChar, Nothing, _
                        pReducedData.BasementFloorInsulation, _
                        pData.BasementFloorInsulationType, pData.BasementFloorInsulationThickness, _
                        dblBasementFloorPerimeter, pData.BasementFloorUValue)

            ' The basement wall thickness comes from the main property's wall construction and
            ' insulation.
            pData._BasementWallThickness = RDCalculateWallThickness(pReducedData.Region, strFirstChar, pReducedData.WallConstructionMain, pReducedData.WallInsulationMain)

            ' The ground floor sits over the basement, so it is given no heat loss.
            pData.GroundFloorInsulationType = "No heat loss through floor"
            pData.GroundFloorInsulationThickness = "N/A"
            pData.GroundFloorUValue = 0
            pData.GroundFloorPerimeter = 0
            pData._GroundFloorWallThickness = 0

        Else
            ' Without a basement, the local basement perimeter is 0, so
            ' pData.BasementFloorPerimeter ends up 0 as well.
            dblBasementFloorPerimeter = 0
            dblGroundFloorPerimeter = pReducedData.GroundFloorPerimeter
            ' Only this call is given the wooden-floor and suspended-floor fields. With a basement
            ' they keep whatever pData already held.
            blnBasement = RDCalculateGroundFloorValues(pReducedData.BlockFloorType, pReducedData.Region, strFirstChar, pReducedData.GroundFloorConstruction, _
            pReducedData.GroundFloorInsulation, _
            pData.GroundFloorInsulationType, pData.GroundFloorInsulationThickness, _
            dblGroundFloorPerimeter, pData.GroundFloorUValue, _
            pData.WoodenFloorPresent, pData.WoodenFloorSealed, pData._SuspendedFloorPresent)

            pData._GroundFloorWallThickness = RDCalculateWallThickness(pReducedData.Region, strFirstChar, pReducedData.WallConstructionMain, pReducedData.WallInsulationMain)

            pData.BasementFloorInsulationType = "N/A"
            pData.BasementFloorInsulationThickness = "N/A"
            pData.BasementFloorUValue = 0
            pData.BasementFloorPerimeter = 0
            pData._BasementWallThickness = 0

        End If

        'Ground Floor Extension:

        If pReducedData.AgeBandExtension <> s_NA Then
            ' Extension floors use the extension's own age band.
            dblGroundFloorPerimeterExtension = pReducedData.GroundFloorPerimeterExtension
            ' The extension's floor uses the shared block floor type and region, with its own
            ' construction and insulation.
            blnBasement = RDCalculateGroundFloorValues(pReducedData.BlockFloorType, pReducedData.Region, strFirstCharExtension, pReducedData.GroundFloorConstructionExtension, _
            pReducedData.GroundFloorInsulationExtension, _
            pData.GroundFloorInsulationTypeExtension, pData.GroundFloorInsulationThicknessExtension, _
            dblGroundFloorPerimeterExtension, pData.GroundFloorUValueExtension)

            ' The extension wall thickness comes from the extension's own construction, insulation
            ' and age letter.
            pData._GroundFloorExtensionWallThickness = RDCalculateWallThickness(pReducedData.Region, strFirstCharExtension, pReducedData.WallConstructionExtension, pReducedData.WallInsulationExtension)

        Else
            ' An absent extension has every ground floor field cleared, so no stale values reach
            ' the rating.
            pData.GroundFloorInsulationTypeExtension = "N/A"
            pData.GroundFloorInsulationThicknessExtension = "N/A"
            pData.GroundFloorUValueExtension = 0
            pData.GroundFloorPerimeterExtension = 0
            pData._GroundFloorExtensionWallThickness = 0

        End If

        'Ground Floor Additional Extension:

        If pReducedData.AgeBandExtension2 <> s_NA Then
            dblGroundFloorPerimeterExtension2 = pReducedData.GroundFloorPerimeterExtension2
            blnBasement = RDCalculateGroundFloorValues(pReducedData.BlockFloorType, pReducedData.Region, strFirstCharExtension2, pReducedData.GroundFloorConstructionExtension2, _
            pReducedData.GroundFloorInsulationExtension2, _
            pData.GroundFloorInsulationTypeExtension2, pData.GroundFloorInsulationThicknessExtension2, _
            dblGroundFloorPerimeterExtension2, pData.GroundFloorUValueExtension2)

            pData._GroundFloorExtension2WallThickness = RDCalculateWallThickness(pReducedData.Region, strFirstCharExtension2, pReducedData.WallConstructionExtension2, pReducedData.WallInsulationExtension2)

        Else
            pData.GroundFloorInsulationTypeExtension2 = "N/A"
            pData.GroundFloorInsulationThicknessExtension2 = "N/A"
            pData.GroundFloorUValueExtension2 = 0
            pData.GroundFloorPerimeterExtension2 = 0
            pData._GroundFloorExtension2WallThickness = 0

        End If

        'Conservatory:
        If pReducedData.ConservatoryType = "Not Separated" Then
            dblConservatoryFloorPerimeter = pReducedData.ConservatoryPerimeter
            ' The conservatory floor call gets only the floor type "Conservatory" and its
            ' perimeter. Region, age band, construction and insulation are all Nothing.
            blnBasement = RDCalculateGroundFloorValues("Conservatory", Nothing, Nothing, Nothing, _
            Nothing, _
            pData.ConservatoryFloorInsulationType, pData.ConservatoryFloorInsulationThickness, _
            dblConservatoryFloorPerimeter, pData.ConservatoryFloorUValue)

            ' The conservatory always uses a fixed 0.3 wall thickness.
            pData._ConservatoryWallThickness = 0.3

        Else
            pData.ConservatoryFloorInsulationType = "N/A"
            pData.ConservatoryFloorInsulationThickness = "N/A"
            pData.ConservatoryFloorUValue = 0
            pData.ConservatoryFloorPerimeter = 0
            pData._ConservatoryWallThickness = 0

        End If

        'Exposed Floor:
        If pReducedData.NoOfStoreys >= 2 And pReducedData.FirstFloorArea > pReducedData.GroundFloorArea Then
            ' The overhang floor is costed as "Above Unheated Space" using the first-floor
            ' insulation and the main age letter.
            blnBasement = RDCalculateGroundFloorValues("Above Unheated Space", Nothing, strFirstChar, Nothing, _
            pReducedData.FirstFloorInsulation, _
            pData.ExposedFloorInsulationType, pData.ExposedFloorInsulationThickness, _
            pData.ExposedFloorPerimeter, pData.ExposedFloorUValue)

            ' Whatever perimeter the call left in this field is replaced with 0.
            pData.ExposedFloorPerimeter = 0
            ' The first-floor area beyond the ground floor is treated as a floor over outside or
            ' unheated space. Example: first 60 m2 and ground 50 m2 give 10 m2.
            ' dblExposedFloorArea carries it into the floor totals.
            pData.ExposedFloorArea = pReducedData.FirstFloorArea - pReducedData.GroundFloorArea
            pData.ExposedFloorHeight = pReducedData.FirstFloorHeight
            pData._ExposedFloorWallThickness = 0
            dblExposedFloorArea = pData.ExposedFloorArea

        Else
            If pReducedData.BasementPresent And pReducedData.GroundFloorArea > pReducedData.BasementFloorArea Then
                ' The part of the ground floor over unheated space uses the ground floor
                ' insulation.
                blnBasement = RDCalculateGroundFloorValues("Above Unheated Space", Nothing, strFirstChar, Nothing, _
                pReducedData.GroundFloorInsulation, _
                pData.ExposedFloorInsulationType, pData.ExposedFloorInsulationThickness, _
                pData.ExposedFloorPerimeter, pData.ExposedFloorUValue)

                pData.ExposedFloorPerimeter = 0
                ' A ground floor larger than the basement has part of its floor over unheated
                ' space. That area already lies within GroundFloorArea, so dblExposedFloorArea
                ' stays 0 here.
                pData.ExposedFloorArea = pReducedData.GroundFloorArea - pReducedData.BasementFloorArea
                ' The exposed part sits in the ground storey, so it takes that storey's height.
                pData.ExposedFloorHeight = pReducedData.GroundFloorHeight
                pData._ExposedFloorWallThickness = 0
                dblExposedFloorArea = 0

            Else
                ' With no overhang and no oversized ground floor, the exposed floor is cleared
                ' completely.
                pData.ExposedFloorInsulationType = "N/A"
                pData.ExposedFloorInsulationThickness = "N/A"
                pData.ExposedFloorUValue = 0
                pData.ExposedFloorPerimeter = 0
                pData.ExposedFloorArea = 0
                pData.ExposedFloorHeight = 0
                pData._ExposedFloorWallThickness = 0
                dblExposedFloorArea = 0

            End If
        End If

        pData.BasementFloorArea = pReducedData.BasementFloorArea

        pData.BasementFloorHeight = pReducedData.BasementFloorHeight
        ' The basement perimeter comes from the local set in the floor section. That is the
        ' surveyed value with a basement, and 0 without one.
        pData.BasementFloorPerimeter = dblBasementFloorPerimeter

        pData.GroundFloorArea = pReducedData.GroundFloorArea
        pData.GroundFloorHeight = pReducedData.GroundFloorHeight

        ' The local holds the surveyed ground perimeter in both cases. In the basement case this
        ' overwrites the 0 set earlier, and the ground storey wall area below uses it.
        pData.GroundFloorPerimeter = dblGroundFloorPerimeter

        ' The reduced survey has no second ground floor, so it is always cleared.
        pData.GroundFloor2InsulationType = "N/A"
        pData.GroundFloor2InsulationThickness = "N/A"
        pData.GroundFloor2Area = 0
        pData.GroundFloor2Height = 0
        pData.GroundFloor2Perimeter = 0
        pData.GroundFloor2UValue = 0
        pData._GroundFloor2WallThickness = 0

        ' Extension areas, heights and perimeters are copied from the survey. Any conversion to
        ' internal dimensions happens later, on these pData fields.
        pData.GroundFloorAreaExtension = pReducedData.GroundFloorAreaExtension
        pData.GroundFloorHeightExtension = pReducedData.GroundFloorHeightExtension

        pData.GroundFloorPerimeterExtension = pReducedData.GroundFloorPerimeterExtension

        pData.GroundFloorAreaExtension2 = pReducedData.GroundFloorAreaExtension2
        pData.GroundFloorHeightExtension2 = pReducedData.GroundFloorHeightExtension2

        pData.GroundFloorPerimeterExtension2 = pReducedData.GroundFloorPerimeterExtension2

        ' Conservatory glazing, perimeter and floor area are copied whether or not a conservatory
        ' exists. The conservatory wall and roof areas below are only set for the open-plan type.
        pData.ConservatoryDoubleGlazed = pReducedData.ConservatoryDoubleGlazed
        pData.ConservatoryFloorPerimeter = pReducedData.ConservatoryPerimeter
        pData.ConservatoryFloorArea = pReducedData.ConservatoryArea

        ' Conservatory height adds 0.25 between storeys and half the next storey's height for a
        ' half storey. Example: "1.5 storey" with a 2.4 m ground and 2.5 m first floor gives 2.4 +
        ' 0.25 + 1.25 = 3.9. Unrecognised text gives 0, and so no conservatory wall area.
        If pReducedData.ConservatoryHeight = "0.5 storey" Then
            pData.ConservatoryFloorHeight = 0.5 * pReducedData.GroundFloorHeight
        Else
            If pReducedData.ConservatoryHeight = "1 storey" Then
                pData.ConservatoryFloorHeight = pReducedData.GroundFloorHeight
            Else
                If pReducedData.ConservatoryHeight = "1.5 storey" Then
                    pData.ConservatoryFloorHeight = pReducedData.GroundFloorHeight + 0.25 + 0.5 * pReducedData.FirstFloorHeight
                Else
                    If pReducedData.ConservatoryHeight = "2 storey" Then
                        pData.ConservatoryFloorHeight = pReducedData.GroundFloorHeight + 0.25 + pReducedData.FirstFloorHeight
                    Else
                        If pReducedData.ConservatoryHeight = "2.5 storey" Then
                            pData.ConservatoryFloorHeight = pReducedData.GroundFloorHeight + 0.25 + pReducedData.FirstFloorHeight + 0.25 + 0.5 * pReducedData.SecondFloorHeight
                        Else
                            If pReducedData.ConservatoryHeight = "3 storey" Then
                                pData.ConservatoryFloorHeight = pReducedData.GroundFloorHeight + 0.25 + pReducedData.FirstFloorHeight + 0.25 + pReducedData.SecondFloorHeight
                            Else
                                If pReducedData.ConservatoryHeight = "3.5 storey" Then
                                    pData.ConservatoryFloorHeight = pReducedData.GroundFloorHeight + 0.25 + pReducedData.FirstFloorHeight + 0.25 + pReducedData.SecondFloorHeight + 0.25 + 0.5 * pReducedData.ThirdFloorHeight
                                Else
                                    If pReducedData.ConservatoryHeight = "4 storey" Then
                                        pData.ConservatoryFloorHeight = pReducedData.GroundFloorHeight + 0.25 + pReducedData.FirstFloorHeight + 0.25 + pReducedData.SecondFloorHeight + 0.25 + pReducedData.ThirdFloorHeight
                                    Else
                                        pData.ConservatoryFloorHeight = 0
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' When the first floor overhangs the ground floor, FirstFloorArea keeps only the ground
        ' footprint. The excess is held as ExposedFloorArea.
        If pReducedData.NoOfStoreys >= 2 And pReducedData.FirstFloorArea > pReducedData.GroundFloorArea Then
            pData.FirstFloorArea = pReducedData.GroundFloorArea

        Else
            ' With no overhang, the first floor keeps its surveyed area. This includes
            ' single-storey dwellings, where the value is copied unchanged.
            pData.FirstFloorArea = pReducedData.FirstFloorArea

        End If

        pData.FirstFloorHeight = pReducedData.FirstFloorHeight

        pData.FirstFloorPerimeter = pReducedData.FirstFloorPerimeter

        ' All upper storeys are copied whatever NoOfStoreys says. The floor totals add every one
        ' of them, while scaling and wall area only use storeys within the count.
        pData.SecondFloorArea = pReducedData.SecondFloorArea
        pData.SecondFloorHeight = pReducedData.SecondFloorHeight
        pData.SecondFloorPerimeter = pReducedData.SecondFloorPerimeter

        pData.ThirdFloorArea = pReducedData.ThirdFloorArea
        pData.ThirdFloorHeight = pReducedData.ThirdFloorHeight
        pData.ThirdFloorPerimeter = pReducedData.ThirdFloorPerimeter

        pData.FourthFloorArea = pReducedData.FourthFloorArea
        pData.FourthFloorHeight = pReducedData.FourthFloorHeight
        pData.FourthFloorPerimeter = pReducedData.FourthFloorPerimeter

        pData.FifthFloorArea = pReducedData.FifthFloorArea
        pData.FifthFloorHeight = pReducedData.FifthFloorHeight
        pData.FifthFloorPerimeter = pReducedData.FifthFloorPerimeter

        pData.SixthFloorArea = pReducedData.SixthFloorArea
        pData.SixthFloorHeight = pReducedData.SixthFloorHeight
        pData.SixthFloorPerimeter = pReducedData.SixthFloorPerimeter

        pData.SeventhFloorArea = pReducedData.SeventhFloorArea
        pData.SeventhFloorHeight = pReducedData.SeventhFloorHeight
        pData.SeventhFloorPerimeter = pReducedData.SeventhFloorPerimeter

        ' The room-in-roof floor area is copied even when there is no room in roof. It then adds
        ' to the floor totals as it stands.
        pData.RoofFloorArea = pReducedData.RoofFloorArea
        ' A room in roof has a fixed storey height of 2.45. Without one, the height field is left
        ' as it was.
        If pReducedData.AgeBandRoof <> s_NA Then
            pData.RoofFloorHeight = 2.45
        End If

        'Extension

        pData.FirstFloorAreaExtension = pReducedData.FirstFloorAreaExtension

        ' The extension's upper storeys are copied the same way. NoOfStoreysExtension decides
        ' later which of them are scaled and walled.
        pData.FirstFloorHeightExtension = pReducedData.FirstFloorHeightExtension

        pData.FirstFloorPerimeterExtension = pReducedData.FirstFloorPerimeterExtension

        pData.SecondFloorAreaExtension = pReducedData.SecondFloorAreaExtension
        pData.SecondFloorHeightExtension = pReducedData.SecondFloorHeightExtension
        pData.SecondFloorPerimeterExtension = pReducedData.SecondFloorPerimeterExtension

        pData.ThirdFloorAreaExtension = pReducedData.ThirdFloorAreaExtension
        pData.ThirdFloorHeightExtension = pReducedData.ThirdFloorHeightExtension
        pData.ThirdFloorPerimeterExtension = pReducedData.ThirdFloorPerimeterExtension

        pData.FourthFloorAreaExtension = pReducedData.FourthFloorAreaExtension
        pData.FourthFloorHeightExtension = pReducedData.FourthFloorHeightExtension
        pData.FourthFloorPerimeterExtension = pReducedData.FourthFloorPerimeterExtension

        pData.FifthFloorAreaExtension = pReducedData.FifthFloorAreaExtension
        pData.FifthFloorHeightExtension = pReducedData.FifthFloorHeightExtension
        pData.FifthFloorPerimeterExtension = pReducedData.FifthFloorPerimeterExtension

        pData.SixthFloorAreaExtension = pReducedData.SixthFloorAreaExtension
        pData.SixthFloorHeightExtension = pReducedData.SixthFloorHeightExtension
        pData.SixthFloorPerimeterExtension = pReducedData.SixthFloorPerimeterExtension

        pData.SeventhFloorAreaExtension = pReducedData.SeventhFloorAreaExtension
        pData.SeventhFloorHeightExtension = pReducedData.SeventhFloorHeightExtension
        pData.SeventhFloorPerimeterExtension = pReducedData.SeventhFloorPerimeterExtension

        pData.RoofFloorAreaExtension = pReducedData.RoofFloorAreaExtension
        If pReducedData.AgeBandRoofExtension <> s_NA Then
            pData.RoofFloorHeightExtension = 2.45
        End If

        'Additional Extension

        pData.FirstFloorAreaExtension2 = pReducedData.FirstFloorAreaExtension2

        pData.FirstFloorHeightExtension2 = pReducedData.FirstFloorHeightExtension2

        pData.FirstFloorPerimeterExtension2 = pReducedData.FirstFloorPerimeterExtension2

        pData.SecondFloorAreaExtension2 = pReducedData.SecondFloorAreaExtension2
        pData.SecondFloorHeightExtension2 = pReducedData.SecondFloorHeightExtension2
        pData.SecondFloorPerimeterExtension2 = pReducedData.SecondFloorPerimeterExtension2

        pData.ThirdFloorAreaExtension2 = pReducedData.ThirdFloorAreaExtension2
        pData.ThirdFloorHeightExtension2 = pReducedData.ThirdFloorHeightExtension2
        pData.ThirdFloorPerimeterExtension2 = pReducedData.ThirdFloorPerimeterExtension2

        pData.FourthFloorAreaExtension2 = pReducedData.FourthFloorAreaExtension2
        pData.FourthFloorHeightExtension2 = pReducedData.FourthFloorHeightExtension2
        pData.FourthFloorPerimeterExtension2 = pReducedData.FourthFloorPerimeterExtension2

        pData.FifthFloorAreaExtension2 = pReducedData.FifthFloorAreaExtension2
        pData.FifthFloorHeightExtension2 = pReducedData.FifthFloorHeightExtension2
        pData.FifthFloorPerimeterExtension2 = pReducedData.FifthFloorPerimeterExtension2

        pData.SixthFloorAreaExtension2 = pReducedData.SixthFloorAreaExtension2
        pData.SixthFloorHeightExtension2 = pReducedData.SixthFloorHeightExtension2
        pData.SixthFloorPerimeterExtension2 = pReducedData.SixthFloorPerimeterExtension2

        pData.SeventhFloorAreaExtension2 = pReducedData.SeventhFloorAreaExtension2
        pData.SeventhFloorHeightExtension2 = pReducedData.SeventhFloorHeightExtension2
        pData.SeventhFloorPerimeterExtension2 = pReducedData.SeventhFloorPerimeterExtension2

        pData.RoofFloorAreaExtension2 = pReducedData.RoofFloorAreaExtension2
        If pReducedData.AgeBandRoofExtension2 <> s_NA Then
            pData.RoofFloorHeightExtension2 = 2.45
        End If

        'If the Dimension Type is External Then Adjust Floor Areas:
        If pReducedData.DimensionType = "External" Then
            ' The main wall's thickness is used to convert every part to internal dimensions,
            ' extensions included.
            dblBasementWallThickness = RDCalculateWallThickness(pReducedData.Region, strFirstChar, pReducedData.WallConstructionMain, pReducedData.WallInsulationMain)

            ' The ground storey total adds the surveyed main ground area to both extension ground
            ' areas.
            dblGroundFloorArea = pReducedData.GroundFloorArea

            ' Floor area and perimeter are totalled storey by storey across the main property and
            ' both extensions. The basement is not in dblTotalFloorArea, but it is scaled with the
            ' ground storey's ratio.
            dblTotalFloorArea = dblGroundFloorArea + pData.GroundFloorAreaExtension + pData.GroundFloorAreaExtension2

            ' From here on dblGroundFloorPerimeter holds the combined ground perimeter, no longer
            ' the main property's own value.
            dblGroundFloorPerimeter = pData.GroundFloorPerimeter + pData.GroundFloorPerimeterExtension + pData.GroundFloorPerimeterExtension2

            ' The overhang is included so the first storey's ratio reflects the whole storey as
            ' measured externally.
            dblFirstFloorArea = pData.FirstFloorArea + dblExposedFloorArea + pData.FirstFloorAreaExtension + pData.FirstFloorAreaExtension2

            dblFirstFloorPerimeter = pData.FirstFloorPerimeter + pData.FirstFloorPerimeterExtension + pData.FirstFloorPerimeterExtension2

            dblSecondFloorArea = pData.SecondFloorArea + pData.SecondFloorAreaExtension + pData.SecondFloorAreaExtension2

            dblSecondFloorPerimeter = pData.SecondFloorPerimeter + pData.SecondFloorPerimeterExtension + pData.SecondFloorPerimeterExtension2

            dblThirdFloorArea = pData.ThirdFloorArea + pData.ThirdFloorAreaExtension + pData.ThirdFloorAreaExtension2

            dblThirdFloorPerimeter = pData.ThirdFloorPerimeter + pData.ThirdFloorPerimeterExtension + pData.ThirdFloorPerimeterExtension2

            dblFourthFloorArea = pData.FourthFloorArea + pData.FourthFloorAreaExtension + pData.FourthFloorAreaExtension2

            dblFourthFloorPerimeter = pData.FourthFloorPerimeter + pData.FourthFloorPerimeterExtension + pData.FourthFloorPerimeterExtension2

            dblFifthFloorArea = pData.FifthFloorArea + pData.FifthFloorAreaExtension + pData.FifthFloorAreaExtension2

            dblFifthFloorPerimeter = pData.FifthFloorPerimeter + pData.FifthFloorPerimeterExtension + pData.FifthFloorPerimeterExtension2

            dblSixthFloorArea = pData.SixthFloorArea + pData.SixthFloorAreaExtension + pData.SixthFloorAreaExtension2

            dblSixthFloorPerimeter = pData.SixthFloorPerimeter + pData.SixthFloorPerimeterExtension + pData.SixthFloorPerimeterExtension2

            dblSeventhFloorArea = pData.SeventhFloorArea + pData.SeventhFloorAreaExtension + pData.SeventhFloorAreaExtension2

            dblSeventhFloorPerimeter = pData.SeventhFloorPerimeter + pData.SeventhFloorPerimeterExtension + pData.SeventhFloorPerimeterExtension2

            'Replaces COMPARATIVEHEIGHTRATIO
            blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblGroundFloorPerimeter, dblTotalFloorArea, pReducedData.DwellingType2)

            ' The ratios read after each RDCalculateInternalDimensionsRatio call are worked out
            ' for the whole storey: main property plus both extensions. Every part on one storey
            ' therefore gets the same factors, with areas scaled by dblComparativeHeightRatio and
            ' perimeters by dblPerimeterRatio. Each call replaces both ratios, so every scaling
            ' must follow its own call.
            pData.BasementFloorArea = pData.BasementFloorArea * dblComparativeHeightRatio
            ' Only pData is scaled. The pReducedData areas stay as surveyed, and the overhang and
            ' basement tests later in the method compare those unscaled values.
            pData.GroundFloorArea = pData.GroundFloorArea * dblComparativeHeightRatio

            pData.GroundFloorPerimeter = pData.GroundFloorPerimeter * dblPerimeterRatio

            ' Upper-storey scaling for the main property is gated by its own storey count. Each
            ' storey uses the combined area and perimeter of that storey across all parts.
            If pReducedData.NoOfStoreys >= 2 Then
                'Replaces COMPARATIVEHEIGHTRATIO
                blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblFirstFloorPerimeter, dblFirstFloorArea, pReducedData.DwellingType2)

                ' Kept because dblComparativeHeightRatio is replaced by each later storey's call,
                ' while the overhang below needs the first storey's value.
                dblFirstFloorPercentage = dblComparativeHeightRatio

                ' With an overhang, FirstFloorArea was already capped to the unscaled ground area.
                ' Here it is reset to the scaled ground area, and the overhang is rebuilt below
                ' from the scaled full first storey.
                If pReducedData.FirstFloorArea > pReducedData.GroundFloorArea Then
                    pData.FirstFloorArea = pData.GroundFloorArea

                Else
                    ' Without an overhang, the first floor is scaled by its own storey's area
                    ' factor.
                    pData.FirstFloorArea = pData.FirstFloorArea * dblComparativeHeightRatio

                End If
                ' The first-floor perimeter is scaled in both cases.
                pData.FirstFloorPerimeter = pData.FirstFloorPerimeter * dblPerimeterRatio

            End If
            If pReducedData.NoOfStoreys >= 3 Then
                'Replaces COMPARATIVEHEIGHTRATIO
                blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblSecondFloorPerimeter, dblSecondFloorArea, pReducedData.DwellingType2)

                pData.SecondFloorArea = pData.SecondFloorArea * dblComparativeHeightRatio
                pData.SecondFloorPerimeter = pData.SecondFloorPerimeter * dblPerimeterRatio

            End If

            If pReducedData.NoOfStoreys >= 4 Then
                'Replaces COMPARATIVEHEIGHTRATIO
                blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblThirdFloorPerimeter, dblThirdFloorArea, pReducedData.DwellingType2)

                pData.ThirdFloorArea = pData.ThirdFloorArea * dblComparativeHeightRatio
                pData.ThirdFloorPerimeter = pData.ThirdFloorPerimeter * dblPerimeterRatio

            End If

            If pReducedData.NoOfStoreys >= 5 Then
                'Replaces COMPARATIVEHEIGHTRATIO
                blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblFourthFloorPerimeter, dblFourthFloorArea, pReducedData.DwellingType2)

                pData.FourthFloorArea = pData.FourthFloorArea * dblComparativeHeightRatio
                pData.FourthFloorPerimeter = pData.FourthFloorPerimeter * dblPerimeterRatio
            End If

            If pReducedData.NoOfStoreys >= 6 Then
                'Replaces COMPARATIVEHEIGHTRATIO
                blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblFifthFloorPerimeter, dblFifthFloorArea, pReducedData.DwellingType2)

                pData.FifthFloorArea = pData.FifthFloorArea * dblComparativeHeightRatio
                pData.FifthFloorPerimeter = pData.FifthFloorPerimeter * dblPerimeterRatio
            End If

            If pReducedData.NoOfStoreys >= 7 Then
                'Replaces COMPARATIVEHEIGHTRATIO
                blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblSixthFloorPerimeter, dblSixthFloorArea, pReducedData.DwellingType2)

                pData.SixthFloorArea = pData.SixthFloorArea * dblComparativeHeightRatio
                pData.SixthFloorPerimeter = pData.SixthFloorPerimeter * dblPerimeterRatio
            End If
            If pReducedData.NoOfStoreys >= 8 Then
                'Replaces COMPARATIVEHEIGHTRATIO
                blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblSeventhFloorPerimeter, dblSeventhFloorArea, pReducedData.DwellingType2)

                pData.SeventhFloorArea = pData.SeventhFloorArea * dblComparativeHeightRatio
                pData.SeventhFloorPerimeter = pData.SeventhFloorPerimeter * dblPerimeterRatio
            End If

            ' The extension is scaled only when present. Each of its storeys repeats the call for
            ' the matching combined storey, so it gets the same factors as the main property on
            ' that storey.
            If pReducedData.AgeBandExtension <> s_NA Then
                'Replaces COMPARATIVEHEIGHTRATIO
                blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblGroundFloorPerimeter, dblTotalFloorArea, pReducedData.DwellingType2)

                ' The extension's ground storey uses the same combined ground totals as the main
                ' property, so it gets the same ratio.
                pData.GroundFloorAreaExtension = pData.GroundFloorAreaExtension * dblComparativeHeightRatio
                pData.GroundFloorPerimeterExtension = pData.GroundFloorPerimeterExtension * dblPerimeterRatio
                ' The extension's upper storeys are gated by the extension's own storey count but
                ' measured against the combined storey totals.
                If pReducedData.NoOfStoreysExtension >= 2 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblFirstFloorPerimeter, dblFirstFloorArea, pReducedData.DwellingType2)

                    pData.FirstFloorAreaExtension = pData.FirstFloorAreaExtension * dblComparativeHeightRatio
                    pData.FirstFloorPerimeterExtension = pData.FirstFloorPerimeterExtension * dblPerimeterRatio
                End If
                If pReducedData.NoOfStoreysExtension >= 3 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblSecondFloorPerimeter, dblSecondFloorArea, pReducedData.DwellingType2)

                    pData.SecondFloorAreaExtension = pData.SecondFloorAreaExtension * dblComparativeHeightRatio
                    pData.SecondFloorPerimeterExtension = pData.SecondFloorPerimeterExtension * dblPerimeterRatio
                End If
                If pReducedData.NoOfStoreysExtension >= 4 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblThirdFloorPerimeter, dblThirdFloorArea, pReducedData.DwellingType2)

                    pData.ThirdFloorAreaExtension = pData.ThirdFloorAreaExtension * dblComparativeHeightRatio
                    pData.ThirdFloorPerimeterExtension = pData.ThirdFloorPerimeterExtension * dblPerimeterRatio
                End If

                If pReducedData.NoOfStoreysExtension >= 5 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblFourthFloorPerimeter, dblFourthFloorArea, pReducedData.DwellingType2)

                    pData.FourthFloorAreaExtension = pData.FourthFloorAreaExtension * dblComparativeHeightRatio
                    pData.FourthFloorPerimeterExtension = pData.FourthFloorPerimeterExtension * dblPerimeterRatio
                End If
                If pReducedData.NoOfStoreysExtension >= 6 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblFifthFloorPerimeter, dblFifthFloorArea, pReducedData.DwellingType2)

                    pData.FifthFloorAreaExtension = pData.FifthFloorAreaExtension * dblComparativeHeightRatio
                    pData.FifthFloorPerimeterExtension = pData.FifthFloorPerimeterExtension * dblPerimeterRatio
                End If

                If pReducedData.NoOfStoreysExtension >= 7 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblSixthFloorPerimeter, dblSixthFloorArea, pReducedData.DwellingType2)

                    pData.SixthFloorAreaExtension = pData.SixthFloorAreaExtension * dblComparativeHeightRatio
                    pData.SixthFloorPerimeterExtension = pData.SixthFloorPerimeterExtension * dblPerimeterRatio
                End If

                If pReducedData.NoOfStoreysExtension >= 8 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblSeventhFloorPerimeter, dblSeventhFloorArea, pReducedData.DwellingType2)

                    pData.SeventhFloorAreaExtension = pData.SeventhFloorAreaExtension * dblComparativeHeightRatio
                    pData.SeventhFloorPerimeterExtension = pData.SeventhFloorPerimeterExtension * dblPerimeterRatio
                End If
            End If

            If pReducedData.AgeBandExtension2 <> s_NA Then
                'Replaces COMPARATIVEHEIGHTRATIO
                blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblGroundFloorPerimeter, dblTotalFloorArea, pReducedData.DwellingType2)

                ' The additional extension's ground storey gets the same combined ground factors.
                pData.GroundFloorAreaExtension2 = pData.GroundFloorAreaExtension2 * dblComparativeHeightRatio
                pData.GroundFloorPerimeterExtension2 = pData.GroundFloorPerimeterExtension2 * dblPerimeterRatio

                If pReducedData.NoOfStoreysExtension2 >= 2 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblFirstFloorPerimeter, dblFirstFloorArea, pReducedData.DwellingType2)

                    pData.FirstFloorAreaExtension2 = pData.FirstFloorAreaExtension2 * dblComparativeHeightRatio
                    pData.FirstFloorPerimeterExtension2 = pData.FirstFloorPerimeterExtension2 * dblPerimeterRatio

                End If
                If pReducedData.NoOfStoreysExtension2 >= 3 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblSecondFloorPerimeter, dblSecondFloorArea, pReducedData.DwellingType2)

                    pData.SecondFloorAreaExtension2 = pData.SecondFloorAreaExtension2 * dblComparativeHeightRatio
                    pData.SecondFloorPerimeterExtension2 = pData.SecondFloorPerimeterExtension2 * dblPerimeterRatio
                End If
                If pReducedData.NoOfStoreysExtension2 >= 4 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblThirdFloorPerimeter, dblThirdFloorArea, pReducedData.DwellingType2)

                    pData.ThirdFloorAreaExtension2 = pData.ThirdFloorAreaExtension2 * dblComparativeHeightRatio
                    pData.ThirdFloorPerimeterExtension2 = pData.ThirdFloorPerimeterExtension2 * dblPerimeterRatio
                End If

                If pReducedData.NoOfStoreysExtension2 >= 5 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblFourthFloorPerimeter, dblFourthFloorArea, pReducedData.DwellingType2)

                    pData.FourthFloorAreaExtension2 = pData.FourthFloorAreaExtension2 * dblComparativeHeightRatio
                    pData.FourthFloorPerimeterExtension2 = pData.FourthFloorPerimeterExtension2 * dblPerimeterRatio
                End If
                If pReducedData.NoOfStoreysExtension2 >= 6 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblFifthFloorPerimeter, dblFifthFloorArea, pReducedData.DwellingType2)

                    pData.FifthFloorAreaExtension2 = pData.FifthFloorAreaExtension2 * dblComparativeHeightRatio
                    pData.FifthFloorPerimeterExtension2 = pData.FifthFloorPerimeterExtension2 * dblPerimeterRatio
                End If

                If pReducedData.NoOfStoreysExtension2 >= 7 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblSixthFloorPerimeter, dblSixthFloorArea, pReducedData.DwellingType2)

                    pData.SixthFloorAreaExtension2 = pData.SixthFloorAreaExtension2 * dblComparativeHeightRatio
                    pData.SixthFloorPerimeterExtension2 = pData.SixthFloorPerimeterExtension2 * dblPerimeterRatio
                End If

                If pReducedData.NoOfStoreysExtension2 >= 8 Then
                    'Replaces COMPARATIVEHEIGHTRATIO
                    blnBasement = RDCalculateInternalDimensionsRatio(dblPerimeterRatio, dblComparativeHeightRatio, dblBasementWallThickness, dblSeventhFloorPerimeter, dblSeventhFloorArea, pReducedData.DwellingType2)

                    pData.SeventhFloorAreaExtension2 = pData.SeventhFloorAreaExtension2 * dblComparativeHeightRatio
                    pData.SeventhFloorPerimeterExtension2 = pData.SeventhFloorPerimeterExtension2 * dblPerimeterRatio
                End If
            End If

            If pReducedData.NoOfStoreys >= 2 And pReducedData.FirstFloorArea > pReducedData.GroundFloorArea Then
                ' The overhang after scaling is the scaled full first storey minus the parts kept
                ' in the first-floor fields. Example: ground 50 and first 60 m2 with both ratios
                ' 0.9 give ground and first floor 45 each, and an overhang of 54 - 45 = 9 m2.
                pData.ExposedFloorArea = (dblFirstFloorArea * dblFirstFloorPercentage) - pData.FirstFloorArea - pData.FirstFloorAreaExtension - pData.FirstFloorAreaExtension2
                pData.ExposedFloorPerimeter = 0
            End If

        End If

        ' In the basement case, the part of the ground floor over unheated space already lies
        ' inside GroundFloorArea, so it is not added again. Otherwise the overhang, possibly
        ' rescaled above, is carried into the totals separately.
        If pReducedData.BasementPresent And pReducedData.GroundFloorArea > pReducedData.BasementFloorArea Then
            dblExposedFloorArea = 0
        Else
            ' Outside the basement case, this picks up the overhang from pData, rescaled when
            ' dimensions were external. It is 0 whenever no overhang was set.
            dblExposedFloorArea = pData.ExposedFloorArea
        End If

        ' Area / Volume:
        dblTotalArea = pData.BasementFloorArea + pData.GroundFloorArea + dblExposedFloorArea + pData.FirstFloorArea + pData.SecondFloorArea + pData.ThirdFloorArea + pData.FourthFloorArea + pData.FifthFloorArea + pData.SixthFloorArea + pData.SeventhFloorArea + pData.RoofFloorArea
        ' Extension totals include each extension's room in roof.
        dblTotalAreaExtension = pData.GroundFloorAreaExtension + pData.FirstFloorAreaExtension + pData.SecondFloorAreaExtension + pData.ThirdFloorAreaExtension + pData.FourthFloorAreaExtension + pData.FifthFloorAreaExtension + pData.SixthFloorAreaExtension + pData.SeventhFloorAreaExtension + pData.RoofFloorAreaExtension
        dblTotalAreaExtension2 = pData.GroundFloorAreaExtension2 + pData.FirstFloorAreaExtension2 + pData.SecondFloorAreaExtension2 + pData.ThirdFloorAreaExtension2 + pData.FourthFloorAreaExtension2 + pData.FifthFloorAreaExtension2 + pData.SixthFloorAreaExtension2 + pData.SeventhFloorAreaExtension2 + pData.RoofFloorAreaExtension2
        ' Total floor area of the dwelling including rooms in roof but not the conservatory. It
        ' drives the typical window area and each part's share of it.
        dblStandardAreaCoefficient = dblTotalArea + dblTotalAreaExtension + dblTotalAreaExtension2

        ' Doors:

        If pReducedData.DwellingType1 = "House" Or pReducedData.DwellingType1 = "Bungalow" Then
            ' Enclosed terraces get one 1.85 m2 door; other houses get two, 3.7 m2. Age band K
            ' gives a door U-value of 2.0, all others 3.0.
            If pReducedData.DwellingType2 = "Enclosed Mid-Terrace" Or pReducedData.DwellingType2 = "Enclosed End-Terrace" Then

                ' Only one door type is filled in; its construction is given as a plain U-value
                ' with no frame, gap or coating.
                pData.DoorType1Construction = "U-Value"
                pData.DoorType1Frame = "N/A"
                pData.DoorType1AirGap = "N/A"
                pData.DoorType1Coating = "N/A"
                pData.DoorType1HalfGlazed = False
                pData.DoorType1Description = "Door Type 1"

                ' Only band K gets 2.0; every other letter, including any unexpected one, gets
                ' 3.0.
                If strFirstChar = "K" Then
                    pData.DoorType1UValue = 2.0
                Else
                    pData.DoorType1UValue = 3.0
                End If
                pData.DoorType1Area = 1.85
            Else
                pData.DoorType1Construction = "U-Value"
                pData.DoorType1Frame = "N/A"
                pData.DoorType1AirGap = "N/A"
                pData.DoorType1Coating = "N/A"
                pData.DoorType1HalfGlazed = False
                pData.DoorType1Description = "Door Type 1"
                If strFirstChar = "K" Then
                    pData.DoorType1UValue = 2.0
                Else
                    pData.DoorType1UValue = 3.0
                End If
                pData.DoorType1Area = 3.7
            End If
        Else

            ' For flats, a heated corridor means no door loss, an unheated corridor gives U 1.4,
            ' and no corridor gives U 3.0. Any other corridor value leaves the door fields
            ' unchanged.
            If pReducedData.DwellingType1 = "Flat" Or pReducedData.DwellingType1 = "Maisonette" Then
                ' Heated corridor: the door is recorded with no heat loss and zero area, so
                ' nothing is later taken off the wall for it.
                If pReducedData.BlockCorridorType = "Heated Corridor" Then
                    pData.DoorType1Construction = "No heat loss through doors"
                    pData.DoorType1Frame = "N/A"
                    pData.DoorType1AirGap = "N/A"
                    pData.DoorType1Coating = "N/A"
                    pData.DoorType1HalfGlazed = False
                    pData.DoorType1Description = "N/A"
                    pData.DoorType1UValue = 0
                    pData.DoorType1Area = 0
                Else
                    If pReducedData.BlockCorridorType = "Unheated Corridor" Then
                        pData.DoorType1Construction = "U-Value"
                        pData.DoorType1Frame = "N/A"
                        pData.DoorType1AirGap = "N/A"
                        pData.DoorType1Coating = "N/A"
                        pData.DoorType1HalfGlazed = False
                        pData.DoorType1Description = "Door Type 1"
                        ' The unheated-corridor door has area 1.85. Later, that area is taken off
                        ' the corridor wall section rather than the main wall.
                        pData.DoorType1UValue = 1.4
                        pData.DoorType1Area = 1.85
                    Else
                        If pReducedData.BlockCorridorType = "No Corridor" Then
                            pData.DoorType1Construction = "U-Value"
                            pData.DoorType1Frame = "N/A"
                            pData.DoorType1AirGap = "N/A"
                            pData.DoorType1Coating = "N/A"
                            pData.DoorType1HalfGlazed = False
                            pData.DoorType1Description = "Door Type 1"
                            pData.DoorType1UValue = 3.0
                            pData.DoorType1Area = 1.85
                        End If
                    End If
                End If
            End If
        End If
        ' Only one door type is derived from the reduced survey; the other two are cleared.
        pData.DoorType2Construction = "N/A"
        pData.DoorType2Frame = "N/A"
        pData.DoorType2AirGap = "N/A"
        pData.DoorType2Coating = "N/A"
        pData.DoorType2HalfGlazed = False
        pData.DoorType2Description = "N/A"
        pData.DoorType2UValue = 0
        pData.DoorType2Area = 0

        pData.DoorType3Construction = "N/A"
        pData.DoorType3Frame = "N/A"
        pData.DoorType3AirGap = "N/A"
        pData.DoorType3Coating = "N/A"
        pData.DoorType3HalfGlazed = False
        pData.DoorType3Description = "N/A"
        pData.DoorType3UValue = 0
        pData.DoorType3Area = 0

        'Windows:
        pReducedData._DoubleGlazed = False
        ' The glazing flags start each call cleared. They are then set only by the window details
        ' calls or by the surveyed glazing type, and they are passed back out through
        ' pReducedData.
        pReducedData._TripleGlazed = False
        pReducedData._SecondaryGlazed = False
        ' Itemised windows are used when the area is far from typical or the glazing is mixed.
        ' Otherwise a typical area is derived from floor area and split by the double-glazed
        ' percentage.
        If pReducedData.WindowAreaMain = "Much Less than Typical" Or pReducedData.WindowAreaMain = "Much Greater than Typical" Or pReducedData.DoubleGlazingMultipleMain Then
            'Window 1:

            strSecond = Left(pReducedData.WindowType1, 1)

            ' Window 1 is always taken on the itemised path, whatever WindowLocation1 holds. Only
            ' windows 2 to 12 are tested against s_NA.
            RDCalculateWindowDetails(strSecond, pReducedData.Rooflight1, pData.WindowType1Orientation, pData.WindowType1Construction, pData.WindowType1Frame, pData.WindowType1AirGap, pData.WindowType1Coating, pData.WindowType1Source, pData.WindowType1UValue, pData.WindowType1SolarTransmittanceFactor, pReducedData._TripleGlazed, pReducedData._DoubleGlazed, pReducedData._SecondaryGlazed)

            ' Window area and the rooflight flag come straight from the survey entry.
            pData.WindowType1Area = pReducedData.WindowArea1
            pData._WindowType1Rooflight = pReducedData.Rooflight1

            ' The glazed-area totals feed the draught-stripping estimate when no percentage was
            ' supplied.
            If RDIsDoubleGlazed(pReducedData.WindowType1) Then
                ' Any window that RDIsDoubleGlazed rejects counts as single glazed in these
                ' totals.
                dblDoubleGlazedArea = dblDoubleGlazedArea + pData.WindowType1Area
            Else
                dblSingleGlazedArea = dblSingleGlazedArea + pData.WindowType1Area

            End If

            ' Area times U-value, summed for the average U-value below.
            dblWindowLoss = dblWindowLoss + (pData.WindowType1Area * pData.WindowType1UValue)

            ' A window entry is used only when its location is not s_NA. Its blnWE flag marks the
            ' slot as filled, so the slot is not cleared later.
            If pReducedData.WindowLocation2 <> s_NA Then
                blnWE_2 = True

                strSecond = Left(pReducedData.WindowType2, 1)

                RDCalculateWindowDetails(strSecond, pReducedData.Rooflight2, pData.WindowType2Orientation, pData.WindowType2Construction, pData.WindowType2Frame, pData.WindowType2AirGap, pData.WindowType2Coating, pData.WindowType2Source, pData.WindowType2UValue, pData.WindowType2SolarTransmittanceFactor, pReducedData._TripleGlazed, pReducedData._DoubleGlazed, pReducedData._SecondaryGlazed)

                ' Windows 2 to 12 repeat the window 1 steps. Each one also adds its area and its
                ' area times U-value to the totals.
                pData.WindowType2Area = pReducedData.WindowArea2
                pData._WindowType2Rooflight = pReducedData.Rooflight2

                If RDIsDoubleGlazed(pReducedData.WindowType2) Then
                    dblDoubleGlazedArea = dblDoubleGlazedArea + pData.WindowType2Area
                Else
                    dblSingleGlazedArea = dblSingleGlazedArea + pData.WindowType2Area

                End If
                dblWindowLoss = dblWindowLoss + (pData.WindowType2Area * pData.WindowType2UValue)

            End If

            If pReducedData.WindowLocation3 <> s_NA Then
                blnWE_3 = True

                strSecond = Left(pReducedData.WindowType3, 1)

                RDCalculateWindowDetails(strSecond, pReducedData.Rooflight3, pData.WindowType3Orientation, pData.WindowType3Construction, pData.WindowType3Frame, pData.WindowType3AirGap, pData.WindowType3Coating, pData.WindowType3Source, pData.WindowType3UValue, pData.WindowType3SolarTransmittanceFactor, pReducedData._TripleGlazed, pReducedData._DoubleGlazed, pReducedData._SecondaryGlazed)

                pData.WindowType3Area = pReducedData.WindowArea3
                pData._WindowType3Rooflight = pReducedData.Rooflight3

                If RDIsDoubleGlazed(pReducedData.WindowType3) Then
                    dblDoubleGlazedArea = dblDoubleGlazedArea + pData.WindowType3Area
                Else
                    dblSingleGlazedArea = dblSingleGlazedArea + pData.WindowType3Area

                End If
                dblWindowLoss = dblWindowLoss + (pData.WindowType3Area * pData.WindowType3UValue)

            End If
            If pReducedData.WindowLocation4 <> s_NA Then
                blnWE_4 = True

                strSecond = Left(pReducedData.WindowType4, 1)

                RDCalculateWindowDetails(strSecond, pReducedData.Rooflight4, pData.WindowType4Orientation, pData.WindowType4Construction, pData.WindowType4Frame, pData.WindowType4AirGap, pData.WindowType4Coating, pData.WindowType4Source, pData.WindowType4UValue, pData.WindowType4SolarTransmittanceFactor, pReducedData._TripleGlazed, pReducedData._DoubleGlazed, pReducedData._SecondaryGlazed)

                pData.WindowType4Area = pReducedData.WindowArea4
                pData._WindowType4Rooflight = pReducedData.Rooflight4

                If RDIsDoubleGlazed(pReducedData.WindowType4) Then
                    dblDoubleGlazedArea = dblDoubleGlazedArea + pData.WindowType4Area
                Else
                    dblSingleGlazedArea = dblSingleGlazedArea + pData.WindowType4Area

                End If

                dblWindowLoss = dblWindowLoss + (pData.WindowType4Area * pData.WindowType4UValue)

            End If

            If pReducedData.WindowLocation5 <> s_NA Then
                blnWE_5 = True

                strSecond = Left(pReducedData.WindowType5, 1)

                RDCalculateWindowDetails(strSecond, pReducedData.Rooflight5, pData.WindowType5Orientation, pData.WindowType5Construction, pData.WindowType5Frame, pData.WindowType5AirGap, pData.WindowType5Coating, pData.WindowType5Source, pData.WindowType5UValue, pData.WindowType5SolarTransmittanceFactor, pReducedData._TripleGlazed, pReducedData._DoubleGlazed, pReducedData._SecondaryGlazed)

                pData.WindowType5Area = pReducedData.WindowArea5
                pData._WindowType5Rooflight = pReducedData.Rooflight5

                If RDIsDoubleGlazed(pReducedData.WindowType5) Then
                    dblDoubleGlazedArea = dblDoubleGlazedArea + pData.WindowType5Area
                Else
                    dblSingleGlazedArea = dblSingleGlazedArea + pData.WindowType5Area

                End If
                dblWindowLoss = dblWindowLoss + (pData.WindowType5Area * pData.WindowType5UValue)

            End If
            If pReducedData.WindowLocation6 <> s_NA Then
                blnWE_6 = True

                strSecond = Left(pReducedData.WindowType6, 1)

                RDCalculateWindowDetails(strSecond, pReducedData.Rooflight6, pData.WindowType6Orientation, pData.WindowType6Construction, pData.WindowType6Frame, pData.WindowType6AirGap, pData.WindowType6Coating, pData.WindowType6Source, pData.WindowType6UValue, pData.WindowType6SolarTransmittanceFactor, pReducedData._TripleGlazed, pReducedData._DoubleGlazed, pReducedData._SecondaryGlazed)

                pData.WindowType6Area = pReducedData.WindowArea6
                pData._WindowType6Rooflight = pReducedData.Rooflight6

                If RDIsDoubleGlazed(pReducedData.WindowType6) Then
                    dblDoubleGlazedArea = dblDoubleGlazedArea + pData.WindowType6Area
                Else
                    dblSingleGlazedArea = dblSingleGlazedArea + pData.WindowType6Area

                End If
                dblWindowLoss = dblWindowLoss + (pData.WindowType6Area * pData.WindowType6UValue)

            End If

            If pReducedData.WindowLocation7 <> s_NA Then
                blnWE_7 = True

                strSecond = Left(pReducedData.WindowType7, 1)

                RDCalculateWindowDetails(strSecond, pReducedData.Rooflight7, pData.WindowType7Orientation, pData.WindowType7Construction, pData.WindowType7Frame, pData.WindowType7AirGap, pData.WindowType7Coating, pData.WindowType7Source, pData.WindowType7UValue, pData.WindowType7SolarTransmittanceFactor, pReducedData._TripleGlazed, pReducedData._DoubleGlazed, pReducedData._SecondaryGlazed)

                pData.WindowType7Area = pReducedData.WindowArea7
                pData._WindowType7Rooflight = pReducedData.Rooflight7

                If RDIsDoubleGlazed(pReducedData.WindowType7) Then
                    dblDoubleGlazedArea = dblDoubleGlazedArea + pData.WindowType7Area
                Else
                    dblSingleGlazedArea = dblSingleGlazedArea + pData.WindowType7Area

                End If
                dblWindowLoss = dblWindowLoss + (pData.WindowType7Area * pData.WindowType7UValue)

            End If

            If pReducedData.WindowLocation8 <> s_NA Then
                blnWE_8 = True

                strSecond = Left(pReducedData.WindowType8, 1)

                RDCalculateWindowDetails(strSecond, pReducedData.Rooflight8, pData.WindowType8Orientation, pData.WindowType8Construction, pData.WindowType8Frame, pData.WindowType8AirGap, pData.WindowType8Coating, pData.WindowType8Source, pData.WindowType8UValue, pData.WindowType8SolarTransmittanceFactor, pReducedData._TripleGlazed, pReducedData._DoubleGlazed, pReducedData._SecondaryGlazed)

                pData.WindowType8Area = pReducedData.WindowArea8
                pData._WindowType8Rooflight = pReducedData.Rooflight8

                If RDIsDoubleGlazed(pReducedData.WindowType8) Then
                    dblDoubleGlazedArea = dblDoubleGlazedArea + pData.WindowType8Area
                Else
                    dblSingleGlazedArea = dblSingleGlazedArea + pData.WindowType8Area

                End If
                dblWindowLoss = dblWindowLoss + (pData.WindowType8Area * pData.WindowType8UValue)

            End If

            If pReducedData.WindowLocation9 <> s_NA Then
                blnWE_9 = True

                strSecond = Left(pReducedData.WindowType9, 1)

                RDCalculateWindowDetails(strSecond, pReducedData.Rooflight9, pData.WindowType9Orientation, pData.WindowType9Construction, pData.WindowType9Frame, pData.WindowType9AirGap, pData.WindowType9Coating, pData.WindowType9Source, pData.WindowType9UValue, pData.WindowType9SolarTransmittanceFactor, pReducedData._TripleGlazed, pReducedData._DoubleGlazed, pReducedData._SecondaryGlazed)

                pData.WindowType9Area = pReducedData.WindowArea9
                pData._WindowType9Rooflight = pReducedData.Rooflight9

                If RDIsDoubleGlazed(pReducedData.WindowType9) Then
                    dblDoubleGlazedArea = dblDoubleGlazedArea + pData.WindowType9Area
                Else
                    dblSingleGlazedArea = dblSingleGlazedArea + pData.WindowType9Area

                End If
                dblWindowLoss = dblWindowLoss + (pData.WindowType9Area * pData.WindowType9UValue)

            End If

            If pReducedData.WindowLocation10 <> s_NA Then
                blnWE_10 = True

                strSecond = Left(pReducedData.WindowType10, 1)

                RDCalculateWindowDetails(strSecond, pReducedData.Rooflight10, pData.WindowType10Orientation, pData.WindowType10Construction, pData.WindowType10Frame, pData.WindowType10AirGap, pData.WindowType10Coating, pData.WindowType10Source, pData.WindowType10UValue, pData.WindowType10SolarTransmittanceFactor, pReducedData._TripleGlazed, pReducedData._DoubleGlazed, pReducedData._SecondaryGlazed)

                pData.WindowType10Area = pReducedData.WindowArea10
                pData._WindowType10Rooflight = pReducedData.Rooflight10

                If RDIsDoubleGlazed(pReducedData.WindowType10) Then
                    dblDoubleGlazedArea = dblDoubleGlazedArea + pData.WindowType10Area
                Else
                    dblSingleGlazedArea = dblSingleGlazedArea + pData.WindowType10Area

                End If
                dblWindowLoss = dblWindowLoss + (pData.WindowType10Area * pData.WindowType10UValue)

            End If
            If pReducedData.WindowLocation11 <> s_NA Then
                blnWE_11 = True

                strSecond = Left(pReducedData.WindowType11, 1)

                RDCalculateWindowDetails(strSecond, pReducedData.Rooflight11, pData.WindowType11Orientation, pData.WindowType11Construction, pData.WindowType11Frame, pData.WindowType11AirGap, pData.WindowType11Coating, pData.WindowType11Source, pData.WindowType11UValue, pData.WindowType11SolarTransmittanceFactor, pReducedData._TripleGlazed, pReducedData._DoubleGlazed, pReducedData._SecondaryGlazed)

                pData.WindowType11Area = pReducedData.WindowArea11
                pData._WindowType11Rooflight = pReducedData.Rooflight11

                If RDIsDoubleGlazed(pReducedData.WindowType11) Then
                    dblDoubleGlazedArea = dblDoubleGlazedArea + pData.WindowType11Area
                Else
                    dblSingleGlazedArea = dblSingleGlazedArea + pData.WindowType11Area

                End If
                dblWindowLoss = dblWindowLoss + (pData.WindowType11Area * pData.WindowType11UValue)

            End If

            If pReducedData.WindowLocation12 <> s_NA Then
                blnWE_12 = True

                strSecond = Left(pReducedData.WindowType12, 1)

                RDCalculateWindowDetails(strSecond, pReducedData.Rooflight12, pData.WindowType12Orientation, pData.WindowType12Construction, pData.WindowType12Frame, pData.WindowType12AirGap, pData.WindowType12Coating, pData.WindowType12Source, pData.WindowType12UValue, pData.WindowType12SolarTransmittanceFactor, pReducedData._TripleGlazed, pReducedData._DoubleGlazed, pReducedData._SecondaryGlazed)

                pData.WindowType12Area = pReducedData.WindowArea12
                pData._WindowType12Rooflight = pReducedData.Rooflight12

                If RDIsDoubleGlazed(pReducedData.WindowType12) Then
                    dblDoubleGlazedArea = dblDoubleGlazedArea + pData.WindowType12Area
                Else
                    dblSingleGlazedArea = dblSingleGlazedArea + pData.WindowType12Area

                End If
                dblWindowLoss = dblWindowLoss + (pData.WindowType12Area * pData.WindowType12UValue)

            End If

            ' All twelve surveyed areas are summed whatever their location, so unused window
            ' entries must carry zero area.
            dblTotalWindowArea = pReducedData.WindowArea1 + pReducedData.WindowArea2 + pReducedData.WindowArea3 + pReducedData.WindowArea4 + pReducedData.WindowArea5 + pReducedData.WindowArea6 + pReducedData.WindowArea7 + pReducedData.WindowArea8 + pReducedData.WindowArea9 + pReducedData.WindowArea10 + pReducedData.WindowArea11 + pReducedData.WindowArea12

            ' The average window U-value is the area-weighted mean. Example: 10 m2 at 2.0 and 5 m2
            ' at 4.8 give (20 + 24) / 15 = 2.93. A total area of zero makes this Double division
            ' give NaN rather than raise an error.
            pReducedData._AverageWindowUValue = dblWindowLoss / dblTotalWindowArea

        Else
            ' The typical-area path does not compute an average window U-value, so 0 is reported.
            pReducedData._AverageWindowUValue = 0

            ' strSecond now holds the first character of the installation text, not a window type.
            strSecond = Left(pReducedData.DoubleGlazingInstalledMain, 1)

            If pReducedData.DoubleGlazingTypeMain = "Triple" Then
                ' dblUpperModifiedUValue and dblLowerModifiedUValue are used as the U-value and
                ' solar transmittance of the double or triple glazing. dblFirstModifiedUValue and
                ' dblFourthModifiedUValue are those of single glazing. dblSecondModifiedUValue and
                ' dblThirdModifiedUValue are those of secondary glazing.
                dblUpperModifiedUValue = 2.0
                ' Triple glazing always gets these values, whatever the installation text says.
                dblLowerModifiedUValue = 0.68
            Else
                ' Only the first character of DoubleGlazingInstalledMain is tested; "B" selects a
                ' U-value of 2.0.
                If strSecond = "B" Then
                    dblUpperModifiedUValue = 2.0
                    dblLowerModifiedUValue = REFERENCE_WINDOW_GVALUE
                Else
                    ' Any installation text whose first character is not "B" gets the 3.1 and 0.76
                    ' values.
                    dblUpperModifiedUValue = 3.1
                    dblLowerModifiedUValue = 0.76
                End If
            End If

            ' The single-glazing and secondary-glazing values are fixed whatever glazing type was
            ' surveyed.
            dblFirstModifiedUValue = 4.8
            dblFourthModifiedUValue = 0.85
            dblSecondModifiedUValue = 2.4
            dblThirdModifiedUValue = 0.76

            ' A "Single" type, or any other text, leaves all three flags as they were cleared
            ' above.
            If pReducedData.DoubleGlazingTypeMain = "Triple" Then
                pReducedData._TripleGlazed = True
            Else
                If pReducedData.DoubleGlazingTypeMain = "Double" Then
                    pReducedData._DoubleGlazed = True
                Else
                    If pReducedData.DoubleGlazingTypeMain = "Secondary" Then
                        pReducedData._SecondaryGlazed = True
                    End If
                End If
            End If

            ' Typical window area for the dwelling type and age band, based on total floor area.
            ' "Less than Typical" takes 75% of it and "Greater than Typical" 125%. The "Much"
            ' options never reach here, because they use the itemised path.
            dblArea = RDCalculateWindowArea(pReducedData.DwellingType1, strFirstChar, dblStandardAreaCoefficient)

            ' Example: a typical area of 20 m2 becomes 15 m2 for less than typical and 25 m2 for
            ' greater than typical. Any other text keeps the typical area.
            If pReducedData.WindowAreaMain = "Less than Typical" Then
                dblArea = dblArea * 0.75
            Else
                If pReducedData.WindowAreaMain = "Greater than Typical" Then
                    dblArea = dblArea * 1.25
                End If
            End If
            'Windows First Value:
            If Not (pReducedData.AgeBandExtension = s_NA) And Not (pReducedData.AgeBandExtension2 = s_NA) Then
                ' Window area is shared out by each part's share of floor area. Example: 100 m2 in
                ' total, with the main part 70 and the extension 30, and 20 m2 of windows: 14 m2
                ' go to the main part and 6 m2 to the extension.
                dblFirstArea = (Percentage(dblTotalArea, dblStandardAreaCoefficient) / 100) * dblArea
                dblSecondArea = (Percentage(dblTotalAreaExtension, dblStandardAreaCoefficient) / 100) * dblArea
                dblThirdArea = (Percentage(dblTotalAreaExtension2, dblStandardAreaCoefficient) / 100) * dblArea
            Else
                ' With only the extension present, the window area is split two ways. The main and
                ' extension shares add back up to the whole dblArea.
                If Not (pReducedData.AgeBandExtension = s_NA) And pReducedData.AgeBandExtension2 = s_NA Then
                    dblFirstArea = (Percentage(dblTotalArea, dblStandardAreaCoefficient) / 100) * dblArea
                    dblSecondArea = (Percentage(dblTotalAreaExtension, dblStandardAreaCoefficient) / 100) * dblArea
                    ' In the branch below, the additional extension's share is 0 even when it
                    ' exists. Its window entries further down then get zero area.
                    dblThirdArea = 0
                Else
                    ' With no extension, or with only the additional extension present, all window
                    ' area is given to the main property.
                    dblFirstArea = dblArea
                    dblSecondArea = 0
                    dblThirdArea = 0
                End If
            End If

            ' Total window area before any wall-based adjustment. It is also the base of the
            ' draught-stripping estimate.
            dblTotalWindowArea = dblFirstArea + dblSecondArea + dblThirdArea

            ' A percentage of 0 or less gives a single single-glazed entry for the main property.
            If pReducedData.DoubleGlazingPercentageMain > 0 Then

                ' Typical-area windows always get unknown orientation, a wood frame and a
                ' manufacturer source. Double or triple entries get a 6mm air gap, and single
                ' entries get no gap.
                pData.WindowType1Orientation = "Unknown"
                If pReducedData.DoubleGlazingTypeMain = "Triple" Then
                    pData.WindowType1Construction = "Triple glazed, air filled"
                Else
                    pData.WindowType1Construction = "Dbl glazed, air filled"
                End If
                pData.WindowType1Frame = "Wood"
                pData.WindowType1AirGap = "6mm"
                pData.WindowType1Coating = "N/A"

                pData.WindowType1Source = WINDOW_SOURCE_MANUFACTURER

                ' Secondary glazing, whether surveyed or requested through ApplySecondaryGlazing,
                ' takes precedence over the double or triple values.
                If pReducedData._SecondaryGlazed = True Or pReducedData.ApplySecondaryGlazing Then
                    ' Secondary glazing takes slot 1's U-value and solar factor, but its
                    ' construction text above still reads double or triple.
                    pData.WindowType1UValue = dblSecondModifiedUValue
                    pData.WindowType1SolarTransmittanceFactor = dblThirdModifiedUValue
                Else
                    pData.WindowType1UValue = dblUpperModifiedUValue
                    pData.WindowType1SolarTransmittanceFactor = dblLowerModifiedUValue
                End If

                ' The main part's window area is split by the double-glazed percentage. Example:
                ' 20 m2 at 75% gives 15 m2 of double glazing. The remainder up to MAXIMUM_SAP
                ' becomes a single-glazed entry in slot 2.
                pData.WindowType1Area = dblFirstArea * pReducedData.DoubleGlazingPercentageMain / 100
                pData._WindowType1Rooflight = False

                ' A separate single-glazed slot is only needed when the glazing is partial.
                If pReducedData.DoubleGlazingPercentageMain < MAXIMUM_SAP Then
                    ' Slot 2 is marked as taken here, so the extension's windows move to slot 3
                    ' onward.
                    blnWE_2 = True

                    pData.WindowType2Orientation = "Unknown"
                    pData.WindowType2Construction = "Sgl glazed"
                    pData.WindowType2Frame = "Wood"
                    pData.WindowType2AirGap = "N/A"
                    pData.WindowType2Coating = "N/A"
                    pData.WindowType2Source = WINDOW_SOURCE_MANUFACTURER
                    pData.WindowType2UValue = dblFirstModifiedUValue
                    pData.WindowType2SolarTransmittanceFactor = dblFourthModifiedUValue
                    ' Slot 1 and slot 2 together hold dblFirstArea times MAXIMUM_SAP divided by
                    ' 100.
                    pData.WindowType2Area = dblFirstArea * (MAXIMUM_SAP - pReducedData.DoubleGlazingPercentageMain) / 100
                    pData._WindowType2Rooflight = False
                End If
            Else
                ' Slot 1 alone holds the main property's whole window area as single glazing.
                pData.WindowType1Orientation = "Unknown"
                pData.WindowType1Construction = "Sgl glazed"
                pData.WindowType1Frame = "Wood"
                pData.WindowType1AirGap = "N/A"
                pData.WindowType1Coating = "N/A"
                pData.WindowType1Source = WINDOW_SOURCE_MANUFACTURER
                pData.WindowType1UValue = dblFirstModifiedUValue
                pData.WindowType1SolarTransmittanceFactor = dblFourthModifiedUValue
                pData.WindowType1Area = dblFirstArea
                pData._WindowType1Rooflight = False

            End If

            ' The extension takes the main property's glazing type, installation code and
            ' double-glazed percentage. Its U-values and solar factors are reset from the same
            ' main-property fields as above.
            If pReducedData.AgeBandExtension <> s_NA Then

                strSecond = Left(pReducedData.DoubleGlazingInstalledMain, 1)

                If pReducedData.DoubleGlazingTypeMain = "Triple" Then
                    dblUpperModifiedUValue = 2.0
                    dblLowerModifiedUValue = 0.68
                Else
                    If strSecond = "B" Then
                        dblUpperModifiedUValue = 2.0
                        dblLowerModifiedUValue = REFERENCE_WINDOW_GVALUE
                    Else
                        dblUpperModifiedUValue = 3.1
                        dblLowerModifiedUValue = 0.76
                    End If
                End If

                dblFirstModifiedUValue = 4.8
                dblFourthModifiedUValue = 0.85
                dblSecondModifiedUValue = 2.4
                dblThirdModifiedUValue = 0.76

                If pReducedData.DoubleGlazingTypeMain = "Triple" Then
                    pReducedData._TripleGlazed = True
                Else
                    If pReducedData.DoubleGlazingTypeMain = "Double" Then
                        pReducedData._DoubleGlazed = True
                    Else
                        If pReducedData.DoubleGlazingTypeMain = "Secondary" Then
                            pReducedData._SecondaryGlazed = True
                        End If
                    End If
                End If

                'Windows Second Value:

                If pReducedData.DoubleGlazingPercentageMain > 0 Then
                    ' Window slots are filled in order, and the blnWE flags record which ones are
                    ' taken. The extension's windows go into the first free slot after the main
                    ' property's. If the main property is partly double glazed it uses slots 1 and
                    ' 2, so these land in 3 and 4; otherwise they start at slot 2.
                    If blnWE_2 = False Then
                        blnWE_2 = True

                        pData.WindowType2Orientation = "Unknown"
                        If pReducedData.DoubleGlazingTypeMain = "Triple" Then
                            pData.WindowType2Construction = "Triple glazed, air filled"
                        Else
                            pData.WindowType2Construction = "Dbl glazed, air filled"
                        End If
                        pData.WindowType2Frame = "Wood"
                        pData.WindowType2AirGap = "6mm"
                        pData.WindowType2Coating = "N/A"

                        pData.WindowType2Source = WINDOW_SOURCE_MANUFACTURER

                        If pReducedData._SecondaryGlazed = True Or pReducedData.ApplySecondaryGlazing Then
                            pData.WindowType2UValue = dblSecondModifiedUValue
                            pData.WindowType2SolarTransmittanceFactor = dblThirdModifiedUValue
                        Else
                            pData.WindowType2UValue = dblUpperModifiedUValue
                            pData.WindowType2SolarTransmittanceFactor = dblLowerModifiedUValue
                        End If

                        ' The extension's double-glazed share uses the same percentage as the main
                        ' property, applied to dblSecondArea.
                        pData.WindowType2Area = dblSecondArea * pReducedData.DoubleGlazingPercentageMain / 100
                        pData._WindowType2Rooflight = False

                    Else
                        ' Slot 2 was taken by the main property's single-glazed part, so the
                        ' extension's double-glazed part goes to slot 3.
                        blnWE_3 = True

                        pData.WindowType3Orientation = "Unknown"
                        If pReducedData.DoubleGlazingTypeMain = "Triple" Then
                            pData.WindowType3Construction = "Triple glazed, air filled"
                        Else
                            pData.WindowType3Construction = "Dbl glazed, air filled"
                        End If
                        pData.WindowType3Frame = "Wood"
                        pData.WindowType3AirGap = "6mm"
                        pData.WindowType3Coating = "N/A"

                        pData.WindowType3Source = WINDOW_SOURCE_MANUFACTURER

                        If pReducedData._SecondaryGlazed = True Or pReducedData.ApplySecondaryGlazing Then
                            pData.WindowType3UValue = dblSecondModifiedUValue
                            pData.WindowType3SolarTransmittanceFactor = dblThirdModifiedUValue
                        Else
                            pData.WindowType3UValue = dblUpperModifiedUValue
                            pData.WindowType3SolarTransmittanceFactor = dblLowerModifiedUValue
                        End If

                        pData.WindowType3Area = dblSecondArea * pReducedData.DoubleGlazingPercentageMain / 100
                        pData._WindowType3Rooflight = False

                    End If
                    If pReducedData.DoubleGlazingPercentageMain < MAXIMUM_SAP Then
                        ' The extension's single-glazed part goes to slot 3 when slot 3 is still
                        ' free, otherwise to slot 4.
                        If blnWE_3 = False Then
                            blnWE_3 = True

                            pData.WindowType3Orientation = "Unknown"
                            pData.WindowType3Construction = "Sgl glazed"
                            pData.WindowType3Frame = "Wood"
                            pData.WindowType3AirGap = "N/A"
                            pData.WindowType3Coating = "N/A"
                            pData.WindowType3Source = WINDOW_SOURCE_MANUFACTURER

                            pData.WindowType3UValue = dblFirstModifiedUValue
                            pData.WindowType3SolarTransmittanceFactor = dblFourthModifiedUValue

                            ' The extension's double and single parts add up to dblSecondArea
                            ' times MAXIMUM_SAP divided by 100.
                            pData.WindowType3Area = dblSecondArea * (MAXIMUM_SAP - pReducedData.DoubleGlazingPercentageMain) / 100
                            pData._WindowType3Rooflight = False
                        Else
                            blnWE_4 = True

                            pData.WindowType4Orientation = "Unknown"
                            pData.WindowType4Construction = "Sgl glazed"
                            pData.WindowType4Frame = "Wood"
                            pData.WindowType4AirGap = "N/A"
                            pData.WindowType4Coating = "N/A"
                            pData.WindowType4Source = WINDOW_SOURCE_MANUFACTURER

                            pData.WindowType4UValue = dblFirstModifiedUValue
                            pData.WindowType4SolarTransmittanceFactor = dblFourthModifiedUValue

                            pData.WindowType4Area = dblSecondArea * (MAXIMUM_SAP - pReducedData.DoubleGlazingPercentageMain) / 100
                            pData._WindowType4Rooflight = False

                        End If
                    End If
                Else

                    ' With no double glazing, the extension's whole window area becomes a single
                    ' single-glazed entry in the next free slot.
                    If blnWE_2 = False Then
                        blnWE_2 = True

                        pData.WindowType2Orientation = "Unknown"
                        pData.WindowType2Construction = "Sgl glazed"
                        pData.WindowType2Frame = "Wood"
                        pData.WindowType2AirGap = "N/A"
                        pData.WindowType2Coating = "N/A"
                        pData.WindowType2Source = WINDOW_SOURCE_MANUFACTURER
                        pData.WindowType2UValue = dblFirstModifiedUValue
                        pData.WindowType2SolarTransmittanceFactor = dblFourthModifiedUValue
                        ' Slot 2 gets the extension's whole window area as one single-glazed
                        ' entry.
                        pData.WindowType2Area = dblSecondArea
                        pData._WindowType2Rooflight = False

                    Else
                        blnWE_3 = True

                        pData.WindowType3Orientation = "Unknown"
                        pData.WindowType3Construction = "Sgl glazed"
                        pData.WindowType3Frame = "Wood"
                        pData.WindowType3AirGap = "N/A"
                        pData.WindowType3Coating = "N/A"
                        pData.WindowType3Source = WINDOW_SOURCE_MANUFACTURER

                        pData.WindowType3UValue = dblFirstModifiedUValue
                        pData.WindowType3SolarTransmittanceFactor = dblFourthModifiedUValue
                        pData.WindowType3Area = dblSecondArea
                        pData._WindowType3Rooflight = False
                    End If

                End If

            End If
            'Windows Third Value:

            If pReducedData.AgeBandExtension2 <> s_NA Then

                ' The additional extension again takes every glazing setting from the main
                ' property's fields.
                strSecond = Left(pReducedData.DoubleGlazingInstalledMain, 1)

                If pReducedData.DoubleGlazingTypeMain = "Triple" Then
                    dblUpperModifiedUValue = 2.0
                    dblLowerModifiedUValue = 0.68
                Else
                    If strSecond = "B" Then
                        dblUpperModifiedUValue = 2.0
                        dblLowerModifiedUValue = REFERENCE_WINDOW_GVALUE
                    Else
                        dblUpperModifiedUValue = 3.1
                        dblLowerModifiedUValue = 0.76
                    End If
                End If

                dblFirstModifiedUValue = 4.8
                dblFourthModifiedUValue = 0.85
                dblSecondModifiedUValue = 2.4
                dblThirdModifiedUValue = 0.76

                If pReducedData.DoubleGlazingTypeMain = "Triple" Then
                    pReducedData._TripleGlazed = True
                Else
                    If pReducedData.DoubleGlazingTypeMain = "Double" Then
                        pReducedData._DoubleGlazed = True
                    Else
                        If pReducedData.DoubleGlazingTypeMain = "Secondary" Then
                            pReducedData._SecondaryGlazed = True
                        End If
                    End If
                End If

                ' The additional extension's windows take the next free slots after the
                ' extension's. With mixed glazing throughout, its double-glazed part is slot 5 and
                ' its single-glazed part slot 6.
                If pReducedData.DoubleGlazingPercentageMain > 0 Then
                    If blnWE_3 = False Then
                        blnWE_3 = True

                        pData.WindowType3Orientation = "Unknown"
                        If pReducedData.DoubleGlazingTypeMain = "Triple" Then
                            pData.WindowType3Construction = "Triple glazed, air filled"
                        Else
                            pData.WindowType3Construction = "Dbl glazed, air filled"
                        End If
                        pData.WindowType3Frame = "Wood"
                        pData.WindowType3AirGap = "6mm"
                        pData.WindowType3Coating = "N/A"
                        pData.WindowType3Source = WINDOW_SOURCE_MANUFACTURER
                        If pReducedData._SecondaryGlazed = True Or pReducedData.ApplySecondaryGlazing Then
                            pData.WindowType3UValue = dblSecondModifiedUValue
                            pData.WindowType3SolarTransmittanceFactor = dblThirdModifiedUValue
                        Else
                            pData.WindowType3UValue = dblUpperModifiedUValue
                            pData.WindowType3SolarTransmittanceFactor = dblLowerModifiedUValue
                        End If

                        ' The additional extension's double-glazed share is dblThirdArea times the
                        ' main percentage.
                        pData.WindowType3Area = dblThirdArea * pReducedData.DoubleGlazingPercentageMain / 100
                        pData._WindowType3Rooflight = False
                    Else

                        ' Slot 3 is taken, so slot 4 is tried next, then slot 5.
                        If blnWE_4 = False Then
                            blnWE_4 = True

                            pData.WindowType4Orientation = "Unknown"
                            If pReducedData.DoubleGlazingTypeMain = "Triple" Then
                                pData.WindowType4Construction = "Triple glazed, air filled"
                            Else
                                pData.WindowType4Construction = "Dbl glazed, air filled"
                            End If
                            pData.WindowType4Frame = "Wood"
                            pData.WindowType4AirGap = "6mm"
                            pData.WindowType4Coating = "N/A"
                            pData.WindowType4Source = WINDOW_SOURCE_MANUFACTURER
                            If pReducedData._SecondaryGlazed = True Or pReducedData.ApplySecondaryGlazing Then
                                pData.WindowType4UValue = dblSecondModifiedUValue
                                pData.WindowType4SolarTransmittanceFactor = dblThirdModifiedUValue
                            Else
                                pData.WindowType4UValue = dblUpperModifiedUValue
                                pData.WindowType4SolarTransmittanceFactor = dblLowerModifiedUValue
                            End If

                            pData.WindowType4Area = dblThirdArea * pReducedData.DoubleGlazingPercentageMain / 100
                            pData._WindowType4Rooflight = False
                        Else
                            blnWE_5 = True

                            pData.WindowType5Orientation = "Unknown"
                            If pReducedData.DoubleGlazingTypeMain = "Triple" Then
                                pData.WindowType5Construction = "Triple glazed, air filled"
                            Else
                                pData.WindowType5Construction = "Dbl glazed, air filled"
                            End If
                            pData.WindowType5Frame = "Wood"
                            pData.WindowType5AirGap = "6mm"
                            pData.WindowType5Coating = "N/A"
                            pData.WindowType5Source = WINDOW_SOURCE_MANUFACTURER
                            If pReducedData._SecondaryGlazed = True Or pReducedData.ApplySecondaryGlazing Then
                                pData.WindowType5UValue = dblSecondModifiedUValue
                                pData.WindowType5SolarTransmittanceFactor = dblThirdModifiedUValue
                            Else
                                pData.WindowType5UValue = dblUpperModifiedUValue
                                pData.WindowType5SolarTransmittanceFactor = dblLowerModifiedUValue
                            End If

                            pData.WindowType5Area = dblThirdArea * pReducedData.DoubleGlazingPercentageMain / 100
                            pData._WindowType5Rooflight = False
                        End If
                    End If
                    If pReducedData.DoubleGlazingPercentageMain < MAXIMUM_SAP Then
                        ' The additional extension's single-glazed part takes the first free slot
                        ' of 4, 5 and 6.
                        If blnWE_4 = False Then
                            blnWE_4 = True

                            pData.WindowType4Orientation = "Unknown"
                            pData.WindowType4Construction = "Sgl glazed"
                            pData.WindowType4Frame = "Wood"
                            pData.WindowType4AirGap = "N/A"
                            pData.WindowType4Coating = "N/A"
                            pData.WindowType4Source = WINDOW_SOURCE_MANUFACTURER

                            pData.WindowType4UValue = dblFirstModifiedUValue
                            pData.WindowType4SolarTransmittanceFactor = dblFourthModifiedUValue

                            pData.WindowType4Area = dblThirdArea * (MAXIMUM_SAP - pReducedData.DoubleGlazingPercentageMain) / 100
                            pData._WindowType4Rooflight = False

                        Else
                            If blnWE_5 = False Then
                                blnWE_5 = True

                                pData.WindowType5Orientation = "Unknown"
                                pData.WindowType5Construction = "Sgl glazed"
                                pData.WindowType5Frame = "Wood"
                                pData.WindowType5AirGap = "N/A"
                                pData.WindowType5Coating = "N/A"
                                pData.WindowType5Source = WINDOW_SOURCE_MANUFACTURER

                                pData.WindowType5UValue = dblFirstModifiedUValue
                                pData.WindowType5SolarTransmittanceFactor = dblFourthModifiedUValue
                                pData.WindowType5Area = dblThirdArea * (MAXIMUM_SAP - pReducedData.DoubleGlazingPercentageMain) / 100
                                pData._WindowType5Rooflight = False

                            Else
                                blnWE_6 = True

                                pData.WindowType6Orientation = "Unknown"
                                pData.WindowType6Construction = "Sgl glazed"
                                pData.WindowType6Frame = "Wood"
                                pData.WindowType6AirGap = "N/A"
                                pData.WindowType6Coating = "N/A"
                                pData.WindowType6Source = WINDOW_SOURCE_MANUFACTURER

                                pData.WindowType6UValue = dblFirstModifiedUValue
                                pData.WindowType6SolarTransmittanceFactor = dblFourthModifiedUValue

                                pData.WindowType6Area = dblThirdArea * (MAXIMUM_SAP - pReducedData.DoubleGlazingPercentageMain) / 100
                                pData._WindowType6Rooflight = False

                            End If
                        End If
                    End If
                Else

                    ' With no double glazing, the additional extension's whole area goes to the
                    ' first free slot of 3, 4 and 5.
                    If blnWE_3 = False Then
                        blnWE_3 = True

                        pData.WindowType3Orientation = "Unknown"
                        pData.WindowType3Construction = "Sgl glazed"
                        pData.WindowType3Frame = "Wood"
                        pData.WindowType3AirGap = "N/A"
                        pData.WindowType3Coating = "N/A"
                        pData.WindowType3Source = WINDOW_SOURCE_MANUFACTURER

                        pData.WindowType3UValue = dblFirstModifiedUValue
                        pData.WindowType3SolarTransmittanceFactor = dblFourthModifiedUValue

                        pData.WindowType3Area = dblThirdArea
                        pData._WindowType3Rooflight = False

                    Else

                        If blnWE_4 = False Then
                            blnWE_4 = True

                            pData.WindowType4Orientation = "Unknown"
                            pData.WindowType4Construction = "Sgl glazed"
                            pData.WindowType4Frame = "Wood"
                            pData.WindowType4AirGap = "N/A"
                            pData.WindowType4Coating = "N/A"
                            pData.WindowType4Source = WINDOW_SOURCE_MANUFACTURER

                            pData.WindowType4UValue = dblFirstModifiedUValue
                            pData.WindowType4SolarTransmittanceFactor = dblFourthModifiedUValue
                            pData.WindowType4Area = dblThirdArea
                            pData._WindowType4Rooflight = False

                        Else
                            blnWE_5 = True

                            pData.WindowType5Orientation = "Unknown"
                            pData.WindowType5Construction = "Sgl glazed"
                            pData.WindowType5Frame = "Wood"
                            pData.WindowType5AirGap = "N/A"
                            pData.WindowType5Coating = "N/A"
                            pData.WindowType5Source = WINDOW_SOURCE_MANUFACTURER

                            pData.WindowType5UValue = dblFirstModifiedUValue
                            pData.WindowType5SolarTransmittanceFactor = dblFourthModifiedUValue

                            pData.WindowType5Area = dblThirdArea
                            pData._WindowType5Rooflight = False

                        End If
                    End If
                End If
            End If

        End If

        'No windows entered:
        If blnWE_2 = False Then
            ' Slots 2 to 12 that were not claimed are blanked. No value left in pData from before
            ' this call then reaches the rating.
            pData.WindowType2Orientation = "N/A"
            pData.WindowType2Construction = "N/A"
            pData.WindowType2Frame = "N/A"
            pData.WindowType2AirGap = "N/A"
            pData.WindowType2Coating = "N/A"
            pData.WindowType2Source = "N/A"
            pData.WindowType2UValue = 0
            pData.WindowType2SolarTransmittanceFactor = 0
            pData.WindowType2Area = 0
            pData._WindowType2Rooflight = False

        End If

        If blnWE_3 = False Then
            pData.WindowType3Orientation = "N/A"
            pData.WindowType3Construction = "N/A"
            pData.WindowType3Frame = "N/A"
            pData.WindowType3AirGap = "N/A"
            pData.WindowType3Coating = "N/A"
            pData.WindowType3Source = "N/A"

            pData.WindowType3UValue = 0
            pData.WindowType3SolarTransmittanceFactor = 0

            pData.WindowType3Area = 0
            pData._WindowType3Rooflight = False

        End If

        If blnWE_4 = False Then
            pData.WindowType4Orientation = "N/A"
            pData.WindowType4Construction = "N/A"
            pData.WindowType4Frame = "N/A"
            pData.WindowType4AirGap = "N/A"
            pData.WindowType4Coating = "N/A"
            pData.WindowType4Source = "N/A"
            pData.WindowType4UValue = 0
            pData.WindowType4SolarTransmittanceFactor = 0
            pData.WindowType4Area = 0
            pData._WindowType4Rooflight = False

        End If

        If blnWE_5 = False Then
            pData.WindowType5Orientation = "N/A"
            pData.WindowType5Construction = "N/A"
            pData.WindowType5Frame = "N/A"
            pData.WindowType5AirGap = "N/A"
            pData.WindowType5Coating = "N/A"
            pData.WindowType5Source = "N/A"
            pData.WindowType5UValue = 0
            pData.WindowType5SolarTransmittanceFactor = 0
            pData.WindowType5Area = 0
            pData._WindowType5Rooflight = False

        End If

        If blnWE_6 = False Then
            pData.WindowType6Orientation = "N/A"
            pData.WindowType6Construction = "N/A"
            pData.WindowType6Frame = "N/A"
            pData.WindowType6AirGap = "N/A"
            pData.WindowType6Coating = "N/A"
            pData.WindowType6Source = "N/A"
            pData.WindowType6UValue = 0
            pData.WindowType6SolarTransmittanceFactor = 0
            pData.WindowType6Area = 0
            pData._WindowType6Rooflight = False

        End If

        If blnWE_7 = False Then
            pData.WindowType7Orientation = "N/A"
            pData.WindowType7Construction = "N/A"
            pData.WindowType7Frame = "N/A"
            pData.WindowType7AirGap = "N/A"
            pData.WindowType7Coating = "N/A"
            pData.WindowType7Source = "N/A"
            pData.WindowType7UValue = 0
            pData.WindowType7SolarTransmittanceFactor = 0
            pData.WindowType7Area = 0
            pData._WindowType7Rooflight = False

        End If

        If blnWE_8 = False Then
            pData.WindowType8Orientation = "N/A"
            pData.WindowType8Construction = "N/A"
            pData.WindowType8Frame = "N/A"
            pData.WindowType8AirGap = "N/A"
            pData.WindowType8Coating = "N/A"
            pData.WindowType8Source = "N/A"
            pData.WindowType8UValue = 0
            pData.WindowType8SolarTransmittanceFactor = 0
            pData.WindowType8Area = 0
            pData._WindowType8Rooflight = False

        End If

        If blnWE_9 = False Then
            pData.WindowType9Orientation = "N/A"
            pData.WindowType9Construction = "N/A"
            pData.WindowType9Frame = "N/A"
            pData.WindowType9AirGap = "N/A"
            pData.WindowType9Coating = "N/A"
            pData.WindowType9Source = "N/A"
            pData.WindowType9UValue = 0
            pData.WindowType9SolarTransmittanceFactor = 0
            pData.WindowType9Area = 0
            pData._WindowType9Rooflight = False

        End If

        If blnWE_10 = False Then
            pData.WindowType10Orientation = "N/A"
            pData.WindowType10Construction = "N/A"
            pData.WindowType10Frame = "N/A"
            pData.WindowType10AirGap = "N/A"
            pData.WindowType10Coating = "N/A"
            pData.WindowType10Source = "N/A"
            pData.WindowType10UValue = 0
            pData.WindowType10SolarTransmittanceFactor = 0
            pData.WindowType10Area = 0
            pData._WindowType10Rooflight = False

        End If

        If blnWE_11 = False Then
            pData.WindowType11Orientation = "N/A"
            pData.WindowType11Construction = "N/A"
            pData.WindowType11Frame = "N/A"
            pData.WindowType11AirGap = "N/A"
            pData.WindowType11Coating = "N/A"
            pData.WindowType11Source = "N/A"
            pData.WindowType11UValue = 0
            pData.WindowType11SolarTransmittanceFactor = 0
            pData.WindowType11Area = 0
            pData._WindowType11Rooflight = False

        End If

        If blnWE_12 = False Then
            pData.WindowType12Orientation = "N/A"
            pData.WindowType12Construction = "N/A"
            pData.WindowType12Frame = "N/A"
            pData.WindowType12AirGap = "N/A"
            pData.WindowType12Coating = "N/A"
            pData.WindowType12Source = "N/A"
            pData.WindowType12UValue = 0
            pData.WindowType12SolarTransmittanceFactor = 0
            pData.WindowType12Area = 0
            pData._WindowType12Rooflight = False

        End If
        ' Window 13 and both rooflight entries are always blank. Itemised rooflights are marked on
        ' each window through _WindowTypeNRooflight instead.
        pData.WindowType13Orientation = "N/A"
        pData.WindowType13Construction = "N/A"
        pData.WindowType13Frame = "N/A"
        pData.WindowType13AirGap = "N/A"
        pData.WindowType13Coating = "N/A"
        pData.WindowType13Source = "N/A"
        pData.WindowType13UValue = 0
        pData.WindowType13SolarTransmittanceFactor = 0
        pData.WindowType13Area = 0

        'Rooflights
        pData.RooflightAngle = "N/A"
        ' Both rooflight entries are blanked on every path.
        pData.RooflightOrientation = "N/A"
        pData.RooflightConstruction = "N/A"
        pData.RooflightFrame = "N/A"
        pData.RooflightAirGap = "N/A"
        pData.RooflightCoating = "N/A"
        pData.RooflightSource = "N/A"
        pData.RoofLightUValue = 0
        pData.RooflightSolarTransmittanceFactor = 0
        pData.RoofLightArea = 0

        pData.Rooflight2Angle = "N/A"
        pData.Rooflight2Orientation = "N/A"
        pData.Rooflight2Construction = "N/A"
        pData.Rooflight2Frame = "N/A"
        pData.Rooflight2AirGap = "N/A"
        pData.Rooflight2Coating = "N/A"
        pData.Rooflight2Source = "N/A"
        pData.Rooflight2UValue = 0
        pData.Rooflight2SolarTransmittanceFactor = 0
        pData.Rooflight2Area = 0

        'Conservatory:
        If pReducedData.ConservatoryType = "Not Separated" Then
            ' The open-plan conservatory wall area is perimeter times height, and its roof area
            ' equals its floor area.
            pData.ConservatoryWallArea = pData.ConservatoryFloorPerimeter * pData.ConservatoryFloorHeight
            ' Roof area equals floor area, and wall area is perimeter times the height set
            ' earlier. Unrecognised height text gives 0 height and so no wall area.
            pData.ConservatoryRoofArea = pData.ConservatoryFloorArea
        Else
            ' Separated conservatories, or no conservatory, add no glazing.
            pData.ConservatoryWallArea = 0
            pData.ConservatoryRoofArea = 0
        End If

        'Walls:

        pData.WallType1Construction = "U-Value"
        ' The main wall U-value comes from region, main age letter, construction and insulation.
        pData.WallType1UValue = RDCalculateWallUValue(pReducedData.Region, strFirstChar, pReducedData.WallConstructionMain, pReducedData.WallInsulationMain)

        ' The main wall U-value is also reported back on the reduced survey.
        pReducedData._WallUValueMain = pData.WallType1UValue

        dblTotalJointsAndGaps = 0
        If pReducedData.BasementPresent Then
            ' Storey heights are raised in place on pData: 0.25 m on every upper storey, and on
            ' the ground storey only when a basement lies below it. Anything that reads these
            ' heights after this point sees the raised values, so this block must run exactly once
            ' per call. The conservatory height was taken earlier from the unraised survey
            ' heights.
            pData.GroundFloorHeight = pData.GroundFloorHeight + 0.25
        End If

        ' Gross wall area is storey height times perimeter, summed storey by storey. Example: a
        ' ground storey of 2.5 m by 40 m gives 100 m2. A first storey of 2.4 m (2.65 m with the
        ' allowance) by 38 m adds 100.7 m2.
        dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.GroundFloorHeight * pData.GroundFloorPerimeter)

        If pReducedData.NoOfStoreys >= 2 Then
            If pReducedData.FirstFloorArea > pReducedData.GroundFloorArea Then
                ' The overhanging floor is part of the first storey, so its height gets the same
                ' 0.25 m as the first floor.
                pData.ExposedFloorHeight = pData.ExposedFloorHeight + 0.25

            End If
            ' The 0.25 m added to each upper storey is kept in pData and goes on to the rating as
            ' the storey height.
            pData.FirstFloorHeight = pData.FirstFloorHeight + 0.25

            ' The first-floor wall area uses the raised height and the scaled first-floor
            ' perimeter.
            dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.FirstFloorHeight * pData.FirstFloorPerimeter)

        End If
        If pReducedData.NoOfStoreys >= 3 Then
            ' Upper storeys are walled only up to NoOfStoreys. Storeys above the count keep their
            ' surveyed height and add no wall.
            pData.SecondFloorHeight = pData.SecondFloorHeight + 0.25

            dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.SecondFloorHeight * pData.SecondFloorPerimeter)

        End If
        If pReducedData.NoOfStoreys >= 4 Then
            pData.ThirdFloorHeight = pData.ThirdFloorHeight + 0.25

            dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.ThirdFloorHeight * pData.ThirdFloorPerimeter)

        End If
        If pReducedData.NoOfStoreys >= 5 Then
            pData.FourthFloorHeight = pData.FourthFloorHeight + 0.25

            dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.FourthFloorHeight * pData.FourthFloorPerimeter)
        End If
        If pReducedData.NoOfStoreys >= 6 Then
            pData.FifthFloorHeight = pData.FifthFloorHeight + 0.25

            dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.FifthFloorHeight * pData.FifthFloorPerimeter)
        End If

        If pReducedData.NoOfStoreys >= 7 Then
            pData.SixthFloorHeight = pData.SixthFloorHeight + 0.25

            dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.SixthFloorHeight * pData.SixthFloorPerimeter)
        End If

        If pReducedData.NoOfStoreys >= 8 Then
            pData.SeventhFloorHeight = pData.SeventhFloorHeight + 0.25

            dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.SeventhFloorHeight * pData.SeventhFloorPerimeter)
        End If

        ' The door comes off the main wall here only when there is no unheated corridor. With an
        ' unheated corridor, the door is taken off the corridor wall section further down instead,
        ' so it is never subtracted twice.
        If pReducedData.BlockCorridorType <> "Unheated Corridor" Then
            dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.DoorType1Area
        End If

        ' Wall area after the door but before any windows are removed. It is passed to
        ' RDAdjustWindowArea together with the window area taken off the wall.
        dblLievingArea = dblTotalJointsAndGaps

        ' On the itemised path, each window is taken off the wall of the part named by its
        ' location.
        If pReducedData.WindowAreaMain = "Much Less than Typical" Or pReducedData.WindowAreaMain = "Much Greater than Typical" Or pReducedData.DoubleGlazingMultipleMain Then

            ' Only vertical windows in the main property come off its wall area; rooflights are
            ' left out.
            If pReducedData.WindowLocation1 = "Main Property" And pReducedData.Rooflight1 = False Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType1Area
            End If

            If pReducedData.WindowLocation2 = "Main Property" And pReducedData.Rooflight2 = False Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType2Area
            End If

            If pReducedData.WindowLocation3 = "Main Property" And pReducedData.Rooflight3 = False Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType3Area
            End If

            If pReducedData.WindowLocation4 = "Main Property" And pReducedData.Rooflight4 = False Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType4Area
            End If

            If pReducedData.WindowLocation5 = "Main Property" And pReducedData.Rooflight5 = False Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType5Area
            End If

            If pReducedData.WindowLocation6 = "Main Property" And pReducedData.Rooflight6 = False Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType6Area
            End If

            If pReducedData.WindowLocation7 = "Main Property" And pReducedData.Rooflight7 = False Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType7Area
            End If

            If pReducedData.WindowLocation8 = "Main Property" And pReducedData.Rooflight8 = False Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType8Area
            End If

            If pReducedData.WindowLocation9 = "Main Property" And pReducedData.Rooflight9 = False Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType9Area
            End If

            If pReducedData.WindowLocation10 = "Main Property" And pReducedData.Rooflight10 = False Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType10Area
            End If

            If pReducedData.WindowLocation11 = "Main Property" And pReducedData.Rooflight11 = False Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType11Area
            End If

            If pReducedData.WindowLocation12 = "Main Property" And pReducedData.Rooflight12 = False Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType12Area
            End If
        Else
            ' On the typical-area path, the main property's windows are slot 1, plus slot 2 when
            ' the glazing is partial.
            dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType1Area

            ' This starts the main property's window total for RDAdjustWindowArea.
            dblSpaceArea = pData.WindowType1Area

            If pReducedData.DoubleGlazingPercentageMain > 0 And pReducedData.DoubleGlazingPercentageMain < MAXIMUM_SAP Then
                ' Slot 2 is the main property's single-glazed part only when the glazing is
                ' partial.
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType2Area

                dblSpaceArea = dblSpaceArea + pData.WindowType2Area

            End If
        End If

        ' The alternative wall is taken off whichever part it sits in, and is listed as its own
        ' wall slot further down.
        If pReducedData.WallLocationAlt = "Main Property" Then
            dblTotalJointsAndGaps = dblTotalJointsAndGaps - pReducedData.WallAreaAlt

        End If
        ' This reads not much less, not much greater and no multiple glazing. It is true only
        ' on the typical-area window path.
        If Not (pReducedData.WindowAreaMain = "Much Less than Typical") And Not (pReducedData.WindowAreaMain = "Much Greater than Typical") And Not pReducedData.DoubleGlazingMultipleMain Then
            If pReducedData.DoubleGlazingPercentageMain > 0 And pReducedData.DoubleGlazingPercentageMain < MAXIMUM_SAP Then
                ' RDAdjustWindowArea is given the windows taken off, the wall area before windows,
                ' the percentage and the main property's slot areas. With full or no double
                ' glazing, only slot 1 is passed.
                RDAdjustWindowArea(dblSpaceArea, dblLievingArea, pReducedData.DoubleGlazingPercentageMain, pData.WindowType1Area, pData.WindowType2Area)
            Else
                RDAdjustWindowArea(dblSpaceArea, dblLievingArea, pReducedData.DoubleGlazingPercentageMain, pData.WindowType1Area, 0)
            End If

        End If

        'Wall Type 1
        pData.WallType1Area = dblTotalJointsAndGaps

        ' The extension wall section goes in wall slot 2. Its blnWallType2 flag keeps the
        ' alternative, corridor and room-in-roof walls out of that slot.
        If pReducedData.AgeBandExtension <> s_NA Then
            blnWallType2 = True

            pData.WallType2Construction = "U-Value"
            ' The extension wall U-value uses the extension's own age letter, construction and
            ' insulation.
            pData.WallType2UValue = RDCalculateWallUValue(pReducedData.Region, strFirstCharExtension, pReducedData.WallConstructionExtension, pReducedData.WallInsulationExtension)

            ' The extension's wall U-value is reported back on the reduced survey.
            pReducedData._WallUValueExtension = pData.WallType2UValue

            ' Assigning Nothing to a Double sets it to 0. The extension's wall area is built from
            ' scratch rather than added onto the main property's wall area, which is already
            ' stored in WallType1Area.
            dblTotalJointsAndGaps = Nothing

            ' The extension's ground storey gets no 0.25 m allowance; only its upper storeys do.
            dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.GroundFloorHeightExtension * pData.GroundFloorPerimeterExtension)

            If pReducedData.NoOfStoreysExtension >= 2 Then
                ' Each extension upper storey height is raised by 0.25 in place on pData, just as
                ' the main property's storeys were.
                pData.FirstFloorHeightExtension = pData.FirstFloorHeightExtension + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.FirstFloorHeightExtension * pData.FirstFloorPerimeterExtension)
            End If
            If pReducedData.NoOfStoreysExtension >= 3 Then
                pData.SecondFloorHeightExtension = pData.SecondFloorHeightExtension + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.SecondFloorHeightExtension * pData.SecondFloorPerimeterExtension)
            End If
            If pReducedData.NoOfStoreysExtension >= 4 Then
                pData.ThirdFloorHeightExtension = pData.ThirdFloorHeightExtension + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.ThirdFloorHeightExtension * pData.ThirdFloorPerimeterExtension)

            End If
            If pReducedData.NoOfStoreysExtension >= 5 Then
                pData.FourthFloorHeightExtension = pData.FourthFloorHeightExtension + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.FourthFloorHeightExtension * pData.FourthFloorPerimeterExtension)

            End If
            If pReducedData.NoOfStoreysExtension >= 6 Then
                pData.FifthFloorHeightExtension = pData.FifthFloorHeightExtension + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.FifthFloorHeightExtension * pData.FifthFloorPerimeterExtension)

            End If
            If pReducedData.NoOfStoreysExtension >= 7 Then
                pData.SixthFloorHeightExtension = pData.SixthFloorHeightExtension + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.SixthFloorHeightExtension * pData.SixthFloorPerimeterExtension)

            End If
            If pReducedData.NoOfStoreysExtension >= 8 Then
                pData.SeventhFloorHeightExtension = pData.SeventhFloorHeightExtension + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.SeventhFloorHeightExtension * pData.SeventhFloorPerimeterExtension)

            End If

            ' No door is taken off the extension's wall.
            dblLievingArea = dblTotalJointsAndGaps

            If pReducedData.WindowAreaMain = "Much Less than Typical" Or pReducedData.WindowAreaMain = "Much Greater than Typical" Or pReducedData.DoubleGlazingMultipleMain Then

                ' Only vertical windows whose location is "Extension" come off this wall.
                If pReducedData.WindowLocation1 = "Extension" And pReducedData.Rooflight1 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType1Area
                End If

                If pReducedData.WindowLocation2 = "Extension" And pReducedData.Rooflight2 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType2Area
                End If

                If pReducedData.WindowLocation3 = "Extension" And pReducedData.Rooflight3 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType3Area
                End If

                If pReducedData.WindowLocation4 = "Extension" And pReducedData.Rooflight4 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType4Area
                End If

                If pReducedData.WindowLocation5 = "Extension" And pReducedData.Rooflight5 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType5Area
                End If

                If pReducedData.WindowLocation6 = "Extension" And pReducedData.Rooflight6 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType6Area
                End If

                If pReducedData.WindowLocation7 = "Extension" And pReducedData.Rooflight7 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType7Area
                End If

                If pReducedData.WindowLocation8 = "Extension" And pReducedData.Rooflight8 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType8Area
                End If

                If pReducedData.WindowLocation9 = "Extension" And pReducedData.Rooflight9 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType9Area
                End If

                If pReducedData.WindowLocation10 = "Extension" And pReducedData.Rooflight10 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType10Area
                End If

                If pReducedData.WindowLocation11 = "Extension" And pReducedData.Rooflight11 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType11Area
                End If

                If pReducedData.WindowLocation12 = "Extension" And pReducedData.Rooflight12 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType12Area
                End If
            Else
                If pReducedData.DoubleGlazingPercentageMain > 0 And pReducedData.DoubleGlazingPercentageMain < MAXIMUM_SAP Then
                    ' Typical-area windows sit in fixed slots. The main property uses slot 1, plus
                    ' slot 2 when glazing is mixed. The extension's double and single windows are
                    ' then slots 3 and 4, or slot 2 alone when it has a single window type. These
                    ' indices must stay in step with how the window section fills the slots.
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType3Area
                    dblSpaceArea = pData.WindowType3Area
                    If pReducedData.AgeBandExtension <> s_NA Then
                        dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType4Area
                        dblSpaceArea = dblSpaceArea + pData.WindowType4Area

                    End If
                Else
                    ' With full or no double glazing, the extension's windows are the single entry
                    ' in slot 2.
                    If pReducedData.AgeBandExtension <> s_NA Then
                        dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType2Area
                        dblSpaceArea = pData.WindowType2Area

                    End If
                End If
            End If

            ' The alternative wall is taken off here only when it is located in the extension.
            If pReducedData.WallLocationAlt = "Extension" Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pReducedData.WallAreaAlt

            End If
            If Not (pReducedData.WindowAreaMain = "Much Less than Typical") And Not (pReducedData.WindowAreaMain = "Much Greater than Typical") And Not pReducedData.DoubleGlazingMultipleMain Then
                If pReducedData.DoubleGlazingPercentageMain > 0 And pReducedData.DoubleGlazingPercentageMain < MAXIMUM_SAP Then
                    ' The extension's slot areas are passed to RDAdjustWindowArea: slots 3 and 4
                    ' when glazing is mixed, otherwise slot 2.
                    RDAdjustWindowArea(dblSpaceArea, dblLievingArea, pReducedData.DoubleGlazingPercentageMain, pData.WindowType3Area, pData.WindowType4Area)
                Else
                    RDAdjustWindowArea(dblSpaceArea, dblLievingArea, pReducedData.DoubleGlazingPercentageMain, pData.WindowType2Area, 0)
                End If

            End If
            ' The extension wall ends up in slot 2 after its windows and any alternative wall are
            ' removed.
            pData.WallType2Area = dblTotalJointsAndGaps
        End If

        ' The additional extension's wall section goes in slot 3, built the same way with its own
        ' age letter.
        If pReducedData.AgeBandExtension2 <> s_NA Then
            blnWallType3 = True

            pData.WallType3Construction = "U-Value"
            pData.WallType3UValue = RDCalculateWallUValue(pReducedData.Region, strFirstCharExtension2, pReducedData.WallConstructionExtension2, pReducedData.WallInsulationExtension2)

            ' The additional extension's wall U-value is reported back on the reduced survey.
            pReducedData._WallUValueExtension2 = pData.WallType3UValue

            dblTotalJointsAndGaps = Nothing
            ' The additional extension's ground storey also gets no 0.25 allowance.
            dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.GroundFloorHeightExtension2 * pData.GroundFloorPerimeterExtension2)

            If pReducedData.NoOfStoreysExtension2 >= 2 Then
                pData.FirstFloorHeightExtension2 = pData.FirstFloorHeightExtension2 + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.FirstFloorHeightExtension2 * pData.FirstFloorPerimeterExtension2)
            End If

            If pReducedData.NoOfStoreysExtension2 >= 3 Then
                pData.SecondFloorHeightExtension2 = pData.SecondFloorHeightExtension2 + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.SecondFloorHeightExtension2 * pData.SecondFloorPerimeterExtension2)
            End If
            If pReducedData.NoOfStoreysExtension2 >= 4 Then
                pData.ThirdFloorHeightExtension2 = pData.ThirdFloorHeightExtension2 + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.ThirdFloorHeightExtension2 * pData.ThirdFloorPerimeterExtension2)
            End If
            If pReducedData.NoOfStoreysExtension2 >= 5 Then
                pData.FourthFloorHeightExtension2 = pData.FourthFloorHeightExtension2 + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.FourthFloorHeightExtension2 * pData.FourthFloorPerimeterExtension2)
            End If
            If pReducedData.NoOfStoreysExtension2 >= 6 Then
                pData.FifthFloorHeightExtension2 = pData.FifthFloorHeightExtension2 + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.FifthFloorHeightExtension2 * pData.FifthFloorPerimeterExtension2)
            End If
            If pReducedData.NoOfStoreysExtension2 >= 7 Then
                pData.SixthFloorHeightExtension2 = pData.SixthFloorHeightExtension2 + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.SixthFloorHeightExtension2 * pData.SixthFloorPerimeterExtension2)
            End If
            If pReducedData.NoOfStoreysExtension2 >= 8 Then
                pData.SeventhFloorHeightExtension2 = pData.SeventhFloorHeightExtension2 + 0.25
                dblTotalJointsAndGaps = dblTotalJointsAndGaps + (pData.SeventhFloorHeightExtension2 * pData.SeventhFloorPerimeterExtension2)
            End If

            dblLievingArea = dblTotalJointsAndGaps

            If pReducedData.WindowAreaMain = "Much Less than Typical" Or pReducedData.WindowAreaMain = "Much Greater than Typical" Or pReducedData.DoubleGlazingMultipleMain Then

                ' Only vertical windows located in "Extension (Additional)" come off this wall.
                If pReducedData.WindowLocation1 = "Extension (Additional)" And pReducedData.Rooflight1 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType1Area
                End If

                If pReducedData.WindowLocation2 = "Extension (Additional)" And pReducedData.Rooflight2 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType2Area
                End If

                If pReducedData.WindowLocation3 = "Extension (Additional)" And pReducedData.Rooflight3 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType3Area
                End If

                If pReducedData.WindowLocation4 = "Extension (Additional)" And pReducedData.Rooflight4 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType4Area
                End If

                If pReducedData.WindowLocation5 = "Extension (Additional)" And pReducedData.Rooflight5 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType5Area
                End If

                If pReducedData.WindowLocation6 = "Extension (Additional)" And pReducedData.Rooflight6 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType6Area
                End If

                If pReducedData.WindowLocation7 = "Extension (Additional)" And pReducedData.Rooflight7 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType7Area
                End If

                If pReducedData.WindowLocation8 = "Extension (Additional)" And pReducedData.Rooflight8 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType8Area
                End If

                If pReducedData.WindowLocation9 = "Extension (Additional)" And pReducedData.Rooflight9 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType9Area
                End If

                If pReducedData.WindowLocation10 = "Extension (Additional)" And pReducedData.Rooflight10 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType10Area
                End If

                If pReducedData.WindowLocation11 = "Extension (Additional)" And pReducedData.Rooflight11 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType11Area
                End If

                If pReducedData.WindowLocation12 = "Extension (Additional)" And pReducedData.Rooflight12 = False Then
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType12Area
                End If

            Else
                If pReducedData.DoubleGlazingPercentageMain > 0 And pReducedData.DoubleGlazingPercentageMain < MAXIMUM_SAP Then
                    ' The additional extension follows the same slot rule: slots 5 and 6 when
                    ' glazing is mixed, otherwise slot 3.
                    dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType5Area
                    dblSpaceArea = pData.WindowType5Area
                    If pReducedData.AgeBandExtension2 <> s_NA Then
                        dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType6Area
                        dblSpaceArea = dblSpaceArea + pData.WindowType6Area

                    End If
                Else
                    If pReducedData.AgeBandExtension2 <> s_NA Then
                        ' With full or no double glazing, slot 3 holds the additional extension's
                        ' windows.
                        dblTotalJointsAndGaps = dblTotalJointsAndGaps - pData.WindowType3Area
                        dblSpaceArea = pData.WindowType3Area
                    End If
                End If
            End If

            ' The alternative wall is taken off here only when it is located in the additional
            ' extension.
            If pReducedData.WallLocationAlt = "Extension (Additional)" Then
                dblTotalJointsAndGaps = dblTotalJointsAndGaps - pReducedData.WallAreaAlt
            End If

            If Not (pReducedData.WindowAreaMain = "Much Less than Typical") And Not (pReducedData.WindowAreaMain = "Much Greater than Typical") And Not pReducedData.DoubleGlazingMultipleMain Then
                If pReducedData.DoubleGlazingPercentageMain > 0 And pReducedData.DoubleGlazingPercentageMain < MAXIMUM_SAP Then
                    RDAdjustWindowArea(dblSpaceArea, dblLievingArea, pReducedData.DoubleGlazingPercentageMain, pData.WindowType5Area, pData.WindowType6Area)
                Else
                    RDAdjustWindowArea(dblSpaceArea, dblLievingArea, pReducedData.DoubleGlazingPercentageMain, pData.WindowType3Area, 0)
                End If
            End If
            ' The additional extension's wall ends up in slot 3.
            pData.WallType3Area = dblTotalJointsAndGaps
        End If

        'Alternate Wall Values:

        If pReducedData.WallLocationAlt <> s_NA Then

            ' The alternative wall's U-value comes from the same wall U-value routine as every
            ' other wall, keyed on its own construction and insulation.
            snSQL = "983 RdSAP2005-RDSAP - Wall U-Values"

            ' The alternative wall's U-value uses the age band of the part it belongs to.
            If pReducedData.WallLocationAlt = "Main Property" Then
                strSql = strFirstChar
            Else
                If pReducedData.WallLocationAlt = "Extension" Then
                    strSql = strFirstCharExtension
                Else
                    If pReducedData.WallLocationAlt = "Extension (Additional)" Then
                        ' A location other than these three leaves strSql as Nothing for the
                        ' U-value call.
                        strSql = strFirstCharExtension2
                    End If
                End If
            End If
            dblModifiedUValue = RDCalculateWallUValue(pReducedData.Region, strSql, pReducedData.WallConstructionAlt, pReducedData.WallInsulationAlt)

            ' The alternative wall's U-value is reported back on the reduced survey.
            pReducedData._WallUValueAlt = dblModifiedUValue

            ' Wall slots: 1 is the main property, 2 the extension and 3 the additional extension
            ' when present. The alternative wall, the unheated-corridor wall and the room-in-roof
            ' walls then take the next free slot, tracked by the blnWallType flags.
            If blnWallType2 = False Then
                ' Slot 2 is free only when there is no extension.
                blnWallType2 = True

                pData.WallType2Construction = "U-Value"
                pData.WallType2Area = pReducedData.WallAreaAlt
                pData.WallType2UValue = dblModifiedUValue

            Else
                If blnWallType3 = False Then
                    blnWallType3 = True

                    pData.WallType3Construction = "U-Value"
                    pData.WallType3Area = pReducedData.WallAreaAlt
                    pData.WallType3UValue = dblModifiedUValue

                Else
                    ' Slot 4 is used when both extensions have taken slots 2 and 3.
                    blnWallType4 = True

                    pData.WallType4Construction = "U-Value"
                    pData.WallType4Area = pReducedData.WallAreaAlt
                    pData.WallType4UValue = dblModifiedUValue

                End If
            End If
        End If

        If pReducedData.BlockCorridorType = "Unheated Corridor" Then
            ' An unheated corridor adds 0.4 to the wall's thermal resistance: 1 / (1/U + 0.4).
            ' Example: a wall U-value of 1.5 gives 1 / (0.667 + 0.4) = 0.94.
            dblModifiedUValue = 1 / ((1 / pData.WallType1UValue) + 0.4)

            If pReducedData.BasementPresent Then
                ' Corridor wall area is the block wall length times the surveyed storey height,
                ' using the basement storey when there is one and without the 0.25 m allowance.
                ' Example: 5 m by 2.4 m is 12 m2, and after a 1.85 m2 door the corridor section is
                ' 10.15 m2. The whole 12 m2 is moved out of WallType1, and the remainder goes into
                ' the next free wall slot.
                dblArea = pReducedData.BlockWallLength * pReducedData.BasementFloorHeight

            Else
                ' Without a basement, the corridor wall uses the surveyed ground height, so the
                ' 0.25 m allowance is not applied.
                dblArea = pReducedData.BlockWallLength * pReducedData.GroundFloorHeight

            End If

            pData.WallType1Area = pData.WallType1Area - dblArea
            ' The door sits in the corridor wall, which is why the main wall kept its door area
            ' when the corridor is unheated.
            dblArea = dblArea - pData.DoorType1Area

            ' The corridor section takes the first free wall slot from 2 to 6.
            If blnWallType2 = False Then
                blnWallType2 = True

                pData.WallType2Construction = "U-Value"
                pData.WallType2UValue = dblModifiedUValue
                pData.WallType2Area = dblArea
            Else
                If blnWallType3 = False Then
                    blnWallType3 = True

                    pData.WallType3Construction = "U-Value"
                    pData.WallType3UValue = dblModifiedUValue
                    pData.WallType3Area = dblArea
                Else
                    If blnWallType4 = False Then
                        blnWallType4 = True

                        pData.WallType4Construction = "U-Value"
                        pData.WallType4UValue = dblModifiedUValue

                        pData.WallType4Area = dblArea
                    Else
                        If blnWallType5 = False Then
                            blnWallType5 = True

                            pData.WallType5Construction = "U-Value"
                            pData.WallType5UValue = dblModifiedUValue
                            pData.WallType5Area = dblArea
                        Else
                            ' Slot 6 is taken without checking its flag when slots 2 to 5 are all
                            ' full.
                            blnWallType6 = True

                            pData.WallType6Construction = "U-Value"
                            pData.WallType6UValue = dblModifiedUValue

                            pData.WallType6Area = dblArea
                        End If
                    End If
                End If
            End If
        End If

        ' This sets the same value as at the start of the floor section.
        pData.BasementPresent = pReducedData.BasementPresent

        If pReducedData.BasementPresent Then
            ' Basement wall area uses the surveyed height and perimeter directly, with the main
            ' wall's U-value.
            pData.BasementWallArea = pReducedData.BasementFloorHeight * pReducedData.BasementFloorPerimeter
            ' The basement wall U-value uses the main age letter, construction and insulation. Its
            ' area uses the unscaled survey height and perimeter.
            pData.BasementWallUValue = RDCalculateWallUValue(pReducedData.Region, strFirstChar, pReducedData.WallConstructionMain, pReducedData.WallInsulationMain)
        Else
            pData.BasementWallUValue = 0
            pData.BasementWallArea = 0
        End If
        ' Unused wall slots are cleared so each has a defined value.
        If blnWallType2 = False Then
            pData.WallType2Construction = "N/A"
            pData.WallType2UValue = 0
            pData.WallType2Area = 0
        End If

        If blnWallType3 = False Then
            pData.WallType3Construction = "N/A"
            pData.WallType3UValue = 0
            pData.WallType3Area = 0
        End If

        If blnWallType4 = False Then
            pData.WallType4Construction = "N/A"
            pData.WallType4UValue = 0
            pData.WallType4Area = 0
        End If

        If blnWallType5 = False Then
            pData.WallType5Construction = "N/A"
            pData.WallType5UValue = 0
            pData.WallType5Area = 0
        End If

        If blnWallType6 = False Then
            pData.WallType6Construction = "N/A"
            pData.WallType6UValue = 0
            pData.WallType6Area = 0
        End If

        'Thermal Bridging:

        pData.TBknown = False
        ' Thermal bridging is always a calculated y-value with no known reference.
        pData.TBtype = "Calculated Value"
        pData.TBReference = "N/A"
        If Contains("ABCDEFGHI", strFirstChar) = True Then

            pData.TBYValue = 0.15

        Else
            If strFirstChar = "J" Then
                pData.TBYValue = 0.11
            Else
                If strFirstChar = "K" Then
                    pData.TBYValue = 0.08
                End If
            End If
        End If
        ' Each extension present takes the main property's y-value; the extension's own age band
        ' is not used.
        If pReducedData.AgeBandExtension <> s_NA Then
            pData.TBYValueExtension1 = pData.TBYValue
        Else
            pData.TBYValueExtension1 = 0
        End If

        If pReducedData.AgeBandExtension2 <> s_NA Then
            pData.TBYValueExtension2 = pData.TBYValue
        Else
            pData.TBYValueExtension2 = 0
        End If

        ' All twenty itemised junction values and lengths are cleared.
        pData.TBvalue1 = 0
        pData.TBvalue2 = 0
        pData.TBvalue3 = 0
        pData.TBvalue4 = 0
        pData.TBvalue5 = 0
        pData.TBvalue6 = 0
        pData.TBvalue7 = 0
        pData.TBvalue8 = 0
        pData.TBvalue9 = 0
        pData.TBvalue10 = 0
        pData.TBvalue11 = 0
        pData.TBvalue12 = 0
        pData.TBvalue13 = 0
        pData.TBvalue14 = 0
        pData.TBvalue15 = 0
        pData.TBvalue16 = 0
        pData.TBvalue17 = 0
        pData.TBvalue18 = 0
        pData.TBvalue19 = 0
        pData.TBvalue20 = 0
        pData.TBlength1 = 0
        pData.TBlength2 = 0
        pData.TBlength3 = 0
        pData.TBlength4 = 0
        pData.TBlength5 = 0
        pData.TBlength6 = 0
        pData.TBlength7 = 0
        pData.TBlength8 = 0
        pData.TBlength9 = 0
        pData.TBlength10 = 0
        pData.TBlength11 = 0
        pData.TBlength12 = 0
        pData.TBlength13 = 0
        pData.TBlength14 = 0
        pData.TBlength15 = 0
        pData.TBlength16 = 0
        pData.TBlength17 = 0
        pData.TBlength18 = 0
        pData.TBlength19 = 0
        pData.TBlength20 = 0
        ' Only descriptions 17 to 20 are reset here.
        pData.TBdescription17 = "N/A"
        pData.TBdescription18 = "N/A"

        pData.TBdescription19 = "N/A"
        pData.TBdescription20 = "N/A"

        'Roof:

        pReducedData._RoofArea = 0
        ' Every reported roof figure is reset first, so a part that is absent or has another
        ' dwelling above reports 0.
        pReducedData._RoofAreaExtension = 0
        pReducedData._RoofAreaExtension2 = 0

        pReducedData._RoofUValue = 0
        pReducedData._RoofUValueExtension = 0
        pReducedData._RoofUValueExtension2 = 0

        pReducedData._RoofWallArea = 0
        pReducedData._RoofWallAreaExtension = 0
        pReducedData._RoofWallAreaExtension2 = 0

        pReducedData._RoofCeilingUValue = 0
        pReducedData._RoofCeilingUValueExtension = 0
        pReducedData._RoofCeilingUValueExtension2 = 0

        pReducedData._RoofWallUValue = 0
        pReducedData._RoofWallUValueExtension = 0
        pReducedData._RoofWallUValueExtension2 = 0
        ' Another dwelling above gives the main roof no heat loss, and dblRoofArea stays 0 for the
        ' PV estimate.
        If pReducedData.RoofConstructionMain = "Another Dwelling Above" Then
            pData.RoofType1Construction = "No heat loss through roof"
            pData.RoofType1Finish = "N/A"
            pData.RoofType1UValue = 0
            pData.RoofType1Area = 0
        Else

            pData.RoofType1Construction = "U-Value"
            pData.RoofType1Finish = "N/A"

            ' A plain roof is costed with False and s_NA. Rooms in roof pass True with "Ceiling"
            ' or "Wall" instead.
            pData.RoofType1UValue = RDCalculateRoofUValue(False, s_NA, pReducedData.RoofConstructionMain, pReducedData.RoofInsulationTypeMain, pReducedData.RoofInsulationThicknessMain, strFirstChar, pReducedData.Region, pReducedData.RoofInsulationExtraMain)

            ' The plain roof's U-value is reported back on the reduced survey.
            pReducedData._RoofUValue = pData.RoofType1UValue

            ' Roof area is the largest storey footprint, counting the basement and the first floor
            ' together with its overhang. Example: ground 50 m2 and first 45 m2 plus a 9 m2
            ' overhang give 54 m2.
            pData.RoofType1Area = Maximum(pData.BasementFloorArea, pData.GroundFloorArea, pData.FirstFloorArea + pData.ExposedFloorArea, pData.SecondFloorArea, pData.ThirdFloorArea, pData.FourthFloorArea, pData.FifthFloorArea, pData.SixthFloorArea, pData.SeventhFloorArea)

            ' RDAdjustRoofArea gets both data sets and the part name, and its result is the roof
            ' area used from here on.
            pData.RoofType1Area = RDAdjustRoofArea(pReducedData, pData, pData.RoofType1Area, "Main Property")

            ' When the room in roof covers the whole adjusted roof, there is no plain roof left,
            ' so this slot is marked as having no heat loss. dblRoofArea keeps the room-in-roof
            ' floor area, so the PV estimate still has a roof area to work from.
            If pData.RoofType1Area <= pReducedData.RoofFloorArea Then

                dblRoofArea = pReducedData.RoofFloorArea

                pData.RoofType1Construction = "No heat loss through roof"
                pData.RoofType1Finish = "N/A"
                pData.RoofType1UValue = 0
                pData.RoofType1Area = 0
            Else

                ' dblRoofArea keeps the full adjusted roof area for the PV estimate, before any
                ' room in roof is taken off.
                dblRoofArea = pData.RoofType1Area

            End If

            'NOTE: This Value Is For Making the Following Calculation Easier
            pReducedData._RoofArea = pData.RoofType1Area
        End If
        If pReducedData.AgeBandRoof <> s_NA Then
            blnRoofType2 = True

            ' With a room in roof, its floor area is taken off the plain roof area. If the room
            ' covers the whole roof, the plain roof keeps zero area. The room's ceiling becomes
            ' RoofType2, and its walls go into the next free wall slot.
            If pData.RoofType1Area <= pReducedData.RoofFloorArea Then
                ' The room in roof covers the whole roof, so the plain roof keeps no area. Its
                ' construction was already marked with no heat loss above.
                pData.RoofType1Area = 0
            Else
                ' Example: a 60 m2 roof with a 25 m2 room in roof leaves 35 m2 of plain roof.
                pData.RoofType1Area = pData.RoofType1Area - pReducedData.RoofFloorArea
            End If

            ' The reported roof area follows the reduced plain roof.
            pReducedData._RoofArea = pData.RoofType1Area

            pData.RoofType2Construction = "U-Value"
            pData.RoofType2Finish = "N/A"
            ' The ceiling U-value uses the room-in-roof insulation fields and the room-in-roof age
            ' letter, with the main roof construction.
            pData.RoofType2UValue = RDCalculateRoofUValue(True, "Ceiling", pReducedData.RoofConstructionMain, pReducedData.RoomsInRoofInsulationTypeMain, pReducedData.RoomsInRoofInsulationThicknessMain, strAgeBandExtended, pReducedData.Region, pReducedData.RoofInsulationExtraMain)

            pReducedData._RoofCeilingUValue = pData.RoofType2UValue

            ' The ceiling area equals the room-in-roof floor area.
            pData.RoofType2Area = pReducedData.RoofFloorArea

            strConstruction = "U-Value"

            ' The room-in-roof wall U-value comes from the same routine with "Wall".
            dblModifiedUValue = RDCalculateRoofUValue(True, "Wall", pReducedData.RoofConstructionMain, pReducedData.RoomsInRoofInsulationTypeMain, pReducedData.RoomsInRoofInsulationThicknessMain, strAgeBandExtended, pReducedData.Region, pReducedData.RoofInsulationExtraMain)

            pReducedData._RoofWallUValue = dblModifiedUValue

            ' blnRoofArea turns False when either extension is taller than the main property, or
            ' equally tall with its own room in roof. The wall area below then uses the smaller
            ' factor.
            If pReducedData.NoOfStoreysExtension > pReducedData.NoOfStoreys Or (pReducedData.NoOfStoreysExtension = pReducedData.NoOfStoreys And pReducedData.AgeBandRoofExtension <> s_NA) Then
                ' The extension is taller, or equally tall with its own room in roof.
                blnRoofArea = False
            Else
                If pReducedData.NoOfStoreysExtension2 > pReducedData.NoOfStoreys Or (pReducedData.NoOfStoreysExtension2 = pReducedData.NoOfStoreys And pReducedData.AgeBandRoofExtension2 <> s_NA) Then
                    blnRoofArea = False
                Else
                    ' Neither extension is taller, nor equally tall with a room in roof.
                    blnRoofArea = True

                End If
            End If
            If blnRoofArea Then
                ' Room-in-roof wall area is derived from its floor area as 11 * sqrt(A / 1.5).
                ' When blnRoofArea is False the factor is 8.25, three quarters of 11. Example: 60
                ' m2 gives sqrt(40) = 6.32, so 69.6 m2, or 52.2 m2 with the smaller factor.
                dblArea = 11 * Math.Sqrt(pReducedData.RoofFloorArea / 1.5)

            Else
                dblArea = 8.25 * Math.Sqrt(pReducedData.RoofFloorArea / 1.5)

            End If
            'NOTE: This Value Is For Making the Calculation Easier
            pReducedData._RoofWallArea = dblArea

            ' Room-in-roof walls take the next free wall slot. There are only six slots, so a wall
            ' after the sixth is not added.
            If blnWallType2 = False Then
                blnWallType2 = True

                pData.WallType2Construction = strConstruction
                pData.WallType2UValue = dblModifiedUValue
                pData.WallType2Area = dblArea

            Else
                If blnWallType3 = False Then
                    blnWallType3 = True

                    pData.WallType3Construction = strConstruction
                    pData.WallType3UValue = dblModifiedUValue
                    pData.WallType3Area = dblArea
                Else
                    If blnWallType4 = False Then
                        blnWallType4 = True

                        pData.WallType4Construction = strConstruction
                        pData.WallType4UValue = dblModifiedUValue
                        pData.WallType4Area = dblArea

                    Else
                        If blnWallType5 = False Then
                            blnWallType5 = True

                            pData.WallType5Construction = strConstruction
                            pData.WallType5UValue = dblModifiedUValue
                            pData.WallType5Area = dblArea
                        Else
                            If blnWallType6 = False Then
                                blnWallType6 = True

                                pData.WallType6Construction = strConstruction
                                pData.WallType6UValue = dblModifiedUValue
                                pData.WallType6Area = dblArea
                            End If
                        End If
                    End If
                End If
            End If
        End If

        'Roof Extension:
        If pReducedData.AgeBandExtension <> s_NA Then
            ' Roof slots are filled in order and tracked by the blnRoofType flags. The main roof
            ' is always slot 1, the main room-in-roof ceiling is slot 2 when present, and the
            ' extension roof takes the next free slot.
            If blnRoofType2 = False Then
                ' Without a main room in roof, the extension's plain roof takes slot 2.
                blnRoofType2 = True
                If pReducedData.RoofConstructionExtension = "Another Dwelling Above" Then
                    pData.RoofType2Construction = "No heat loss through roof"
                    pData.RoofType2Finish = "N/A"
                    pData.RoofType2UValue = 0
                    pData.RoofType2Area = 0

                Else
                    pData.RoofType2Construction = "U-Value"
                    pData.RoofType2Finish = "N/A"

                    pData.RoofType2UValue = RDCalculateRoofUValue(False, s_NA, pReducedData.RoofConstructionExtension, pReducedData.RoofInsulationTypeExtension, pReducedData.RoofInsulationThicknessExtension, strFirstCharExtension, pReducedData.Region, pReducedData.RoofInsulationExtraExtension)

                    pReducedData._RoofUValueExtension = pData.RoofType2UValue

                    ' The extension roof is its largest storey. There is no basement or overhang
                    ' term here.
                    pData.RoofType2Area = Maximum(pData.GroundFloorAreaExtension, pData.FirstFloorAreaExtension, pData.SecondFloorAreaExtension, pData.ThirdFloorAreaExtension, pData.FourthFloorAreaExtension, pData.FifthFloorAreaExtension, pData.SixthFloorAreaExtension, pData.SeventhFloorAreaExtension)

                    ' The part name "Extension" tells RDAdjustRoofArea which part's roof is being
                    ' adjusted.
                    pData.RoofType2Area = RDAdjustRoofArea(pReducedData, pData, pData.RoofType2Area, "Extension")

                    ' As with the main roof, a room in roof covering the whole roof leaves the
                    ' plain roof with no heat loss.
                    If pData.RoofType2Area <= pReducedData.RoofFloorAreaExtension Then
                        dblRoofAreaExtension = pReducedData.RoofFloorAreaExtension
                        pData.RoofType2Construction = "No heat loss through roof"
                        pData.RoofType2Finish = "N/A"
                        pData.RoofType2UValue = 0
                        pData.RoofType2Area = 0
                    Else
                        dblRoofAreaExtension = pData.RoofType2Area
                    End If
                    ' The extension's roof area is reported back on the reduced survey.
                    pReducedData._RoofAreaExtension = pData.RoofType2Area

                End If
            Else
                ' The main room in roof holds slot 2, so the extension's plain roof takes slot 3.
                blnRoofType3 = True

                If pReducedData.RoofConstructionExtension = "Another Dwelling Above" Then
                    pData.RoofType3Construction = "No heat loss through roof"
                    pData.RoofType3Finish = "N/A"
                    pData.RoofType3UValue = 0
                    pData.RoofType3Area = 0

                Else
                    pData.RoofType3Construction = "U-Value"
                    pData.RoofType3Finish = "N/A"

                    pData.RoofType3UValue = RDCalculateRoofUValue(False, s_NA, pReducedData.RoofConstructionExtension, pReducedData.RoofInsulationTypeExtension, pReducedData.RoofInsulationThicknessExtension, strFirstCharExtension, pReducedData.Region, pReducedData.RoofInsulationExtraExtension)

                    pReducedData._RoofUValueExtension = pData.RoofType3UValue

                    pData.RoofType3Area = Maximum(pData.GroundFloorAreaExtension, pData.FirstFloorAreaExtension, pData.SecondFloorAreaExtension, pData.ThirdFloorAreaExtension, pData.FourthFloorAreaExtension, pData.FifthFloorAreaExtension, pData.SixthFloorAreaExtension, pData.SeventhFloorAreaExtension)

                    pData.RoofType3Area = RDAdjustRoofArea(pReducedData, pData, pData.RoofType3Area, "Extension")

                    If pData.RoofType3Area <= pReducedData.RoofFloorAreaExtension Then
                        dblRoofAreaExtension = pReducedData.RoofFloorAreaExtension
                        pData.RoofType3Construction = "No heat loss through roof"
                        pData.RoofType3Finish = "N/A"
                        pData.RoofType3UValue = 0
                        pData.RoofType3Area = 0
                    Else
                        dblRoofAreaExtension = pData.RoofType3Area

                    End If
                    pReducedData._RoofAreaExtension = pData.RoofType3Area

                End If
            End If
        End If

        ' The extension's room in roof takes the roof slot after the extension's plain roof. That
        ' is slot 3 when the plain roof is slot 2; otherwise it is slot 4, with the plain
        ' remainder reduced in slot 3.
        If pReducedData.AgeBandRoofExtension <> s_NA Then
            If blnRoofType3 = False Then
                ' The extension's plain roof is in slot 2 here, so its room-in-roof ceiling takes
                ' slot 3.
                blnRoofType3 = True

                If pData.RoofType2Area <= pReducedData.RoofFloorAreaExtension Then
                    pData.RoofType2Area = 0

                Else
                    ' dblRoofAreaExtension holds the extension roof area from before any zeroing,
                    ' so the plain remainder is that value minus the room-in-roof floor area. The
                    ' PV estimate further down uses the full value, not the remainder.
                    pData.RoofType2Area = dblRoofAreaExtension - pReducedData.RoofFloorAreaExtension

                End If

                pReducedData._RoofAreaExtension = pData.RoofType2Area

                pData.RoofType3Construction = "U-Value"
                pData.RoofType3Finish = "N/A"
                ' The extension's ceiling U-value uses the extension's room-in-roof insulation and
                ' the extension's room-in-roof age letter.
                pData.RoofType3UValue = RDCalculateRoofUValue(True, "Ceiling", pReducedData.RoofConstructionExtension, pReducedData.RoomsInRoofInsulationTypeExtension, pReducedData.RoomsInRoofInsulationThicknessExtension, strAgeBandExtendedExtension, pReducedData.Region, pReducedData.RoofInsulationExtraExtension)

                pReducedData._RoofCeilingUValueExtension = pData.RoofType3UValue

                pData.RoofType3Area = pReducedData.RoofFloorAreaExtension

                strConstruction = "U-Value"

                dblModifiedUValue = RDCalculateRoofUValue(True, "Wall", pReducedData.RoofConstructionExtension, pReducedData.RoomsInRoofInsulationTypeExtension, pReducedData.RoomsInRoofInsulationThicknessExtension, strAgeBandExtendedExtension, pReducedData.Region, pReducedData.RoofInsulationExtraExtension)

                pReducedData._RoofWallUValueExtension = dblModifiedUValue

                ' For the extension's room in roof, the main property and the additional extension
                ' are each compared with the extension's storey count.
                If pReducedData.NoOfStoreys > pReducedData.NoOfStoreysExtension Or (pReducedData.NoOfStoreys = pReducedData.NoOfStoreysExtension And pReducedData.AgeBandRoof <> s_NA) Then
                    blnRoofArea = False
                Else
                    If pReducedData.NoOfStoreysExtension2 > pReducedData.NoOfStoreysExtension Or (pReducedData.NoOfStoreysExtension2 = pReducedData.NoOfStoreysExtension And pReducedData.AgeBandRoofExtension2 <> s_NA) Then
                        blnRoofArea = False
                    Else
                        blnRoofArea = True

                    End If
                End If

                If blnRoofArea Then
                    dblArea = 11 * Math.Sqrt(pReducedData.RoofFloorAreaExtension / 1.5)

                Else
                    dblArea = 8.25 * Math.Sqrt(pReducedData.RoofFloorAreaExtension / 1.5)

                End If
                'NOTE: This Value Is For Making the Calculation Easier
                pReducedData._RoofWallAreaExtension = dblArea

                ' The extension's room-in-roof walls take the first free wall slot from 2 to 6.
                If blnWallType2 = False Then
                    blnWallType2 = True

                    pData.WallType2Construction = strConstruction
                    pData.WallType2UValue = dblModifiedUValue
                    pData.WallType2Area = dblArea
                Else
                    If blnWallType3 = False Then
                        blnWallType3 = True

                        pData.WallType3Construction = strConstruction

                        pData.WallType3UValue = dblModifiedUValue
                        pData.WallType3Area = dblArea
                    Else
                        If blnWallType4 = False Then
                            blnWallType4 = True

                            pData.WallType4Construction = strConstruction

                            pData.WallType4UValue = dblModifiedUValue
                            pData.WallType4Area = dblArea
                        Else
                            If blnWallType5 = False Then
                                blnWallType5 = True

                                pData.WallType5Construction = strConstruction
                                pData.WallType5UValue = dblModifiedUValue
                                pData.WallType5Area = dblArea
                            Else
                                If blnWallType6 = False Then
                                    blnWallType6 = True

                                    pData.WallType6Construction = strConstruction
                                    pData.WallType6UValue = dblModifiedUValue
                                    pData.WallType6Area = dblArea
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                ' The extension's plain roof is in slot 3, so its ceiling takes slot 4.
                blnRoofType4 = True

                If pData.RoofType3Area <= pReducedData.RoofFloorAreaExtension Then
                    pData.RoofType3Construction = "No heat loss through roof"
                Else
                    ' Unlike the slot-2 case, the area is not reset to 0 when the roof is fully
                    ' covered. A fully covered roof was already given zero area when it was
                    ' filled.
                    pData.RoofType3Area = dblRoofAreaExtension - pReducedData.RoofFloorAreaExtension

                End If
                pReducedData._RoofAreaExtension = pData.RoofType3Area

                pData.RoofType4Construction = "U-Value"
                pData.RoofType4Finish = "N/A"
                pData.RoofType4UValue = RDCalculateRoofUValue(True, "Ceiling", pReducedData.RoofConstructionExtension, pReducedData.RoomsInRoofInsulationTypeExtension, pReducedData.RoomsInRoofInsulationThicknessExtension, strAgeBandExtendedExtension, pReducedData.Region, pReducedData.RoofInsulationExtraExtension)

                pReducedData._RoofCeilingUValueExtension = pData.RoofType4UValue

                pData.RoofType4Area = pReducedData.RoofFloorAreaExtension

                strConstruction = "U-Value"

                dblModifiedUValue = RDCalculateRoofUValue(True, "Wall", pReducedData.RoofConstructionExtension, pReducedData.RoomsInRoofInsulationTypeExtension, pReducedData.RoomsInRoofInsulationThicknessExtension, strAgeBandExtendedExtension, pReducedData.Region, pReducedData.RoofInsulationExtraExtension)

                pReducedData._RoofWallUValueExtension = dblModifiedUValue

                If pReducedData.NoOfStoreys > pReducedData.NoOfStoreysExtension Or (pReducedData.NoOfStoreys = pReducedData.NoOfStoreysExtension And pReducedData.AgeBandRoof <> s_NA) Then
                    blnRoofArea = False
                Else
                    If pReducedData.NoOfStoreysExtension2 > pReducedData.NoOfStoreysExtension Or (pReducedData.NoOfStoreysExtension2 = pReducedData.NoOfStoreysExtension And pReducedData.AgeBandRoofExtension2 <> s_NA) Then
                        blnRoofArea = False
                    Else
                        blnRoofArea = True
                    End If
                End If

                If blnRoofArea Then
                    dblArea = 11 * Math.Sqrt(pReducedData.RoofFloorAreaExtension / 1.5)
                Else
                    dblArea = 8.25 * Math.Sqrt(pReducedData.RoofFloorAreaExtension / 1.5)
                End If
                'NOTE: This Value Is For Making the Calculation Easier
                pReducedData._RoofWallAreaExtension = dblArea

                If blnWallType2 = False Then
                    blnWallType2 = True

                    pData.WallType2Construction = strConstruction
                    pData.WallType2UValue = dblModifiedUValue
                    pData.WallType2Area = dblArea
                Else
                    If blnWallType3 = False Then
                        blnWallType3 = True

                        pData.WallType3Construction = strConstruction

                        pData.WallType3UValue = dblModifiedUValue
                        pData.WallType3Area = dblArea
                    Else
                        If blnWallType4 = False Then
                            blnWallType4 = True

                            pData.WallType4Construction = strConstruction
                            pData.WallType4UValue = dblModifiedUValue
                            pData.WallType4Area = dblArea
                        Else
                            If blnWallType5 = False Then
                                blnWallType5 = True

                                pData.WallType5Construction = strConstruction
                                pData.WallType5UValue = dblModifiedUValue
                                pData.WallType5Area = dblArea
                            Else
                                If blnWallType6 = False Then
                                    blnWallType6 = True

                                    pData.WallType6Construction = strConstruction
                                    pData.WallType6UValue = dblModifiedUValue
                                    pData.WallType6Area = dblArea
                                End If
                            End If
                        End If
                    End If
                End If

            End If

        End If

        'Roof Additional Extension:
        If pReducedData.AgeBandExtension2 <> s_NA Then
            ' The additional extension's plain roof takes the first free roof slot from 2 to 5.
            If blnRoofType2 = False Then
                blnRoofType2 = True

                If pReducedData.RoofConstructionExtension2 = "Another Dwelling Above" Then
                    pData.RoofType2Construction = "No heat loss through roof"
                    pData.RoofType2Finish = "N/A"
                    pData.RoofType2UValue = 0
                    pData.RoofType2Area = 0

                Else

                    pData.RoofType2Construction = "U-Value"
                    pData.RoofType2Finish = "N/A"

                    pData.RoofType2UValue = RDCalculateRoofUValue(False, s_NA, pReducedData.RoofConstructionExtension2, pReducedData.RoofInsulationTypeExtension2, pReducedData.RoofInsulationThicknessExtension2, strFirstCharExtension2, pReducedData.Region, pReducedData.RoofInsulationExtraExtension2)

                    pReducedData._RoofUValueExtension2 = pData.RoofType2UValue

                    ' Its roof area is the largest of its storeys, adjusted by RDAdjustRoofArea
                    ' for "Extension (Additional)".
                    pData.RoofType2Area = Maximum(pData.GroundFloorAreaExtension2, pData.FirstFloorAreaExtension2, pData.SecondFloorAreaExtension2, pData.ThirdFloorAreaExtension2, pData.FourthFloorAreaExtension2, pData.FifthFloorAreaExtension2, pData.SixthFloorAreaExtension2, pData.SeventhFloorAreaExtension2)

                    pData.RoofType2Area = RDAdjustRoofArea(pReducedData, pData, pData.RoofType2Area, "Extension (Additional)")

                    If pData.RoofType2Area <= pReducedData.RoofFloorAreaExtension2 Then
                        dblRoofAreaExtension2 = pReducedData.RoofFloorAreaExtension2
                        pData.RoofType2Construction = "No heat loss through roof"
                        pData.RoofType2Finish = "N/A"
                        pData.RoofType2UValue = 0
                        pData.RoofType2Area = 0
                    Else
                        dblRoofAreaExtension2 = pData.RoofType2Area

                    End If
                    ' The additional extension's roof area is reported back on the reduced survey.
                    pReducedData._RoofAreaExtension2 = pData.RoofType2Area

                End If
            Else
                If blnRoofType3 = False Then
                    blnRoofType3 = True

                    If pReducedData.RoofConstructionExtension2 = "Another Dwelling Above" Then
                        pData.RoofType3Construction = "No heat loss through roof"
                        pData.RoofType3Finish = "N/A"
                        pData.RoofType3UValue = 0
                        pData.RoofType3Area = 0

                    Else

                        pData.RoofType3Construction = "U-Value"
                        pData.RoofType3Finish = "N/A"

                        pData.RoofType3UValue = RDCalculateRoofUValue(False, s_NA, pReducedData.RoofConstructionExtension2, pReducedData.RoofInsulationTypeExtension2, pReducedData.RoofInsulationThicknessExtension2, strFirstCharExtension2, pReducedData.Region, pReducedData.RoofInsulationExtraExtension2)

                        pReducedData._RoofUValueExtension2 = pData.RoofType3UValue

                        pData.RoofType3Area = Maximum(pData.GroundFloorAreaExtension2, pData.FirstFloorAreaExtension2, pData.SecondFloorAreaExtension2, pData.ThirdFloorAreaExtension2, pData.FourthFloorAreaExtension2, pData.FifthFloorAreaExtension2, pData.SixthFloorAreaExtension2, pData.SeventhFloorAreaExtension2)

                        pData.RoofType3Area = RDAdjustRoofArea(pReducedData, pData, pData.RoofType3Area, "Extension (Additional)")

                        If pData.RoofType3Area <= pReducedData.RoofFloorAreaExtension2 Then

                            dblRoofAreaExtension2 = pReducedData.RoofFloorAreaExtension2
                            pData.RoofType3Construction = "No heat loss through roof"
                            pData.RoofType3Finish = "N/A"
                            pData.RoofType3UValue = 0
                            pData.RoofType3Area = 0
                        Else

                            dblRoofAreaExtension2 = pData.RoofType3Area

                        End If
                        pReducedData._RoofAreaExtension2 = pData.RoofType3Area

                    End If
                Else
                    If blnRoofType4 = False Then
                        blnRoofType4 = True

                        If pReducedData.RoofConstructionExtension2 = "Another Dwelling Above" Then
                            pData.RoofType4Construction = "No heat loss through roof"
                            pData.RoofType4Finish = "N/A"
                            pData.RoofType4UValue = 0
                            pData.RoofType4Area = 0

                        Else

                            pData.RoofType4Construction = "U-Value"
                            pData.RoofType4Finish = "N/A"

                            pData.RoofType4UValue = RDCalculateRoofUValue(False, s_NA, pReducedData.RoofConstructionExtension2, pReducedData.RoofInsulationTypeExtension2, pReducedData.RoofInsulationThicknessExtension2, strFirstCharExtension2, pReducedData.Region, pReducedData.RoofInsulationExtraExtension2)

                            pReducedData._RoofUValueExtension2 = pData.RoofType4UValue

                            pData.RoofType4Area = Maximum(pData.GroundFloorAreaExtension2, pData.FirstFloorAreaExtension2, pData.SecondFloorAreaExtension2, pData.ThirdFloorAreaExtension2, pData.FourthFloorAreaExtension2, pData.FifthFloorAreaExtension2, pData.SixthFloorAreaExtension2, pData.SeventhFloorAreaExtension2)

                            pData.RoofType4Area = RDAdjustRoofArea(pReducedData, pData, pData.RoofType4Area, "Extension (Additional)")

                            If pData.RoofType4Area <= pReducedData.RoofFloorAreaExtension2 Then
                                dblRoofAreaExtension2 = pReducedData.RoofFloorAreaExtension2
                                pData.RoofType4Construction = "No heat loss through roof"
                                pData.RoofType4Finish = "N/A"
                                pData.RoofType4UValue = 0
                                pData.RoofType4Area = 0
                            Else
                                dblRoofAreaExtension2 = pData.RoofType4Area
                            End If
                            pReducedData._RoofAreaExtension2 = pData.RoofType4Area

                        End If
                    Else
                        ' Slots 2 to 4 are all taken, so slot 5 is used.
                        blnRoofType5 = True

                        If pReducedData.RoofConstructionExtension2 = "Another Dwelling Above" Then
                            pData.RoofType5Construction = "No heat loss through roof"
                            pData.RoofType5Finish = "N/A"
                            pData.RoofType5UValue = 0
                            pData.RoofType5Area = 0

                        Else
                            pData.RoofType5Construction = "U-Value"
                            pData.RoofType5Finish = "N/A"

                            pData.RoofType5UValue = RDCalculateRoofUValue(False, s_NA, pReducedData.RoofConstructionExtension2, pReducedData.RoofInsulationTypeExtension2, pReducedData.RoofInsulationThicknessExtension2, strFirstCharExtension2, pReducedData.Region, pReducedData.RoofInsulationExtraExtension2)

                            pReducedData._RoofUValueExtension2 = pData.RoofType5UValue

                            pData.RoofType5Area = Maximum(pData.GroundFloorAreaExtension2, pData.FirstFloorAreaExtension2, pData.SecondFloorAreaExtension2, pData.ThirdFloorAreaExtension2, pData.FourthFloorAreaExtension2, pData.FifthFloorAreaExtension2, pData.SixthFloorAreaExtension2, pData.SeventhFloorAreaExtension2)

                            pData.RoofType5Area = RDAdjustRoofArea(pReducedData, pData, pData.RoofType5Area, "Extension (Additional)")

                            If pData.RoofType5Area <= pReducedData.RoofFloorAreaExtension2 Then
                                dblRoofAreaExtension2 = pReducedData.RoofFloorAreaExtension2
                                pData.RoofType5Construction = "No heat loss through roof"
                                pData.RoofType5Finish = "N/A"
                                pData.RoofType5UValue = 0
                                pData.RoofType5Area = 0
                            Else
                                dblRoofAreaExtension2 = pData.RoofType5Area
                            End If
                            pReducedData._RoofAreaExtension2 = pData.RoofType5Area

                        End If
                    End If
                End If
            End If
        End If

        ' The additional extension follows the same pattern. Its room-in-roof ceiling goes in the
        ' slot after its plain roof, and the plain roof is reduced by the room's floor area.
        If pReducedData.AgeBandRoofExtension2 <> s_NA Then
            ' The additional extension's ceiling takes the first free roof slot from 4 to 6. The
            ' plain roof in the slot just before it is reduced by the room-in-roof floor area.
            If blnRoofType4 = False Then
                blnRoofType4 = True
                If pData.RoofType3Area <= pReducedData.RoofFloorAreaExtension2 Then
                    pData.RoofType3Area = 0

                Else
                    pData.RoofType3Area = dblRoofAreaExtension2 - pReducedData.RoofFloorAreaExtension2

                End If
                pReducedData._RoofAreaExtension2 = pData.RoofType3Area

                pData.RoofType4Construction = "U-Value"
                pData.RoofType4Finish = "N/A"
                ' The additional extension's ceiling U-value uses its own room-in-roof insulation
                ' and room-in-roof age letter.
                pData.RoofType4UValue = RDCalculateRoofUValue(True, "Ceiling", pReducedData.RoofConstructionExtension2, pReducedData.RoomsInRoofInsulationTypeExtension2, pReducedData.RoomsInRoofInsulationThicknessExtension2, strAgeBandExtended2, pReducedData.Region, pReducedData.RoofInsulationExtraExtension2)

                pReducedData._RoofCeilingUValueExtension2 = pData.RoofType4UValue

                pData.RoofType4Area = pReducedData.RoofFloorAreaExtension2

                strConstruction = "U-Value"

                dblModifiedUValue = RDCalculateRoofUValue(True, "Wall", pReducedData.RoofConstructionExtension2, pReducedData.RoomsInRoofInsulationTypeExtension2, pReducedData.RoomsInRoofInsulationThicknessExtension2, strAgeBandExtended2, pReducedData.Region, pReducedData.RoofInsulationExtraExtension2)

                pReducedData._RoofWallUValueExtension2 = dblModifiedUValue

                ' The main property and the extension are each compared with the additional
                ' extension's storey count.
                If pReducedData.NoOfStoreys > pReducedData.NoOfStoreysExtension2 Or (pReducedData.NoOfStoreys = pReducedData.NoOfStoreysExtension2 And pReducedData.AgeBandRoof <> s_NA) Then
                    blnRoofArea = False
                Else
                    If pReducedData.NoOfStoreysExtension > pReducedData.NoOfStoreysExtension2 Or (pReducedData.NoOfStoreysExtension = pReducedData.NoOfStoreysExtension2 And pReducedData.AgeBandRoofExtension <> s_NA) Then
                        blnRoofArea = False
                    Else
                        blnRoofArea = True

                    End If
                End If
                If blnRoofArea Then
                    dblArea = 11 * Math.Sqrt(pReducedData.RoofFloorAreaExtension2 / 1.5)

                Else
                    dblArea = 8.25 * Math.Sqrt(pReducedData.RoofFloorAreaExtension2 / 1.5)
                End If
                'NOTE: This Value Is For Making the Calculation Easier
                pReducedData._RoofWallAreaExtension2 = dblArea

                If blnWallType2 = False Then
                    blnWallType2 = True

                    pData.WallType2Construction = strConstruction

                    pData.WallType2UValue = dblModifiedUValue
                    pData.WallType2Area = dblArea
                Else
                    If blnWallType3 = False Then
                        blnWallType3 = True

                        pData.WallType3Construction = strConstruction
                        pData.WallType3UValue = dblModifiedUValue
                        pData.WallType3Area = dblArea
                    Else
                        If blnWallType4 = False Then
                            blnWallType4 = True

                            pData.WallType4Construction = strConstruction
                            pData.WallType4UValue = dblModifiedUValue
                            pData.WallType4Area = dblArea
                        Else
                            If blnWallType5 = False Then
                                blnWallType5 = True

                                pData.WallType5Construction = strConstruction
                                pData.WallType5UValue = dblModifiedUValue
                                pData.WallType5Area = dblArea
                            Else
                                If blnWallType6 = False Then
                                    blnWallType6 = True

                                    pData.WallType6Construction = strConstruction
                                    pData.WallType6UValue = dblModifiedUValue
                                    pData.WallType6Area = dblArea

                                End If
                            End If
                        End If
                    End If
                End If
            Else
                If blnRoofType5 = False Then
                    blnRoofType5 = True

                    If pData.RoofType4Area <= pReducedData.RoofFloorAreaExtension2 Then
                        pData.RoofType4Area = 0

                    Else
                        pData.RoofType4Area = dblRoofAreaExtension2 - pReducedData.RoofFloorAreaExtension2

                    End If
                    pReducedData._RoofAreaExtension2 = pData.RoofType4Area

                    pData.RoofType5Construction = "U-Value"
                    pData.RoofType5Finish = "N/A"
                    pData.RoofType5UValue = RDCalculateRoofUValue(True, "Ceiling", pReducedData.RoofConstructionExtension2, pReducedData.RoomsInRoofInsulationTypeExtension2, pReducedData.RoomsInRoofInsulationThicknessExtension2, strAgeBandExtended2, pReducedData.Region, pReducedData.RoofInsulationExtraExtension2)

                    pReducedData._RoofCeilingUValueExtension2 = pData.RoofType5UValue

                    pData.RoofType5Area = pReducedData.RoofFloorAreaExtension2

                    strConstruction = "U-Value"

                    dblModifiedUValue = RDCalculateRoofUValue(True, "Wall", pReducedData.RoofConstructionExtension2, pReducedData.RoomsInRoofInsulationTypeExtension2, pReducedData.RoomsInRoofInsulationThicknessExtension2, strAgeBandExtended2, pReducedData.Region, pReducedData.RoofInsulationExtraExtension2)

                    pReducedData._RoofWallUValueExtension2 = dblModifiedUValue

                    If pReducedData.NoOfStoreys > pReducedData.NoOfStoreysExtension2 Or (pReducedData.NoOfStoreys = pReducedData.NoOfStoreysExtension2 And pReducedData.AgeBandRoof <> s_NA) Then
                        blnRoofArea = False
                    Else
                        If pReducedData.NoOfStoreysExtension > pReducedData.NoOfStoreysExtension2 Or (pReducedData.NoOfStoreysExtension = pReducedData.NoOfStoreysExtension2 And pReducedData.AgeBandRoofExtension <> s_NA) Then
                            blnRoofArea = False
                        Else
                            blnRoofArea = True

                        End If

                    End If
                    If blnRoofArea Then
                        dblArea = 11 * Math.Sqrt(pReducedData.RoofFloorAreaExtension2 / 1.5)
                    Else
                        dblArea = 8.25 * Math.Sqrt(pReducedData.RoofFloorAreaExtension2 / 1.5)
                    End If
                    'NOTE: This Value Is For Making the Calculation Easier
                    pReducedData._RoofWallAreaExtension2 = dblArea

                    If blnWallType2 = False Then
                        blnWallType2 = True

                        pData.WallType2Construction = strConstruction

                        pData.WallType2UValue = dblModifiedUValue
                        pData.WallType2Area = dblArea
                    Else
                        If blnWallType3 = False Then
                            blnWallType3 = True

                            pData.WallType3Construction = strConstruction
                            pData.WallType3UValue = dblModifiedUValue
                            pData.WallType3Area = dblArea
                        Else
                            If blnWallType4 = False Then
                                blnWallType4 = True

                                pData.WallType4Construction = strConstruction
                                pData.WallType4UValue = dblModifiedUValue
                                pData.WallType4Area = dblArea
                            Else
                                If blnWallType5 = False Then
                                    blnWallType5 = True

                                    pData.WallType5Construction = strConstruction
                                    pData.WallType5UValue = dblModifiedUValue
                                    pData.WallType5Area = dblArea
                                Else
                                    If blnWallType6 = False Then
                                        blnWallType6 = True

                                        pData.WallType6Construction = strConstruction
                                        pData.WallType6UValue = dblModifiedUValue
                                        pData.WallType6Area = dblArea

                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    blnRoofType6 = True

                    If pData.RoofType5Area <= pReducedData.RoofFloorAreaExtension2 Then
                        pData.RoofType5Area = 0

                    Else
                        pData.RoofType5Area = dblRoofAreaExtension2 - pReducedData.RoofFloorAreaExtension2

                    End If
                    pReducedData._RoofAreaExtension2 = pData.RoofType5Area

                    pData.RoofType6Construction = "U-Value"
                    pData.RoofType6Finish = "N/A"
                    pData.RoofType6UValue = RDCalculateRoofUValue(True, "Ceiling", pReducedData.RoofConstructionExtension2, pReducedData.RoomsInRoofInsulationTypeExtension2, pReducedData.RoomsInRoofInsulationThicknessExtension2, strAgeBandExtended2, pReducedData.Region, pReducedData.RoofInsulationExtraExtension2)

                    pReducedData._RoofCeilingUValueExtension2 = pData.RoofType6UValue

                    pData.RoofType6Area = pReducedData.RoofFloorAreaExtension2

                    strConstruction = "U-Value"

                    dblModifiedUValue = RDCalculateRoofUValue(True, "Wall", pReducedData.RoofConstructionExtension2, pReducedData.RoomsInRoofInsulationTypeExtension2, pReducedData.RoomsInRoofInsulationThicknessExtension2, strAgeBandExtended2, pReducedData.Region, pReducedData.RoofInsulationExtraExtension2)

                    pReducedData._RoofWallUValueExtension2 = dblModifiedUValue

                    If pReducedData.NoOfStoreys > pReducedData.NoOfStoreysExtension2 Or (pReducedData.NoOfStoreys = pReducedData.NoOfStoreysExtension2 And pReducedData.AgeBandRoof <> s_NA) Then
                        blnRoofArea = False
                    Else
                        If pReducedData.NoOfStoreysExtension > pReducedData.NoOfStoreysExtension2 Or (pReducedData.NoOfStoreysExtension = pReducedData.NoOfStoreysExtension2 And pReducedData.AgeBandRoofExtension <> s_NA) Then
                            blnRoofArea = False
                        Else
                            blnRoofArea = True
                        End If
                    End If

                    If blnRoofArea Then
                        dblArea = 11 * Math.Sqrt(pReducedData.RoofFloorAreaExtension2 / 1.5)

                    Else
                        dblArea = 8.25 * Math.Sqrt(pReducedData.RoofFloorAreaExtension2 / 1.5)
                    End If
                    'NOTE: This Value Is For Making the Calculation Easier
                    pReducedData._RoofWallAreaExtension2 = dblArea

                    If blnWallType2 = False Then
                        blnWallType2 = True

                        pData.WallType2Construction = strConstruction

                        pData.WallType2UValue = dblModifiedUValue
                        pData.WallType2Area = dblArea
                    Else
                        If blnWallType3 = False Then
                            blnWallType3 = True

                            pData.WallType3Construction = strConstruction
                            pData.WallType3UValue = dblModifiedUValue
                            pData.WallType3Area = dblArea

                        Else
                            If blnWallType4 = False Then
                                blnWallType4 = True

                                pData.WallType4Construction = strConstruction
                                pData.WallType4UValue = dblModifiedUValue
                                pData.WallType4Area = dblArea
                            Else
                                If blnWallType5 = False Then
                                    blnWallType5 = True

                                    pData.WallType5Construction = strConstruction
                                    pData.WallType5UValue = dblModifiedUValue
                                    pData.WallType5Area = dblArea
                                Else
                                    If blnWallType6 = False Then
                                        blnWallType6 = True

                                        pData.WallType6Construction = strConstruction
                                        pData.WallType6UValue = dblModifiedUValue
                                        pData.WallType6Area = dblArea

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Roof slots not filled on this call are cleared, so each of the six has a defined value
        ' whichever extensions exist.
        If blnRoofType2 = False Then
            pData.RoofType2Construction = "N/A"
            pData.RoofType2Finish = "N/A"
            pData.RoofType2UValue = 0
            pData.RoofType2Area = 0
        End If

        If blnRoofType3 = False Then
            pData.RoofType3Construction = "N/A"
            pData.RoofType3Finish = "N/A"
            pData.RoofType3UValue = 0
            pData.RoofType3Area = 0
        End If

        If blnRoofType4 = False Then
            pData.RoofType4Construction = "N/A"
            pData.RoofType4Finish = "N/A"
            pData.RoofType4UValue = 0
            pData.RoofType4Area = 0
        End If

        If blnRoofType5 = False Then
            pData.RoofType5Construction = "N/A"
            pData.RoofType5Finish = "N/A"
            pData.RoofType5UValue = 0
            pData.RoofType5Area = 0
        End If

        If blnRoofType6 = False Then
            pData.RoofType6Construction = "N/A"
            pData.RoofType6Finish = "N/A"
            pData.RoofType6UValue = 0
            pData.RoofType6Area = 0
        End If

        'Draughtproofing etc:
        pData.Shading = "Average/unknown"

        ' A supplied draught-stripping percentage is used as is. Otherwise it is estimated as the
        ' double-glazed share of windows, door and any open-plan conservatory glazing.
        If pReducedData._PercentDraughtStripped > 0 Then
            ' CInt rounds to the nearest whole number, with halves going to the even number.
            pData.PercentDraughtStripped = CInt(pReducedData._PercentDraughtStripped)
        Else
            ' Denominator of the estimate. Example: 15 m2 of windows, 80% double glazed, and a
            ' 1.85 m2 door give 12 / 16.85 = 71%.
            dblJointsAndGaps = dblTotalWindowArea + pData.DoorType1Area
            ' Window area only, without door or conservatory glazing, so _DGPercentage and
            ' _SGPercentage describe the windows alone.
            db = dblTotalWindowArea

            If pReducedData.ConservatoryType = "Not Separated" Then
                ' Open-plan conservatory glazing also enlarges the draught-stripping denominator.
                dblJointsAndGaps = dblJointsAndGaps + pData.ConservatoryWallArea + pData.ConservatoryRoofArea
            End If
            ' Only on the typical-area window path is the glazed split computed from the percentage;
            ' itemised windows keep the split summed from their types above.
            If Not (pReducedData.WindowAreaMain = "Much Less than Typical") And Not (pReducedData.WindowAreaMain = "Much Greater than Typical") And Not pReducedData.DoubleGlazingMultipleMain Then
                ' Example: 20 m2 of windows at 75% gives 15 m2 of double glazing.
                If pReducedData.DoubleGlazingPercentageMain > 0 Then dblDoubleGlazedArea = (pReducedData.DoubleGlazingPercentageMain / 100) * dblTotalWindowArea
                If pReducedData.DoubleGlazingPercentageMain < MAXIMUM_SAP Then dblSingleGlazedArea = (MAXIMUM_SAP - pReducedData.DoubleGlazingPercentageMain) / 100 * dblTotalWindowArea
            End If

            ' Taken before any conservatory glazing is added, so _DGPercentage counts windows
            ' only.
            dblDoubleGlazedWindowArea = dblDoubleGlazedArea

            ' Single-glazed window area, likewise taken before any conservatory glazing is added.
            dblWindowLiving = dblSingleGlazedArea

            If pReducedData.ConservatoryType = "Not Separated" Then

                ' Conservatory glazing adds to the draught-stripping numerator only when it is
                ' double glazed.
                If pReducedData.ConservatoryDoubleGlazed Then
                    ' Open-plan conservatory glazing counts as double or single glazed as
                    ' surveyed, on both sides of the ratio.
                    dblDoubleGlazedArea = dblDoubleGlazedArea + pData.ConservatoryWallArea + pData.ConservatoryRoofArea
                Else
                    dblSingleGlazedArea = dblSingleGlazedArea + pData.ConservatoryWallArea + pData.ConservatoryRoofArea
                End If
            End If

            ' When both glazed areas are zero, none of these branches runs. The percentage then
            ' stays 0, and _DGPercentage and _SGPercentage keep their earlier values.
            If dblSingleGlazedArea = 0 And dblDoubleGlazedArea > 0 Then
                dblPercentDraughtStripped = Percentage(dblDoubleGlazedArea, dblJointsAndGaps)
                ' Here all the windows are double glazed, so _SGPercentage is 0.
                pReducedData._DGPercentage = Percentage(dblDoubleGlazedWindowArea, db)
                pReducedData._SGPercentage = 0
            Else
                If dblSingleGlazedArea > 0 And dblDoubleGlazedArea > 0 Then

                    dblPercentDraughtStripped = Percentage(dblDoubleGlazedArea, dblJointsAndGaps)
                    pReducedData._DGPercentage = Percentage(dblDoubleGlazedWindowArea, db)
                    pReducedData._SGPercentage = Percentage(dblWindowLiving, db)

                Else
                    ' With only single glazing, nothing counts as draught stripped.
                    If dblSingleGlazedArea > 0 And dblDoubleGlazedArea = 0 Then
                        dblPercentDraughtStripped = 0
                        pReducedData._DGPercentage = 0
                        pReducedData._SGPercentage = Percentage(dblWindowLiving, db)

                    End If
                End If
            End If

            ' CInt rounds halves to even, so 70.5 becomes 70 and 71.5 becomes 72.
            pData.PercentDraughtStripped = CInt(dblPercentDraughtStripped)
        End If

        ' The value picked by room count is used as a fraction of floor area for the living area.
        ' Twelve and thirteen rooms share 0.1. Fourteen or more rooms, and also a count of zero or
        ' less, fall to 0.09.
        Select Case pReducedData.NoOfRooms

            ' Example: one room gives 0.75, so an 80 m2 dwelling gets a 60 m2 living area.
            Case 1
                dblReferenceRoofUValue = 0.75

            Case 2
                dblReferenceRoofUValue = 0.5
            Case 3
                dblReferenceRoofUValue = 0.3
            Case 4
                dblReferenceRoofUValue = 0.25

            Case 5
                dblReferenceRoofUValue = 0.21

            Case 6
                dblReferenceRoofUValue = 0.18

            Case 7
                ' Seven rooms use REFERENCE_ROOF_UVALUE as their fraction.
                dblReferenceRoofUValue = REFERENCE_ROOF_UVALUE

            Case 8
                dblReferenceRoofUValue = 0.14
            Case 9
                dblReferenceRoofUValue = 0.13
            Case 10
                dblReferenceRoofUValue = 0.12
            Case 11
                dblReferenceRoofUValue = 0.11
            Case 12
                dblReferenceRoofUValue = 0.1
            Case 13
                dblReferenceRoofUValue = 0.1
            Case Else
                dblReferenceRoofUValue = 0.09

        End Select

        ' The living area includes the conservatory floor. Example: 80 m2 with 4 rooms gives 80 *
        ' 0.25 = 20 m2.
        pData.LivingRoomArea = (dblTotalArea + dblTotalAreaExtension + dblTotalAreaExtension2 + pData.ConservatoryFloorArea) * dblReferenceRoofUValue

        ' The "other" heat loss element, all pressure tests and leakage rates are cleared.
        pData.OtherDescription = "N/A"
        pData.OtherUValue = 0
        pData.OtherArea = 0
        pData.PressureTestAssumed = False
        pData.PressureTestAssumedLeakageRate = 0
        pData.PressureTestPredicted = False
        pData.PressureTestDesignLeakageRate = 0
        pData.PressureTestPresent = False
        pData.PressureTestLeakageRate = 0
        pData.PressureTestDate = Nothing
        pData.PressureTest2Present = False
        pData.PressureTest2LeakageRate = 0
        pData.PressureTest2Date = Nothing

        ' Ventilation text other than the three handled values leaves the pData ventilation type
        ' and fan values unchanged.
        If pReducedData.VentilationType = "Natural" Then
            ' Natural ventilation has no fan power and no heat recovery.
            pData.VentilationType = "Natural"
            pData.SFPValue = 0
            pData.MVHRValue = 0
        Else
            If pReducedData.VentilationType = "Mechanical" Then
                ' Mechanical extract gets a fixed fan power value of 0.8.
                pData.VentilationType = "Mechanical extract (centralised)"
                pData.SFPValue = 0.8
                pData.MVHRValue = 0
            Else
                If pReducedData.VentilationType = "Mechanical with heat recovery" Then
                    ' Heat recovery gets fixed values of 2.0 and 66.
                    pData.VentilationType = "Balanced mechanical (heat recovery)"
                    pData.SFPValue = 2.0
                    pData.MVHRValue = 66
                End If
            End If
        End If

        ' Ventilation always comes from the list source, with no ducting, product or fan details.
        pData.VentilationSource = VENTILATION_SOURCE_LIST
        pData.VentilationDuctingType = "N/A"
        pData.VentilationDuctingInsulated = False
        pData.NoOfWetRooms = "N/A"
        pData.VentilationManufacturer = "N/A"
        pData.VentilationModel = "N/A"
        pData.VentilationVersion = "N/A"
        pData.VentilationCode = 0
        pData.VentilationDescription = "N/A"
        pData.KitchenSFP1 = 0
        pData.KitchenSFP2 = 0
        pData.KitchenSFP3 = 0
        pData.OtherSFP1 = 0
        pData.OtherSFP2 = 0
        pData.OtherSFP3 = 0
        pData.KitchenNoOfFans1 = 0
        pData.KitchenNoOfFans2 = 0
        pData.KitchenNoOfFans3 = 0
        pData.OtherNoOfFans1 = 0
        pData.OtherNoOfFans2 = 0
        pData.OtherNoOfFans3 = 0
        ' Smokeless zone is always False for a reduced survey.
        pData.SmokelessZone = False

        ' Heating:
        'Derived from Emitter (Primary) Type and FloorConstruction and Age Band:

        If pReducedData.PrimaryHeatingType1 = "None" Then
            ' No primary heating is modelled as portable electric room heaters at 100% efficiency
            ' with no thermostat.
            pData.PrimaryHeatingType = "Local boiler/heat source"
            ' The primary fuel is standard electricity with no second fuel, and the boiler source
            ' is the list.
            pData.PrimaryHeatingFuel = "Electricity (standard)"
            pData.PrimaryHeatingFuel2 = "N/A"
            pData.BoilerSelect = BOILER_SOURCE_LIST
            pData.BoilerDatabaseVersion = "N/A"
            pData.BoilerDatabaseDate = Nothing
            pData.BoilerCode = 0
            pData.BoilerManufacturer = "N/A"
            pData.BoilerModel = "N/A"
            pData.BoilerVersion = "N/A"
            pData.BoilerMainType = "N/A"
            pData.BoilerEfficiency = 100
            pData.BoilerBody = "N/A"
            pData.BoilerType = "Electric room htrs"
            pData.BoilerOptions = "Portable electric htrs"
            pData.HetasApproved = False
            pData.ControlEfficiencyAdjustment = 0
            ' The no-heating case gets heating group 6 and fixed heating and control codes.
            pData.PrimaryHeatingGroup = 6
            pData.HeatingCodePrimary = 699
            pData.FuelCodePrimary = 0
            pData.HeatingCodeControls = 2699
        Else
            ' A surveyed system copies its type, fuel, boiler source and database details from the
            ' reduced survey.
            pData.PrimaryHeatingType = pReducedData.PrimaryHeatingType1
            pData.PrimaryHeatingFuel = pReducedData.PrimaryHeatingType2

            ' Several text fields are passed through NotApplicableToNA before they are stored.
            pData.PrimaryHeatingFuel2 = NotApplicableToNA(pReducedData.CHPFuel)
            pData.BoilerSelect = pReducedData.BoilerSelect

            pData.BoilerDatabaseVersion = pReducedData.BoilerDatabaseVersion
            pData.BoilerDatabaseDate = pReducedData.BoilerDatabaseDate
            pData.BoilerCode = pReducedData.BoilerCode
            pData.BoilerManufacturer = NotApplicableToNA(pReducedData.BoilerManufacturer)
            pData.BoilerModel = NotApplicableToNA(pReducedData.BoilerModel)
            pData.BoilerVersion = NotApplicableToNA(pReducedData.BoilerVersion)
            pData.BoilerMainType = "N/A"
            ' Boiler efficiency is copied as surveyed. The control efficiency adjustment is always
            ' 0.
            pData.BoilerEfficiency = pReducedData.BoilerEfficiency
            pData.BoilerBody = "N/A"
            pData.BoilerType = NotApplicableToNA(pReducedData.PrimaryHeatingType3)
            pData.BoilerOptions = NotApplicableToNA(pReducedData.PrimaryHeatingType4)
            pData.HetasApproved = False
            pData.ControlEfficiencyAdjustment = 0
            ' Heating group, heating codes, fuel codes and control codes are copied as surveyed.
            pData.PrimaryHeatingGroup = pReducedData.PrimaryHeatingGroup
            pData.HeatingCodePrimary = pReducedData.HeatingCodePrimary
            pData.FuelCodePrimary = pReducedData.FuelCodePrimary
            pData.HeatingCodeControls = pReducedData.HeatingCodeControls

            ' In Scotland, storage heaters on a 7-hour tariff with a 24-hour meter are re-read as
            ' 24-hour storage heaters.
            If pReducedData.Region = "Scotland" And pReducedData.MeterType = "24-hour" And pReducedData.PrimaryHeatingType2 = "Electricity (7-hour off-peak)" And pReducedData.PrimaryHeatingType3 = "Storage rads off peak" Then
                pData.PrimaryHeatingFuel = "Electricity (24-hour)"
                pData.BoilerType = "Storage htrs 24 hour"
            End If

        End If
        ' The meter type is copied in every case, even when there is no primary heating.
        pData._MeterType = pReducedData.MeterType

        ' No primary heating means no pumps, no fans, no warm air, no thermal store and no
        ' emitters.
        If pReducedData.PrimaryHeatingType1 = "None" Then
            pData.BoilerECase = 0
            pData.BoilerEWater = 0
            pData.OilPumpType = "N/A"
            pData.NoOfPumpsHeated = 0
            pData.NoOfPumpsUnheated = 0
            pData.FanAssistedPresent = False
            pData.NoOfFanAssisted = 0
            pData.NoOfWarmAir = 0
            pData.CompensatorPresent = False
            pData.IntegratedThermalStorePresent = False
            pData.HotWaterThermalStorePresent = False
            pData.UnderfloorHeatingType = "None"
            pData.RadiatorsPresent = False
        Else
            ' Case and water efficiency figures are taken only for boilers from the cooker
            ' database source; all others get 0.
            If pReducedData.BoilerSelect = BOILER_SOURCE_DATABASE_COOKER Then
                pData.BoilerECase = pReducedData._BoilerECase
                pData.BoilerEWater = pReducedData._BoilerEWater

            Else
                pData.BoilerECase = 0
                pData.BoilerEWater = 0
            End If

            ' Group 1 gets one circulation pump in heated space. Oil boilers and database cooker
            ' boilers also get an oil pump in unheated space. Group 2 wet heat pumps get one pump;
            ' everything else gets none.
            If pData.PrimaryHeatingGroup = 1 Then
                ' Group 1 always gets one pump in heated space, and the number of pumps in
                ' unheated space is later set to 0.
                pData.NoOfPumpsHeated = 1

                If pReducedData.PrimaryHeatingType3 = "Oil boilers" Or pReducedData.PrimaryHeatingType3 = "Oil range cooker boilers" Then
                    pData.OilPumpType = "Unheated Space"
                Else

                    If pReducedData.BoilerSelect = BOILER_SOURCE_DATABASE_COOKER Then
                        pData.OilPumpType = "Unheated Space"
                    Else
                        pData.OilPumpType = "N/A"
                    End If
                End If
            Else
                ' The wet heat pump test reads the boiler type already stored in pData.
                If pData.PrimaryHeatingGroup = 2 And IsHeatPumpWetSystem(pData.BoilerType) Then
                    pData.OilPumpType = "N/A"
                    pData.NoOfPumpsHeated = 1
                Else
                    pData.OilPumpType = "N/A"
                    pData.NoOfPumpsHeated = 0
                End If
            End If

            pData.NoOfPumpsUnheated = 0
            ' A surveyed fan-assisted system counts as exactly one fan-assisted unit.
            If pReducedData.FanAssistedPresent Then
                pData.FanAssistedPresent = True
                pData.NoOfFanAssisted = 1
            Else
                pData.FanAssistedPresent = False
                pData.NoOfFanAssisted = 0
            End If

            ' Warm air units are copied as surveyed. Compensators and thermal stores are never
            ' assumed.
            pData.NoOfWarmAir = pReducedData.NoOfWarmAir
            pData.CompensatorPresent = False
            pData.IntegratedThermalStorePresent = False
            pData.HotWaterThermalStorePresent = False

            ' Radiators mean no underfloor heating; "Underfloor" picks a pipe type from the floor
            ' construction.
            If pReducedData.PrimaryHeatingEmitterType = "Radiators" Then
                pData.UnderfloorHeatingType = "None"
                pData.RadiatorsPresent = True
            Else
                If pReducedData.PrimaryHeatingEmitterType = "Underfloor" Then

                    ' Option Compare Text makes "Timber Frame" match "Timber frame" regardless of
                    ' case.
                    If (pReducedData.DwellingType1 = "Flat" Or pReducedData.DwellingType1 = "Maisonette") And pReducedData.BlockFloorType <> "Ground Floor" And pReducedData.WallConstructionMain = "Timber Frame" Then
                        ' The insulated timber floor case applies only to a flat or maisonette
                        ' that is not on the ground floor and has timber frame walls.
                        bln_InsulatedTimberFloor = True
                    Else
                        bln_InsulatedTimberFloor = False
                    End If

                    If bln_InsulatedTimberFloor Then
                        pData.UnderfloorHeatingType = "Pipes in insulated timber floor"

                    Else
                        ' On a solid floor, bands A to E give pipes in a concrete slab, and later
                        ' bands give screed above insulation.
                        If pReducedData.GroundFloorConstruction = "Solid" Then
                            If Contains("ABCDE", strFirstChar) Then
                                pData.UnderfloorHeatingType = "Pipes in concrete slab"
                            Else
                                pData.UnderfloorHeatingType = "Pipes in screed above insulation"

                            End If
                        Else
                            If pReducedData.GroundFloorConstruction = "Suspended Timber" Then
                                pData.UnderfloorHeatingType = "Pipes in insulated timber floor"
                            Else
                                If pReducedData.GroundFloorConstruction = "Suspended Not Timber" Then
                                    pData.UnderfloorHeatingType = "Pipes in screed above insulation"
                                Else
                                    If pReducedData.GroundFloorConstruction = "Unknown" Then
                                        ' With unknown floor construction, the pipe type falls
                                        ' back on the main age band, tested from the oldest bands
                                        ' down.
                                        If Contains("AB", strFirstChar) Then
                                            ' Bands A and B match here first, so they never reach
                                            ' the concrete slab test.
                                            pData.UnderfloorHeatingType = "Pipes in insulated timber floor"
                                        Else
                                            If Contains("ABCDE", strFirstChar) Then
                                                pData.UnderfloorHeatingType = "Pipes in concrete slab"
                                            Else
                                                pData.UnderfloorHeatingType = "Pipes in screed above insulation"
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                        End If
                    End If
                    ' Construction text not listed here leaves UnderfloorHeatingType unchanged,
                    ' but radiators are still set absent.
                    pData.RadiatorsPresent = False
                Else
                    ' "Other" and any unlisted emitter text both give no underfloor heating and no
                    ' radiators.
                    If pReducedData.PrimaryHeatingEmitterType = "Other" Then
                        pData.UnderfloorHeatingType = "None"
                        pData.RadiatorsPresent = False
                    Else
                        pData.UnderfloorHeatingType = "None"
                        pData.RadiatorsPresent = False
                    End If
                End If

            End If
        End If

        'Taken out of the above If as it was causing some problems without this value being produced.

        If pReducedData.PrimaryHeatingType1 = "None" Then
            ' With no primary heating there is no thermostatic control. Otherwise the surveyed
            ' control type is used, and for gas or oil boilers it may be rewritten later in the
            ' water section.
            pData.HeatingSystemControlType = "No thermo ctl"
        Else
            pData.HeatingSystemControlType = pReducedData.PrimaryHeatingControlType
        End If

        ' Community distribution and CHP figures are copied only when a primary system exists.
        If pReducedData.PrimaryHeatingType1 = "None" Then
            pData.MainsDistributionType = "N/A"
            pData.CHPfraction = 0
            pData.CHPElectricalEfficiency = 0
            pData.CHPHeatEfficiency = 0
        Else
            pData.MainsDistributionType = NotApplicableToNA(pReducedData.MainsDistributionType)
            pData.CHPfraction = pReducedData.CHPfraction
            pData.CHPElectricalEfficiency = pReducedData.CHPElectricalEfficiency
            pData.CHPHeatEfficiency = pReducedData.CHPHeatEfficiency
        End If

        ' Hot-water-only systems and community solar heating are always absent.
        pData.DHWonlyPresent = False
        pData.DHWonlyType = "N/A"
        pData.DHWonlyFuel = "N/A"
        pData.DHWonlyCHPHeatEfficiency = 0
        pData.DHWonlyCHPElectricalEfficiency = 0
        pData.DHWonlyMainsDistributionType = "N/A"
        pData.CommunitySolarHeatingPresent = False
        pData.CommunityTotalFloorArea = 0
        pData.CommunitySolarHeatingArea = 0
        pData.CommunitySolarHeatingStorageVolume = 0
        pData.SecondaryHeatingType = pReducedData.SecondaryHeatingType1
        ' The gas fire source is the list whenever any secondary heating exists. Manufacturer,
        ' model and test method stay N/A.
        If pData.SecondaryHeatingType = "None" Then
            pData.GasFireSelect = "N/A"
        Else
            pData.GasFireSelect = GASFIRE_SOURCE_LIST
        End If
        pData.GasFireManufacturer = "N/A"
        pData.GasFireModel = "N/A"
        pData.GasFireTestMethod = "N/A"
        If pReducedData.SecondaryHeatingType1 <> "None" Then

            snSQL = "983 RdSAP2005-SAP - Secondary Heating"
            snSelectField = "Efficiency"
            ' The filter matches both secondary heating type fields exactly.
            strFilter = "HeatingType1 = " & sqlText(pReducedData.SecondaryHeatingType1) & " AND HeatingType2 = " & sqlText(pReducedData.SecondaryHeatingType2)
            ' Secondary heating efficiency comes from the lookup table keyed on both secondary
            ' heating types.
            blnSellectField = sqlFindField(snSQL, snSelectField, avData, strFilter, Nothing)

            ' The looked-up value is converted by NullToDouble before it is stored as the
            ' secondary efficiency.
            pData.GasFireEfficiency = NullToDouble(avData)
        Else
            ' No secondary heating gives 0 efficiency.
            pData.GasFireEfficiency = 0
        End If
        pData.GasFireBody = "N/A"
        ' The secondary subtype is the second secondary field, passed through NotApplicableToNA.
        pData.SecondaryHeatingSubType = NotApplicableToNA(pReducedData.SecondaryHeatingType2)
        pData.SecondaryHeatingHetasApproved = False
        ' Secondary heating and fuel codes are copied as surveyed, even when there is no secondary
        ' heating.
        pData.HeatingCodeSecondary = pReducedData.HeatingCodeSecondary
        pData.FuelCodeSecondary = pReducedData.FuelCodeSecondary
        ' Primary circuit loss starts at 0. Only the electric immersion cases below set it, to
        ' 610.
        pData._PrimaryCircuitLoss = 0

        ' No water heating system is modelled as a standard immersion with a 110 litre cylinder
        ' and a stat. Its insulation is assumed from the age band.
        If pReducedData.WaterHeatingType = "None" Then

            strWaterHeatingType = pReducedData.WaterHeatingType 'NOTE: Used For determination of solar requirements

            ' The assumed immersion has a cylinder with a stat and no timer.
            pData.HotWaterHeatingType = "Elec standard immersion"
            pData.StorageCombinationBoilerAge = "N/A"
            pData.HotWaterVolume = "Other"
            pData.OtherHotWaterVolume = 110
            pData.CylinderPresent = True
            pData.CylinderStatPresent = True
            pData.TimerPresent = False
            pData.WinterOperatingTemperature = "N/A"
            pData.HotWaterStorageLossKnown = False
            pData.HotWaterStorageLossFactor = 0
            If Contains("ABCDEF", strFirstChar) Then
                pData.HotWaterInsulationType = "Loose Jacket"
                pData.HotWaterInsulationThickness = "12mm"

            Else
                If Contains("GH", strFirstChar) Then
                    pData.HotWaterInsulationType = "Factory insulated"
                    pData.HotWaterInsulationThickness = "25mm"
                Else
                    If Contains("IJK", strFirstChar) Then
                        pData.HotWaterInsulationType = "Factory insulated"
                        pData.HotWaterInsulationThickness = "38mm"
                    End If
                End If
            End If
            pData.OtherHotWaterInsulationThickness = 0
            pData.StorageCombinationBoiler = "N/A"
            pData.ThermalStoreCPSUairingCupboard = False
            ' The assumed immersion has fixed water heating and fuel codes.
            pData.HeatingCodeWater = 999
            pData.FuelCodeWater = 0
        Else

            ' Saved copy of the surveyed water heating type. The solar system-type test below can
            ' still recognise "From main heating system" after the field has been replaced with an
            ' immersion type. The copy is also written back into pReducedData once the hot water
            ' system type is chosen.
            strWaterHeatingType = pReducedData.WaterHeatingType 'NOTE: Used For determination of solar requirements

            ' Only "From main heating system" is re-read against the primary fuel. Every other
            ' water heating type is used as surveyed.
            If pReducedData.WaterHeatingType = "From main heating system" Then

                ' Heat pumps and group 2 systems on an electric tariff heat water by immersion on
                ' that same tariff. Other fuels keep a cylinder fed from the main system.
                If pReducedData.PrimaryHeatingGroup = 2 Or IsHeatPumpDrySystem(pReducedData.PrimaryHeatingType3) Then

                    If pData.PrimaryHeatingFuel = "Electricity (7-hour off-peak)" Then
                        pData.HotWaterHeatingType = "Elec single immersion (7-hour off-peak)"
                        pData._PrimaryCircuitLoss = 610
                        ' When water comes from an electric main system, the survey's
                        ' WaterHeatingType is overwritten here with the derived immersion type.
                        ' The cylinder, interlock and solar checks further down therefore see the
                        ' immersion value, not "From main heating system". strWaterHeatingType
                        ' keeps the surveyed text, and it is written back at the end of the water
                        ' section. Any code placed between the two points sees the substituted
                        ' value.
                        pReducedData.WaterHeatingType = pData.HotWaterHeatingType

                    Else
                        If pData.PrimaryHeatingFuel = "Electricity (10-hour off-peak)" Then
                            pData.HotWaterHeatingType = "Elec single immersion (10-hour off-peak)"
                            pReducedData.WaterHeatingType = pData.HotWaterHeatingType
                            pData._PrimaryCircuitLoss = 610

                        Else
                            If pData.PrimaryHeatingFuel = "Electricity (standard)" Then
                                pData.HotWaterHeatingType = "Elec standard immersion"
                                pReducedData.WaterHeatingType = pData.HotWaterHeatingType
                                pData._PrimaryCircuitLoss = 610
                            Else
                                ' Group 2 or dry heat pump systems on a non-electric fuel keep a
                                ' cylinder fed from the main system, with no substitution.
                                pData.HotWaterHeatingType = "Cylinder"
                            End If
                        End If
                    End If

                Else
                    pData.HotWaterHeatingType = "Cylinder"
                End If
            Else
                ' Other water heating types pass straight through as the hot water type.
                pData.HotWaterHeatingType = pReducedData.WaterHeatingType
            End If

            pData.StorageCombinationBoilerAge = "N/A"
            ' Cylinder volume comes from the size text: Normal 110, Medium 160 and Large 210
            ' litres. With no access, dual immersions assume 210, solid-fuel heating 160, and
            ' anything else 110.
            If pReducedData.CylinderSize = s_NA Then
                ' s_NA and "None" both mean no cylinder volume.
                pData.HotWaterVolume = "N/A"
                pData.OtherHotWaterVolume = 0

            Else
                If pReducedData.CylinderSize = "None" Then
                    pData.HotWaterVolume = "N/A"
                    pData.OtherHotWaterVolume = 0
                Else
                    ' Contains matches anywhere in the size text, so any wording that includes
                    ' "Normal" counts.
                    If Contains(pReducedData.CylinderSize, "Normal") Then
                        pData.HotWaterVolume = "Other"
                        pData.OtherHotWaterVolume = 110

                    Else
                        If Contains(pReducedData.CylinderSize, "Medium") Then
                            pData.HotWaterVolume = "Other"
                            pData.OtherHotWaterVolume = 160

                        Else
                            If Contains(pReducedData.CylinderSize, "Large") Then
                                pData.HotWaterVolume = "Other"
                                pData.OtherHotWaterVolume = 210

                            Else
                                If pReducedData.CylinderSize = "No Access" Then
                                    ' These tests read the live water heating field, which may
                                    ' already hold a substituted immersion type.
                                    If pReducedData.WaterHeatingType = "Elec dual immersion (7-hour off-peak)" Or pReducedData.WaterHeatingType = "Elec dual immersion (10-hour off-peak)" Then
                                        pData.HotWaterVolume = "Other"
                                        pData.OtherHotWaterVolume = 210

                                    Else
                                        ' Solid fuel is judged on the primary fuel for the main
                                        ' system, and on the first secondary field for the
                                        ' secondary system.
                                        If pReducedData.WaterHeatingType = "From main heating system" And IsSolidFuel(pReducedData.PrimaryHeatingType2) Then
                                            pData.HotWaterVolume = "Other"
                                            pData.OtherHotWaterVolume = 160

                                        Else
                                            If pReducedData.WaterHeatingType = "From secondary heating system" And IsSolidFuel(pReducedData.SecondaryHeatingType1) Then
                                                pData.HotWaterVolume = "Other"
                                                pData.OtherHotWaterVolume = 160

                                            Else
                                                ' Any other system with no access to the cylinder
                                                ' gets 110 litres.
                                                pData.HotWaterVolume = "Other"
                                                pData.OtherHotWaterVolume = 110
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' A cylinder counts as present exactly when a volume was set.
            If pData.OtherHotWaterVolume > 0 Then
                pData.CylinderPresent = True
            Else
                pData.CylinderPresent = False
            End If

            ' The cylinder stat is copied as surveyed.
            pData.CylinderStatPresent = pReducedData.CylinderStatPresent

            ' A surveyed timer always wins over the age band rule.
            If pReducedData._TimerPresent Then
                pData.TimerPresent = True
            Else
                ' Without a surveyed timer, bands J and K with a cylinder are assumed to have one.
                If Contains("JK", strFirstChar) And pData.OtherHotWaterVolume > 0 Then
                    pData.TimerPresent = True
                Else
                    pData.TimerPresent = False
                End If
            End If

            ' The storage loss is never given as known here, except for the CPSU cases below,
            ' which set it.
            pData.WinterOperatingTemperature = "N/A"
            pData.HotWaterStorageLossKnown = False
            pData.HotWaterStorageLossFactor = 0

            ' Without access, cylinder insulation is assumed from the age band, as in the
            ' no-system case.
            If pReducedData.CylinderSize = "No Access" Then
                If Contains("ABCDEF", strFirstChar) Then
                    pData.HotWaterInsulationType = "Loose Jacket"
                    pData.HotWaterInsulationThickness = "12mm"
                Else
                    If Contains("GH", strFirstChar) Then
                        pData.HotWaterInsulationType = "Factory insulated"
                        pData.HotWaterInsulationThickness = "25mm"
                    Else
                        If Contains("IJK", strFirstChar) Then
                            pData.HotWaterInsulationType = "Factory insulated"
                            pData.HotWaterInsulationThickness = "38mm"
                        End If
                    End If
                End If
            Else
                ' Foam becomes factory insulated and jacket becomes loose jacket, both with the
                ' surveyed thickness.
                If pReducedData.CylinderInsulationType = "Foam" Then
                    pData.HotWaterInsulationType = "Factory insulated"
                    pData.HotWaterInsulationThickness = pReducedData.CylinderInsulationThickness
                Else
                    If pReducedData.CylinderInsulationType = "Jacket" Then
                        pData.HotWaterInsulationType = "Loose jacket"
                        pData.HotWaterInsulationThickness = pReducedData.CylinderInsulationThickness
                    Else
                        ' No insulation is recorded as factory insulated with thickness "None".
                        If pReducedData.CylinderInsulationType = "None" Then
                            pData.HotWaterInsulationType = "Factory insulated"
                            pData.HotWaterInsulationThickness = "None"
                        Else
                            ' Insulation text not listed here leaves both fields unchanged.
                            If pReducedData.CylinderInsulationType = s_NA Then
                                pData.HotWaterInsulationType = "N/A"
                                pData.HotWaterInsulationThickness = "N/A"
                            End If
                        End If
                    End If
                End If
            End If
            pData.OtherHotWaterInsulationThickness = 0
            pData.StorageCombinationBoiler = "N/A"
            pData.ThermalStoreCPSUairingCupboard = False
            ' Water heating and fuel codes are copied as surveyed.
            pData.HeatingCodeWater = pReducedData.HeatingCodeWater
            pData.FuelCodeWater = pReducedData.FuelCodeWater

            ' For a storage combi from the gas boiler database, store volume, insulation, store
            ' type and age come from the boiler record, and these override the survey values set
            ' above.
            If pReducedData.BoilerSelect = BOILER_SOURCE_DATABASE_GAS And pReducedData.WaterHeatingType = "Storage combi boiler" Then
                ' A store volume of 0 keeps the cylinder volume, presence and timer chosen from
                ' the survey above.
                If pReducedData._StoreVolume > 0 Then
                    pData.HotWaterVolume = "Other"
                    pData.OtherHotWaterVolume = pReducedData._StoreVolume

                    pData.CylinderPresent = True
                    ' This replaces any earlier timer value, including a surveyed timer. Only
                    ' bands J and K get one.
                    pData.TimerPresent = Contains("JK", strFirstChar)

                End If

                ' Mineral wool or polyurethane foam stores are factory insulated; any other
                ' insulation text is treated as a loose jacket.
                If Contains(pReducedData._StoreInsulationType, "Mineral wool") Or Contains(pReducedData._StoreInsulationType, "Polyurethane foam") Then
                    pData.HotWaterInsulationType = "Factory insulated"
                Else
                    pData.HotWaterInsulationType = "Loose Jacket"
                End If

                ' A store insulation thickness of 0 keeps the thickness chosen above.
                If pReducedData._StoreInsulationThickness > 0 Then
                    pData.HotWaterInsulationThickness = "Other"
                    pData.OtherHotWaterInsulationThickness = pReducedData._StoreInsulationThickness
                End If

                ' A store type other than primary or secondary leaves StorageCombinationBoiler as
                ' N/A.
                If pReducedData._StoreType = "Storage Combination Boiler (Primary)" Then
                    pData.StorageCombinationBoiler = "Primary store"
                Else
                    If pReducedData._StoreType = "Storage Combination Boiler (Secondary)" Then
                        pData.StorageCombinationBoiler = "Secondary store"

                    End If
                End If

                ' "Current" counts as post-1998 and "Obsolete" as pre-1998. Any other text goes by
                ' the year it starts with.
                If pReducedData._LastYearOfManufacture = "Current" Then
                    pData.StorageCombinationBoilerAge = "Post 1998"
                Else
                    If pReducedData._LastYearOfManufacture = "Obsolete" Then
                        pData.StorageCombinationBoilerAge = "Pre 1998"
                    Else
                        ' Val reads the leading number, so "2003" gives 2003. Text that does not
                        ' start with a number gives 0 and is treated as pre-1998.
                        If Val(pReducedData._LastYearOfManufacture) >= 1998 Then
                            pData.StorageCombinationBoilerAge = "Post 1998"
                        Else
                            pData.StorageCombinationBoilerAge = "Pre 1998"
                        End If
                    End If
                End If
            End If

            ' An electric CPSU in heated space uses fixed store values: 300 litres, a loss factor
            ' of 3.16 and a 90 degree winter temperature.
            If pReducedData.PrimaryHeatingType4 = "Electric CPSU, heated space" Then
                ' These fixed CPSU values replace whatever the cylinder and store rules above set.
                pData.HotWaterHeatingType = "Electric CPSU"
                pData.HotWaterVolume = "300 litres"
                pData.OtherHotWaterVolume = 0
                pData.HotWaterStorageLossKnown = True
                pData.HotWaterStorageLossFactor = 3.16
                pData.HotWaterInsulationType = "N/A"
                pData.HotWaterInsulationThickness = "N/A"
                pData.OtherHotWaterInsulationThickness = 0
                pData.WinterOperatingTemperature = "90 Degrees Celcius"
                pData.ThermalStoreCPSUairingCupboard = False

                pData.CylinderPresent = True

            Else
                If pReducedData.WaterHeatingType = "CPSU" Then
                    ' A gas CPSU always records its volume as "Other".
                    pData.HotWaterVolume = "Other"

                    ' A gas CPSU uses the database store only when both volume and insulation
                    ' thickness are known. Otherwise it gets 80 litres with a loss factor of 2.72.
                    If pReducedData.BoilerSelect = BOILER_SOURCE_DATABASE_GAS And pReducedData._StoreVolume > 0 And pReducedData._StoreInsulationThickness > 0 Then
                        pData.OtherHotWaterVolume = pReducedData._StoreVolume
                        If Contains(pReducedData._StoreInsulationType, "Mineral wool") Or Contains(pReducedData._StoreInsulationType, "Polyurethane foam") Then
                            pData.HotWaterInsulationType = "Factory insulated"
                        Else
                            pData.HotWaterInsulationType = "Loose Jacket"
                        End If
                        pData.HotWaterInsulationThickness = "Other"
                        pData.OtherHotWaterInsulationThickness = pReducedData._StoreInsulationThickness

                    Else
                        ' The fallback store gets a known loss factor, so no insulation is
                        ' recorded.
                        pData.OtherHotWaterVolume = 80
                        pData.HotWaterStorageLossKnown = True
                        pData.HotWaterStorageLossFactor = 2.72
                        pData.HotWaterInsulationType = "N/A"
                        pData.HotWaterInsulationThickness = "N/A"
                        pData.OtherHotWaterInsulationThickness = 0
                    End If

                    ' Both CPSU variants mark the store as in an airing cupboard and present.
                    pData.ThermalStoreCPSUairingCupboard = True
                    pData.CylinderPresent = True

                End If
            End If

            ' For gas and oil boilers, an interlock is assumed when a cylinder has a stat, or when
            ' water comes from a combi, a CPSU or a secondary boiler.
            If pReducedData.PrimaryHeatingGroup = 1 And IsGasOil(pReducedData.PrimaryHeatingType2) Then
                ' A cylinder counts toward the interlock only when it has a volume and a stat.
                If pData.OtherHotWaterVolume > 0 And pReducedData.CylinderStatPresent Then
                    blnBoilerInstalled = True

                Else
                    ' These tests read the live water heating field, which may hold a substituted
                    ' immersion type.
                    If pReducedData.WaterHeatingType = "Combi boiler" Or pReducedData.WaterHeatingType = "Storage combi boiler" Or pReducedData.WaterHeatingType = "CPSU" Or pReducedData.WaterHeatingType = "Electric CPSU" Then
                        blnBoilerInstalled = True
                    Else
                        ' Water from a secondary system counts only when the secondary subtype
                        ' mentions "boiler".
                        If pReducedData.WaterHeatingType = "From secondary heating system" And Contains(pReducedData.SecondaryHeatingType2, "boiler") Then
                            blnBoilerInstalled = True

                        Else
                            blnBoilerInstalled = False
                        End If
                    End If
                End If
                ' The control type is kept as surveyed when it has a room stat or BEM with an
                ' interlock, or is "No thermo ctl". Otherwise ", no interlock" is appended.
                If Contains(pReducedData.PrimaryHeatingControlType, "roomstat") And blnBoilerInstalled Then
                    pData.HeatingSystemControlType = pReducedData.PrimaryHeatingControlType

                Else
                    If Contains(pReducedData.PrimaryHeatingControlType, "BEM") And blnBoilerInstalled Then
                        pData.HeatingSystemControlType = pReducedData.PrimaryHeatingControlType
                    Else
                        ' "No thermo ctl" is kept as it is, whether or not there is an interlock.
                        If pReducedData.PrimaryHeatingControlType = "No thermo ctl" Then
                            pData.HeatingSystemControlType = pReducedData.PrimaryHeatingControlType
                        Else
                            ' Example: "Programmer, roomstat" with no interlock becomes
                            ' "Programmer, roomstat, no interlock".
                            pData.HeatingSystemControlType = pReducedData.PrimaryHeatingControlType & ", no interlock"
                        End If
                    End If

                End If

            End If

        End If

        'Water Heating System Type Value for Solar Only.
        'Further modifications, 09/12/2011
        If pReducedData.WaterHeatingType = "None" Then
            ' No water heating system is classed as an electric immersion, with no keep-hot
            ' facility and no summer immersion.
            pData.HotWaterSystemType = "Electric immersion heater"

            pData.KeepHotFacility = "N/A"
            pData.KeepHotElectric = 0
            pData.SummerImmersionPresent = False

        Else
            ' Tests both the live field and the saved strWaterHeatingType. The live field may
            ' already hold an immersion type that was substituted for "From main heating system"
            ' or "From secondary heating system".
            If pReducedData.WaterHeatingType = "From main heating system" Or pReducedData.WaterHeatingType = "From secondary heating system" Or IsHeatExchanger(pReducedData.WaterHeatingType) Or pReducedData.WaterHeatingType = "Gas Back Boiler" Or strWaterHeatingType = "From main heating system" Or strWaterHeatingType = "From secondary heating system" Then
                ' Band K gets an insulated primary and bands A to J an uninsulated one. Any other
                ' letter leaves HotWaterSystemType unchanged.
                If pReducedData.CylinderStatPresent Then
                    If Contains("ABCDEFGHIJ", strFirstChar) Then
                        pData.HotWaterSystemType = "Boiler, un-ins prim, cyl stat"
                    Else
                        If strFirstChar = "K" Then
                            pData.HotWaterSystemType = "Boiler, ins prim, cyl stat"
                        End If
                    End If
                Else
                    If Contains("ABCDEFGHIJ", strFirstChar) Then
                        pData.HotWaterSystemType = "Boiler, un-ins prim, no cyl stat"
                    Else
                        If strFirstChar = "K" Then
                            pData.HotWaterSystemType = "Boiler, ins prim, no cyl stat"
                        End If
                    End If
                End If

            Else
                ' Both combi types are classed as a combi boiler, and both CPSU types as a CPSU.
                If pReducedData.WaterHeatingType = "Combi boiler" Or pReducedData.WaterHeatingType = "Storage combi boiler" Then
                    pData.HotWaterSystemType = "Combi boiler"
                Else
                    If pReducedData.WaterHeatingType = "CPSU" Or pReducedData.WaterHeatingType = "Electric CPSU" Then
                        pData.HotWaterSystemType = "CPSU"
                    Else
                        ' The immersion test sees the substituted immersion types too, but those
                        ' cases were already caught by the saved-copy test above.
                        If IsElectricImmersion(pReducedData.WaterHeatingType) Then
                            pData.HotWaterSystemType = "Electric immersion heater"
                        Else
                            If pReducedData.WaterHeatingType = "Community htg/CHP" Then
                                pData.HotWaterSystemType = "Community htg/CHP"
                            Else
                                ' A type matched by none of the rules gets "N/A".
                                pData.HotWaterSystemType = "N/A"
                            End If
                        End If
                    End If
                End If
            End If

            ' Keep-hot and summer immersion start cleared, and the rules below may then set the
            ' summer immersion.
            pData.KeepHotFacility = "N/A"
            pData.KeepHotElectric = 0
            pData.SummerImmersionPresent = False

            ' Back boilers and pellet or wood chip boilers feeding a cylinder get a summer
            ' immersion, whether they are the main or the secondary system.
            If pData.HotWaterHeatingType = "Cylinder" And (pData.BoilerOptions = "Closed room htr, back boiler, no rads" Or pData.BoilerOptions = "Open fire, back boiler, no rads" Or pData.BoilerOptions = "Open fire, back boiler to rads" Or pData.BoilerOptions = "Closed fire, back boiler to rads" Or pData.BoilerOptions = "Wood chip/pellet boiler" Or pData.BoilerOptions = "Stove (pellet fired), boiler to rads") Then
                pData.SummerImmersionPresent = True
            Else
                ' This compares HotWaterHeatingType with the secondary-system text that was copied
                ' from the survey.
                If pData.HotWaterHeatingType = "From secondary heating system" And (pData.SecondaryHeatingSubType = "Closed room htr, back boiler, no rads" Or pData.SecondaryHeatingSubType = "Open fire, back boiler, no rads" Or pData.SecondaryHeatingSubType = "Open fire, back boiler to rads" Or pData.SecondaryHeatingSubType = "Closed fire, back boiler to rads" Or pData.SecondaryHeatingSubType = "Wood chip/pellet boiler" Or pData.SecondaryHeatingSubType = "Stove (pellet fired), boiler to rads") Then
                    pData.SummerImmersionPresent = True
                Else
                    pData.SummerImmersionPresent = False
                End If
            End If

            ' Puts back the surveyed water heating type, which may have been replaced by an
            ' immersion type above. This is only reached when the current value is not "None", and
            ' none of the substituted immersion values is "None".
            pReducedData.WaterHeatingType = strWaterHeatingType
        End If

        'Solar:
        pData.SolarHeatingPresent = pReducedData.SolarHeatingPresent
        If pReducedData.SolarHeatingPresent Then
            ' Fixed solar collector details are assumed: 3 m2 net, facing south at 30 degrees with
            ' modest shading.
            pData.SolarHeatingCollectorType = "Flat plate - glazed"
            ' The collector is a glazed flat plate with fixed efficiency and heat loss values.
            pData.SolarHeatingAreaType = "Net"
            pData.SolarHeatingArea = 3
            pData.SolarHeatingZLCEfficiencyKnown = True
            pData.SolarHeatingZLCEfficiency = 0.8
            pData.SolarHeatingCollectorHeatLossKnown = True
            pData.SolarHeatingCollectorHeatLoss = 4
            pData.SolarHeatingCollectorOrientation = "South"
            pData.SolarHeatingCollectorAngle = "30 degrees"
            pData.SolarHeatingShading = "Modest"

            ' Community heating always gets the 75 litre pre-heat store, whatever the caller
            ' passed.
            If pReducedData.WaterHeatingType = "Community htg/CHP" Then
                pData.SolarHeatingStorageVolumeType = "Pre-heat store"
                pData.SolarHeatingStorageVolume = 75
            Else
                ' Combi, CPSU, instantaneous and community systems have no cylinder for solar to
                ' share, so a 75 litre pre-heat store is assumed.
                If pReducedData.WaterHeatingType = "Combi boiler" Or pReducedData.WaterHeatingType = "Storage combi boiler" Or pReducedData.WaterHeatingType = "CPSU" Or pReducedData.WaterHeatingType = "Electric CPSU" Or IsInstantaneous(pReducedData.WaterHeatingType) = True Then
                    pData.SolarHeatingStorageVolumeType = "Pre-heat store"
                    pData.SolarHeatingStorageVolume = 75
                Else
                    ' Solar only shares the cylinder for cylinder-based systems. These tests run
                    ' after the surveyed water type has been written back, so "From main heating
                    ' system" is seen here as surveyed.
                    If pReducedData.WaterHeatingType = "From main heating system" Or pReducedData.WaterHeatingType = "From secondary heating system" Or IsElectricImmersion(pReducedData.WaterHeatingType) Or IsHeatExchanger(pReducedData.WaterHeatingType) Or pReducedData.WaterHeatingType = "Gas Back Boiler" Then
                        ' A solar volume from the caller is used only when a water heating fuel is
                        ' also passed. The supplied fuel is stored with it.
                        If dblSolarVolume > 0 And strWaterHeatingFuel <> Nothing Then
                            pData._WaterHeatingFuel = strWaterHeatingFuel
                            pData.SolarHeatingStorageVolumeType = "Combined cylinder"
                            pData.SolarHeatingStorageVolume = dblSolarVolume
                        Else
                            ' With no cylinder volume, a 75 litre pre-heat store is used instead.
                            If pData.OtherHotWaterVolume > 0 Then
                                pData.SolarHeatingStorageVolumeType = "Combined cylinder"
                                ' Otherwise the solar share is a third of the cylinder, rounded
                                ' half to even. Example: 160 litres gives 53 and 110 gives 37.
                                pData.SolarHeatingStorageVolume = Math.Round(pData.OtherHotWaterVolume / 3, 0)
                            Else
                                pData.SolarHeatingStorageVolumeType = "Pre-heat store"
                                pData.SolarHeatingStorageVolume = 75

                            End If
                        End If
                    End If
                End If
            End If

            pData.SolarHeatingHeatPumpPresent = True

        Else
            ' Without solar heating, every solar field is cleared.
            pData.SolarHeatingCollectorType = "N/A"
            pData.SolarHeatingAreaType = "N/A"
            pData.SolarHeatingArea = 0
            pData.SolarHeatingZLCEfficiencyKnown = False
            pData.SolarHeatingZLCEfficiency = 0
            pData.SolarHeatingCollectorHeatLossKnown = False
            pData.SolarHeatingCollectorHeatLoss = 0
            pData.SolarHeatingCollectorOrientation = "N/A"
            pData.SolarHeatingCollectorAngle = "N/A"
            pData.SolarHeatingShading = "N/A"
            pData.SolarHeatingStorageVolumeType = "N/A"
            pData.SolarHeatingStorageVolume = 0
            pData.SolarHeatingHeatPumpPresent = False
        End If

        ' The low-energy lighting percentage is stored in the lights field as it is.
        pData.NoOfLowEnergyLights = pReducedData.LELPercentage
        pData.PVPresent = pReducedData.PVPresent

        If pReducedData.PVPresent Then
            ' A known PV peak power is used as is; otherwise it is estimated from roof area.
            If pReducedData._PVPower > 0 Then
                ' A surveyed PV power is used unrounded.
                pData.PVPower = pReducedData._PVPower
            Else

                ' PVPercentage is a percentage of roof area; multiplying by 0.01 turns it into a
                ' fraction.
                dblLampPercentage = pReducedData.PVPercentage * 0.01

                ' cos 35 degrees is about 0.819. Dividing by it turns a plan roof area into the
                ' sloped area of a pitched roof.
                sAngle = Math.Cos((35 * Math.PI) / 180) 'NOTE: 35 Degrees

                ' 0.12 per square metre of covered roof. Example: a 50 m2 roof, 40% covered, gives
                ' 0.12 * 50 * 0.4 = 2.4; on a pitched roof 2.4 / 0.819 = 2.93. dblRoofArea is
                ' still 0 when the main roof has another dwelling above, so that part adds
                ' nothing.
                dblPvOutput = 0.12 * dblRoofArea * dblLampPercentage

                If IsRoofPitched(pReducedData.RoofConstructionMain) Then dblPvOutput = dblPvOutput / sAngle

                ' Extension PV is only estimated for an extension that is present. Its pitch is
                ' judged on the extension's own roof construction.
                If pReducedData.AgeBandExtension <> s_NA Then
                    dblPvOutputExtension = 0.12 * dblRoofAreaExtension * dblLampPercentage
                    If IsRoofPitched(pReducedData.RoofConstructionExtension) Then dblPvOutputExtension = dblPvOutputExtension / sAngle

                End If
                If pReducedData.AgeBandExtension2 <> s_NA Then
                    dblPvOutputExtension2 = 0.12 * dblRoofAreaExtension2 * dblLampPercentage
                    If IsRoofPitched(pReducedData.RoofConstructionExtension2) Then dblPvOutputExtension2 = dblPvOutputExtension2 / sAngle

                End If

                ' Rounded to two places after all three parts are summed, not part by part.
                pData.PVPower = dblPvOutput + dblPvOutputExtension + dblPvOutputExtension2

                pData.PVPower = Math.Round(pData.PVPower, 2)
            End If
            ' PV is always assumed to face south at 30 degrees with modest shading.
            pData.PVOrientation = "South"
            pData.PVAngle = "30 degrees"
            pData.PVShading = "Modest"

        Else
            ' Without PV every PV field is cleared.
            pData.PVPower = 0
            pData.PVOrientation = "N/A"
            pData.PVAngle = "N/A"
            pData.PVShading = "N/A"
        End If

        ' Terrain type and turbine presence are copied as surveyed.
        pData.MWT_TerrainType = pReducedData.TerrainType
        pData.MWT_Present = pReducedData.WTPresent

        If pReducedData.WTPresent Then
            ' A surveyed turbine always counts as one turbine with fixed diameter and height
            ' values.
            pData.MWT_NoOfTurbines = 1
            pData.MWT_RotorDiameter = SAP_DOORAREA
            pData.MWT_TurbineHeight = 2
        Else
            pData.MWT_NoOfTurbines = 0
            pData.MWT_RotorDiameter = 0
            pData.MWT_TurbineHeight = 0
        End If

        ' Hydro, zero-carbon, special features and the itemised thermal inputs are all cleared.
        pData.HEPresent = False
        pData.HEEnergySaved = 0
        pData.ZCpresent = False
        pData.ZCelectricity = 0
        pData.ZCpass = False
        pData.CSH = 0
        pData.NTPresent = False
        pData.NTDescription = "N/A"
        pData.NTEnergySaved = 0
        pData.NTEnergyUsed = 0
        pData.NTFuelSaved = "N/A"
        pData.NTFuelUsed = "N/A"
        ' Every IT field is cleared to N/A or 0 for a reduced survey.
        pData.ITOrientation = "N/A"
        pData.ITRegion = "N/A"
        pData.ITWindowOpening1 = "N/A"
        pData.ITWindowOpening2 = "N/A"
        pData.ITTMPSource = "N/A"
        pData.ITTMPValue = 0
        pData.ITDescription45 = "N/A"
        pData.ITDescription46 = "N/A"
        pData.ITDescription47 = "N/A"
        pData.ITDescription48 = "N/A"
        pData.ITYValue1 = 0
        pData.ITYValue2 = 0
        pData.ITYValue3 = 0
        pData.ITYValue4 = 0
        pData.ITYValue5 = 0
        pData.ITYValue6 = 0
        pData.ITYValue7 = 0
        pData.ITYValue8 = 0
        pData.ITYValue9 = 0
        pData.ITYValue10 = 0
        pData.ITYValue11 = 0
        pData.ITYValue12 = 0
        pData.ITYValue13 = 0
        pData.ITYValue14 = 0
        pData.ITYValue15 = 0
        pData.ITYValue16 = 0
        pData.ITYValue17 = 0
        pData.ITYValue18 = 0
        pData.ITYValue19 = 0
        pData.ITYValue20 = 0
        pData.ITYValue21 = 0
        pData.ITYValue22 = 0
        pData.ITYValue23 = 0
        pData.ITYValue24 = 0
        pData.ITYValue25 = 0
        pData.ITYValue26 = 0
        pData.ITYValue27 = 0
        pData.ITYValue28 = 0
        pData.ITYValue29 = 0
        pData.ITYValue30 = 0
        pData.ITYValue31 = 0
        pData.ITYValue32 = 0
        pData.ITYValue33 = 0
        pData.ITYValue34 = 0
        pData.ITYValue35 = 0
        pData.ITYValue36 = 0
        pData.ITYValue37 = 0
        pData.ITYValue38 = 0
        pData.ITYValue39 = 0
        pData.ITYValue40 = 0
        pData.ITYValue41 = 0
        pData.ITYValue42 = 0
        pData.ITYValue43 = 0
        pData.ITYValue44 = 0
        pData.ITYValue45 = 0
        pData.ITYValue46 = 0
        pData.ITYValue47 = 0
        pData.ITYValue48 = 0
        pData.ITArea1 = 0
        pData.ITArea2 = 0
        pData.ITArea3 = 0
        pData.ITArea4 = 0
        pData.ITArea5 = 0
        pData.ITArea6 = 0
        pData.ITArea7 = 0
        pData.ITArea8 = 0
        pData.ITArea9 = 0
        pData.ITArea10 = 0
        pData.ITArea11 = 0
        pData.ITArea12 = 0
        pData.ITArea13 = 0
        pData.ITArea14 = 0
        pData.ITArea15 = 0
        pData.ITArea16 = 0
        pData.ITArea17 = 0
        pData.ITArea18 = 0
        pData.ITArea19 = 0
        pData.ITArea20 = 0
        pData.ITArea21 = 0
        pData.ITArea22 = 0
        pData.ITArea23 = 0
        pData.ITArea24 = 0
        pData.ITArea25 = 0
        pData.ITArea26 = 0
        pData.ITArea27 = 0
        pData.ITArea28 = 0
        pData.ITArea29 = 0
        pData.ITArea30 = 0
        pData.ITArea31 = 0
        pData.ITArea32 = 0
        pData.ITArea33 = 0
        pData.ITArea34 = 0
        pData.ITArea35 = 0
        pData.ITArea36 = 0
        pData.ITArea37 = 0
        pData.ITArea38 = 0
        pData.ITArea39 = 0
        pData.ITArea40 = 0
        pData.ITArea41 = 0
        pData.ITArea42 = 0
        pData.ITArea43 = 0
        pData.ITArea44 = 0
        pData.ITArea45 = 0
        pData.ITArea46 = 0
        pData.ITArea47 = 0
        pData.ITArea48 = 0
        pData.ITCurtains = "N/A"
        pData.ITPercentage = 0
        pData.ITOverhangWidth1 = "N/A"
        pData.ITOverhangDepth1 = "N/A"
        pData.ITOverhangWidth2 = "N/A"
        pData.ITOverhangDepth2 = "N/A"
        pData.ITOverhangWidth3 = "N/A"
        pData.ITOverhangDepth3 = "N/A"
        pData.ITOverhangWidth4 = "N/A"
        pData.ITOverhangDepth4 = "N/A"
        pData.ITOverhangWidth5 = "N/A"
        pData.ITOverhangDepth5 = "N/A"
        pData.ITOverhangWidth6 = "N/A"
        pData.ITOverhangDepth6 = "N/A"
        pData.ITOverhangWidth7 = "N/A"
        pData.ITOverhangDepth7 = "N/A"
        pData.ITOverhangWidth8 = "N/A"
        pData.ITOverhangDepth8 = "N/A"
        pData.ITOverhangWidth1R = "N/A"
        pData.ITOverhangDepth1R = "N/A"
        pData.ITOverhangWidth2R = "N/A"
        pData.ITOverhangDepth2R = "N/A"
        pData.ITConstruction = "N/A"
        pData.ITRating = 0
        pData.ITBand = "N/A"
        ' Comments are cleared, so nothing from an earlier use of pData reaches the rating.
        pData.Comments = Nothing

        ' The connection is only needed for the table lookups above, and is closed before the
        ' rating runs.
        sqlCloseConnection()
        ' The overhang is folded into FirstFloorArea only now, after the floor totals and the roof
        ' area have counted it on its own. Adding it earlier would count it twice. In the basement
        ' case dblExposedFloorArea is 0 and the area does not change.
        pData.FirstFloorArea = pData.FirstFloorArea + dblExposedFloorArea

        'The following are all set to two decimal places
        pData.FirstFloorArea = Math.Round(pData.FirstFloorArea, 2)

        ' Math.Round rounds halves to even by default, and a Double may not hold a half exactly,
        ' so the last digit can land either way.
        pData.SecondFloorArea = Math.Round(pData.SecondFloorArea, 2)
        ' Upper storey areas for all three parts are rounded to two places. Basement, ground,
        ' extension ground, room-in-roof and conservatory floor areas are left unrounded.
        pData.ThirdFloorArea = Math.Round(pData.ThirdFloorArea, 2)
        pData.FourthFloorArea = Math.Round(pData.FourthFloorArea, 2)
        pData.FifthFloorArea = Math.Round(pData.FifthFloorArea, 2)
        pData.SixthFloorArea = Math.Round(pData.SixthFloorArea, 2)
        pData.SeventhFloorArea = Math.Round(pData.SeventhFloorArea, 2)
        pData.ExposedFloorArea = Math.Round(pData.ExposedFloorArea, 2)
        pData.FirstFloorAreaExtension = Math.Round(pData.FirstFloorAreaExtension, 2)
        pData.SecondFloorAreaExtension = Math.Round(pData.SecondFloorAreaExtension, 2)
        pData.ThirdFloorAreaExtension = Math.Round(pData.ThirdFloorAreaExtension, 2)
        pData.FourthFloorAreaExtension = Math.Round(pData.FourthFloorAreaExtension, 2)
        pData.FifthFloorAreaExtension = Math.Round(pData.FifthFloorAreaExtension, 2)
        pData.SixthFloorAreaExtension = Math.Round(pData.SixthFloorAreaExtension, 2)
        pData.SeventhFloorAreaExtension = Math.Round(pData.SeventhFloorAreaExtension, 2)
        pData.FirstFloorAreaExtension2 = Math.Round(pData.FirstFloorAreaExtension2, 2)
        pData.SecondFloorAreaExtension2 = Math.Round(pData.SecondFloorAreaExtension2, 2)
        pData.ThirdFloorAreaExtension2 = Math.Round(pData.ThirdFloorAreaExtension2, 2)
        pData.FourthFloorAreaExtension2 = Math.Round(pData.FourthFloorAreaExtension2, 2)
        pData.FifthFloorAreaExtension2 = Math.Round(pData.FifthFloorAreaExtension2, 2)
        pData.SixthFloorAreaExtension2 = Math.Round(pData.SixthFloorAreaExtension2, 2)
        pData.SeventhFloorAreaExtension2 = Math.Round(pData.SeventhFloorAreaExtension2, 2)
        ' Door, window, rooflight, roof, wall, conservatory and other element areas are rounded
        ' the same way.
        pData.DoorType1Area = Math.Round(pData.DoorType1Area, 2)
        pData.DoorType2Area = Math.Round(pData.DoorType2Area, 2)

        pData.DoorType3Area = Math.Round(pData.DoorType3Area, 2)
        pData.WindowType1Area = Math.Round(pData.WindowType1Area, 2)
        pData.WindowType2Area = Math.Round(pData.WindowType2Area, 2)
        pData.WindowType3Area = Math.Round(pData.WindowType3Area, 2)
        pData.WindowType4Area = Math.Round(pData.WindowType4Area, 2)
        pData.WindowType5Area = Math.Round(pData.WindowType5Area, 2)
        pData.WindowType6Area = Math.Round(pData.WindowType6Area, 2)
        pData.WindowType7Area = Math.Round(pData.WindowType7Area, 2)
        pData.WindowType8Area = Math.Round(pData.WindowType8Area, 2)
        pData.WindowType9Area = Math.Round(pData.WindowType9Area, 2)
        pData.WindowType10Area = Math.Round(pData.WindowType10Area, 2)
        pData.WindowType11Area = Math.Round(pData.WindowType11Area, 2)
        pData.WindowType12Area = Math.Round(pData.WindowType12Area, 2)
        pData.WindowType13Area = Math.Round(pData.WindowType13Area, 2)
        pData.RoofLightArea = Math.Round(pData.RoofLightArea, 2)
        pData.Rooflight2Area = Math.Round(pData.Rooflight2Area, 2)
        pData.RoofType1Area = Math.Round(pData.RoofType1Area, 2)
        pData.RoofType2Area = Math.Round(pData.RoofType2Area, 2)
        pData.RoofType3Area = Math.Round(pData.RoofType3Area, 2)
        pData.RoofType4Area = Math.Round(pData.RoofType4Area, 2)
        pData.RoofType5Area = Math.Round(pData.RoofType5Area, 2)
        pData.RoofType6Area = Math.Round(pData.RoofType6Area, 2)
        pData.WallType1Area = Math.Round(pData.WallType1Area, 2)
        pData.WallType2Area = Math.Round(pData.WallType2Area, 2)
        pData.WallType3Area = Math.Round(pData.WallType3Area, 2)
        pData.WallType4Area = Math.Round(pData.WallType4Area, 2)
        pData.WallType5Area = Math.Round(pData.WallType5Area, 2)
        pData.WallType6Area = Math.Round(pData.WallType6Area, 2)
        pData.ConservatoryRoofArea = Math.Round(pData.ConservatoryRoofArea, 2)
        pData.ConservatoryWallArea = Math.Round(pData.ConservatoryWallArea, 2)
        pData.OtherArea = Math.Round(pData.OtherArea, 2)
        ' First rating run on the derived data. Its living-area and rest-of-dwelling temperatures
        ' decide whether heating is changed below.
        blnSellectField = CalculateSAP2005(pData, pCalculations, fShowErrorMessage)
        'If were above 21 degrees in living area and we have bed settings we may have a situation where were below 18 degrees in the rest of the house
        If (pCalculations.dblField73 < 21 Or pCalculations.dblField77 < 18) And pReducedData.NoOfHeatedRooms < pReducedData.NoOfRooms And pData.SecondaryHeatingType = "None" Then
            ' Electric panel heaters at 100% are added as secondary heating, and a second run is
            ' flagged.
            blnSecSetting = True
            ' This runs when the living area is under 21 or the rest of the dwelling under 18, not
            ' every room is heated, and there is no secondary heating.
            pData.SecondaryHeatingType = "Electricity"
            pData.GasFireSelect = GASFIRE_SOURCE_LIST
            pData.GasFireManufacturer = "N/A"
            pData.GasFireModel = "N/A"
            pData.GasFireTestMethod = "N/A"
            ' The added electric secondary heaters have 100% efficiency.
            pData.GasFireEfficiency = 100
            pData.SecondaryHeatingSubType = "Panel, conv or radiant emitters"
        End If

        ' Example: 1 of 5 rooms heated is 20%, at or below 25. Room heaters on a non-electric fuel
        ' with electric secondary then swap roles, so the electric heaters become the main system.
        If Percentage(pReducedData.NoOfHeatedRooms, pReducedData.NoOfRooms) <= 25 And Not IsElectric(pData.PrimaryHeatingFuel) And pData.PrimaryHeatingGroup = 6 And pData.SecondaryHeatingType = "Electricity" Then
            ' The swap applies only to room heaters in group 6 on a non-electric fuel, and only
            ' when the secondary is "Electricity". That includes the case where it was added just
            ' above.
            blnSecSetting = True
            ' The primary fuel, options and efficiency are saved so they can be written into the
            ' secondary fields once the electric heaters take over the primary ones.
            strOverwritePrimaryFuel = pData.PrimaryHeatingFuel 'Primary Fuel
            strOverwriteBoilerOptions = pData.BoilerOptions 'Boiler type

            dblOverwriteBoilerEfficiency = pData.BoilerEfficiency 'Boiler Efficiency

            ' The electric heaters become the primary system on standard electricity, with no
            ' thermostat, pumps, fans, warm air or emitters.
            pData.PrimaryHeatingFuel = "Electricity (standard)"
            pData.BoilerType = "Electric Room htrs"
            ' The secondary subtype and efficiency are copied into the primary fields before the
            ' secondary fields are overwritten below.
            pData.BoilerOptions = pData.SecondaryHeatingSubType
            pData.BoilerEfficiency = pData.GasFireEfficiency
            pData.HeatingSystemControlType = "No thermo ctl"
            pData.FanAssistedPresent = False
            pData.NoOfFanAssisted = 0
            pData.OilPumpType = "N/A"
            pData.NoOfPumpsHeated = 0
            pData.NoOfPumpsUnheated = 0
            pData.NoOfWarmAir = 0
            pData.UnderfloorHeatingType = "None"
            pData.RadiatorsPresent = False
            ' The old primary fuel, options and efficiency are now the secondary type, subtype and
            ' efficiency.
            pData.SecondaryHeatingType = strOverwritePrimaryFuel 'Secondary is storing Primary Fuel
            pData.SecondaryHeatingSubType = strOverwriteBoilerOptions 'Secondary is storing Boiler type
            pData.GasFireEfficiency = dblOverwriteBoilerEfficiency 'Secondary is storing Boiler Efficiency
        End If

        'In order to avoid an infinate loop now we will test the storage value and if necessary override it.
        If blnSecSetting Then
            ' The rating is rerun only when the heating was changed, so it runs at most twice.
            blnSellectField = CalculateSAP2005(pData, pCalculations, fShowErrorMessage)
        End If

        ' On success, TER and DER are zeroed in both pData and pCalculations before the results
        ' are copied, so pReducedData always receives 0 for them.
        If blnSellectField = True Then 'Further Modifications, 12/12/2011
            ' The zeroed TER and DER values in pCalculations are the ones copied just below.
            pData.TERValue = 0
            pData.TERRating = 0
            pData.DERValue = 0
            pData.DERrating = 0
            pCalculations.TERValue = 0
            pCalculations.TERRating = 0
            pCalculations.DERValue = 0
            pCalculations.DERrating = 0

            pReducedData.TERValue = pCalculations.TERValue
            pReducedData.TERRating = pCalculations.TERRating
            pReducedData.DERValue = pCalculations.DERValue
            pReducedData.DERrating = pCalculations.DERrating
            ' Environmental impact, SAP value, rating and band, emissions, energy and cost are
            ' copied from the last rating run.
            pReducedData.EIValue = pCalculations.EIValue
            pReducedData.EIRating = pCalculations.EIRating
            pReducedData.EIBand = pCalculations.EIBand
            pReducedData.SAPValue = pCalculations.SAPValue
            pReducedData.SAPrating = pCalculations.SAPrating
            pReducedData.SAPBand = pCalculations.SAPBand
            pReducedData.CO2Emissions = pCalculations.CO2Emissions
            pReducedData.PrimaryEnergy = pCalculations.PrimaryEnergy
            pReducedData.PrimaryEnergyM2 = pCalculations.PrimaryEnergyM2
            pReducedData.EnergyCost = pCalculations.EnergyCost
        Else
            ' On failure the numbers are 0, and the rating and band text are Nothing.
            pReducedData.TERValue = 0
            pReducedData.TERRating = 0
            pReducedData.DERValue = 0
            pReducedData.DERrating = 0
            pReducedData.EIValue = 0
            ' Rating and band text become Nothing on failure, while the numbers are set to 0.
            pReducedData.EIRating = Nothing
            pReducedData.EIBand = Nothing
            pReducedData.SAPValue = 0
            pReducedData.SAPrating = Nothing
            pReducedData.SAPBand = Nothing
            pReducedData.CO2Emissions = 0
            pReducedData.PrimaryEnergy = 0
            pReducedData.PrimaryEnergyM2 = 0
            pReducedData.EnergyCost = 0
        End If

        ' The result is that of the last rating run.
        CalculateRDSAP2005 = blnSellectField

        Exit Function

Exit_:
        Exit Function

Err_:
        CalculateRDSAP2005 = False
        Resume Exit_

    End Function
#End Region
End Class
